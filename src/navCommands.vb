' Two ArcMap commands, DistanceTool and ElevationTool, each choose a tool in a web page shown by a
' viewer form inside a dockable window. A click calls the page's setTool script function with the
' command's name, then makes that command the only pressed one among nine commands found by UID.
' OnCreate caches the application, the dockable window manager and the extension that gates
' Enabled. The two classes share no fields and coordinate only through ArcMap's command bars.
' Option Strict Off is required because the Pressed calls in ClearAllTools are late-bound on
' Object.
Option Strict Off

Imports System.Runtime.InteropServices

Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.ADF
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs

Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.SystemUI



#Region "Distance Tool"
''' <summary>
''' ClassId below must stay as it is, because both tools' ClearAllTools look this command up by
''' that value.
''' </summary>
<ComClass(DistanceTool.ClassId, DistanceTool.InterfaceId, DistanceTool.EventsId), ProgId("NavigatorForArcGISDesktop_NAV.DistanceTool"), CLSCompliant(False)> _
Public NotInheritable Class DistanceTool
    Inherits BaseCommand

    ''' <summary>
    ''' Refetched from the dockable window's UserData on every click, so it stays Nothing until the
    ''' first OnClick.
    ''' </summary>
    Private WithEvents m_ViewerForm As PictViewForm
    ''' <summary>
    ''' The same hook object as m_application, cast to a second interface ArcMap's application
    ''' implements.
    ''' </summary>
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    ''' <summary>
    ''' Stays Nothing when no extension of that name is loaded, which keeps Enabled False.
    ''' </summary>
    Private m_pExt As IExtensionConfig
    Private m_application As IApplication

#Region "Class Factory Component Category Registration function"

    ''' <summary>
    ''' COM registration entry point; it adds the class to ArcMap's commands component category so
    ''' the command appears in ArcMap's customize list.
    ''' </summary>
    <ComVisible(False)> _
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub
    <ComVisible(False)> _
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The doubled braces are literal braces in String.Format, so this class yields
        ' "HKEY_CLASSES_ROOT\CLSID\{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}".
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region

    Public Const ClassId As String = "65ed2eab-43ff-4eb5-8d46-a44c92476f5a"
    Public Const InterfaceId As String = "d00640a1-c417-4b79-bb0c-96bd7da036c7"
    Public Const EventsId As String = "44919101-0171-4e75-83f1-4edd2cab1a1a"

    ''' <summary>
    ''' Caption, category, message and tooltip are the texts ArcMap shows for the command.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_caption = "AeroView Distance Tool"
        m_category = "Custom Controls"
        m_message = "AeroView Distance Tool"
        m_toolTip = "AeroView Distance Tool"
        m_name = "DistanceTool"

        Try
            ' If the embedded resource is absent, the stream is Nothing and constructing the
            ' Bitmap fails; the Catch traces the message so the command still loads, just without
            ' an icon.
            m_bitmap = New System.Drawing.Bitmap(GetType(DistanceTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.DistTool.bmp"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

    ''' <summary>
    ''' ArcMap passes its application object as hook; the dockable window manager comes from that
    ''' same object, so OnClick depends on this having run first.
    ''' </summary>
    Overrides Sub OnCreate(ByVal hook As Object)

        If (Not hook Is Nothing) Then
            m_application = CType(hook, IApplication)
            m_pDockWinMgr = CType(hook, IDockableWindowManager)
            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If
        End If

        m_pMxDoc = CType(m_application.Document, IMxDocument)

        ' The lookup is by extension name; the cast of a missing extension is simply Nothing.
        m_pExt = CType(m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV"), IExtensionConfig)
        ' A new tool starts unpressed; only a click presses it.
        ClearAllTools()
        m_checked = False
    End Sub

    ''' <summary>
    ''' Selects this tool in the page, then updates button states; the order matters because
    ''' ClearAllTools also unpresses this command.
    ''' </summary>
    Public Overrides Sub OnClick()

        Dim uidDocking As UID
        uidDocking = New UIDClass
        ' UID of the dockable window whose UserData the cast below requires to be a PictViewForm.
        uidDocking.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(uidDocking)
        m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)
        ' The string argument must match a tool name that the page's setTool script understands,
        ' and the browser's Document must already be loaded for InvokeScript to reach it.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"DistanceTool"})
        ClearAllTools()
        ' Set after ClearAllTools, which has just reset this command to unpressed through its own
        ' UID.
        m_checked = True
    End Sub

    ''' <summary>
    ''' ArcMap polls this to grey out the button, so the command is clickable only while the
    ''' extension exists and is in the enabled state.
    ''' </summary>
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

    ''' <summary>
    ''' Public so that ClearAllTools in either class can reach it through a late-bound call;
    ''' m_checked is what BaseCommand reports as the checked state.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

    ''' <summary>
    ''' Walks nine command UIDs, looking each one up in the document's command bars and calling
    ''' Pressed(False) on it, which gives radio-button behaviour across the set.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim MyUID As UID
        Dim pBars As ICommandBars
        Dim pCmdItem As ICommandItem

        MyUID = New UIDClass
        MyUID.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        ' Casting to Object makes the call late-bound, so it compiles for any command class; at
        ' run time each found command must expose a public Pressed(Boolean), otherwise the call
        ' throws.
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        ' This command's own ClassId, so a click briefly unpresses itself before OnClick sets it
        ' again.
        MyUID.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

    End Sub

End Class
#End Region

#Region "Elevation Tool"
''' <summary>
''' As in DistanceTool, ClassId must equal the matching entry in both ClearAllTools lists.
''' </summary>
<ComClass(ElevationTool.ClassId, ElevationTool.InterfaceId, ElevationTool.EventsId), ProgId("NavigatorForArcGISDesktop_NAV.ElevationTool"), CLSCompliant(False)> _
Public NotInheritable Class ElevationTool
    Inherits BaseCommand

    ''' <summary>
    ''' Same roles as the DistanceTool fields; each tool keeps its own references.
    ''' </summary>
    Private WithEvents m_ViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig
    Private m_application As IApplication

#Region "Class Factory Component Category Registration function"

    <ComVisible(False)> _
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub
    <ComVisible(False)> _
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region

    ''' <summary>
    ''' Equals the fourth UID in each ClearAllTools list.
    ''' </summary>
    Public Const ClassId As String = "3c4debe0-bcd9-44dc-b5dd-b2398dba0121"
    Public Const InterfaceId As String = "4a28da0c-7bb2-4179-9c37-3bf9ab2f29ac"
    Public Const EventsId As String = "a622b50f-2553-451f-a93e-92308f7bf566"

    ''' <summary>
    ''' Mirrors the DistanceTool constructor, loading ElevTool.bmp with the same fallback when the
    ''' resource is missing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_caption = "AeroView Elevation Tool"
        m_category = "Custom Controls"
        m_message = "AeroView Image Viewer Elevation Tool"
        m_toolTip = "AeroView Elevation Tool"
        m_name = "ElevationTool"

        Try
            m_bitmap = New System.Drawing.Bitmap(GetType(ElevationTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.ElevTool.bmp"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

    ''' <summary>
    ''' Same wiring as DistanceTool.OnCreate: the hook supplies both application and dockable window
    ''' manager.
    ''' </summary>
    Overrides Sub OnCreate(ByVal hook As Object)

        If (Not hook Is Nothing) Then
            m_application = CType(hook, IApplication)
            m_pDockWinMgr = CType(hook, IDockableWindowManager)
            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If
        End If

        m_pMxDoc = CType(m_application.Document, IMxDocument)

        m_pExt = CType(m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV"), IExtensionConfig)
        ' As in DistanceTool, a new tool starts unpressed.
        ClearAllTools()
        m_checked = False
    End Sub

    ''' <summary>
    ''' Drives the same dockable window and page as DistanceTool; the page's active tool is
    ''' whichever name was passed to setTool last.
    ''' </summary>
    Public Overrides Sub OnClick()

        Dim uidDocking As UID
        uidDocking = New UIDClass
        uidDocking.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(uidDocking)
        m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"ElevationTool"})
        ' Must run before m_checked is set, because this list includes this command's UID.
        ClearAllTools()
        m_checked = True
    End Sub

    ''' <summary>
    ''' Uses the same extension test as DistanceTool, so both tools enable and disable together.
    ''' </summary>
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

    ''' <summary>
    ''' Target of the late-bound Pressed(False) calls made by both ClearAllTools methods.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

    ''' <summary>
    ''' Holds the same nine UIDs in the same order as DistanceTool's list; a new tool in the group
    ''' needs its ClassId added to both lists and a public Pressed(Boolean) method.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim MyUID As UID
        Dim pBars As ICommandBars
        Dim pCmdItem As ICommandItem

        MyUID = New UIDClass
        MyUID.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        ' ElevationTool's own ClassId, so it is also unpressed here before OnClick sets it again.
        MyUID.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

        MyUID.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        pBars = m_application.Document.CommandBars
        pCmdItem = pBars.Find(MyUID, False, False)
        CType(pCmdItem.Command, Object).Pressed(False)

    End Sub

End Class
#End Region
