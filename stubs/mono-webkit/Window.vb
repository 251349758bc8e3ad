' Stands in for the page window of the browser engine behind Mono's WebBrowser (see WebBrowser.vb).
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    Friend Class Window
        Implements IWindow

        Private ReadOnly browser As Engine

        Public Sub New(ByVal browser As Engine)
            Me.browser = browser
        End Sub

        Public ReadOnly Property Document As IDocument Implements IWindow.Document
            Get
                Return browser.Document
            End Get
        End Property

        Public ReadOnly Property Parent As IWindow Implements IWindow.Parent
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Top As IWindow Implements IWindow.Top
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Frames and History are always Nothing in this stub, where a real engine's window gives
        ''' its frame list and history.
        ''' </summary>
        Public ReadOnly Property Frames As IWindowCollection Implements IWindow.Frames
        Public ReadOnly Property History As IHistory Implements IWindow.History
        Public Property Name As String = "" Implements IWindow.Name
        Public ReadOnly Property StatusText As String = "" Implements IWindow.StatusText

        Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements IWindow.AttachEventHandler
        End Sub
        Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements IWindow.DetachEventHandler
        End Sub
        Public Overrides Function Equals(ByVal obj As Object) As Boolean Implements IWindow.Equals
            Return MyBase.Equals(obj)
        End Function
        Public Overrides Function GetHashCode() As Integer Implements IWindow.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Sub Focus() Implements IWindow.Focus
        End Sub
        Public Sub Open(ByVal url As String) Implements IWindow.Open
            browser.Go(url)
        End Sub
        Public Sub ScrollTo(ByVal x As Integer, ByVal y As Integer) Implements IWindow.ScrollTo
        End Sub

        Public Event [Error] As EventHandler Implements IWindow.Error
        Public Event Load As EventHandler Implements IWindow.Load
        Public Event OnBlur As EventHandler Implements IWindow.OnBlur
        Public Event OnFocus As EventHandler Implements IWindow.OnFocus
        Public Event Scroll As EventHandler Implements IWindow.Scroll
        Public Event Unload As EventHandler Implements IWindow.Unload
    End Class

End Namespace
