' Stand-in for the browser engine (a renderer) that Mono's WebBrowser lacks on Debian: with
' MONO_BROWSER_ENGINE=webkit, Mono loads this assembly (mono-webkit) and creates WebBrowser from it.
' Go opens a blank document at the address and reports it loaded; a script handed to the document
' is written through Trace and answers Nothing, as a page that defines no function does. There is
' no page, script engine or drawing.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

''' <summary>
''' The class Mono creates. Visual Basic cannot declare IWebBrowser's CreateNewWindow event (its
''' delegate returns a value), so it is activated as an EngineProxy that answers as IWebBrowser and
''' INavigation and hands each call to a BlankBrowser.
''' </summary>
<WebBrowser.Activation()>
Public Class WebBrowser
    Inherits ContextBoundObject

    Public Class Activation
        Inherits ProxyAttribute
        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Dim browser As New BlankBrowser()
            browser.Proxy = New EngineProxy(serverType, browser, GetType(IWebBrowser), GetType(INavigation)).GetTransparentProxy()
            Return browser.Proxy
        End Function
    End Class
End Class

''' <summary>What the engine does: IWebBrowser's Load, Document, Navigation and LoadFinished, and INavigation's Go.</summary>
Public Class BlankBrowser
    Public Proxy As Object
    Private m_document As Object

    Public Event LoadFinished As LoadFinishedEventHandler

    Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
        Return True
    End Function

    ''' <summary>Opens a new blank document at the address (about:blank for an empty one) and reports it loaded.</summary>
    Public Sub Go(ByVal url As String)
        If String.IsNullOrEmpty(url) Then url = "about:blank"
        m_document = New EngineProxy(GetType(IDocument), New BlankDocument(url)).GetTransparentProxy()
        RaiseEvent LoadFinished(Proxy, New LoadFinishedEventArgs(url))
    End Sub

    Public ReadOnly Property Document As IDocument
        Get
            Return m_document
        End Get
    End Property

    Public ReadOnly Property Navigation As INavigation
        Get
            Return Proxy
        End Get
    End Property
End Class

''' <summary>What the blank document does: IDocument's InvokeScript and Url.</summary>
Public Class BlankDocument
    Private ReadOnly m_url As String

    Public Sub New(ByVal url As String)
        m_url = url
    End Sub

    Public Function InvokeScript(ByVal script As String) As String
        System.Diagnostics.Trace.WriteLine("WebBrowser script: " & script)
        Return Nothing
    End Function

    Public ReadOnly Property Url As String
        Get
            Return m_url
        End Get
    End Property
End Class

''' <summary>
''' Answers for the engine's interfaces: a call goes to the target's member of the same name and
''' parameters; any other member does nothing and answers Nothing, False or 0.
''' </summary>
Public Class EngineProxy
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private ReadOnly m_target As Object
    Private ReadOnly m_interfaces As Type()

    Public Sub New(ByVal proxied As Type, ByVal target As Object, ByVal ParamArray interfaces As Type())
        MyBase.New(proxied)
        m_target = target
        m_interfaces = interfaces
    End Sub

    Public Overrides Function Invoke(ByVal message As IMessage) As IMessage
        If TypeOf message Is IConstructionCallMessage Then Return Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(message, GetTransparentProxy())
        Dim request As IMethodCallMessage = message
        Dim returnType As Type = CType(request.MethodBase, Reflection.MethodInfo).ReturnType
        Dim member As Reflection.MethodInfo = m_target.GetType().GetMethod(request.MethodName, request.MethodSignature)
        Dim result As Object = Nothing
        If member IsNot Nothing Then
            result = member.Invoke(m_target, request.Args)
        ElseIf returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then
            result = Activator.CreateInstance(returnType)
        End If
        Return New ReturnMessage(result, Nothing, 0, request.LogicalCallContext, request)
    End Function

    Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return Array.IndexOf(m_interfaces, fromType) >= 0
    End Function

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
End Class
