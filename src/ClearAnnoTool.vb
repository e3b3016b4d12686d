Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem


<ProgId("NavigatorForArcGISDesktop_NAV.ClearAnnoTool")> _
<CLSCompliant(False)> _
<ComClass(ClearAnnoTool.ClassId, ClearAnnoTool.InterfaceId, ClearAnnoTool.EventsId)> _
Public NotInheritable Class ClearAnnoTool
    Inherits BaseCommand

    Private WithEvents m_ViewerForm As PictViewForm

    Private m_pDockWinMgr As IDockableWindowManager
    Private m_pDockWin As IDockableWindow
    Private m_pMxDoc As IMxDocument
    Private m_pExt As IExtensionConfig

#Region "COM GUIDs"
    ''' <summary>
    ''' Changing these GUIDs requires re-registering the command, since the registry entries are
    ''' keyed by them.
    ''' </summary>
    Public Const ClassId As String = "B4E04048-968A-4535-AA32-58C5E8FD158D"
    Public Const InterfaceId As String = "F451D8B4-CF87-4AA4-B593-6F22EA41C184"
    Public Const EventsId As String = "263218A6-5B6E-4E3D-84F7-24883F37B63F"
#End Region

    Private m_application As IApplication

#Region "COM Registration Function(s)"
    <ComRegisterFunction()> _
    <ComVisible(False)> _
    Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)

        'Add any COM registration code after the ArcGISCategoryRegistration() call
    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Shared Sub UnregisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)

        'Add any COM unregistration code after the ArcGISCategoryUnregistration() call

    End Sub

#Region "ArcGIS Component Category Registrar generated code"
    ''' <summary> 
    ''' Required method for ArcGIS Component Category registration - 
    ''' Do not modify the contents of this method with the code editor. 
    ''' </summary> 
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The escaped braces yield "{guid}", e.g.
        ' HKEY_CLASSES_ROOT\CLSID\{B4E04048-968A-4535-AA32-58C5E8FD158D}.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Register(regKey)
    End Sub

    ''' <summary> 
    ''' Required method for ArcGIS Component Category unregistration - 
    ''' Do not modify the contents of this method with the code editor. 
    ''' </summary> 
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region
#End Region


#Region "Constructor"
    Public Sub New()
        MyBase.New()

        m_caption = "Jallenex Clear Annotation Tool"   'localizable
        m_category = "Custom Controls"       '(Do not localize)
        m_message = "Jallenex Image Viewer Clear Annotation Tool" 'localizable
        m_toolTip = "Jallenex Clear Annotation Tool"  'localizable
        m_name = "ClearAnnoTool"   'unique id, non-localizable (e.g. "MyCategory_ArcMapCommand")

        Try
            ' Any type from this assembly locates the embedded bitmap. The resource name must
            ' match the embedded file's namespace-qualified name, or the stream lookup fails and
            ' the button has no image.
            m_bitmap = New Bitmap(GetType(HeightTool).Assembly.GetManifestResourceStream( _
            "NavigatorForArcGISDesktop_NAV.ClearAnnoTool.bmp"))
        Catch ex As Exception
            ' A missing bitmap is only traced, so the command still loads.
            System.Diagnostics.Trace.WriteLine(ex.Message, "Invalid Bitmap")
        End Try
    End Sub
#End Region

    Public Overrides Sub OnCreate(ByVal hook As Object)
        ' Initialize the app and document handles to work ArcGIS objects
        If hook IsNot Nothing Then
            m_application = CType(hook, IApplication)
            ' The same hook object serves as both the application and its dockable window manager;
            ' CType throws if it lacks either interface.
            m_pDockWinMgr = CType(hook, IDockableWindowManager)
            If TypeOf hook Is IMxApplication Then
                m_enabled = True
            Else
                m_enabled = False
            End If
        End If
        ' Get the document from the application
        m_pMxDoc = CType(m_application.Document, IMxDocument)

        ' Get a handle to the Extension interface
        m_pExt = CType(m_application.FindExtensionByName("NavigatorForArcGISDesktop_NAV"), IExtensionConfig)
        m_checked = False
    End Sub


    Public Overrides Sub OnClick()
        ' Find the JallenexImageViewer Dockablewindow, by UID and get dock window.
        Dim pUID As New UID
        ' This must match the ClassId under which the viewer's dockable window is registered.
        pUID.Value = "{B93985CB-2FAF-4422-8A97-B0F5FAE20C5B}"
        m_pDockWin = m_pDockWinMgr.GetDockableWindow(pUID)
        ' CType throws if the window's UserData is not a PictViewForm.
        m_ViewerForm = CType(m_pDockWin.UserData, PictViewForm)
        ' The name must match a script function in the page loaded in the viewer's browser.
        m_ViewerForm.POLWebBrowser.Document.InvokeScript("clearToolAnnotations")
        m_checked = False
    End Sub

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            'if the extension has not been loaded, then return false.
            If (m_pExt Is Nothing) Then
                Return False
            Else
                'Dont enable the command until the extension is loaded
                If m_pExt.State = ESRI.ArcGIS.esriSystem.esriExtensionState.esriESEnabled Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    Public Sub Pressed(ByVal state As Boolean)
        m_checked = state
    End Sub

End Class
