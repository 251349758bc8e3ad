' Stand-in for the Excel program and its interop assembly (Microsoft.Office.Interop.Excel), which can't be had here.
' It keeps the workbooks, sheets and cells the program fills in memory; it shows nothing.
' Setting Application.Visible to True is when a user would see the workbooks: from then on, and again
' after every change (as a visible Excel window shows it), the stand-in writes them out as text to the
' file Excel.txt beside the program: each sheet's name, its merged ranges, and each cell's value with
' its bold, font size and colour index.
Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Private shown As Boolean

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(v As Boolean)
                shown = v
                Show()
            End Set
        End Property

        Friend Sub Show()
            If Not shown Then Return
            Dim sb As New System.Text.StringBuilder
            For Each wb In Workbooks.list
                For Each ws In wb.Worksheets.list
                    sb.AppendLine("Sheet """ & ws.Name & """")
                    For Each m In ws.Merged
                        sb.AppendLine("  merged " & m)
                    Next
                    Dim keys As New List(Of String)(ws.Cells.Keys)
                    keys.Sort(Function(a, b) If(RowOf(a) <> RowOf(b), RowOf(a).CompareTo(RowOf(b)), If(a.Length <> b.Length, a.Length.CompareTo(b.Length), String.CompareOrdinal(a, b))))
                    For Each k In keys
                        Dim c = ws.Cells(k)
                        sb.AppendLine("  " & k & ": """ & Convert.ToString(c.Value).Replace(vbCr, "\r") & """ bold " & c.Bold & ", size " & c.Size & ", color " & c.ColorIndex)
                    Next
                Next
            Next
            File.WriteAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Excel.txt"), sb.ToString)
        End Sub

        ' Closes the workbooks without saving them.
        Public Sub Quit()
            Workbooks.list.Clear()
        End Sub

        Private Shared Function RowOf(key As String) As Integer
            Return CInt(Regex.Match(key, "\d+").Value)
        End Function
    End Class

    Public Class Workbooks
        Friend ReadOnly list As New List(Of Workbook)
        Private ReadOnly app As Application

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        Public Function Add() As Workbook
            Dim wb As New Workbook
            wb.Worksheets.App = app
            wb.Worksheets.Add()
            list.Add(wb)
            Return wb
        End Function

        ' An .xlsx file opens with the sheet names its xl/workbook.xml lists; any other file
        ' opens as one empty sheet. Cell contents are not read.
        Public Function Open(Filename As String) As Workbook
            Dim wb As New Workbook
            wb.Worksheets.App = app
            If Filename.ToLower.EndsWith(".xlsx") Then
                Using z = ZipFile.OpenRead(Filename), r As New StreamReader(z.GetEntry("xl/workbook.xml").Open())
                    For Each m As Match In Regex.Matches(r.ReadToEnd, "<sheet [^>]*name=""([^""]*)""")
                        wb.Worksheets.list.Add(New Worksheet With {.Name = m.Groups(1).Value})
                    Next
                End Using
            Else
                wb.Worksheets.Add()
            End If
            list.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        ''' <summary>
        ''' Does nothing here, so the workbook stays in Workbooks and in Excel.txt; in Excel, Close
        ''' removes it from the Workbooks collection.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable

        Friend ReadOnly list As New List(Of Worksheet)
        Friend App As Application
        Private made As Integer

        ''' <summary>
        ''' Only a 1-based number is accepted here; Excel's Sheets.Item also takes a sheet name.
        ''' </summary>
        Public Function Item(Index As Integer) As Object
            Return list(Index - 1)
        End Function

        ' Like Excel with no Before/After, the new sheet goes before the others (the active one).
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            made += 1
            Dim ws As New Worksheet With {.Name = "Sheet" & made, .App = App}
            list.Insert(0, ws)
            ws.Changed()
            Return ws
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String
        ''' <summary>
        ''' The address "A:XFD" matches no cells in Range.Cells, so formatting set through Columns
        ''' is dropped here. The same holds for EntireColumn, which gives "A:A". In Excel, both
        ''' cover whole columns.
        ''' </summary>
        Public ReadOnly Property Columns As New Range(Me, "A:XFD")
        Friend ReadOnly Cells As New Dictionary(Of String, Cell)
        Friend ReadOnly Merged As New List(Of String)
        Friend App As Application

        Friend Sub Changed()
            If App IsNot Nothing Then App.Show()
        End Sub

        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Return New Range(Me, Cell1)
            End Get
        End Property
    End Class

    Friend Class Cell
        Public Value As Object
        Public Bold As Boolean
        Public Size As Double = 11
        Public ColorIndex As Integer
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly address As String

        Friend Sub New(sheet As Worksheet, address As String)
            Me.sheet = sheet
            Me.address = address
        End Sub

        ' The cells of an address such as "A3" or "A3:E3"; created on first use.
        Friend Function Cells() As List(Of Cell)
            Dim result As New List(Of Cell)
            ' Absolute addresses such as "$A$1" and defined names give no cells here, although
            ' Excel accepts them.
            Dim m = Regex.Match(address.ToUpper, "^([A-Z]+)(\d+)(?::([A-Z]+)(\d+))?$")
            If Not m.Success Then Return result
            Dim c1 = ColumnNumber(m.Groups(1).Value), r1 = CInt(m.Groups(2).Value)
            Dim c2 = c1, r2 = r1
            If m.Groups(3).Success Then
                c2 = ColumnNumber(m.Groups(3).Value)
                r2 = CInt(m.Groups(4).Value)
            End If
            For r = r1 To r2
                For c = c1 To c2
                    Dim key = ColumnLetters(c) & r
                    If Not sheet.Cells.ContainsKey(key) Then sheet.Cells(key) = New Cell
                    result.Add(sheet.Cells(key))
                Next
            Next
            Return result
        End Function

        Private Shared Function ColumnNumber(letters As String) As Integer
            Dim n = 0
            For Each ch In letters
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        Private Shared Function ColumnLetters(n As Integer) As String
            Dim s = ""
            While n > 0
                s = ChrW(AscW("A"c) + (n - 1) Mod 26) & s
                n = (n - 1) \ 26
            End While
            Return s
        End Function

        ' Reading a range of several cells gives its first cell's value.
        Public Property Value As Object
            Get
                Return Cells()(0).Value
            End Get
            Set(v As Object)
                For Each c In Cells()
                    c.Value = v
                Next
                sheet.Changed()
            End Set
        End Property

        Public ReadOnly Property Font As New Font(Me)
        Public ReadOnly Property Interior As New Interior(Me)
        Public Property ColumnWidth As Double

        Friend Sub Changed()
            sheet.Changed()
        End Sub

        ''' <summary>
        ''' Only the address is recorded and every cell keeps its own value, whereas Excel keeps
        ''' just the upper-left value of a merged range.
        ''' </summary>
        Public Sub Merge()
            sheet.Merged.Add(address)
            sheet.Changed()
        End Sub

        Public ReadOnly Property EntireColumn As Range
            Get
                Dim letters = Regex.Match(address, "^[A-Za-z]+").Value
                Return New Range(sheet, letters & ":" & letters)
            End Get
        End Property

        ' Widths are not measured here, so fitting leaves the column as it is.
        Public Sub AutoFit()
        End Sub
    End Class

    Public Class Font
        Private ReadOnly range As Range

        Friend Sub New(range As Range)
            Me.range = range
        End Sub

        Public Property Bold As Boolean
            Get
                Return range.Cells()(0).Bold
            End Get
            Set(v As Boolean)
                For Each c In range.Cells()
                    c.Bold = v
                Next
                range.Changed()
            End Set
        End Property

        Public Property Size As Double
            Get
                Return range.Cells()(0).Size
            End Get
            Set(v As Double)
                For Each c In range.Cells()
                    c.Size = v
                Next
                range.Changed()
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly range As Range

        Friend Sub New(range As Range)
            Me.range = range
        End Sub

        Public Property ColorIndex As Integer
            Get
                Return range.Cells()(0).ColorIndex
            End Get
            Set(v As Integer)
                For Each c In range.Cells()
                    c.ColorIndex = v
                Next
                range.Changed()
            End Set
        End Property
    End Class

End Namespace
