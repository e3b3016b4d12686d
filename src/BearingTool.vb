Imports System.Runtime.InteropServices

Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.SystemUI

''' <summary>
''' ArcMap command registered through COM. It shares its registration, OnCreate, OnClick, Enabled
''' and ClearAllTools logic with AreaTool and differs in its GUIDs, captions, icon resource and the
''' tool string sent to the page.
''' </summary>
<ComClass(BearingTool.ClassId, BearingTool.InterfaceId, BearingTool.EventsId)> _
<ProgId("NavigatorForArcGISDesktop_NAV.BearingTool")> _
<CLSCompliant(False)> _
Public NotInheritable Class BearingTool
    Inherits BaseCommand

#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Runs during COM registration of the assembly. The category step is what lets ArcMap list the
    ''' command.
    ''' </summary>
    <ComRegisterFunction(), ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As System.Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)

        'Add any COM registration code after the ArcGISCategoryRegistration() call
    End Sub

    <ComVisible(False), ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal registerType As System.Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)

        'Add any COM unregistration code after the ArcGISCategoryUnregistration() call
    End Sub

#Region "ArcGIS Component Category Registrar generated code"
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' For a type GUID of 0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a this yields
        ' HKEY_CLASSES_ROOT\CLSID\{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}, because {{ and }} are
        ' escaped literal braces.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Removes the same key from ArcMap's command category on unregistration.
        MxCommands.Unregister(regKey)
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Repeated as the second literal UID in ClearAllTools of both tool classes, so the copies must
    ''' be kept in step.
    ''' </summary>
    Public Const ClassId As String = "0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a"
    Public Const InterfaceId As String = "500caad8-f88a-4d47-838d-3926c79793a4"
    Public Const EventsId As String = "542a97dd-254f-4842-b7ad-2a4cb1cbcd9f"
    Private m_application As IApplication
    Private WithEvents m_ViewerForm As PictViewForm

    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    ''' <summary>
    ''' Found by extension name in OnCreate and read by Enabled on every query.
    ''' </summary>
    Private m_pExt As IExtensionConfig
    Public Sub New()
        MyBase.New()

        'base class members
        m_caption = "Jallenex Bearing Tool"
        m_category = "Custom Controls"
        m_message = "Jallenex Image Viewer Bearing Tool"
        m_toolTip = "Jallenex Bearing Tool"
        m_name = "BearingTool"

        Try
            ' The manifest resource name combines the root namespace with the file name. A failed
            ' load is traced and leaves the command with no icon.
            m_bitmap = New Bitmap(GetType(BearingTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.BearingTool.bmp"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

    'Implementation
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
            m_application = CType(hook, IApplication)
            ' The hook is cast twice because the ArcMap application object acts as both the
            ' application and the dockable window manager.
            m_pDockWinMgr = CType(hook, IDockableWindowManager)
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If
        End If
        m_pMxDoc = CType(m_application.Document, IMxDocument)
        ' Enabled returns False for as long as this lookup yields Nothing.
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
        ClearAllTools()
        m_checked = False
    End Sub

    Public Overrides Sub OnClick()
        Dim uid As ESRI.ArcGIS.esriSystem.UID
        uid = New ESRI.ArcGIS.esriSystem.UIDClass
        ' Same dockable window UID as AreaTool, so both tools address the same dockable window and
        ' its viewer form.
        uid.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(uid)
        m_ViewerForm = m_pDockWin.UserData
        ' Passes BearingTool as the single argument of the page's setTool script function.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"BearingTool"})
        ' Unchecking comes before checking. The list includes this tool's own ClassId, so swapping
        ' these two lines would leave the tool unpressed.
        ClearAllTools()
        m_checked = True
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            If (Not m_pExt Is Nothing) Then
                ' True only when the extension exists and is enabled; m_enabled from OnCreate
                ' plays no part.
                If m_pExt.State = esriExtensionState.esriESEnabled Then Return True Else Return False
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Target of the late-bound Pressed(False) calls made by ClearAllTools in both tools.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

    ''' <summary>
    ''' Looks up each hard-coded UID across the command bars and unchecks the found command through
    ''' a late-bound Pressed call, so every listed command must be findable and must have that
    ''' method.
    ''' </summary>
    Private Sub ClearAllTools()
        'uncheck all other tools
        Dim uid As ESRI.ArcGIS.esriSystem.UID = New ESRI.ArcGIS.esriSystem.UIDClass
        uid.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        Dim commandBars As ICommandBars = m_application.Document.CommandBars
        Dim commandItem As ICommandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)


        ' The remaining UIDs follow the same find-and-uncheck pattern.
        uid.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

    End Sub
End Class
