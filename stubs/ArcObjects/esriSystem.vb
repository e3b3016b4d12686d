' Stand-in for ArcObjects' ESRI.ArcGIS.esriSystem: the types the plug-in calls, doing their work plainly.
Namespace ESRI.ArcGIS.esriSystem

    ''' <summary>A unique identifier: a class GUID in braces (or a ProgId) held in Value.</summary>
    Public Class UID
        Public Property Value As Object
    End Class

    Public Class UIDClass
        Inherits UID
    End Class

    Public Enum esriExtensionState
        esriESEnabled = 1
        esriESDisabled = 2
        esriESUnavailable = 4
    End Enum

    Public Interface IExtension
        ReadOnly Property Name As String
        Sub Startup(ByRef initializationData As Object)
        Sub Shutdown()
    End Interface

    Public Interface IExtensionConfig
        ReadOnly Property Description As String
        ReadOnly Property ProductName As String
        Property State As esriExtensionState
    End Interface

End Namespace
