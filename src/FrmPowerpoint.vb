Imports Microsoft.Office.Interop

''' <summary>
''' Builds the presentation when the form loads, saves it to a fixed path and closes PowerPoint, all
''' before the form is shown.
''' </summary>
Public Class FrmPowerpoint
    Protected Sub FrmPowerpoint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ppApp As New PowerPoint.ApplicationClass   'initiate the objects

        Dim ppDemoPresentation As PowerPoint.Presentation
        ppDemoPresentation = ppApp.Presentations.Add(Microsoft.Office.Core.MsoTriState.msoCTrue)
        Dim Tabla_Demo = BD.queryDataTable("Select * From OUTL Where P1_BR_NAME = 'TERPEL' and Region <>'RM' ")
        Dim ppSlide As PowerPoint.Slide
        ' Reads Tabla_Demo.Rows(0) to Rows(2), so fewer than three rows makes Rows(i) throw.
        For i As Integer = 0 To 2
            ' Slide indexes count from 1, and the title-only layout has the title set below.
            ppSlide = ppDemoPresentation.Slides.Add(i + 1, PowerPoint.PpSlideLayout.ppLayoutTitleOnly)
            Dim myText As String = Tabla_Demo.Rows(i)("OUTL_ID") & " - " & Tabla_Demo.Rows(i)("ADDRESS_PRIMARY") & " - " & Tabla_Demo.Rows(i)("SUBURB") & " - " & Tabla_Demo.Rows(i)("Region")
            ppSlide.Shapes.Title.TextFrame.TextRange.Text = "ID Name Address Comuna and region"
            ' The outlet's line goes onto the slide through the clipboard.
            Clipboard.SetText(myText)
            ppSlide.Shapes.Paste()
            ' The other outlets of this outlet's trade area, in a table of their own, so the outlet
            ' list stays for the next slides.
            Dim Tabla_Area As DataTable = BD.QueryViewWith("Select OUTL.OUTL_ID as ID, OUTL.P1_BR_NAME as Marca From OUTL inner join AREAS_OUTL on (OUTL.OUTL_ID=AREAS_OUTL.OUTL_ID) inner join AREAS on (AREAS.AREA_ID=AREAS_OUTL.AREA_ID) Where AREAS.OUTL_ID=@p0 And OUTL.OUTL_ID<>@p0", Tabla_Demo.Rows(i)("OUTL_ID"))
            ' A header row, then a row for each outlet.
            Dim tableShape = ppSlide.Shapes.AddTable(Tabla_Area.Rows.Count + 1, Tabla_Area.Columns.Count, 50, 100, 300)
            Dim shp As Object = tableShape.Table
            shp.Cell(1, 1).Shape.TextFrame.TextRange.Text = Tabla_Area.Columns(0).ColumnName
            shp.Cell(1, 2).Shape.TextFrame.TextRange.Text = Tabla_Area.Columns(1).ColumnName
            shp.ApplyStyle("{B301B821-A1FF-4177-AEE7-76D212191A09}", False)
            ' Row 1 holds the column names, so data starts at row 2, and PowerPoint cells count
            ' from 1; for example, j=0, k=0 fills Cell(2,1).
            For j As Integer = 0 To Tabla_Area.Rows.Count - 1
                For k As Integer = 0 To Tabla_Area.Columns.Count - 1
                    shp.Cell(2 + j, 1 + k).Shape.TextFrame.TextRange.Text = Tabla_Area.Rows(j)(k).ToString
                Next
            Next

            shp = Nothing

        Next
        ppApp.Presentations(1).SaveAs("c:/MyPP/MyPPt.ppt", PowerPoint.PpSaveAsFileType.ppSaveAsDefault, Microsoft.Office.Core.MsoTriState.msoTriStateMixed)

        ' Must stay after SaveAs, since quitting closes the unsaved presentation.
        ppApp.Quit()
        ppApp = Nothing

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


    End Sub
End Class
