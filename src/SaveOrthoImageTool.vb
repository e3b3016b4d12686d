' Defines an ArcMap command that, when clicked, passes the tool name "SaveImageTool" to a script
' in the web page hosted by a docked picture-viewer window. OnCreate stores the application, its
' dockable-window manager, the document and a named extension. OnClick uses the window manager to
' reach the viewer form and its browser. Enabled depends only on the extension's state. OnClick
' and Enabled read fields that only OnCreate sets, so OnCreate must run first.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem

<ComClass(SaveOrthoImageTool.ClassId, SaveOrthoImageTool.InterfaceId, SaveOrthoImageTool.EventsId), _
   ProgId("NavigatorForArcGISDesktop_NAV.SaveOrthoImageTool")> _
Public NotInheritable Class SaveOrthoImageTool
    Inherits BaseCommand

#Region "COM GUIDs"
    Private WithEvents m_ViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig

    Public Const ClassId As String = "775ea8e9-93fb-4ea8-b4d9-25e9657ef4d7"
    Public Const InterfaceId As String = "a2ebc55f-205a-4ebe-ac0a-f23578b17a0a"
    Public Const EventsId As String = "1f91849f-3dc2-42e0-a84e-b820a7bd24fe"
#End Region


    Private m_application As IApplication

#Region "Component Category Registration"
    <ComRegisterFunction(), ComVisible(False)> _
    Shared Sub RegisterFunction(registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction(), ComVisible(False)> _
    Shared Sub UnregisterFunction(registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)
    End Sub

    ''' <summary>
    ''' The tripled braces emit literal braces around the GUID that ComClass assigns. A ClassId of
    ''' 775ea8e9-93fb-4ea8-b4d9-25e9657ef4d7 therefore gives
    ''' HKEY_CLASSES_ROOT\CLSID\{775ea8e9-93fb-4ea8-b4d9-25e9657ef4d7}, which MxCommands then files
    ''' under the ArcMap commands component category.
    ''' </summary>
    Private Shared Sub ArcGISCategoryRegistration(registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region

    Public Sub New()
        MyBase.New()
        m_caption = "Jallenex Save Orthogonal Tool"
        m_category = "Custom Controls"  'localizable text
        m_message = "Jallenex Image Viewer Save Orthogonal Tool"
        m_toolTip = "Jallenex Save Orthogonal Image"
        m_name = GetType(SaveOrthoImageTool).Name  'unique id, non-localizable (e.g. "MyCategory_MyCommand")
        Try
            ' The icon is loaded from an embedded resource. A load failure is only traced, so the
            ' command is still created without a bitmap.
            m_bitmap = New Bitmap(GetType(SaveOrthoImageTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.SaveOrthoImageTool.gif"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try

    End Sub

    '
    ' Implementation
    '

    Overrides Sub OnCreate(ByVal hook As Object)
        If hook IsNot Nothing Then
            m_application = CType(hook, IApplication)
            ' The same hook object is cast to both interfaces, which ArcMap's application object
            ' implements.
            m_pDockWinMgr = CType(hook, IDockableWindowManager)

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then m_enabled = True _
                Else m_enabled = False
        End If

        m_pMxDoc = m_application.Document

        ' This stays Nothing when no extension with this name is loaded, and then Enabled returns
        ' False.
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
    End Sub

    Overrides Sub OnClick()
        Dim uid As New UIDClass
        uid.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        ' The fixed UID selects the dockable window whose UserData must be a PictViewForm. The
        ' cast fails at run time if UserData holds anything else.
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(uid)
        m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)

        ' InvokeScript calls the page's setTool function with one string argument, so a document
        ' must already be loaded in the browser.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"SaveImageTool"})
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            ' This override ignores the m_enabled value set in OnCreate. It returns True only when
            ' the extension was found and is currently esriESEnabled.
            If m_pExt IsNot Nothing Then
                If m_pExt.State = esriExtensionState.esriESEnabled Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End Get
    End Property
End Class
