' Stand-in for ArcObjects' ESRI.ArcGIS.Geodatabase: a dataset and its workspace folder.
Namespace ESRI.ArcGIS.Geodatabase

    Public Interface IWorkspace
        ReadOnly Property PathName As String
    End Interface

    Public Interface IDataset
        ReadOnly Property BrowseName As String
        ReadOnly Property Workspace As IWorkspace
    End Interface

    ''' <summary>
    ''' Built directly from a path, whereas ArcObjects workspaces come from workspace factories.
    ''' </summary>
    Public Class FolderWorkspace
        Implements IWorkspace

        Public Sub New(ByVal path As String)
            PathName = path
        End Sub

        Public ReadOnly Property PathName As String Implements IWorkspace.PathName
    End Class

End Namespace
