' Stand-in browser engine for Mono's WebBrowser: fetches the page and hands its HTML on as a document;
' nothing is drawn and no script runs.
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services

' Visual Basic can't declare IWebBrowser's CreateNewWindow event, whose delegate returns a value, so
' Mono.WebBrowser.Manager gets a proxy that passes for IWebBrowser and hands each call on to an Engine.
<EngineProxy>
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

<AttributeUsage(AttributeTargets.Class)>
Public Class EngineProxyAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
        Return CType(New EngineProxy().GetTransparentProxy(), MarshalByRefObject)
    End Function
End Class

Public Class EngineProxy
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private ReadOnly engine As New Engine()

    Public Sub New()
        MyBase.New(GetType(WebBrowser))
    End Sub

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return fromType Is GetType(IWebBrowser)
    End Function

    ' A member that the Engine lacks does nothing: it returns Nothing, or the empty value of its type.
    Public Overrides Function Invoke(msg As IMessage) As IMessage
        If TypeOf msg Is IConstructionCallMessage Then
            Return EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(msg, IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
        End If
        Dim [call] As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Dim method As MethodInfo = GetType(Engine).GetMethod([call].MethodName, CType([call].MethodSignature, Type()))
        Dim returnType As Type = CType([call].MethodBase, MethodInfo).ReturnType
        Dim result As Object = Nothing
        If method IsNot Nothing Then
            result = method.Invoke(engine, [call].Args)
        ElseIf returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then
            result = Activator.CreateInstance(returnType)
        End If
        Return New ReturnMessage(result, Nothing, 0, [call].LogicalCallContext, [call])
    End Function
End Class

Public Class Engine
    Implements INavigation

    Public ReadOnly Property Document As IDocument
    Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
    Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
    Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount

    Public ReadOnly Property Navigation As INavigation
        Get
            Return Me
        End Get
    End Property

    Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' This stub fetches the page and raises all three load events before Go returns, whereas a
    ''' browser engine loads in the background. A failed fetch gives an empty document reported as
    ''' about:blank.
    ''' </summary>
    Public Sub Go(url As String) Implements INavigation.Go
        Dim html As String = ""
        Try
            html = New WebClient().DownloadString(url)
        Catch ex As System.Exception
            url = "about:blank"
        End Try
        _Document = New Document(html)
        RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(url, ""))
        RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(url))
        RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(url))
    End Sub

    Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
        Go(url)
    End Sub

    ''' <summary>
    ''' No history is kept: Back and Forward always return False, and Reload, Stop, Home and the
    ''' index forms of Go do nothing, unlike a browser.
    ''' </summary>
    Public Function Back() As Boolean Implements INavigation.Back
        Return False
    End Function
    Public Function Forward() As Boolean Implements INavigation.Forward
        Return False
    End Function
    Public Sub Home() Implements INavigation.Home
    End Sub
    Public Sub Reload() Implements INavigation.Reload
    End Sub
    Public Sub Reload([option] As ReloadOption) Implements INavigation.Reload
    End Sub
    Public Sub [Stop]() Implements INavigation.Stop
    End Sub
    Public Sub Go(index As Integer) Implements INavigation.Go
    End Sub
    Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go
    End Sub

    Public Event LoadStarted As LoadStartedEventHandler
    Public Event LoadCommited As LoadCommitedEventHandler
    Public Event LoadFinished As LoadFinishedEventHandler
End Class
