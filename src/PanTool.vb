' Implements a pan command for ArcMap that, when clicked, switches an embedded web viewer into pan
' mode and shows itself as the one pressed tool among a group of related commands. COM
' registration adds the class to the ArcMap commands category. OnCreate caches the application,
' document, dockable window manager and extension, and OnClick finds the viewer form in a dockable
' window and calls a script function in its browser. The tools keep only one of them pressed by
' calling each other's Pressed method through late binding: ClearAllTools unpresses every listed
' command, this one included, and only then does OnClick set the checked state.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.SystemUI
Imports ESRI.ArcGIS.esriSystem
Imports System.Web
Imports System.Web.HttpUtility

Imports System.Reflection

''' <summary>
''' ClassId and the uid in ClearAllTools that unpresses this tool must hold the same value.
''' </summary>
<ComClass(PanTool.ClassId, PanTool.InterfaceId, PanTool.EventsId)> _
<CLSCompliant(False)> _
<ProgId("NavigatorForArcGISDesktop_NAV.PanTool")> _
Public NotInheritable Class PanTool
    Inherits BaseCommand

#Region "Component Category Registration"
    ''' <summary>
    ''' Runs when the assembly is registered for COM and only hands the type to the category helper
    ''' below.
    ''' </summary>
    <ComRegisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        'Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)

    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        'Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)

    End Sub

#Region "ArcGIS Component Category Registrar generated code"
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' Doubled braces in the format string are literal braces, so a type GUID g gives
        ' HKEY_CLASSES_ROOT\CLSID\{g}, the key that MxCommands places in the ArcMap commands
        ' category.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub
    ''' <summary>
    ''' Builds the key exactly as registration does, so the category entry is removed from the same
    ''' CLSID.
    ''' </summary>
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' This is also the COM CLSID registered above, so changing it requires the matching GUID in
    ''' ClearAllTools to change with it.
    ''' </summary>
    Public Const ClassId As String = "79d1d39f-ce0b-46bd-9bce-40db1c820085" 'hot key did not store using manual id
    Public Const InterfaceId As String = "801345cd-aff8-49e4-bda0-aea25d863247"
    Public Const EventsId As String = "0dee8f80-0a91-4fba-9705-6daaf5b39963"

    Private WithEvents m_ViewerForm As PictViewForm

    ''' <summary>
    ''' Set in OnCreate and OnClick, and read by OnClick and Enabled.
    ''' </summary>
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig


    Public Sub New()
        MyBase.New()

        Me.m_category = ""
        Me.m_caption = ""
        Me.m_message = ""
        Me.m_toolTip = "Pan Tool"
        Me.m_name = ""

        Me.m_caption = "Jallenex Pan Tool"
        Me.m_category = "Custom Controls"
        Me.m_message = "Jallenex Image Viewer Pan Tool"
        Me.m_toolTip = "Jallenex Pan Tool"
        Me.m_name = "PanTool"

        ' If the embedded image is missing or unreadable, only a trace message is written, so
        ' construction still completes.
        Try
            Me.m_bitmap = New Bitmap(GetType(PanTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.pan_1.gif"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

    Private m_application As IApplication

    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
            m_application = CType(hook, IApplication)
            m_pDockWinMgr = CType(hook, IDockableWindowManager)

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If
        End If
        ' FindExtensionByName can yield Nothing, and Enabled then reports the tool as disabled.
        m_pMxDoc = CType(m_application.Document, IMxDocument)
        m_pExt = CType(m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV"), IExtensionConfig)
        ' Starts with every listed tool unpressed, this one included.
        ClearAllTools()
    End Sub

    ''' <summary>
    ''' ClearAllTools also unpresses this tool, so m_checked must be set after it; swapping the two
    ''' steps would leave no tool pressed.
    ''' </summary>
    Public Overrides Sub OnClick()
        Dim pFrmUID As UID
        pFrmUID = New UIDClass
        'dockable window dont use the Add_in just the actual guid
        pFrmUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        ' The window is found by its own GUID, and its UserData must be the PictViewForm whose
        ' browser document defines the setTool script function.
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(pFrmUID)
        m_ViewerForm = m_pDockWin.UserData

        'set the mode by calling JS that sets a variable
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New [Object]() {"PanTool"})

        'mark others as non selected
        ClearAllTools()

        'Marked as selected
        m_checked = True

    End Sub

    ''' <summary>
    ''' Availability follows the extension: true only when it was found and its State is
    ''' esriESEnabled, so turning the extension off greys out the tool.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            'Return true if the extension is enabled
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
    ''' Kept public so ClearAllTools, here and in sibling tools, can reach it through late binding
    ''' on the command object; renaming it or changing its signature would make those calls fail
    ''' only at run time.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        'mark the tool as selected
        m_checked = state
    End Sub

    ''' <summary>
    ''' Each block looks up a command in the document's command bars by UID and calls Pressed(False)
    ''' on it late-bound, so every listed command must be loaded and must expose a public
    ''' Pressed(Boolean).
    ''' </summary>
    Private Sub ClearAllTools()
        'set all pressing other jallenex tools and any other default esri selected tools
        Dim uid As New UIDClass : Dim comItem As ICommandItem
        Dim cmds As ICommandBars
        uid.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"   ' Zoom In
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"  ' Zoom Out
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}" ' Zoom to whole ext
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}" ' center or roam
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}" ' look around
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}" ' gps loc
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}" ' center on polygon
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        ' This tool's own ClassId; OnClick relies on it being cleared here before it sets
        ' m_checked.
        uid.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

        uid.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}" 'mark map features command
        cmds = m_application.Document.CommandBars
        comItem = cmds.Find(uid, False, False)
        CObj(comItem.Command).Pressed(False)

    End Sub
End Class
