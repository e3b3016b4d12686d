' Adds an ArcMap toolbar command, built on BaseCommand and exposed to COM, that opens a feedback
' form on each click. When ArcMap creates the command, it passes in its application object. From
' that object the command caches the document, the dockable window manager and the extension
' configuration found by name. The button is enabled only while that extension is enabled, and its
' checked flag is set from outside through Pressed or UnCheck. ClearAllTools uses the same
' late-bound Pressed(False) call to unpress a fixed set of other commands.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Reflection
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem

<ComClass(FeedBackTool.ClassId, FeedBackTool.InterfaceId, FeedBackTool.EventsId), CLSCompliant(False)> _
Public NotInheritable Class FeedBackTool
    Inherits BaseCommand

    Private m_pApp As IApplication
    Private m_pMxDoc As IMxDocument
    Private m_OcxViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pExt As IExtensionConfig
    Private m_bIsActive As Boolean = False
    Private FeedBackDialog As FeedbackForm

#Region "COM GUIDs"
    Public Const ClassId As String = "2E484FA9-D051-4C62-BB73-09581682B1C4"
    Public Const InterfaceId As String = "2E261FC0-D0EF-4197-8D30-16413339AD52"
    Public Const EventsId As String = "447D95A9-332B-4825-9B73-E95D4CE09F00"
#End Region

#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Called during COM registration with the class's registry key; MxCommands.Register adds the
    ''' class to ArcMap's command category so it can be placed on a toolbar.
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

    Public Sub New()
        MyBase.m_caption = "Jallenex Feedback Tool"
        MyBase.m_category = "Custom Controls"
        MyBase.m_message = "Jallenex Feedback Tool"
        MyBase.m_toolTip = "Jallenex Feedback Tool"
        MyBase.m_name = "FeedBackTool"
        ' The resource name must match the embedded bitmap's namespace-qualified name exactly; no
        ' Try surrounds this line, so a missing resource makes the constructor throw.
        MyBase.m_bitmap = New Bitmap(GetType(FeedBackTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.FeedbackTool.bmp"))
    End Sub

    Public Overrides Sub OnClick()
        ' Each click builds a new form and overwrites the field, so forms opened earlier stay open
        ' on their own; Show opens it modelessly and BringToFront moves it to the top of the
        ' window order.
        FeedBackDialog = New FeedbackForm
        FeedBackDialog.Activate()
        FeedBackDialog.Show()
        FeedBackDialog.BringToFront()
    End Sub

    Public Overrides Sub OnCreate(ByVal hook As Object)
        If hook IsNot Nothing Then
            If TypeOf hook Is IApplication Then
                ' The same hook object is cast to both IDockableWindowManager and IApplication, so
                ' it must implement both; when the hook is not an IApplication, every field stays
                ' Nothing.
                m_pDockWinMgr = CType(hook, IDockableWindowManager)
                m_pApp = CType(hook, IApplication)
                m_pMxDoc = CType(m_pApp.Document, IMxDocument)
                ' If no extension comes back, m_pExt stays Nothing and Enabled keeps the command
                ' disabled.
                m_pExt = m_pApp.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
            Else
                Exit Sub
            End If
        End If
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            'check if extension is on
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

    Public Sub UnCheck()
        m_checked = False
    End Sub

    ''' <summary>
    ''' m_checked is the BaseCommand flag that draws the button as pressed, and UnCheck does the
    ''' same as Pressed(False); ClearAllTools-style callers invoke Pressed by late binding, so its
    ''' name and Boolean parameter must stay as they are.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

    ''' <summary>
    ''' For each hard-coded UID in turn, finds the command item on the document's command bars and
    ''' calls Pressed(False) on its command through late binding; each listed command needs a public
    ''' Pressed(Boolean), and a UID that Find does not resolve makes the call fail and skips the
    ''' rest.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim pUID As UID
        Dim pToolBars As ICommandBars
        Dim pCmdItem As ICommandItem

        pUID = New UID
        pUID.Value = "{55a34c4b-edc9-4680-bbef-915aabee1b79}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{64142487-07b8-43e6-a42f-1f9e386dd558}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{10b73483-9550-44f2-9cc3-549f0a8a12bc}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{d81cd603-b243-4b38-84d0-aa5c5b7b418d}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{898a022d-bede-421d-a6e0-6d79a9655325}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
        pUID.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        pToolBars = m_pApp.Document.CommandBars
        pCmdItem = pToolBars.Find(pUID)
        CObj(pCmdItem.Command).Pressed(False)
    End Sub
End Class
