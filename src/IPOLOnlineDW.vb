''' <summary>
''' Declares the members an implementer supplies: navigation, view and image-load notifications,
''' messages, query and extracted-image events with string arguments, a tile-server list getter, an
''' add-image toggle, and login page setup and submit.
''' </summary>
Public Interface IPOLOnlineDW
    Sub ImageNavLocationEvent(ByVal x As String, ByVal y As String)
    Sub ImageNavRotateMap()
    Sub ImageNavViewUpdated()
    Sub ImageNavMarkViewPolygon()
    Sub ImageNavImageLoadedEvent()
    Sub InfoEvent(ByVal msg As String, ByVal ImgName As String)
    Sub ImageNavGisQueryEvent(ByVal poly As String)
    Sub ExtraxtedImageNameEvent(ByVal ImgUrl As String, ByVal ImgName As String)
    Function GetTileServersArr() As String
    Sub EnableAddImageButton(ByVal enableAddImage As String)
    Sub LoginPageInit()
    Sub LoginPageSubmit(ByVal user As String, ByVal pass As String, ByVal rememberUser As String)
End Interface
