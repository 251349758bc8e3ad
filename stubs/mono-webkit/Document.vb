' Stands in for the page document of the browser engine behind Mono's WebBrowser (see WebBrowser.vb).
' It holds the page text only. InvokeScript writes each call to standard output.
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    Friend Class Document
        Implements IDocument

        Private ReadOnly pageUrl As String
        Private ReadOnly pageText As String
        Private ReadOnly pageWindow As IWindow

        Public Sub New(ByVal url As String, ByVal text As String, ByVal window As IWindow)
            pageUrl = url
            pageText = text
            pageWindow = window
        End Sub

        ' Mono's HtmlDocument.InvokeScript sends "eval ('name(arg1,arg2)');".
        Public Function InvokeScript(ByVal script As String) As String Implements IDocument.InvokeScript
            ' Unlike a real engine, which runs the script on the page and returns its result, this
            ' stub only logs the call and checks the page text for a matching function
            ' declaration. It always returns Nothing. For "eval ('CenterMap(-33.6,-70.8)');" the
            ' 7-character prefix and the 3-character suffix are cut off, so the log shows
            ' "CenterMap(-33.6,-70.8)" and the name checked is CenterMap.
            Dim scriptCall As String = script
            If scriptCall.StartsWith("eval ('") AndAlso scriptCall.EndsWith("');") Then scriptCall = scriptCall.Substring(7, scriptCall.Length - 10)
            Console.WriteLine("MAP: " & scriptCall)
            Dim name As String = scriptCall.Split("("c)(0).Trim()
            If Not System.Text.RegularExpressions.Regex.IsMatch(pageText, "function\s+" & System.Text.RegularExpressions.Regex.Escape(name) & "\s*\(") Then
                Console.WriteLine("MAP: function " & name & " is not defined on the page")
            End If
            Return Nothing
        End Function

        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return pageUrl
            End Get
        End Property

        Public ReadOnly Property Window As IWindow Implements IDocument.Window
            Get
                Return pageWindow
            End Get
        End Property

        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

        ''' <summary>
        ''' Element creation and lookups always give Nothing here, and Write does nothing. A real
        ''' engine works on the parsed page instead.
        ''' </summary>
        Public Function CreateAttribute(ByVal name As String) As IAttribute Implements IDocument.CreateAttribute
            Return Nothing
        End Function
        Public Function CreateElement(ByVal tagName As String) As IElement Implements IDocument.CreateElement
            Return Nothing
        End Function
        Public Function GetElement(ByVal x As Integer, ByVal y As Integer) As IElement Implements IDocument.GetElement
            Return Nothing
        End Function
        Public Function GetElementById(ByVal id As String) As IElement Implements IDocument.GetElementById
            Return Nothing
        End Function
        Public Function GetElementsByTagName(ByVal id As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Return Nothing
        End Function
        Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode, INode.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Sub Write(ByVal text As String) Implements IDocument.Write
        End Sub

        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public Property ActiveLinkColor As String = "" Implements IDocument.ActiveLinkColor
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public Property BackColor As String = "" Implements IDocument.BackColor
        Public Property Background As String = "" Implements IDocument.Background
        Public ReadOnly Property Body As IElement Implements IDocument.Body
        Public Property Charset As String = "" Implements IDocument.Charset
        Public Property Cookie As String = "" Implements IDocument.Cookie
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
        Public ReadOnly Property Domain As String = "" Implements IDocument.Domain
        Public Property ForeColor As String = "" Implements IDocument.ForeColor
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public Property LinkColor As String = "" Implements IDocument.LinkColor
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Public Property Title As String = "" Implements IDocument.Title
        Public Property VisitedLinkColor As String = "" Implements IDocument.VisitedLinkColor

        ' INode
        Public Function AppendChild(ByVal child As INode) As INode Implements INode.AppendChild
            Return Nothing
        End Function
        Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.AttachEventHandler
        End Sub
        Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.AttachEventHandler
        End Sub
        Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.DetachEventHandler
        End Sub
        Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.DetachEventHandler
        End Sub
        Public Overrides Function Equals(ByVal obj As Object) As Boolean Implements INode.Equals
            Return MyBase.Equals(obj)
        End Function
        Public Sub FireEvent(ByVal eventName As String) Implements INode.FireEvent
        End Sub
        Public Function InsertBefore(ByVal newChild As INode, ByVal refChild As INode) As INode Implements INode.InsertBefore
            Return Nothing
        End Function
        Public Function RemoveChild(ByVal child As INode) As INode Implements INode.RemoveChild
            Return Nothing
        End Function
        Public Function ReplaceChild(ByVal newChild As INode, ByVal oldChild As INode) As INode Implements INode.ReplaceChild
            Return Nothing
        End Function

        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
        Public ReadOnly Property LastChild As INode Implements INode.LastChild
        Public ReadOnly Property LocalName As String = "#document" Implements INode.LocalName
        Public ReadOnly Property [Next] As INode Implements INode.Next
        Public ReadOnly Property Owner As IDocument Implements INode.Owner
        Public ReadOnly Property Parent As INode Implements INode.Parent
        Public ReadOnly Property Previous As INode Implements INode.Previous
        Public ReadOnly Property Type As NodeType = NodeType.Document Implements INode.Type
        Public Property Value As String = "" Implements INode.Value

        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
    End Class

End Namespace
