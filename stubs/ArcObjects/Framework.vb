' Stand-in for ArcObjects' ESRI.ArcGIS.Framework: the application, document and customization
' interfaces that a host (here stubs/ArcMap) implements and the plug-in calls.
Imports ESRI.ArcGIS.esriSystem

Namespace ESRI.ArcGIS.Framework

    Public Interface IDocument
        ReadOnly Property Title As String
        ReadOnly Property CommandBars As ICommandBars
    End Interface

    ''' <summary>
    ''' Only two members are declared here, while ArcObjects' IApplication also has others, such as
    ''' Caption, Hwnd and CurrentTool.
    ''' </summary>
    Public Interface IApplication
        ReadOnly Property Document As IDocument
        Function FindExtensionByName(ByVal extensionName As String) As IExtension
    End Interface

    Public Interface ICommandItem
        ReadOnly Property Command As ESRI.ArcGIS.SystemUI.ICommand
    End Interface

    Public Interface ICommandBars
        Function Find(ByVal identifier As UID, Optional ByVal noRecurse As Boolean = False, Optional ByVal noCreate As Boolean = False) As ICommandItem
    End Interface

    Public Interface IDockableWindow
        ReadOnly Property UserData As Object
    End Interface

    Public Interface IDockableWindowManager
        Function GetDockableWindow(ByVal dockWindowID As UID) As IDockableWindow
    End Interface

    Public Interface IDockableWindowDef
        Sub OnCreate(ByVal hook As Object)
        Sub OnDestroy()
        ReadOnly Property Caption As String
        ReadOnly Property UserData As Object
        ReadOnly Property ChildHWND As Integer
        ReadOnly Property Name As String
    End Interface

    Public Interface IItemDef
        Property ID As String
        Property Group As Boolean
    End Interface

    Public Interface IToolBarDef
        ReadOnly Property Caption As String
        Sub GetItemInfo(ByVal pos As Integer, ByVal itemDef As IItemDef)
        ReadOnly Property ItemCount As Integer
        ReadOnly Property Name As String
    End Interface

End Namespace
