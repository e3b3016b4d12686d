Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.COMSupport


''' <summary>
''' Summary description for DockWinVBNet.
''' </summary>
<ComClass("B93985CB-2FAF-4422-8A97-B0F5FAE20C5B", "964E5D41-9393-4916-A7E3-E6FC6778E68B", "79D74E68-A9C3-4fba-92B9-B274078FCD34")> _
Partial Public Class DockWinVBNet
    Implements IDockableWindowDef

    ''' <summary>
    ''' ArcObjects references are held while the window lives and are released in OnDestroy.
    ''' </summary>
    Private m_pApp As IApplication
    Private m_mxDoc As IMxDocument
    Private m_mxDocument As MxDocument
    Private m_map As Map
    Private m_pageLayout As PageLayout
    Private m_dockWinForm As PictViewForm
    ''' <summary>
    ''' True from OnCreate until OnNewOpenDoc runs.
    ''' </summary>
    Public m_ShuttingDown As Boolean


    ' ----------------------------------------------------
#Region "COM Registration Function(s)"

#Region "ArcGIS Component Category Registrar generated code"
    ''' <summary>
    ''' Required method for ArcGIS Component Category registration -
    ''' Do not modify the contents of this method with the code editor.
    ''' </summary>
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The doubled braces are format escapes, giving "HKEY_CLASSES_ROOT\CLSID\{guid}".
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxDockableWindows.Register(regKey)
    End Sub
    ''' <summary>
    ''' Required method for ArcGIS Component Category unregistration -
    ''' Do not modify the contents of this method with the code editor.
    ''' </summary>
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxDockableWindows.Unregister(regKey)
    End Sub

#End Region

    <ComRegisterFunction(), ComVisible(False)> _
    Public Shared Sub OnRegister(ByVal regKey As String)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(GetType(DockWinVBNet))
        MxDockableWindows.Register(regKey)
    End Sub

    <ComVisible(False), ComUnregisterFunction()> _
    Public Shared Sub OnUnRegister(ByVal regKey As String)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(GetType(DockWinVBNet))
        MxDockableWindows.Unregister(regKey)
    End Sub
    ' ----------------------------------------------------
#End Region


    Public Sub New()
    End Sub

#Region "IDockableWindowDef interface"
    ''' <summary>
    ''' Only an ArcMap application hook is handled. With any other hook all members stay
    ''' Nothing, and the form is created on demand by UserData or ChildHWND.
    ''' </summary>
    Public Sub OnCreate(ByVal hook As Object) Implements IDockableWindowDef.OnCreate

        ' Initialize your window here and anchor it to the application.
        ' The Framework will call the getter method UserData to retrive the anchored object reference.

        If TypeOf hook Is ESRI.ArcGIS.ArcMapUI.IMxApplication Then
            m_pApp = CType(hook, IApplication)
            m_mxDoc = CType(m_pApp.Document, IMxDocument)
            m_mxDocument = CType(m_pApp.Document, MxDocument)
            m_map = CType(m_mxDoc.FocusMap, Map)
            m_pageLayout = CType(m_mxDoc.PageLayout, PageLayout)
            m_dockWinForm = New PictViewForm()
            m_ShuttingDown = True
            Me.SetupEvents()

        End If
    End Sub   ' End of OnCreate

    ''' <summary>
    ''' Metrics are stopped before the form is disposed and are skipped when the user opted out.
    ''' AOUninitialize.Shutdown runs last, after every ArcObjects reference here has been
    ''' released. Exceptions end the cleanup without being reported.
    ''' </summary>
    Public Sub OnDestroy() Implements IDockableWindowDef.OnDestroy
        ' de-reference any member variables referencing ArcObjects here
        System.Diagnostics.Trace.WriteLine("DockWinVBNet.vb OnDestroy")
        m_map = Nothing
        Try
            m_pageLayout = Nothing
            m_mxDocument = Nothing
            m_mxDoc = Nothing
            m_pApp = Nothing
            If m_dockWinForm IsNot Nothing AndAlso Not m_dockWinForm.m_optOutMetrics Then
                m_dockWinForm.m_Metrics.Stop()
            End If

            m_dockWinForm.Dispose()

            m_dockWinForm = Nothing
            AOUninitialize.Shutdown()
        Catch ex As Exception
        End Try
    End Sub   ' End of OnDestroy

#End Region


    ''' <summary>
    ''' getDockWin, UserData and ChildHWND all create the form on demand. Whichever runs first
    ''' creates the single instance kept in m_dockWinForm.
    ''' </summary>
    Public Function getDockWin() As PictViewForm
        If m_dockWinForm Is Nothing Then
            m_dockWinForm = New PictViewForm()
        End If
        Return m_dockWinForm
    End Function

    Public ReadOnly Property Caption() As String Implements IDockableWindowDef.Caption
        Get
            Return "Jallenex for ArcGIS Desktop"
        End Get
    End Property   ' End of Caption

    Public ReadOnly Property UserData() As Object Implements IDockableWindowDef.UserData
        Get
            Try
                ' Anchor your window to the application using the custom object of your form.
                If m_dockWinForm Is Nothing Then
                    m_dockWinForm = New PictViewForm()
                End If
                Return m_dockWinForm

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property   ' End of UserData

    ''' <summary>
    ''' Reading Handle forces the window handle to be created. The result is 0 if the form or
    ''' its handle cannot be created.
    ''' </summary>
    Public ReadOnly Property ChildHWND() As Integer Implements IDockableWindowDef.ChildHWND
        Get
            Dim res As Integer = 0
            Try
                If m_dockWinForm Is Nothing Then
                    m_dockWinForm = New PictViewForm()
                End If

                res = m_dockWinForm.Handle.ToInt32()
            Catch ex As Exception

            End Try
            Return res

        End Get   ' End of ChildHwnd
    End Property

    Public ReadOnly Property Name() As String Implements IDockableWindowDef.Name
        Get
            Return "Jallenex for ArcGIS Desktop"
        End Get
    End Property   ' End of Name

#Region "Use of MapDocument Events"

    '$REV Workaround for ArcGIS 9.3.1 SP1
    Private Sub OnNewOpenDoc()
        If m_dockWinForm Is Nothing Then
            m_dockWinForm = New PictViewForm()
        End If
        m_ShuttingDown = False

        ' The focus map can differ between documents, so the cached map is refreshed by
        ' reference comparison.
        If m_map IsNot m_mxDoc.FocusMap Then
            m_map = CType(m_mxDoc.FocusMap, Map)
        End If
    End Sub   ' End of OnNewOpenDoc

    Private Sub SetupEvents()
        Dim docEvents As IDocumentEvents_Event = CType(m_mxDocument, IDocumentEvents_Event)
        AddHandler docEvents.NewDocument, AddressOf OnNewOpenDoc
        AddHandler docEvents.OpenDocument, AddressOf OnNewOpenDoc
        AddHandler docEvents.MapsChanged, AddressOf OnMapsChanged
        AddHandler docEvents.CloseDocument, AddressOf OnMapsClosed
        AddHandler docEvents.BeforeCloseDocument, AddressOf OnMapsClosing
    End Sub

    Private Sub OnMapsChanged()

    End Sub
    Private Sub OnMapsClosed()
        System.Diagnostics.Trace.WriteLine("DockWin MapsClosed ")
        Try
            ' Collects only when the closed document's title is not "Untitled". Exceptions,
            ' including a Nothing application, are ignored.
            If m_pApp.Document.Title <> "Untitled" Then


                If m_dockWinForm IsNot Nothing Then
                    System.GC.Collect()

                End If
            End If
        Catch ex As Exception
        End Try
    End Sub   ' End of OnMapsClosed


    ' changed in ArcGIS 9.2 SP4
    Private Function OnMapsClosing() As Boolean
        Return (False)
    End Function   ' End of OnMapsClosing

#End Region

End Class
