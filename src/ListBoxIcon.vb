Imports System.Drawing
''' <summary>
''' Draws each ListBoxIconItem as its ImageList image with the item's text to the right, or the text
''' alone when ImageIndex is -1.
''' </summary>
Public Class ListBoxIcon

    Dim ListaImg1 As New ImageList
    Public Property ImageList() As ImageList
        Get
            Return ListaImg1
        End Get
        Set(ByVal value As ImageList)
            ListaImg1 = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        ' OwnerDrawFixed makes the control call OnDrawItem for each item, with every item at the
        ' same height.
        Me.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        Dim citem As New ListBoxIconItem
        Dim size As New Size
        size = ListaImg1.ImageSize
        Dim ItemRect As New Rectangle
        ItemRect = e.Bounds
        Try
            ' Any exception here is swallowed: a non-ListBoxIconItem item, index -1 or an image
            ' index past the list. That item then shows only its background and focus rectangle,
            ' with no text.
            citem = Me.Items(e.Index)
            If Not citem.ImageIndex = -1 Then
                ImageList.Draw(e.Graphics, ItemRect.Left, ItemRect.Top, citem.ImageIndex)
                e.Graphics.DrawString(citem.Text, e.Font, _
                New SolidBrush(e.ForeColor), ItemRect.Left + size.Width, ItemRect.Top)
            Else

                e.Graphics.DrawString(citem.Text, e.Font, _
                New SolidBrush(e.ForeColor), ItemRect.Left, ItemRect.Top)
            End If
        Catch ex As Exception

        End Try
        MyBase.OnDrawItem(e)
    End Sub
End Class

''' <summary>
''' A list item made of text and an ImageList index. ToString returns the text, so code that reads
''' items as strings still gets it.
''' </summary>
Class ListBoxIconItem
    Private _text As String = ""
    ' -1 draws no image, for an item made from its text alone.
    Private _imageIndex As Integer = -1

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String)
        _text = text
    End Sub

    Public Sub New(ByVal text As String, ByVal imageIndex As Integer)
        _text = text
        _imageIndex = imageIndex
    End Sub

    Public Overrides Function ToString() As String
        Return _text
    End Function

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal Value As Integer)
            _imageIndex = Value
        End Set
    End Property
End Class
