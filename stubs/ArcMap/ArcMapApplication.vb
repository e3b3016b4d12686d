' Stand-in for ArcMap (ArcGIS Desktop), the host program that is not rebuilt here. It does the
' host's part only: finds the plug-in's extension, dockable window and toolbar as ArcMap finds
' registered components, creates commands by ProgId or class GUID, and raises document events.
Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class ArcMapApplication
    Implements IApplication, IMxApplication, IDockableWindowManager, ICommandBars

    ''' <summary>One toolbar position: its ID, group flag and the command it resolved to.</summary>
    Public Class ToolbarItem
        Implements IItemDef
        Public Property ID As String Implements IItemDef.ID
        Public Property Group As Boolean Implements IItemDef.Group
        Public Command As ICommand
    End Class

    Private Class CommandItem
        Implements ICommandItem
        Public Property Command As ICommand Implements ICommandItem.Command
    End Class

    Private Class DockableWindow
        Implements IDockableWindow
        Public Def As IDockableWindowDef
        Public ReadOnly Property UserData As Object Implements IDockableWindow.UserData
            Get
                Return Def.UserData
            End Get
        End Property
    End Class

    Private ReadOnly m_plugin As Assembly
    Private ReadOnly m_document As New MxDocument()
    Private ReadOnly m_commands As New Dictionary(Of Guid, CommandItem)
    Private ReadOnly m_dockWindow As New DockableWindow()
    Private m_documentOpen As Boolean

    Public ReadOnly Extension As IExtension
    Public ReadOnly ToolBar As IToolBarDef
    Public ReadOnly ToolbarItems As New List(Of ToolbarItem)

    ''' <summary>Raised for an exception from a plug-in call, after it is printed.</summary>
    Public Event PluginError(ByVal ex As Exception)

    Public Sub New(ByVal plugin As Assembly)
        m_plugin = plugin
        m_document.CommandBars = Me
        Extension = CType(CreateComponent(GetType(IExtension)), IExtension)
        m_dockWindow.Def = CType(CreateComponent(GetType(IDockableWindowDef)), IDockableWindowDef)
        ToolBar = CType(CreateComponent(GetType(IToolBarDef)), IToolBarDef)
    End Sub

    Private Function CreateComponent(ByVal kind As Type) As Object
        For Each t As Type In m_plugin.GetTypes()
            If t.IsClass AndAlso Not t.IsAbstract AndAlso kind.IsAssignableFrom(t) Then Return Activator.CreateInstance(t)
        Next
        Return Nothing
    End Function

    ''' <summary>Starts the extension, creates the dockable window and the toolbar, then opens an untitled document.</summary>
    Public Sub Start(ByVal extensionEnabled As Boolean)
        Guard(Sub() Extension.Startup(Me))
        SetExtensionEnabled(extensionEnabled)
        Guard(Sub() m_dockWindow.Def.OnCreate(Me))
        For pos As Integer = 0 To ToolBar.ItemCount - 1
            Dim item As New ToolbarItem()
            ToolBar.GetItemInfo(pos, item)
            Dim clsid As Guid = FindClassId(item.ID)
            If clsid = Guid.Empty Then
                Console.WriteLine("ArcMap: no command registered as " & item.ID & "; left off the toolbar")
                Continue For
            End If
            Guard(Sub() item.Command = Find(New UIDClass With {.Value = clsid.ToString("B")}).Command)
            If item.Command IsNot Nothing Then ToolbarItems.Add(item)
        Next
        NewDocument()
    End Sub

    ''' <summary>Resolves a ProgId as COM does: the ProgId attribute, else the full class name, ignoring case.</summary>
    Private Function FindClassId(ByVal progId As String) As Guid
        For Each t As Type In m_plugin.GetTypes()
            Dim attr As ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
            Dim name As String = If(attr Is Nothing, t.FullName, attr.Value)
            If String.Equals(name, progId, StringComparison.OrdinalIgnoreCase) Then Return t.GUID
        Next
        Return Guid.Empty
    End Function

    Public Sub SetExtensionEnabled(ByVal enabled As Boolean)
        CType(Extension, IExtensionConfig).State = If(enabled, esriExtensionState.esriESEnabled, esriExtensionState.esriESDisabled)
    End Sub

    Public ReadOnly Property DockWindowDef As IDockableWindowDef
        Get
            Return m_dockWindow.Def
        End Get
    End Property

    Public ReadOnly Property MxDocument As MxDocument
        Get
            Return m_document
        End Get
    End Property

    Public Sub NewDocument()
        CloseDocument()
        m_document.NewDoc()
        m_documentOpen = True
    End Sub

    Public Sub OpenDocument(ByVal path As String)
        CloseDocument()
        m_document.OpenDoc(path)
        m_documentOpen = True
    End Sub

    Public Sub CloseDocument()
        If m_documentOpen Then m_document.CloseDoc()
        m_documentOpen = False
    End Sub

    Public Sub Click(ByVal command As ICommand)
        Guard(AddressOf command.OnClick)
    End Sub

    Public Sub Shutdown()
        CloseDocument()
        Guard(AddressOf m_dockWindow.Def.OnDestroy)
        Guard(AddressOf Extension.Shutdown)
    End Sub

    ''' <summary>Runs a plug-in call; an exception is printed with its stack and the host goes on.</summary>
    Public Sub Guard(ByVal pluginCall As Action)
        Try
            pluginCall()
        Catch ex As Exception
            Console.Error.WriteLine("ArcMap: plug-in call failed: " & ex.ToString())
            RaiseEvent PluginError(ex)
        End Try
    End Sub

    Public ReadOnly Property Document As IDocument Implements IApplication.Document
        Get
            Return m_document
        End Get
    End Property

    Public Function FindExtensionByName(ByVal extensionName As String) As IExtension Implements IApplication.FindExtensionByName
        If Extension IsNot Nothing AndAlso Extension.Name = extensionName Then Return Extension
        Return Nothing
    End Function

    Public Function GetDockableWindow(ByVal dockWindowID As UID) As IDockableWindow Implements IDockableWindowManager.GetDockableWindow
        If New Guid(CStr(dockWindowID.Value)) = m_dockWindow.Def.GetType().GUID Then Return m_dockWindow
        Return Nothing
    End Function

    ''' <summary>Returns the command with the UID's class GUID, creating it (registered before its OnCreate) unless noCreate.</summary>
    Public Function Find(ByVal identifier As UID, Optional ByVal noRecurse As Boolean = False, Optional ByVal noCreate As Boolean = False) As ICommandItem Implements ICommandBars.Find
        Dim clsid As New Guid(CStr(identifier.Value))
        Dim item As CommandItem = Nothing
        If m_commands.TryGetValue(clsid, item) OrElse noCreate Then Return item
        For Each t As Type In m_plugin.GetTypes()
            If t.GUID = clsid AndAlso GetType(ICommand).IsAssignableFrom(t) Then
                item = New CommandItem With {.Command = Activator.CreateInstance(t)}
                m_commands(clsid) = item
                item.Command.OnCreate(Me)
                Return item
            End If
        Next
        Return Nothing
    End Function
End Class
