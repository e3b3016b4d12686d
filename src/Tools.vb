' Adds two ArcMap toolbar commands, a help button and an identify tool, plus an installer that
' registers the assembly for COM. When the installer registers the assembly, COM registration
' calls each command's ComRegisterFunction, which adds the class to the ArcMap commands category.
' At startup ArcMap calls OnCreate with the application, which caches the document, the dockable
' window manager and the named extension. The Enabled property depends only on that extension's
' state. On click, each command fetches a shared dockable window form and then unchecks nine
' related tools by UID through late-bound Pressed(False) calls.
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework
Imports System.Drawing
Imports System.Runtime.InteropServices

''' <summary>
''' The ComClass IDs below give the command its COM identity, and ProgId is its registered name;
''' changing a GUID makes it a different command to ArcMap.
''' </summary>
<ComClass(HelpTool.ClassId, HelpTool.InterfaceId, HelpTool.EventsId), _
 ProgId("NavigatorForArcGISDesktop_NAV.HelpTool")> _
Public NotInheritable Class HelpTool : Inherits BaseCommand
#Region "COM Registration Function(s)"
    ''' <summary>
    ''' COM registration calls this with this type, both when the installer registers the assembly
    ''' and when the assembly is registered by hand.
    ''' </summary>
    <ComRegisterFunction(), ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub
    <ComUnregisterFunction(), ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The doubled braces are literal braces around the type's GUID, so the key reads
        ' HKEY_CLASSES_ROOT\CLSID\{guid}, the form MxCommands.Register expects.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Adds the class to the ArcMap commands component category so ArcMap can offer it as a
        ' command.
        MxCommands.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region

    ''' <summary>
    ''' These fields are filled in OnCreate and OnClick; OnClick and ClearAllTools rely on OnCreate
    ''' having already run with a non-null hook.
    ''' </summary>
    Private WithEvents m_ViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument

    ''' <summary>
    ''' This stays Nothing when no extension with the searched name is found, which makes Enabled
    ''' return false.
    ''' </summary>
    Private m_pExt As IExtensionConfig


    Public Const ClassId As String = "BB57783E-F8C0-4ee0-96D1-77F5220E6F7D"
    Public Const InterfaceId As String = "9C15ED66-F3A5-4d9d-B19C-BB37DCAF6CB8"
    Public Const EventsId As String = "8C33582F-5E4C-46e3-941B-936AE1E5F272"
    Private m_application As IApplication

    Public Sub New()

        m_caption = "Help"                   ' Localizable
        m_category = "Custom Controls" ' Localizable text 
        m_message = "Skylens Help"    ' Localizable
        m_toolTip = "Skylens Help"    ' Localizable
        m_name = "HelpTool"              ' Unique id     
        Try
            ' The image is an embedded resource; a missing resource or an unreadable image is
            ' caught and traced, and the command is then built without a bitmap.
            m_bitmap = New Bitmap(GetType(HelpTool).Assembly.GetManifestResourceStream( _
              "NavigatorForArcGISDesktop_NAV.help.bmp"))
        Catch e As Exception
            Trace.WriteLine(e.Message, "Invalid Bitmap")
        End Try
    End Sub

    ''' <summary>
    ''' ArcMap passes the application object as the hook; everything later in this class reaches the
    ''' document and the command bars through it.
    ''' </summary>
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
            m_application = CType(hook, IApplication)
            'Disable if it is not ArcMap
            m_pDockWinMgr = hook
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If

        End If
        m_pMxDoc = m_application.Document
        ' Enabled reads the state of the extension found here, so the button follows that
        ' extension being switched on or off.
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")

    End Sub
    ''' <summary>
    ''' Opens the help page and then releases every related tool, so no map tool stays checked after
    ''' Help is clicked. This class's own ClassId is not among the nine UIDs that ClearAllTools
    ''' clears.
    ''' </summary>
    Public Overrides Sub OnClick()
        Dim iUID As ESRI.ArcGIS.esriSystem.UID
        iUID = New UIDClass()
        iUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"

        ' The UID names the dockable window that hosts the viewer form; UserData returns that
        ' form.
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(iUID)
        m_ViewerForm = m_pDockWin.UserData()

        ' Process.Start hands the address to the shell, which opens it with the system's default
        ' handler for it.
        Process.Start("http://help.example/docs/Skylens for ArcGIS Desktop - Connect Help.htm")
        ClearAllTools()
    End Sub
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            ' The result comes only from the extension: true when it exists and its state is
            ' esriESEnabled, false when it is missing or in any other state.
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
    ''' Public, so that ClearAllTools in either class can reach it by late binding; m_checked drives
    ''' the checked look of the button.
    ''' </summary>
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

    ''' <summary>
    ''' Each block sets the shared UID to a new value, finds that command in the document's command
    ''' bars and calls its Pressed method with False.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim commandBars As ICommandBars
        Dim commandItem As ICommandItem

        Dim uid As New UIDClass
        uid.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        ' Late binding calls Pressed by name at run time, so each command found here must expose a
        ' public Pressed(Boolean) method, as both classes in this file do.
        CObj(commandItem.Command).Pressed(False)

        'HotLink Tool
        uid.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'Delorme Tool
        uid.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'PrintTool
        uid.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'MesurementTool
        uid.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'NewViewTool
        uid.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'QueryTool
        uid.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'GoLoc Tool
        uid.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'Overview Tool
        uid.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

    End Sub
End Class
''' <summary>
''' An identify tool that switches the page in the viewer form to its query mode; it uses the same
''' registration, fields and clearing routine as HelpTool.
''' </summary>
<ComClass(IdentifyTool.ClassId, IdentifyTool.InterfaceId, IdentifyTool.EventsId), _
 ProgId("NavigatorForArcGISDesktop_NAV.IdentifyTool")> _
Public NotInheritable Class IdentifyTool : Inherits BaseCommand
#Region "COM Registration Function(s)"
    <ComRegisterFunction(), ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub
    <ComUnregisterFunction(), ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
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
    Private WithEvents m_ViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig
    Public Const ClassId As String = "ffb2288e-11d1-4ccc-a248-d39298464d12"
    Public Const InterfaceId As String = "6d825900-52b4-4e85-aba9-a59a1033dfe6"
    Public Const EventsId As String = "b10738cd-393c-4e72-ad3a-e6208e0f6748"
    Private m_application As IApplication
    Public Sub New()
        m_caption = "Skylens Identify Tool"                   ' Localizable
        m_category = "Custom Controls" ' Localizable text 
        m_message = "Skylens Image Viewer Identify Tool"    ' Localizable
        m_toolTip = "Skylens Identify Tool"    ' Localizable
        m_name = "IdentifyTool"              ' Unique id     
        Try
            m_bitmap = New Bitmap(GetType(IdentifyTool).Assembly.GetManifestResourceStream( _
              "NavigatorForArcGISDesktop_NAV.InfoTool.bmp"))
        Catch e As Exception
            Trace.WriteLine(e.Message, "Invalid Bitmap")
        End Try
    End Sub
    ''' <summary>
    ''' Apart from the closing ClearAllTools call and the unchecked start, this is the same setup as
    ''' in HelpTool.
    ''' </summary>
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
            m_application = CType(hook, IApplication)

            'Disable if it is not ArcMap
            m_pDockWinMgr = hook
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If

        End If
        m_pMxDoc = m_application.Document
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
        ' The QueryTool UID in ClearAllTools is this class's own ClassId, so this call also
        ' unchecks this tool; a new tool starts unchecked.
        ClearAllTools()
        m_checked = False


    End Sub

    ''' <summary>
    ''' Sets the viewer page's tool, unchecks all related tools, and then checks this one.
    ''' </summary>
    Public Overrides Sub OnClick()
        Dim iUID As ESRI.ArcGIS.esriSystem.UID
        iUID = New UIDClass()
        iUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(iUID)
        ' UserData is assigned to a PictViewForm, so the dockable window must hold that form for
        ' the next line to reach POLWebBrowser.
        m_ViewerForm = m_pDockWin.UserData()
        ' This calls the page's setTool script function with the single argument "QueryTool"; the
        ' page in POLWebBrowser must already be loaded and must define that function.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"QueryTool"})
        ' The order matters here: ClearAllTools also unchecks this tool, so m_checked must be set
        ' to True after it, or the tool would appear unchecked.
        ClearAllTools()
        m_checked = True
    End Sub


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
    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub
    ''' <summary>
    ''' The nine UIDs here are the same as in HelpTool; a tool added to the group must be added to
    ''' both lists.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim commandBars As ICommandBars
        Dim commandItem As ICommandItem

        Dim uid As New UIDClass
        uid.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'HotLink Tool
        uid.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'Delorme Tool
        uid.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'PrintTool
        uid.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'MesurementTool
        uid.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'NewViewTool
        uid.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'QueryTool
        uid.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'GoLoc Tool
        uid.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

        'Overview Tool
        uid.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid, False, False)
        CObj(commandItem.Command).Pressed(False)

    End Sub
End Class
''' <summary>
''' RunInstaller(True) lets setup and installutil run this installer, which performs the COM
''' registration that the classes above depend on.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class InstallerClass
    Inherits System.Configuration.Install.Installer

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)

        ' With SetCodeBase, the assembly's file path is written to the registry, so COM can load
        ' the assembly from where it was installed. Registering the assembly also runs each
        ' class's ComRegisterFunction.
        Dim reg As New System.Runtime.InteropServices.RegistrationServices
        reg.RegisterAssembly(Me.GetType().Assembly, System.Runtime.InteropServices.AssemblyRegistrationFlags.SetCodeBase)
    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.Uninstall(savedState)

        ' Unregistering the assembly runs each ComUnregisterFunction, which removes the classes
        ' from the ArcMap commands category before their COM entries are removed.
        Dim reg As New System.Runtime.InteropServices.RegistrationServices
        reg.UnregisterAssembly(Me.GetType().Assembly)
    End Sub

#End Region

End Class
