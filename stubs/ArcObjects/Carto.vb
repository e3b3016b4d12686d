' Stand-in for ArcObjects' ESRI.ArcGIS.Carto: a map that keeps its layers and raises ItemDeleted,
' and a dataset layer for a file on disk.
Imports ESRI.ArcGIS.Geodatabase

Namespace ESRI.ArcGIS.Carto

    Public Interface ILayer
        ReadOnly Property Name As String
    End Interface

    Public Interface IMap
        ReadOnly Property LayerCount As Integer
        ReadOnly Property Layer(ByVal index As Integer) As ILayer
        Sub AddLayer(ByVal layer As ILayer)
        Sub DeleteLayer(ByVal layer As ILayer)
    End Interface

    Public Interface IActiveView
    End Interface

    Public Interface IElement
    End Interface

    Public Interface IPageLayout
    End Interface

    Public Class PageLayout
        Implements IPageLayout
    End Class

    Public Delegate Sub IActiveViewEvents_ItemDeletedEventHandler(ByVal Item As Object)

    Public Interface IActiveViewEvents_Event
        Event ItemDeleted As IActiveViewEvents_ItemDeletedEventHandler
    End Interface

    Public Class Map
        Implements IMap, IActiveView, IActiveViewEvents_Event

        Private ReadOnly m_layers As New List(Of ILayer)

        Public Event ItemDeleted As IActiveViewEvents_ItemDeletedEventHandler Implements IActiveViewEvents_Event.ItemDeleted

        Public ReadOnly Property LayerCount As Integer Implements IMap.LayerCount
            Get
                Return m_layers.Count
            End Get
        End Property

        Public ReadOnly Property Layer(ByVal index As Integer) As ILayer Implements IMap.Layer
            Get
                Return m_layers(index)
            End Get
        End Property

        ''' <summary>
        ''' No event is raised here, unlike ArcObjects' Map, whose AddLayer fires the active view's
        ''' ItemAdded event.
        ''' </summary>
        Public Sub AddLayer(ByVal layer As ILayer) Implements IMap.AddLayer
            m_layers.Add(layer)
        End Sub

        Public Sub DeleteLayer(ByVal layer As ILayer) Implements IMap.DeleteLayer
            If m_layers.Remove(layer) Then RaiseEvent ItemDeleted(layer)
        End Sub
    End Class

    ''' <summary>A layer over one file: its workspace is the file's folder, its browse name the file name.</summary>
    Public Class DatasetLayer
        Implements ILayer, IDataset

        Private ReadOnly m_path As String

        Public Sub New(ByVal path As String)
            m_path = path
        End Sub

        Public ReadOnly Property Name As String Implements ILayer.Name
            Get
                Return System.IO.Path.GetFileNameWithoutExtension(m_path)
            End Get
        End Property

        Public ReadOnly Property BrowseName As String Implements IDataset.BrowseName
            Get
                Return System.IO.Path.GetFileName(m_path)
            End Get
        End Property

        Public ReadOnly Property Workspace As IWorkspace Implements IDataset.Workspace
            Get
                ' In the Windows form the host gives, with backslashes.
                Return New FolderWorkspace(System.IO.Path.GetDirectoryName(m_path).Replace("/"c, "\"c))
            End Get
        End Property
    End Class

End Namespace
