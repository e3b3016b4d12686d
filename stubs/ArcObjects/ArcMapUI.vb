' Stand-in for ArcObjects' ESRI.ArcGIS.ArcMapUI: the ArcMap document, holding its focus map and
' page layout and raising the document events.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework

Namespace ESRI.ArcGIS.ArcMapUI

    ''' <summary>Marks the application as ArcMap.</summary>
    Public Interface IMxApplication
    End Interface

    Public Interface IMxDocument
        ReadOnly Property FocusMap As IMap
        ReadOnly Property PageLayout As IPageLayout
    End Interface

    Public Delegate Sub IDocumentEvents_NewDocumentEventHandler()
    Public Delegate Sub IDocumentEvents_OpenDocumentEventHandler()
    Public Delegate Sub IDocumentEvents_MapsChangedEventHandler()
    Public Delegate Sub IDocumentEvents_CloseDocumentEventHandler()
    ''' <summary>A handler may be a Function returning Boolean; the value is not used here.</summary>
    Public Delegate Sub IDocumentEvents_BeforeCloseDocumentEventHandler()

    Public Interface IDocumentEvents_Event
        Event NewDocument As IDocumentEvents_NewDocumentEventHandler
        Event OpenDocument As IDocumentEvents_OpenDocumentEventHandler
        Event MapsChanged As IDocumentEvents_MapsChangedEventHandler
        Event CloseDocument As IDocumentEvents_CloseDocumentEventHandler
        Event BeforeCloseDocument As IDocumentEvents_BeforeCloseDocumentEventHandler
    End Interface

    Public Class MxDocument
        Implements IDocument, IMxDocument, IDocumentEvents_Event

        Private ReadOnly m_map As New Map()
        Private ReadOnly m_pageLayout As New PageLayout()

        Public Property Title As String = "Untitled" Implements IDocument.Title
        ''' <summary>Set by the host: its command bars.</summary>
        Public Property CommandBars As ICommandBars Implements IDocument.CommandBars

        Public ReadOnly Property FocusMap As IMap Implements IMxDocument.FocusMap
            Get
                Return m_map
            End Get
        End Property

        Public ReadOnly Property PageLayout As IPageLayout Implements IMxDocument.PageLayout
            Get
                Return m_pageLayout
            End Get
        End Property

        Public Event NewDocument As IDocumentEvents_NewDocumentEventHandler Implements IDocumentEvents_Event.NewDocument
        Public Event OpenDocument As IDocumentEvents_OpenDocumentEventHandler Implements IDocumentEvents_Event.OpenDocument
        ''' <summary>
        ''' This stub never raises MapsChanged, while ArcMap raises it when the document's set of
        ''' maps changes.
        ''' </summary>
        Public Event MapsChanged As IDocumentEvents_MapsChangedEventHandler Implements IDocumentEvents_Event.MapsChanged
        Public Event CloseDocument As IDocumentEvents_CloseDocumentEventHandler Implements IDocumentEvents_Event.CloseDocument
        Public Event BeforeCloseDocument As IDocumentEvents_BeforeCloseDocumentEventHandler Implements IDocumentEvents_Event.BeforeCloseDocument

        ''' <summary>A new untitled document.</summary>
        Public Sub NewDoc()
            ' The focus map keeps its layers, whereas a new document in ArcMap starts with an
            ' empty map.
            Title = "Untitled"
            RaiseEvent NewDocument()
        End Sub

        Public Sub OpenDoc(ByVal path As String)
            ' Nothing is read from the file, so the same map and layers stay, whereas ArcMap loads
            ' the document's own maps.
            Title = System.IO.Path.GetFileName(path)
            RaiseEvent OpenDocument()
        End Sub

        Public Sub CloseDoc()
            RaiseEvent BeforeCloseDocument()
            RaiseEvent CloseDocument()
        End Sub
    End Class

End Namespace
