' Stands in for the browser engine behind Mono's WebBrowser control (the mono-webkit assembly that
' MONO_BROWSER_ENGINE=webkit loads), a renderer that can't be had here. It draws nothing and runs no
' script: a navigation to a file reads the page text and raises the load events, so DocumentCompleted
' fires and WebBrowser.Document is set; each script call is written to standard output.
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ' Mono creates this type by name and casts it to IWebBrowser. Visual Basic cannot declare
    ' IWebBrowser.CreateNewWindow (an event whose delegate returns a value), so no VB class can implement
    ' IWebBrowser: creating this type gives instead a proxy that casts to IWebBrowser and hands each call
    ' to the Engine member of the same name and signature.
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Friend Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return New EngineProxy(serverType).GetTransparentProxy()
        End Function
    End Class

    Friend Class EngineProxy
        Inherits RealProxy
        Implements System.Runtime.Remoting.IRemotingTypeInfo

        Private ReadOnly target As New Engine()

        Public Sub New(ByVal serverType As Type)
            MyBase.New(serverType)
        End Sub

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            If TypeOf msg Is IConstructionCallMessage Then
                Return System.Runtime.Remoting.Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
            End If
            Dim methodCall As IMethodCallMessage = msg
            ' add_CreateNewWindow and remove_CreateNewWindow have no Engine member: no new windows are made.
            Dim result As Object = Nothing
            Dim method = target.GetType().GetMethod(methodCall.MethodName, methodCall.MethodSignature)
            If method IsNot Nothing Then result = method.Invoke(target, methodCall.Args)
            Return New ReturnMessage(result, Nothing, 0, methodCall.LogicalCallContext, methodCall)
        End Function

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements System.Runtime.Remoting.IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser)
        End Function

        Public Property TypeName As String Implements System.Runtime.Remoting.IRemotingTypeInfo.TypeName
    End Class

    ' The members of IWebBrowser (but CreateNewWindow), reached through EngineProxy; and INavigation.
    Friend Class Engine
        Implements INavigation

        Private currentDocument As Document
        Private ReadOnly currentWindow As New Window(Me)
        Private pendingUrl As String
        ' The load events come from the message loop, after the caller's code has run, as with a real engine.
        Private WithEvents loadTimer As System.Windows.Forms.Timer

        Public Event Alert As AlertEventHandler
        Public Event ContextMenuShown As ContextMenuEventHandler
        Public Event Focus As EventHandler
        Public Event KeyDown As NodeEventHandler
        Public Event KeyPress As NodeEventHandler
        Public Event KeyUp As NodeEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event LoadStarted As LoadStartedEventHandler
        Public Event MouseClick As NodeEventHandler
        Public Event MouseDoubleClick As NodeEventHandler
        Public Event MouseDown As NodeEventHandler
        Public Event MouseEnter As NodeEventHandler
        Public Event MouseLeave As NodeEventHandler
        Public Event MouseMove As NodeEventHandler
        Public Event MouseUp As NodeEventHandler
        Public Event NavigationRequested As NavigationRequestedEventHandler
        Public Event ProgressChanged As ProgressChangedEventHandler
        Public Event SecurityChanged As SecurityChangedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler

        Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
            loadTimer = New System.Windows.Forms.Timer With {.Interval = 1}
            Return True
        End Function

        ' Go is what WebBrowser.Navigate and WebBrowser.Url call.
        Public Sub Go(ByVal url As String) Implements INavigation.Go
            pendingUrl = url
            loadTimer.Start()
        End Sub

        Private Sub loadTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles loadTimer.Tick
            loadTimer.Stop()
            Dim url As String = pendingUrl
            Dim text As String = ""
            Dim uri As New Uri(url)
            If uri.IsFile AndAlso IO.File.Exists(uri.LocalPath) Then text = IO.File.ReadAllText(uri.LocalPath)
            RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(url, ""))
            currentDocument = New Document(url, text, currentWindow)
            RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(url))
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(url))
        End Sub

        Public ReadOnly Property Document As IDocument
            Get
                Return currentDocument
            End Get
        End Property

        Public ReadOnly Property Window As IWindow
            Get
                Return currentWindow
            End Get
        End Property

        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Initialized As Boolean
            Get
                Return True
            End Get
        End Property

        Public Property Offline As Boolean

        Public Sub Activate()
        End Sub
        Public Sub Deactivate()
        End Sub
        Public Sub ExecuteScript(ByVal script As String)
        End Sub
        Public Sub FocusIn(ByVal focus As FocusOption)
        End Sub
        Public Sub FocusOut()
        End Sub
        Public Sub Render(ByVal data As Byte())
        End Sub
        Public Sub Render(ByVal html As String)
        End Sub
        Public Sub Render(ByVal html As String, ByVal uri As String, ByVal contentType As String)
        End Sub
        Public Sub Resize(ByVal width As Integer, ByVal height As Integer)
        End Sub
        Public Sub Shutdown()
        End Sub

        ' INavigation: one page, no history.
        Public Function Back() As Boolean Implements INavigation.Back
            Return False
        End Function
        Public Function Forward() As Boolean Implements INavigation.Forward
            Return False
        End Function
        Public Sub Go(ByVal index As Integer) Implements INavigation.Go
        End Sub
        Public Sub Go(ByVal index As Integer, ByVal relative As Boolean) Implements INavigation.Go
        End Sub
        Public Sub Go(ByVal url As String, ByVal flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub
        Public Sub Home() Implements INavigation.Home
        End Sub
        Public Sub Reload() Implements INavigation.Reload
        End Sub
        Public Sub Reload(ByVal opt As ReloadOption) Implements INavigation.Reload
        End Sub
        Public Sub [Stop]() Implements INavigation.Stop
        End Sub
        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return 0
            End Get
        End Property
    End Class

End Namespace
