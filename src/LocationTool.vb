' Adds an ArcMap toolbar command that puts the embedded web viewer into its location mode. The
' constructor sets the caption, tooltip and bitmap that BaseCommand shows. OnCreate stores the
' application hook and finds the extension whose state drives Enabled. OnClick reaches the viewer
' form through a dockable window, calls a script function in its browser page, unpresses a fixed
' list of viewer commands and then marks itself checked. OnCreate must run before OnClick or
' Enabled, since both rely on the fields it sets.
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.SystemUI
Imports ESRI.ArcGIS.esriSystem
''' <summary>
''' The ComClass and ProgId attributes expose the command to COM under the GUIDs below, which the
''' registration functions write under the CLSID key so ArcMap can find it.
''' </summary>
<ComClass(LocationTool.ClassId, LocationTool.InterfaceId, LocationTool.EventsId)> _
<ProgId("NavigatorForArcGISDesktop_NAV.LocationTool")> _
<CLSCompliant(False)> _
Public NotInheritable Class LocationTool
    Inherits BaseCommand

#Region "COM GUIDs"
    ''' <summary>
    ''' ClassId is also one of the UIDs that ClearAllTools in this class and in LogOutTool look up,
    ''' so changing it means updating those lists.
    ''' </summary>
    Public Const ClassId As String = "e530f465-9f17-4b78-b84d-4369d5d04a4d"
    Public Const InterfaceId As String = "25a22901-c056-4f34-b8b4-2d3770372169"
    Public Const EventsId As String = "8393a9cd-b851-4cd7-875d-bccac3aaa646"
#End Region

#Region "COM Registration Function(s)"
    <ComRegisterFunction(), ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As System.Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)

        'Add any COM registration code after the ArcGISCategoryRegistration() call
    End Sub

    <ComUnregisterFunction(), ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As System.Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)

        'Add any COM unregistration code after the ArcGISCategoryUnregistration() call
    End Sub

#Region "ArcGIS Component Category Registrar generated code"
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As System.Type)
        ' The doubled braces are escapes in String.Format, so the GUID comes out wrapped in single
        ' braces, as HKEY_CLASSES_ROOT\CLSID\{guid}.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)

    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As System.Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)

    End Sub

#End Region
#End Region

#Region "Class Declarations"
    ''' <summary>
    ''' Reassigned on each click from the dockable window's UserData, so it holds whichever form
    ''' instance that window currently hosts.
    ''' </summary>
    Private WithEvents m_ViewerForm As PictViewForm
    Dim m_pDockWinMgr As IDockableWindowManager
    Dim m_pDockWin As IDockableWindow
    Dim m_pMxDoc As IMxDocument
    Dim m_pExt As IExtensionConfig
    Private m_application As IApplication

#End Region
#Region "Class constructor"
    Public Sub New()
        MyBase.New()
        MyBase.m_caption = "Jallenex Location Tool"
        MyBase.m_category = "Custom Controls"

        MyBase.m_message = "Jallenex Image Viewer Location Tool"

        MyBase.m_toolTip = "Jallenex Location Tool"
        MyBase.m_name = "LocationTool"

        Try

            ' The resource name must match the embedded bitmap's namespace plus file name; if no
            ' such resource exists the Bitmap constructor throws, and the catch only traces the
            ' message, leaving the command without an icon.
            MyBase.m_bitmap = New System.Drawing.Bitmap(GetType(LocationTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.LocateTool.bmp"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try

    End Sub
    Public Overrides Sub OnCreate(ByVal hook As Object)

        ' hook must not be Nothing: otherwise m_application stays unset and the document lookup
        ' after this block fails.
        If Not hook Is Nothing Then
            m_application = hook ' hook

            ' The same hook object is converted implicitly to IDockableWindowManager; OnClick
            ' relies on this to locate the viewer window.
            m_pDockWinMgr = hook

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
                MyBase.m_enabled = True


            Else
                MyBase.m_enabled = False

            End If

        End If
        m_pMxDoc = CType(m_application.Document, IMxDocument)
        ' m_pExt stays Nothing if no extension with this name is loaded, and Enabled then returns
        ' False.
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")

        ' Runs as ArcMap creates the command, so every tool in the list must already be on the
        ' command bars, or ClearAllTools throws.
        ClearAllTools()
        ' This command starts unpressed; only a click presses it.
        MyBase.m_checked = False

    End Sub

    Public Overrides Sub OnClick()
        Dim pUID As UID = New UIDClass()
        ' This fixed UID names the dockable window that hosts the viewer; its UserData is
        ' converted implicitly to PictViewForm, which fails if the window is not found or holds
        ' another type.
        pUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(pUID)
        m_ViewerForm = m_pDockWin.UserData

        ' Calls the JavaScript function setTool in the loaded page with the tool name; Document is
        ' Nothing until the browser has loaded a page.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"LocationTool"})
        ' The list in ClearAllTools includes this class's own ClassId, so it unpresses this
        ' command too; setting m_checked only after it leaves this command shown as pressed.
        ClearAllTools()
        MyBase.m_checked = True
    End Sub

    ''' <summary>
    ''' True only when the extension found in OnCreate exists and is in the esriESEnabled state, so
    ''' turning the extension off disables the button.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            If Not m_pExt Is Nothing Then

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
    ''' Public so other commands can unpress this one through the late-bound Pressed(False) calls in
    ''' their ClearAllTools.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        MyBase.m_checked = state
    End Sub

#End Region

    ''' <summary>
    ''' Looks up each listed UID on the document's command bars and calls Pressed(False) on the
    ''' command behind it through late binding, so the viewer tools drop their checked state
    ''' together. If Find returns Nothing for a UID, the call on its Command throws, and a listed
    ''' command with no public Pressed method fails at run time.
    ''' </summary>
    Private Sub ClearAllTools()

        Dim pUID As New UID
        Dim pCommandBars As ICommandBars
        Dim pCommandItem As ICommandItem

        pUID.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}" 'UID for zoom in tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}" 'UID for zoom out tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}" 'UID for Pan tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}" 'UID for Full Extent tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}" 'UID for Point tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        ' This UID equals LocationTool.ClassId, so this step unpresses the command running this
        ' code.
        pUID.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}" 'UID for Get Image tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}" 'UID for Pointer Ex tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}" 'UID for Compass tool
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)

        pUID.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}" 'UID for the inverted Pointer Ex tool.
        pCommandBars = m_application.Document.CommandBars
        pCommandItem = pCommandBars.Find(pUID, False, False)
        CObj(pCommandItem.Command).Pressed(False)


    End Sub
End Class
