' Defines an ArcMap command that switches the docked picture viewer's web page to its search tool
' and then releases nine other commands. OnCreate stores the application, the dockable-window
' manager, the document and a named extension. OnClick finds the viewer window, passes
' "SearchTool" to the page's setTool script, and then calls ClearAllTools. ClearAllTools
' un-presses each listed command found in the document's command bars. Enabled depends only on the
' extension's state. Every click path relies on fields that OnCreate set, so OnCreate must run
' before OnClick.
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem

<ComClass(SearchAddressTool.ClassId, SearchAddressTool.InterfaceId, SearchAddressTool.EventsId), _
 ProgId("NavigatorForArcGISDesktop_NAV.SearchAddressTool")> _
Public NotInheritable Class SearchAddressTool
    Inherits BaseCommand

#Region "COM Registration Function(s)"
    <ComRegisterFunction(), ComVisible(False)> _
     Public Shared Sub RegisterFunction(ByVal registerType As Type)
        'Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction(), ComVisible(False)> _
     Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        'Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' Triple braces produce literal braces, so a ClassId of
        ' e3b56016-7c5e-43e7-83f6-14178fa2bc41 yields
        ' HKEY_CLASSES_ROOT\CLSID\{e3b56016-7c5e-43e7-83f6-14178fa2bc41}, which is registered
        ' under the ArcMap commands category.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)

    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        '' Required for ArcGIS Component Category Registrar support
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)

    End Sub

#End Region

    Private WithEvents m_ViewerForm As PictViewForm
    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig

    Private m_application As IApplication
    Public Const ClassId As String = "e3b56016-7c5e-43e7-83f6-14178fa2bc41"
    Public Const InterfaceId As String = "cdd4aef1-0c88-4fb9-b1ed-cbb14201f84d"
    Public Const EventsId As String = "915c2981-b3b4-4482-9049-5ac2590a7c8d"

    Public Sub New()
        MyBase.New()
        m_caption = "Jallenex Search Address Tool"
        m_category = "Custom Controls" 'localizable text 
        m_message = "Jallenex Search Address Tool" 'localizable text 
        m_toolTip = "Jallenex Search Address Tool" 'localizable text 
        m_name = GetType(SearchAddressTool).Name 'unique id, non-localizable (e.g. "MyCategory_MyCommand") 

        Try
            ' If the embedded bitmap cannot be read, the exception is traced and construction
            ' continues with no icon.
            m_bitmap = New Bitmap(GetType(SearchAddressTool).Assembly.GetManifestResourceStream("NavigatorForArcGISDesktop_NAV.search.bmp"))
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub

    '
    ' Implementation
    '

    Overrides Sub OnCreate(ByVal hook As Object)
        ' m_enabled is set from the host type. However, the Enabled override below decides
        ' enablement from the extension instead.
        If hook IsNot Nothing Then
            m_application = CType(hook, IApplication)
            m_pDockWinMgr = CType(hook, IDockableWindowManager)

            'Disable if it is not ArcMap
            If TypeOf hook Is IMxApplication Then m_enabled = True _
                Else m_enabled = False
        End If

        m_pMxDoc = m_application.Document

        ' The lookup is by extension name. If no extension with that name is loaded, the result is
        ' Nothing and the command reports itself disabled.
        m_pExt = m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV")
    End Sub

    Overrides Sub OnClick()

        Dim uid As New UIDClass
        uid.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        ' The same fixed UID used by the other viewer commands locates the dockable window. Its
        ' UserData is cast to PictViewForm.
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(uid)
        m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)

        ' setTool receives the single argument "SearchTool". The page in the browser must be
        ' loaded for Document to be usable.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("setTool", New Object() {"SearchTool"})

        ' This runs only after the script call returns, so an exception from InvokeScript skips
        ' the clearing.
        ClearAllTools()
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            ' The result is True only when the extension exists and its state is esriESEnabled.
            ' Otherwise the command is greyed out.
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
    ''' Works through nine fixed command UIDs in sequence and reuses one UIDClass by overwriting its
    ''' Value. For each UID it reads the document's command bars, finds the matching command item,
    ''' and calls Pressed(False) on its command. Every UID must be present in the command bars for
    ''' the sequence to complete, because each step dereferences the item that Find returns.
    ''' </summary>
    Private Sub ClearAllTools()
        Dim commandBars As ICommandBars
        Dim commandItem As ICommandItem

        Dim uid As New UIDClass
        uid.Value = "{AAA33D09-E123-4464-9130-28F013A8221A}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        ' CObj makes the Pressed call late-bound. It is resolved by name at run time against the
        ' object implementing the command, which needs Option Strict Off.
        CObj(commandItem.Command).Pressed(False)


        uid.Value = "{0fddb095-2bb5-45d4-88a3-b00d7c2e5e6a}"
        ' The command bars are re-read from the document for each UID rather than kept from the
        ' first lookup.
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{65ed2eab-43ff-4eb5-8d46-a44c92476f5a}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{3c4debe0-bcd9-44dc-b5dd-b2398dba0121}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{a1759975-44df-46ff-abef-83c7a1ade151}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{e530f465-9f17-4b78-b84d-4369d5d04a4d}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{ffb2288e-11d1-4ccc-a248-d39298464d12}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{79d1d39f-ce0b-46bd-9bce-40db1c820085}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        CObj(commandItem.Command).Pressed(False)

        uid.Value = "{13b89283-6f68-4da8-90dc-85b10a90a4a6}"
        commandBars = m_application.Document.CommandBars
        commandItem = commandBars.Find(uid)
        ' This is the last of the nine UIDs. Adding or removing a command means adding or removing
        ' a matching three-line block.
        CObj(commandItem.Command).Pressed(False)

    End Sub
End Class
