' Hosts a web page in a browser control and connects it to an ArcMap extension in both directions.
' The form calls named page functions such as gotoLocationXY, showCompass and GetViewPort through
' InvokeScript. Once SearchAndLoad makes the form the page's ObjectForScripting, the page calls
' back through the IPOLOnlineDW members. Most of those callbacks simply raise a Shared event for
' outside listeners. Status text goes to two status bar panels. Usage counts go through m_Metrics
' unless m_optOutMetrics is set, and that flag must be set before Load, because Load starts the
' metrics session.
Imports System
Imports System.Web
Imports System.Security.Permissions
Imports Microsoft.VisualBasic
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Display
Imports System.Runtime.InteropServices
''' <summary>
''' ComDefaultInterface makes IPOLOnlineDW the interface page script sees through window.external.
''' The FullTrust demand requires every caller in the stack to hold full trust.
''' </summary>
<ComDefaultInterface(GetType(IPOLOnlineDW)), System.Security.Permissions.PermissionSetAttribute(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class PictViewForm
    Inherits System.Windows.Forms.Form
    Implements IPOLOnlineDW

    ''' <summary>
    ''' Each delegate gives the signature of one Shared event below; the parameterless ones only
    ''' signal that the page reached a state.
    ''' </summary>
    Delegate Sub MarkViewPolygonEventHandler()
    Delegate Sub RotateMapEventEventHandler()
    Delegate Sub ViewUpdatedEventEventHandler()
    Delegate Sub LocationEventEventHandler(ByVal sender As Object, ByVal e As ESRI.ArcGIS.Geometry.Point)
    Delegate Sub GisQueryEventEventHandler(ByVal sender As Object, ByVal e As String)
    Delegate Sub ImageLoadedEventEventHandler()
    Delegate Sub ConvertToMapPointsEventHandler(ByVal viewpoints As Object)
    Delegate Sub ExportImageEventHandler(ByVal ImgUrl As String, ByVal viewpoints As String)
    Delegate Sub EnableAddImageEventHandler(ByVal enableaddimage As String)
    Delegate Sub HaveViewPolygonEventHandler()
    Delegate Sub HaveShotPolygonEventHandler()
    Delegate Sub LoginPageInitEventEventHandler()
    Delegate Sub LoginPageSubmitEventEventHandler(ByVal user As String, ByVal pass As String, ByVal rememberUser As String)

    Dim m_RotationAngle As Double
    Public m_PrintToolOutput As Boolean

    Public m_PrintFileName As Boolean
    Public m_PrintImageProp As Boolean
    Public m_PrintShotDate As Boolean
    ''' <summary>
    ''' SearchAndLoad sets this True when it sends a location request to the page.
    ''' </summary>
    Public m_ViewUpdateInProcess As Boolean = False
    Public m_ImageQuality As String
    Public m_TileServer As String
    Public m_ImgNavServer As String
    Dim m_pApp As IApplication
    Dim m_mxDocument As MxDocument
    Dim m_map As Map
    Dim pActiveView As IActiveView
    Dim m_pDockWinMgr As IDockableWindowManager
    Dim m_pDockWin As IDockableWindow
    Public m_Metrics As New Jallenex.Metrics
    Public m_LicencePath As String
    Public imageName As String
    Dim m_mapPoint As IPoint
    Dim Url As String
    Dim m_LabelWeight As Integer
    Private m_pMarker As IElement
    Private LocalPoint As ESRI.ArcGIS.Geometry.Point = New PointClass
    Private sMessage As String
    Private nopolygon As Boolean

    Dim imageInfo As String
    Dim sw As New System.Diagnostics.Stopwatch
    Private m_productVersion As String
    Private m_productName As String
    Private m_ClientName As String
    Private m_ClientVersion As String
    Private m_LicenseFile As String
    Private Settings As New SettingsForm
    Private Password As String
    Public m_optOutMetrics As Boolean
    Private m_Units As Short
    ''' <summary>
    ''' The number of feet in one meter.
    ''' </summary>
    Private Const k_MetersToFeet As Double = 3.2808399
    Private LastButtonIdas As Integer

    ''' <summary>
    ''' Shared events belong to the class, not to a form instance, so listeners subscribe once on
    ''' PictViewForm and hear whichever instance raises.
    ''' </summary>
    Public Shared Event LocationEvent As LocationEventEventHandler
    Public Shared Event RotateMapEvent As RotateMapEventEventHandler
    Public Shared Event ViewUpdatedEvent As ViewUpdatedEventEventHandler
    Public Shared Event MarkViewPolygon As MarkViewPolygonEventHandler
    Public Shared Event ImageLoadedEvent As ImageLoadedEventEventHandler
    Public Shared Event ConvertToMapPoints As ConvertToMapPointsEventHandler
    Public Shared Event GisQueryEvent As GisQueryEventEventHandler
    Public Shared Event ExportImage As ExportImageEventHandler
    Public Shared Event EnableAddImage As EnableAddImageEventHandler
    Public Shared Event HaveViewPolygon As HaveViewPolygonEventHandler
    Public Shared Event HaveShotPolygon As HaveShotPolygonEventHandler

    Public Shared Event LoginPageInitEvent As LoginPageInitEventEventHandler
    Public Shared Event LoginPageSubmitEvent As LoginPageSubmitEventEventHandler

    Sub New()
        System.Diagnostics.Trace.WriteLine("PictViewer NEW")
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Passes the page's login form values to listeners unchanged, including the remember flag as a
    ''' string.
    ''' </summary>
    Public Sub LoginPageSubmit(ByVal user As String, ByVal pass As String, ByVal rememberUser As String) Implements IPOLOnlineDW.LoginPageSubmit
        RaiseEvent LoginPageSubmitEvent(user, pass, rememberUser)
    End Sub

    ''' <summary>
    ''' Reads the shared SettingsForm.ShowCompass setting; POLWebBrowser.Document must already hold
    ''' the page for InvokeScript to reach it.
    ''' </summary>
    Public Sub SetCompass()
        If SettingsForm.ShowCompass = True Then
            POLWebBrowser.Document.InvokeScript("showCompass")
        Else
            POLWebBrowser.Document.InvokeScript("hideCompass")
        End If
    End Sub
    ''' <summary>
    ''' The browser fills the client area except an 18-pixel strip at the bottom, so a
    ''' 600-pixel-high client area gives a 582-pixel browser.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        POLWebBrowser.Height = Me.ClientSize.Height - 18
        POLWebBrowser.Width = Me.ClientSize.Width
    End Sub
    Private Sub PictViewForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        POLWebBrowser.Height = Me.ClientSize.Height - 18
        POLWebBrowser.Width = Me.ClientSize.Width
    End Sub

    Public Function GetTileServersArr() As String Implements IPOLOnlineDW.GetTileServersArr
        Return m_TileServer
    End Function


    ''' <summary>
    ''' Counts one occurrence of the named action. Any exception from the metrics library is
    ''' swallowed, so counting cannot interrupt the caller.
    ''' </summary>
    Public Sub AddMetrics(ByVal actionname As String)
        If m_optOutMetrics = False Then
            Try
                m_Metrics.IncrementCounter(actionname, 1)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The form must be ObjectForScripting before the page is driven, so that the page's callbacks
    ''' land in this form's IPOLOnlineDW members.
    ''' </summary>
    Public Sub SearchAndLoad(ByVal y As Double, ByVal x As Double, ByVal Units As Short)
        POLWebBrowser.ObjectForScripting = Me
        POLWebBrowser.WebBrowserShortcutsEnabled = True
        m_ViewUpdateInProcess = True
        AddMetrics("ImageCount")
        ' The script receives x then y, the reverse of this method's parameter order.
        POLWebBrowser.Document.InvokeScript("gotoLocationXY", New Object() {x, y})
    End Sub

    Private Sub PictViewForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        System.Diagnostics.Trace.WriteLine(">>>>> EVENT Form Closed")
        Try
        Catch ex As System.Exception
        End Try
    End Sub

    Protected Sub myClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        System.Diagnostics.Trace.WriteLine("PictViewer MyClosing ############")
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        System.Diagnostics.Trace.WriteLine("PictViewer OnClosing ############")
    End Sub

    Public Sub MyFinalize()
        Try
            System.Diagnostics.Trace.WriteLine("PictViewer MyFinalize ############")
            Me.StatusBar.Focus()
            MyBase.Finalize()
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Asks the page to build the polygon, then pumps the message loop until CheckShotPolygon
    ''' returns "true", then fetches the result. The loop has no time limit, and other UI events can
    ''' run inside it.
    ''' </summary>
    Public Function GetShotPolygon() As String
        POLWebBrowser.Document.InvokeScript("GetShotPolygon")
        Do Until POLWebBrowser.Document.InvokeScript("CheckShotPolygon") = "true"
            System.Windows.Forms.Application.DoEvents()
        Loop
        Return POLWebBrowser.Document.InvokeScript("getMyShotPoloygon")
    End Function
    ''' <summary>
    ''' Works the same way as GetShotPolygon but uses the viewport functions. The flag is compared
    ''' through ToString here.
    ''' </summary>
    Public Function GetViewPolygon() As String
        POLWebBrowser.Document.InvokeScript("GetViewPort")
        Do Until POLWebBrowser.Document.InvokeScript("CheckViewPolygon").ToString = "true"
            System.Windows.Forms.Application.DoEvents()
        Loop
        Return POLWebBrowser.Document.InvokeScript("getMyViewport")

    End Function

    Public Sub OnHaveViewPolygon()
        RaiseEvent HaveViewPolygon()
    End Sub
    Public Sub OnHaveShotPolygon()
        RaiseEvent HaveShotPolygon()
    End Sub
    ''' <summary>
    ''' Panel 0 shows the message and panel 1 shows the image name.
    ''' </summary>
    Public Sub InfoEvent(ByVal msg As String, ByVal ImgName As String) Implements IPOLOnlineDW.InfoEvent
        StatusBar.Panels(0).Text = msg
        StatusBar.Panels(1).Text = ImgName
    End Sub

    ''' <summary>
    ''' Keeps the name in imageName, then raises ExportImage. That event's second parameter is named
    ''' viewpoints but receives the image name.
    ''' </summary>
    Public Sub ExtraxtedImageNameEvent(ByVal ImgUrl As String, ByVal ImgName As String) Implements IPOLOnlineDW.ExtraxtedImageNameEvent
        imageName = ImgName
        RaiseEvent ExportImage(ImgUrl, imageName)
    End Sub
    Public Sub LoginPageInit() Implements IPOLOnlineDW.LoginPageInit
        RaiseEvent LoginPageInitEvent()
    End Sub


    ''' <summary>
    ''' Hovering moves focus into the browser, so keyboard input reaches the page without a click.
    ''' </summary>
    Private Sub PictViewForm_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        Me.Focus()
        POLWebBrowser.Focus()
    End Sub

    ''' <summary>
    ''' If the application's product name is "X", the client name becomes "X ArcMap". The licence
    ''' path is read from the settings form's text box.
    ''' </summary>
    Private Sub PictViewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        m_ClientName = System.Windows.Forms.Application.ProductName + " ArcMap"
        m_ClientVersion = System.Windows.Forms.Application.ProductVersion
        m_productName = My.Application.Info.ProductName.ToString
        m_productVersion = My.Application.Info.Version.ToString

        If m_optOutMetrics = False Then
            m_Metrics.Start(m_productName, m_productVersion, m_ClientName, m_ClientVersion, Settings.LicensePath.Text)
        End If
    End Sub

#Region "IPOLOnlineDW Implementation"


    Private Sub IPOLOnlineDW_ImageNavLocationEvent(ByVal x As String, ByVal y As String) Implements IPOLOnlineDW.ImageNavLocationEvent
        ' The page sends script numbers, which always use a dot, whatever the user's locale.
        LocalPoint.X = Convert.ToDouble(x, Globalization.CultureInfo.InvariantCulture)
        LocalPoint.Y = Convert.ToDouble(y, Globalization.CultureInfo.InvariantCulture)

        ' The same LocalPoint instance is reused for every event. A handler that keeps the
        ' reference will see the next location's values.
        RaiseEvent LocationEvent(Me, LocalPoint)
    End Sub

    ''' <summary>
    ''' Puts sMessage in the first status panel, then passes the polygon text to listeners
    ''' unchanged.
    ''' </summary>
    Private Sub IPOLOnlineDW_ImageNavGisQueryEvent(ByVal poly As String) Implements IPOLOnlineDW.ImageNavGisQueryEvent
        StatusBar.Panels(0).Text = sMessage
        RaiseEvent GisQueryEvent(Me, poly)
    End Sub

    ''' <summary>
    ''' The enable flag stays a string, exactly as the page sent it.
    ''' </summary>
    Private Sub IPOLOnlineDW_EnableAddImageButton(ByVal enableaddimage As String) Implements IPOLOnlineDW.EnableAddImageButton
        RaiseEvent EnableAddImage(enableaddimage)
    End Sub

    Private Sub IPOLOnlineDW_ImageNavImageLoadedEvent() Implements IPOLOnlineDW.ImageNavImageLoadedEvent
        RaiseEvent ImageLoadedEvent()
    End Sub

    Private Sub IPOLOnlineDW_ImageNavRotateMap() Implements IPOLOnlineDW.ImageNavRotateMap
        RaiseEvent RotateMapEvent()
    End Sub

    Private Sub IPOLOnlineDW_ImageNavMarkViewPolygon() Implements IPOLOnlineDW.ImageNavMarkViewPolygon
        RaiseEvent MarkViewPolygon()
    End Sub

    Private Sub IPOLOnlineDW_ImageNavViewUpdated() Implements IPOLOnlineDW.ImageNavViewUpdated
        RaiseEvent ViewUpdatedEvent()
    End Sub

#End Region

End Class
