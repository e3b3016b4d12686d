' Stand-in for the ArcObjects .NET ADF: the command base class, the component category
' registrars and the COM shutdown helper.
Imports Microsoft.Win32
Imports ESRI.ArcGIS.SystemUI

Namespace ESRI.ArcGIS.ADF.BaseClasses

    ''' <summary>Base of the plug-in's commands: the fields they set, exposed to a host.</summary>
    Public MustInherit Class BaseCommand
        Implements ICommand

        Protected m_caption As String
        Protected m_category As String
        Protected m_message As String
        Protected m_toolTip As String
        Protected m_name As String
        Protected m_bitmap As System.Drawing.Bitmap
        Protected m_enabled As Boolean = True
        Protected m_checked As Boolean

        Public ReadOnly Property Caption As String Implements ICommand.Caption
            Get
                Return m_caption
            End Get
        End Property

        Public ReadOnly Property Tooltip As String Implements ICommand.Tooltip
            Get
                Return m_toolTip
            End Get
        End Property

        Public ReadOnly Property Bitmap As System.Drawing.Bitmap Implements ICommand.Bitmap
            Get
                Return m_bitmap
            End Get
        End Property

        Public Overridable ReadOnly Property Enabled As Boolean Implements ICommand.Enabled
            Get
                Return m_enabled
            End Get
        End Property

        Public Overridable ReadOnly Property Checked As Boolean Implements ICommand.Checked
            Get
                Return m_checked
            End Get
        End Property

        Public MustOverride Sub OnCreate(ByVal hook As Object) Implements ICommand.OnCreate

        Public Overridable Sub OnClick() Implements ICommand.OnClick
        End Sub
    End Class

End Namespace

Namespace ESRI.ArcGIS.ADF.CATIDs

    ''' <summary>
    ''' Adds or removes "Implemented Categories\{category}" under a class key given as a full
    ''' registry path, such as HKEY_CLASSES_ROOT\CLSID\{guid}.
    ''' </summary>
    Public Class ComponentCategory
        Private ReadOnly m_category As String

        Friend Sub New(ByVal category As String)
            m_category = category
        End Sub

        Private Function CategoryKey(ByVal classKey As String) As String
            Return classKey.Substring(classKey.IndexOf("\"c) + 1) & "\Implemented Categories\{" & m_category & "}"
        End Function

        Private Shared Function Hive(ByVal classKey As String) As RegistryKey
            Select Case classKey.Substring(0, classKey.IndexOf("\"c)).ToUpperInvariant()
                Case "HKEY_CLASSES_ROOT" : Return Registry.ClassesRoot
                Case "HKEY_CURRENT_USER" : Return Registry.CurrentUser
                Case Else : Return Registry.LocalMachine
            End Select
        End Function

        Public Sub Register(ByVal regKey As String)
            Hive(regKey).CreateSubKey(CategoryKey(regKey)).Close()
        End Sub

        Public Sub Unregister(ByVal regKey As String)
            Hive(regKey).DeleteSubKeyTree(CategoryKey(regKey), False)
        End Sub
    End Class

    ''' <summary>The ArcMap component categories the plug-in registers its classes in.</summary>
    Public Module ArcMapCategories
        Public ReadOnly MxCommands As New ComponentCategory("0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1001")
        Public ReadOnly MxCommandBars As New ComponentCategory("0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1002")
        Public ReadOnly MxDockableWindows As New ComponentCategory("0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1003")
        Public ReadOnly MxExtension As New ComponentCategory("0B7B5A6E-1C3D-4E8F-9A21-6D4C3B2A1004")
    End Module

End Namespace

Namespace ESRI.ArcGIS.ADF.COMSupport

    ''' <summary>The real one releases ArcObjects' COM singletons; there are none here.</summary>
    Public NotInheritable Class AOUninitialize
        Public Shared Sub Shutdown()
        End Sub
    End Class

End Namespace
