' Defines an ArcMap command that opens a settings form and keeps reusing one form instance until
' the form reports a change. OnCreate stores the application, the document and a named extension,
' and subscribes to SettingsForm.SettingsChanged. OnClick creates a form only when m_bIsActive is
' False, then shows and raises it. The SettingsChanged handler clears that flag, so the next click
' builds a fresh form.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports System.Diagnostics

<ComClass("4CECD3F5-164F-4c36-B4CF-4C459A09C815", "240D395B-F9D2-4fe2-B8FC-EBAF17CC5041", "AC6B0C23-7E9C-45c7-8E5C-12673B56EC97")> _
Public NotInheritable Class Settings
    Inherits ESRI.ArcGIS.ADF.BaseClasses.BaseCommand
    Private m_pApp As IApplication
    Private m_pMxDoc As IMxDocument
    Private SettingsDialog As SettingsForm
    Private m_pExt As IExtensionConfig
    ''' <summary>
    ''' When this is False, the next click creates a new SettingsForm. When it is True, the existing
    ''' SettingsDialog is shown again.
    ''' </summary>
    Dim m_bIsActive As Boolean = False

#Region "COM Registration Function"
    ''' <summary>
    ''' Because the parameter is a String, the registration framework passes the class's registry
    ''' key path, which goes straight to MxCommands.
    ''' </summary>
    <ComRegisterFunction()> _
  Public Shared Sub Reg(ByVal regKey As String)
        MxCommands.Register(regKey)
    End Sub
    <ComUnregisterFunction()> _
  Public Shared Sub Unreg(ByVal regKey As String)
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    Public Const ClassId As String = "4CECD3F5-164F-4c36-B4CF-4C459A09C815"
    Public Const InterfaceId As String = "240D395B-F9D2-4fe2-B8FC-EBAF17CC5041"
    Public Const EventsId As String = "AC6B0C23-7E9C-45c7-8E5C-12673B56EC97"


    Private WithEvents SettingsTool As SettingsForm

    Public Sub New()
        MyBase.New()

        m_caption = "Jallenex Connect Settings"
        m_category = "Custom Controls"  'localizable text
        m_message = "Jallenex Connect Settings"
        m_toolTip = "Jallenex Connect Settings"
        m_name = GetType(Settings).Name
        ' This is not wrapped in a Try, so a failure to read the embedded image propagates out of
        ' the constructor.
        m_bitmap = New Bitmap(GetType(Settings).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.ToggleButton.bmp"))

    End Sub

    Overrides Sub OnClick()

        If Not m_bIsActive Then
            SettingsDialog = New SettingsForm
        End If
        m_bIsActive = True
        ' The same sequence runs for a new or reused form: it shows the form modelessly and brings
        ' it above other windows.
        SettingsDialog.Activate()
        SettingsDialog.Show()
        SettingsDialog.BringToFront()
    End Sub


    Overrides Sub OnCreate(ByVal hook As Object)
        If hook IsNot Nothing Then
            If TypeOf hook Is IApplication Then
                m_pApp = CType(hook, IApplication)
                m_pMxDoc = CType(m_pApp.Document, IMxDocument)
                m_pExt = m_pApp.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
            End If
        End If
        ' AddHandler names the event through the type SettingsForm, so it subscribes to a Shared
        ' event. This runs even when the hook is not an IApplication.
        AddHandler SettingsForm.SettingsChanged, AddressOf SettingsChanged

    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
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

    Private Sub SettingsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsTool.SettingsChanged
        Trace.WriteLine("!!!!!!!! Setings.vb  EVENT SettingsChanged")
        ' The next OnClick will then replace SettingsDialog with a new SettingsForm instead of
        ' reshowing the current one.
        m_bIsActive = False
    End Sub
End Class
