' Adds an ArcMap command that switches a browser-hosted picture viewer, kept in a dockable window,
' into its height tool mode. OnCreate caches the application, document, window manager and the
' extension found by name, then unpresses a fixed list of related commands. Each click locates the
' viewer's dockable window and takes its PictViewForm from UserData. It then calls the page's
' setTool script with "HeightTool", unpresses the listed commands and marks itself checked. The
' button is enabled only while the extension is in the enabled state.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Reflection
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem


<ComClass(HeightTool.ClassId, HeightTool.InterfaceId, HeightTool.EventsId), CLSCompliant(False)> _
<ProgId("NavigatorForArcGISDesktop_NAV.HeightTool")> _
Public NotInheritable Class HeightTool
    Inherits BaseCommand

#Region "COM Registration Function(s)"
    <ComRegisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)

    End Sub

#Region "ArcGIS Component Category Registrar generated code"
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The doubled braces are escapes, so a class GUID of a1759975-44df-46ff-abef-83c7a1ade151
        ' yields HKEY_CLASSES_ROOT\CLSID\{a1759975-44df-46ff-abef-83c7a1ade151}.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)

    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)

    End Sub

#End Region
#End Region

    Private WithEvents m_ViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig

#Region "COM GUIDs"
    Public Const ClassId As String = "a1759975-44df-46ff-abef-83c7a1ade151"
    Public Const InterfaceId As String = "53dd439d-4a18-437f-a264-9d3e311fb546"
    Public Const EventsId As String = "82820cb1-b3a6-4102-8dd6-7c34ba7094fe"
#End Region

    Public Sub New()
        MyBase.m_caption = "Jallenex Height Tool"
        MyBase.m_category = "Custom Controls"
        MyBase.m_message = "Jallenex Image Viewer Height Tool"
        MyBase.m_toolTip = "Jallenex Height Tool"
        MyBase.m_name = "HeightTool"

        Try
            ' A missing or unreadable bitmap resource is only traced under the "Invalid Bitmap"
            ' category, so the command is still built, just without an image.
            MyBase.m_bitmap = New Bitmap(GetType(HeightTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.HeightTool.bmp"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

    Private m_application As IApplication

    Public Overrides Sub OnCreate(ByVal hook As Object)
        If hook IsNot Nothing Then
            m_application = CType(hook, IApplication)
            m_pDockWinMgr = CType(hook, IDockableWindowManager)
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If
        End If

        ' Document and extension are looked up once, at creation; Enabled later reads only m_pExt,
        ' so an extension not found here keeps the button disabled.
        m_pMxDoc = CType(m_application.Document, IMxDocument)
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
        ClearAllTools()
        ' A new tool starts unpressed; only a click presses it.
        m_checked = False

    End Sub
    Public Overrides Sub OnClick()
        Dim pUID As UID = New UID
        ' Identifies the dockable window that hosts the viewer; its UserData must be a
        ' PictViewForm, or the cast that follows throws.
        pUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(pUID)
        m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)
        ' Runs the setTool function of the page loaded in POLWebBrowser with the single argument
        ' "HeightTool"; the browser's Document is only available once a page has loaded.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"HeightTool"})
        ' The list includes this class's own ClassId, so ClearAllTools also calls Pressed(False)
        ' on this tool; setting m_checked only afterwards is what leaves this button pressed and
        ' the others released.
        ClearAllTools()
        m_checked = True
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            If Not m_pExt Is Nothing Then
                If (m_pExt.State = esriExtensionState.esriESEnabled) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Target of the late-bound Pressed(False) calls made by ClearAllTools, including this class's
    ''' own; the name and Boolean parameter must stay as they are for those calls to bind.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

    ''' <summary>
    ''' Walks a fixed UID list that differs from FeedBackTool's, finding each command item on the
    ''' document's command bars and calling Pressed(False) through late binding; every listed
    ''' command needs a public Pressed(Boolean), and a UID that Find does not resolve stops the
    ''' remaining calls with an exception.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim pUID As UID
        Dim pToolBars As ICommandBars
        Dim pCmdItem As ICommandItem

        pUID = New UID
        pUID.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        ' The UID object is reused with a new Value before each Find, and the command bars are
        ' read again from the document each time.
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        pToolBars = m_application.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
    End Sub

End Class
