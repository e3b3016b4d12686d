' Stand-in for ArcObjects' ESRI.ArcGIS.Geometry: a point holding X and Y.
Namespace ESRI.ArcGIS.Geometry

    Public Interface IPoint
        Property X As Double
        Property Y As Double
    End Interface

    Public Class Point
        Implements IPoint
        Public Property X As Double Implements IPoint.X
        Public Property Y As Double Implements IPoint.Y
    End Class

    Public Class PointClass
        Inherits Point
    End Class

End Namespace
