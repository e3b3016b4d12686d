' Stand-in for ArcObjects' ESRI.ArcGIS.SystemUI: what a host reads from a command.
Namespace ESRI.ArcGIS.SystemUI

    Public Interface ICommand
        ReadOnly Property Caption As String
        ReadOnly Property Tooltip As String
        ReadOnly Property Bitmap As System.Drawing.Bitmap
        ReadOnly Property Enabled As Boolean
        ReadOnly Property Checked As Boolean
        Sub OnCreate(ByVal hook As Object)
        Sub OnClick()
    End Interface

End Namespace
