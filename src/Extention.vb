' An ArcMap extension that tidies image layers as documents are opened and as layers are removed.
' Startup subscribes to the document's new, open and before-close events. On each new or open
' document it drops focus-map layers whose "OCX\PXI" file no longer exists, then subscribes to the
' map's ItemDeleted event. Deleting a layer backed by a ".pxi" file under "NAV\PXI" decrements the
' count in that file's last line, or deletes the file once the count reaches 1 or less.
' BeforeCloseDocument removes the ItemDeleted subscription. pMap and the stored delegate are
' shared between these handlers.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.IO

Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Carto
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO

<ProgId("NavigatorForArcGISDesktop_NAV.Extention")> _
<ComClass("9D6FC00C-F4A8-47cf-A942-67F939C33464")> _
Partial Public Class Extention
    Implements IExtension, IExtensionConfig
    ' ----------------------------------------------------
#Region "COM Registration Function(s)"

    <ComVisible(False), ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComVisible(False), ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)
    End Sub
    ' ----------------------------------------------------


#Region "ArcGIS Component Category Registrar generated code"
    ''' <summary>
    ''' Required method for ArcGIS Component Category registration -
    ''' Do not modify the contents of this method with the code editor.
    ''' </summary>
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' Doubled braces are literal braces in String.Format, giving a key such as
        ' HKEY_CLASSES_ROOT\CLSID\{guid}.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxExtension.Register(regKey)
    End Sub
    ''' <summary>
    ''' Required method for ArcGIS Component Category unregistration -
    ''' Do not modify the contents of this method with the code editor.
    ''' </summary>
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxExtension.Unregister(regKey)
    End Sub

#End Region
#End Region
    ''' <summary>
    ''' Stays Nothing unless Startup receives an IMxApplication. While it is Nothing, State,
    ''' Description and ProductName return Nothing.
    ''' </summary>
    Private m_pApp As IApplication
    Private pMxdoc As IMxDocument
    Private pMap As IMap
    Private m_ExtensionState As esriExtensionState
    ''' <summary>
    ''' Kept so that OnMapsClosing removes the same delegate instance that WireDeleteItemsEvents
    ''' added.
    ''' </summary>
    Private m_ActiveViewEventsItemDeleted As IActiveViewEvents_ItemDeletedEventHandler

    Public Sub New()
    End Sub

#Region "IExtension interface"
    ''' <summary>
    ''' Only an IMxApplication hook wires the document events. Failures are traced, not thrown, so
    ''' the extension still loads.
    ''' </summary>
    Public Sub Startup(ByRef initializationData As Object) Implements IExtension.Startup
        If TypeOf initializationData Is IMxApplication Then
            m_pApp = CType(initializationData, IApplication)
            Try
                pMxdoc = CType(m_pApp.Document, IMxDocument)
                WireDocumentEvents()
            Catch ex As Exception
                Trace.WriteLine("Startup: " + ex.Message)
            End Try
        End If
    End Sub
    Public Sub Shutdown() Implements IExtension.Shutdown
        Try
            System.Diagnostics.Trace.WriteLine("Extention Shutdown++++++++++++++")
            ' Goes through the State setter, which ignores the value when m_pApp was never set.
            State = esriExtensionState.esriESUnavailable
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Private Sub OnNewOpenDoc()
        Dim i As Integer
        Dim nCount As Integer
        Dim path As String

        Try '$REV TFS#588 

            ' Re-reads the focus map because the document may have replaced it since the last
            ' event.
            If pMap IsNot pMxdoc.FocusMap Then
                pMap = pMxdoc.FocusMap

            End If
            nCount = pMap.LayerCount
            ' Walks from the top index down so that deleting layer i does not shift the indexes
            ' still to be visited. With 3 layers it visits 2, 1, 0.
            For i = nCount - 1 To 0 Step -1

                path = GetPathForALayer(pMap.Layer(i))

                ' ToUpper makes the folder match case-insensitive. Layers without a dataset path
                ' give Nothing and are skipped.
                If path IsNot Nothing AndAlso path.ToUpper().Contains("OCX\PXI") = True Then
                    If System.IO.File.Exists(path) = False Then
                        pMap.DeleteLayer(pMap.Layer(i))
                    End If
                End If

            Next

        Catch ex As Exception
            Trace.WriteLine("Layers did not delete" + ex.Message)
        End Try
        ' Runs even after a failure above. Because it runs after the purge, layers removed there
        ' do not reach the decrement handler through this new subscription.
        WireDeleteItemsEvents()
    End Sub   ' End of OnNewOpenDoc

    Private Sub WireDocumentEvents()
        Dim docEvents As IDocumentEvents_Event = CType(pMxdoc, IDocumentEvents_Event)
        AddHandler docEvents.NewDocument, AddressOf OnNewOpenDoc
        AddHandler docEvents.OpenDocument, AddressOf OnNewOpenDoc
        AddHandler docEvents.BeforeCloseDocument, AddressOf OnMapsClosing
    End Sub

    Private Sub WireDeleteItemsEvents()
        m_ActiveViewEventsItemDeleted = New IActiveViewEvents_ItemDeletedEventHandler(AddressOf OnActiveViewEventsItemDeleted)
        AddHandler CType(pMap, IActiveViewEvents_Event).ItemDeleted, m_ActiveViewEventsItemDeleted
    End Sub

    Private Function OnMapsClosing() As Boolean
        RemoveHandler CType(pMap, IActiveViewEvents_Event).ItemDeleted, m_ActiveViewEventsItemDeleted


        Return False

    End Function   ' End of OnMapsClosing

    ''' <summary>
    ''' Handles layer removal from the map by decrementing or deleting the layer's marker file.
    ''' </summary>
    Private Sub OnActiveViewEventsItemDeleted(ByVal Item As Object)

        Dim path As String
        pMap = pMxdoc.FocusMap

        ' Non-dataset layers give Nothing, and File.Exists(Nothing) is False, so such items skip
        ' the block.
        path = GetPathForALayer(CType(Item, ILayer))

        If System.IO.File.Exists(path) = True AndAlso path.ToUpper().Contains("NAV\PXI") = True AndAlso path.ToLower().Contains(".pxi") = True Then
            Dim template As String = ""
            Dim afields As String() = Nothing
            Dim MyText As TextFieldParser = New TextFieldParser(path)
            Dim fld1 As String = ""
            Dim fld2 As String = ""
            Dim fld3 As String = ""
            Dim fld4 As String = ""
            Dim fld5 As String = ""


            MyText.TextFieldType = FileIO.FieldType.Delimited
            MyText.Delimiters = New String() {"|"}
            MyText.HasFieldsEnclosedInQuotes = False

            ' Reads every line but keeps only the fields of the last one that parsed. A malformed
            ' line breaks into the debugger and leaves the previous fields in place.
            While MyText.EndOfData = False

                Try
                    afields = MyText.ReadFields()
                Catch ex As FileIO.MalformedLineException
                    System.Diagnostics.Debugger.Break()
                End Try
            End While

            MyText.Close()

            ' The parsed line is expected to hold at least five pipe-separated fields.
            If afields IsNot Nothing Then
                template = afields(0)
                fld1 = afields(1)
                fld2 = afields(2)
                fld3 = afields(3)
                fld4 = afields(4)
            End If

            If template = "NAV" AndAlso fld4 <> Nothing Then
                ' A count of 0 or 1 deletes the file. A count such as "NAV|a|b|c|3" rewrites the
                ' file as "NAV|a|b|c|2". Output mode truncates the file, so only this one
                ' five-field line remains.
                If Convert.ToUInt32(fld4) <= 1 Then
                    File.Delete(path)
                Else

                    FileOpen(1, path, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
                    Dim newFld4 As Long = Convert.ToUInt32(fld4) - 1
                    fld4 = newFld4.ToString()
                    PrintLine(1, template & "|" & fld1 & "|" & fld2 & "|" & fld3 & "|" & fld4)
                    FileClose(1)
                End If
            End If


        End If

    End Sub
    ''' <summary>
    ''' Joins the workspace path and the dataset's browse name, adding a backslash when the path
    ''' lacks one. For example, "C:\data" and "img.pxi" give "C:\data\img.pxi". Returns Nothing for
    ''' a null layer or one that is not an IDataset.
    ''' </summary>
    Public Function GetPathForALayer(ByVal layer As ILayer) As String
        Dim pDS As IDataset
        Dim strPath As String
        If layer Is Nothing Then Return Nothing
        If Not (TypeOf layer Is IDataset) Then Return Nothing
        pDS = CType(layer, ESRI.ArcGIS.Geodatabase.IDataset)
        If pDS.Workspace.PathName.Substring(pDS.Workspace.PathName.Length - 1) <> "\" Then
            strPath = pDS.Workspace.PathName & "\"
        Else
            strPath = pDS.Workspace.PathName
        End If
        strPath &= pDS.BrowseName
        Return strPath
    End Function

#Region "IExtensionConfig Members"

    Public ReadOnly Property Name() As String Implements IExtension.Name
        Get
            Return "NavigatorForArcGISDesktop_NAV"
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IExtensionConfig.Description
        Get
            If m_pApp Is Nothing Then Return Nothing
            Return "Jallenex® for ArcGIS Desktop  - Connect  Version 10.0.3.8" & vbCrLf & "Copyright Jallenex International 2014" & vbCrLf & vbCrLf & "ArcMAP Viewer for Jallenex Imagery."
        End Get
    End Property

    Public ReadOnly Property ProductName() As String Implements IExtensionConfig.ProductName
        Get
            If m_pApp Is Nothing Then Return Nothing
            Return "Jallenex® for ArcGIS Desktop"
        End Get
    End Property

    Public Property State() As esriExtensionState Implements IExtensionConfig.State
        Get
            ' For an enum, Nothing yields its zero value.
            If m_pApp Is Nothing Then Return Nothing
            Return m_ExtensionState
        End Get
        Set(ByVal Value As esriExtensionState)
            If m_pApp Is Nothing Then Return
            m_ExtensionState = Value
        End Set
    End Property
#End Region
End Class
