' Stand-in for the PowerPoint program and its interop assembly (Microsoft.Office.Interop.PowerPoint), which can't be had here.
' It keeps the presentations, slides, shapes and tables the program builds, shows nothing,
' and Presentation.SaveAs writes them out as plain text.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    Public Enum PpSlideLayout
        ppLayoutTitleOnly = 11
        ppLayoutBlank = 12
    End Enum

    Public Enum PpWindowState
        ppWindowMinimized = 2
    End Enum

    Public Enum PpParagraphAlignment
        ppAlignCenter = 2
    End Enum

    Public Enum PpSaveAsFileType
        ppSaveAsDefault = 11
    End Enum

    Public Class Application
        Public ReadOnly Property Presentations As New Presentations
        Public Property Visible As MsoTriState
        Public Property WindowState As PpWindowState

        ' Closes the presentations without saving them.
        Public Sub Quit()
            Presentations.list.Clear()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Presentations
        Friend ReadOnly list As New List(Of Presentation)

        ''' <summary>
        ''' WithWindow is ignored here; PowerPoint opens a window for the presentation when it is
        ''' true.
        ''' </summary>
        Public Function Add(Optional WithWindow As MsoTriState = MsoTriState.msoTrue) As Presentation
            Dim p As New Presentation
            list.Add(p)
            Return p
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As Presentation
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Presentation
        Public ReadOnly Property Slides As New Slides
        Private template As String = ""

        ' The template file is not read; its name is kept for the saved text.
        Public Sub ApplyTemplate(FileName As String)
            template = FileName
        End Sub

        ' Writes the presentation as readable text, whatever the format asked for.
        Public Sub SaveAs(FileName As String, Optional FileFormat As PpSaveAsFileType = PpSaveAsFileType.ppSaveAsDefault, Optional EmbedTrueTypeFonts As MsoTriState = MsoTriState.msoTriStateMixed)
            Dim sb As New StringBuilder
            sb.AppendLine("Presentation, template: " & template)
            For i = 1 To Slides.list.Count
                Dim slide = Slides.list(i - 1)
                sb.AppendLine("Slide " & i & " (" & slide.Layout.ToString & ")")
                For Each shp In slide.Shapes.list
                    sb.AppendLine("  " & shp.Kind & " at " & shp.Left & "," & shp.Top & " size " & shp.Width & "x" & shp.Height & TextOf(shp))
                    If shp.Table IsNot Nothing Then
                        Dim t = shp.Table
                        sb.AppendLine("    style " & t.Style & ", column widths " & String.Join(" ", t.Columns.list.ConvertAll(Function(c) c.Width.ToString)))
                        For r = 0 To t.Rows.list.Count - 1
                            sb.Append("    row " & (r + 1) & " height " & t.Rows.list(r).Height & ":")
                            For c = 0 To t.Columns.list.Count - 1
                                sb.Append(TextOf(t.Cell(r + 1, c + 1).Shape))
                            Next
                            sb.AppendLine()
                        Next
                    End If
                Next
            Next
            File.WriteAllText(FileName, sb.ToString)
        End Sub

        Private Shared Function TextOf(shp As Shape) As String
            Dim tr = shp.TextFrame.TextRange
            If tr.Text = "" Then Return If(shp.Kind = "Cell", " | """"", "")
            Dim f = tr.Font
            Return " | """ & tr.Text.Replace(vbCr, "\r") & """ (" & f.Name & " " & f.Size & ", bold " & f.Bold.ToString & ", shadow " & f.Shadow.ToString & ", color " & f.Color.RGB & ", align " & tr.ParagraphFormat.Alignment.ToString & ")"
        End Function
    End Class

    Public Class Slides
        Friend ReadOnly list As New List(Of Slide)

        Public Function Add(Index As Integer, Layout As PpSlideLayout) As Slide
            Dim s As New Slide With {.Layout = Layout}
            If Layout = PpSlideLayout.ppLayoutTitleOnly Then
                ' The title placeholder gets a fixed position and size here; in PowerPoint they
                ' come from the slide's layout and the slide size.
                s.Shapes.Title = New Shape With {.Kind = "Title", .Left = 36, .Top = 21.6, .Width = 648, .Height = 90}
                s.Shapes.list.Add(s.Shapes.Title)
            End If
            list.Insert(Index - 1, s)
            Return s
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As Slide
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Slide
        Public ReadOnly Property Shapes As New Shapes
        Friend Layout As PpSlideLayout

        ''' <summary>
        ''' Does nothing here; in PowerPoint it selects the slide in the presentation's window.
        ''' </summary>
        Public Sub [Select]()
        End Sub
    End Class

    Public Class Shapes
        Friend ReadOnly list As New List(Of Shape)
        Public Property Title As Shape

        Default Public ReadOnly Property Item(Index As Integer) As Shape
            Get
                Return list(Index - 1)
            End Get
        End Property

        ' The clipboard's picture itself is not kept, only its place on the slide; text on the
        ' clipboard becomes the shape's text.
        Public Function Paste() As ShapeRange
            Dim shp As New Shape With {.Kind = "Picture"}
            If System.Windows.Forms.Clipboard.ContainsText() Then
                shp.Kind = "Text"
                shp.TextFrame.TextRange.Text = System.Windows.Forms.Clipboard.GetText()
            End If
            list.Add(shp)
            Return New ShapeRange(shp)
        End Function

        Public Function AddTable(NumRows As Integer, NumColumns As Integer, Optional Left As Single = 0, Optional Top As Single = 0, Optional Width As Single = 0, Optional Height As Single = 0) As Shape
            Dim shp As New Shape With {.Kind = "Table", .Left = Left, .Top = Top, .Width = Width, .Height = Height, .Table = New Table(NumRows, NumColumns, Width)}
            list.Add(shp)
            Return shp
        End Function
    End Class

    Public Class Shape
        Friend Kind As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public ReadOnly Property TextFrame As New TextFrame
        Public Property Table As Table
    End Class

    Public Class ShapeRange
        Private ReadOnly shp As Shape

        Friend Sub New(shp As Shape)
            Me.shp = shp
        End Sub

        Public Property Left As Single
            Get
                Return shp.Left
            End Get
            Set(v As Single)
                shp.Left = v
            End Set
        End Property

        Public Property Top As Single
            Get
                Return shp.Top
            End Get
            Set(v As Single)
                shp.Top = v
            End Set
        End Property

        Public Property Width As Single
            Get
                Return shp.Width
            End Get
            Set(v As Single)
                shp.Width = v
            End Set
        End Property
    End Class

    Public Class TextFrame
        Public ReadOnly Property TextRange As New TextRange
    End Class

    Public Class TextRange
        Public Property Text As String = ""
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property ParagraphFormat As New ParagraphFormat
    End Class

    Public Class ParagraphFormat
        Public Property Alignment As PpParagraphAlignment
    End Class

    Public Class Font
        Public Property Name As String = ""
        Public Property Size As Single = 18
        Public ReadOnly Property Color As New ColorFormat
        Public Property Bold As MsoTriState
        Public Property Shadow As MsoTriState
    End Class

    Public Class ColorFormat
        Public Property RGB As Integer
    End Class

    Public Class Table
        Public ReadOnly Property Rows As New Rows
        Public ReadOnly Property Columns As New Columns
        Private ReadOnly cells As Cell(,)
        Friend Style As String = ""

        Friend Sub New(numRows As Integer, numColumns As Integer, width As Single)
            ReDim cells(numRows - 1, numColumns - 1)
            For r = 0 To numRows - 1
                ' Rows start at height 0 here unless the program sets them, while PowerPoint gives
                ' new rows a height of their own.
                Rows.list.Add(New Row)
                For c = 0 To numColumns - 1
                    cells(r, c) = New Cell
                Next
            Next
            For c = 0 To numColumns - 1
                Columns.list.Add(New Column With {.Width = width / numColumns})
            Next
        End Sub

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            Return cells(Row - 1, Column - 1)
        End Function

        ''' <summary>
        ''' Only the style ID is kept for the saved text, and cell colours and fonts don't change;
        ''' in PowerPoint the style restyles the table.
        ''' </summary>
        Public Sub ApplyStyle(StyleID As String, Optional SaveFormatting As Boolean = False)
            Style = StyleID
        End Sub
    End Class

    Public Class Cell
        Public ReadOnly Property Shape As New Shape With {.Kind = "Cell"}
    End Class

    Public Class Rows
        Friend ReadOnly list As New List(Of Row)

        Default Public ReadOnly Property Item(Index As Integer) As Row
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Row
        Public Property Height As Single
    End Class

    Public Class Columns
        Friend ReadOnly list As New List(Of Column)

        Default Public ReadOnly Property Item(Index As Integer) As Column
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Column
        Public Property Width As Single
    End Class

End Namespace
