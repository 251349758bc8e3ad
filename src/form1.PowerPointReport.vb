' Builds a PowerPoint deck with one slide per outlet-area row read from the database. Each slide
' gets a formatted title, a screenshot of the embedded web map taken after that area's zones are
' drawn, and a table of the other outlets assigned to the same area. Page_LoadPowerPoint drives
' this sequence and uses Delay to let the browser render before CaptureControl grabs it; the image
' reaches the slide through the clipboard. The same partial form also handles menu items that open
' a region tree window, ask the map script to draw an isochrone for the selected outlet, and copy
' rows from OUTL2 into OUTL over their shared columns.
Imports System.Drawing

Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices


Imports System.Timers
Imports ZedGraph
Imports Excel = Microsoft.Office.Interop.Excel


Imports DrareDor.MISAVEL.WebControlInWinforms


Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

    ''' <summary>
    ''' Starts PowerPoint and creates a presentation from a template. For each row it adds a slide,
    ''' redraws the map and pastes its capture, then adds a neighbour table. Any exception stops the
    ''' loop and is shown in a message box. Saving and quitting come after the Try block, so a
    ''' partially built deck is still saved and PowerPoint still closes.
    ''' </summary>
    Protected Sub Page_LoadPowerPoint()
        Dim pptSlides() As PowerPoint.Slide
        Dim pptBusinessReviews As New PowerPoint.Application
        ReDim pptSlides(30)
        Dim objPres As PowerPoint.Presentation

        objPres = pptBusinessReviews.Presentations.Add(Microsoft.Office.Core.MsoTriState.msoCTrue)

        ''PowerPoint must be visible outside of the Property
        pptBusinessReviews.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
        objPres.ApplyTemplate("C:\DORVANEX\DORVANEX Presentations\Plantilla presentación QUADATOR Chile.pot")

        pptBusinessReviews.WindowState = Microsoft.Office.Interop.PowerPoint.PpWindowState.ppWindowMinimized
        Dim Dt_Table As DataTable
        Dim Dt_Innt As DataTable
        Dt_Table = BD.queryDataTable("Select OUTL.* , AREA_ID From OUTL inner join AREAS on (OUTL.OUTL_ID=AREAS.OUTL_ID) Where P1_BR_NAME = 'QUADATOR' and Region ='RM' Order by  OUTL.OUTL_ID")
        ' The rows of this query drive the slide loop, one slide per row. The OUTL_ID and AREA_ID
        ' of each row feed the map and the neighbour query further down.
        Dt_Table = BD.queryDataTable("Select OUTL.* , AREA_ID From OUTL inner join AREAS on (OUTL.OUTL_ID=AREAS.OUTL_ID) Where AREAS.OUTL_ID= 40168 or AREAS.OUTL_ID= 40170 or AREAS.OUTL_ID=20150 or AREAS.OUTL_ID=40171 or AREAS.OUTL_ID=20181 or AREAS.OUTL_ID= 30021 or AREAS.OUTL_ID= 30039  or AREAS.OUTL_ID= 30079  or AREAS.OUTL_ID= 30080  or AREAS.OUTL_ID= 40013 or AREAS.OUTL_ID= 40087  Order by OUTL.OUTL_ID")
        Dim slide As Microsoft.Office.Interop.PowerPoint.Slide
        Dim oShape As Microsoft.Office.Interop.PowerPoint.Shape
        Dim oTable As Microsoft.Office.Interop.PowerPoint.Table
        Dim soleobject As String
        Dim oShapeRange As PowerPoint.ShapeRange

        Dim docBitmap As Bitmap
        Try
            For Cont As Integer = 0 To Dt_Table.Rows.Count - 1

                ' Slides are inserted at position Cont + 1, so slide order follows the query's
                ' ORDER BY. The index Cont + 1 is reused below to reach this same slide.
                slide = objPres.Slides.Add(Cont + 1, Microsoft.Office.Interop.PowerPoint.PpSlideLayout.ppLayoutTitleOnly)

                ' The address line is dropped when ADDRESS_PRIMARY is empty. In both branches NZ
                ' turns a null outl_name into "", and the suburb is used in its place; for
                ' example, a null name with suburb X gives "id / X".
                If (Dt_Table.Rows(Cont)("ADDRESS_PRIMARY").ToString.Length() = 0) Then
                    soleobject = Dt_Table.Rows(Cont)("OUTL_ID") & " / " & IIf(NZ(Dt_Table.Rows(Cont)("outl_name"), "") = "", Dt_Table.Rows(Cont)("SUBURB"), Dt_Table.Rows(Cont)("outl_name")) & vbCr _
                    & Dt_Table.Rows(Cont)("SUBURB") & " - Región " & Dt_Table.Rows(Cont)("Region") & vbCr & ""
                Else
                    soleobject = Dt_Table.Rows(Cont)("OUTL_ID") & " / " & IIf(NZ(Dt_Table.Rows(Cont)("outl_name"), "") = "", Dt_Table.Rows(Cont)("SUBURB"), Dt_Table.Rows(Cont)("outl_name")) & vbCr _
                    & Dt_Table.Rows(Cont)("ADDRESS_PRIMARY") & vbCr & Dt_Table.Rows(Cont)("SUBURB") & " - Región " & Dt_Table.Rows(Cont)("Region")
                End If

                slide.Shapes.Title.TextFrame.TextRange.Text = soleobject.ToUpper()


                Dim font1 As PowerPoint.Font
                ' Shapes(1) is taken to be the title placeholder of the title-only layout, so the
                ' font applies to the title text just set.
                font1 = slide.Shapes(1).TextFrame.TextRange.Font
                font1.Name = "ARIAL"
                font1.Size = 24
                font1.Color.RGB = RGB(0, 0, 0)
                font1.Bold = Microsoft.Office.Core.MsoTriState.msoCTrue
                font1.Shadow = False

                font1 = Nothing

                oShapeRange = Nothing
                ' The map is cleared and only this row's area is loaded. The 17-second wait and
                ' Activate give the browser time to draw, and bring the form forward so the
                ' capture shows the finished map.
                clearTA_Iscrome()
                LoadZones(Dt_Table.Rows(Cont)("AREA_ID"))
                Delay(17)

                Activate()

                docBitmap = CaptureControl(Utilities.webBrowser1)

                ' The bitmap is put on the clipboard because Shapes.Paste is how it is placed on
                ' the slide. This replaces whatever the user had copied.
                Clipboard.Clear()
                Clipboard.SetImage(docBitmap)
                oShapeRange = slide.Shapes.Paste()
                oShapeRange.Left = 10
                oShapeRange.Top = 90
                oShapeRange.Width = 705

                slide.Shapes(1).Left = 10
                slide.Shapes(1).Top = 5

                slide.Shapes(1).Height = 93.75
                ' The title is widened by 8.4% on each slide; for example, a width of 600 points
                ' becomes 650.4.
                slide.Shapes(1).Width = (slide.Shapes(1).Width * 1.084)


                ' Lists the other outlets linked to the same area through AREAS_OUTL, excluding
                ' the slide's own outlet. The five aliased columns match the five column widths
                ' set below.
                Dt_Innt = BD.queryDataTable("Select OUTL.OUTL_ID as ID, OUTL.P1_BR_NAME as Marca, OUTL.Address_Primary As Dirección, OUTL.SUBURB as Comuna, OUTL.REGION as Región From OUTL inner join AREAS_OUTL on (OUTL.OUTL_ID=AREAS_OUTL.OUTL_ID)  Where AREAS_OUTL.AREA_ID=" & Dt_Table.Rows(Cont)("Area_ID") & " And OUTL.OUTL_ID<>" & Dt_Table.Rows(Cont)("OUTL_ID"))
                objPres.Slides(Cont + 1).Select()

                Dim Altura As Integer = 0
                ' A table with fewer than four data rows is placed lower (top 452) than a longer
                ' one (top 360), so a long table starts higher on the slide.
                If Dt_Innt.Rows.Count < 4 Then
                    Altura = 452
                Else
                    Altura = 360
                End If
                ' One extra row holds the column headers, so a query with 3 neighbours yields a
                ' 4-row table.
                oShape = objPres.Slides(Cont + 1).Shapes.AddTable(Dt_Innt.Rows.Count + 1, Dt_Innt.Columns.Count, 340, Altura, 370, -1)
                oTable = oShape.Table
                With oShape.Table
                    For i As Integer = 0 To Dt_Innt.Columns.Count - 1

                        With .Cell(1, i + 1).Shape.TextFrame.TextRange
                            .Text = Dt_Innt.Columns(i).ColumnName
                            Dim fnt As PowerPoint.Font
                            fnt = .Font
                            fnt.Name = "ARIAL"
                            fnt.Size = "7"

                            fnt.Bold = Microsoft.Office.Core.MsoTriState.msoCTrue
                            fnt = Nothing
                        End With


                    Next

                    .Rows(1).Height = 18
                    .ApplyStyle("{C4B1156A-380E-4F78-BDF5-A606A8083BF9}")
                    ' The widths 35+65+165+58+42 add up to 365 points. They assume exactly the
                    ' five columns returned by the neighbour query.
                    .Columns(1).Width = 35
                    .Columns(2).Width = 65
                    .Columns(3).Width = 165
                    .Columns(4).Width = 58
                    .Columns(5).Width = 42
                    For j As Integer = 0 To Dt_Innt.Rows.Count - 1
                        For i As Integer = 0 To Dt_Innt.Columns.Count - 1
                            .Rows(j + 2).Height = 15
                            ' Data row j goes to table row j + 2 because table rows are 1-based
                            ' and row 1 holds the headers. NZ writes "" for null values.
                            With .Cell(1 + 1 + j, 1 + i).Shape.TextFrame.TextRange
                                .Text = NZ(Dt_Innt.Rows(j).Item(i), "")

                                .ParagraphFormat.Alignment =
                                Microsoft.Office.Interop.PowerPoint.PpParagraphAlignment.ppAlignCenter
                                Dim fnt As PowerPoint.Font
                                fnt = .Font
                                fnt.Name = "ARIAL"
                                fnt.Size = "7"
                                fnt = Nothing

                            End With


                        Next

                    Next
                End With
                oTable = Nothing
                oShape = Nothing
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        pptBusinessReviews.Presentations(1).SaveAs("C:\DORVANEX\DORVANEX Presentations/MyPPt.ppt", PowerPoint.PpSaveAsFileType.ppSaveAsDefault)
        pptBusinessReviews.Quit()

        pptBusinessReviews = Nothing
        MsgBox("Finished...")

    End Sub
    Sub Delay(ByVal dblSecs As Double)
        ' OneSec is 1/86400, the fraction of a day in one second. AddSeconds treats it as about
        ' 0.0000116 seconds, so the wait lasts effectively dblSecs.
        Const OneSec As Double = 1.0# / (1440.0# * 60.0#)
        Dim dblWaitTil As Date
        Now.AddSeconds(OneSec)
        dblWaitTil = Now.AddSeconds(OneSec).AddSeconds(dblSecs)
        ' The busy loop keeps calling DoEvents so the form and its web browser go on processing
        ' messages while waiting.
        Do Until Now > dblWaitTil
            Application.DoEvents()
        Loop

    End Sub


    Private Sub TreeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeToolStripMenuItem.Click
        Dim F As New frmTreeRegion()
        F.Show()
    End Sub

    Private Sub IsochroneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IsochroneToolStripMenuItem.Click

        Dim Args(2) As Object

        ' Lat and long are looked up by the combo's selected index, so both arrays must follow the
        ' combo's item order. The third slot of Args stays Nothing when passed to the script.
        Args(0) = Latitudes(ComboIconOUTL.SelectedIndex)
        Args(1) = Longitudes(ComboIconOUTL.SelectedIndex)
        Utilities.webBrowser1.Document.InvokeScript("ViewIsochrone", Args)
    End Sub

    Private Sub MigrarFromOUTLbkpToOUTlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MigrarFromOUTLbkpToOUTlToolStripMenuItem.Click
        Try
            Dim SQL, SQLinsert, SQLSelet As String
            Dim Dt_OUTL, Dt_OUTL2 As DataTable


            ' "limit 0" returns only the schema, giving the column lists of both tables without
            ' reading any rows.
            Dt_OUTL = BD.QueryView("select * from OUTL limit 0", "")
            Dt_OUTL2 = BD.QueryView("Select * from OUTL2 limit 0", "")
            SQLinsert = " insert into OUTL ("
            SQLSelet = " select "
            ' Builds "insert into OUTL (cols) select cols from OUTL2" from the column names the
            ' two tables share, excluding ID. For example, OUTL(ID,A,B) and OUTL2(ID,B,C) give
            ' "insert into OUTL (B) select B from OUTL2".
            For Each C As DataColumn In Dt_OUTL.Columns
                For Each C1 As DataColumn In Dt_OUTL2.Columns
                    If C.ColumnName = C1.ColumnName And C1.ColumnName <> "ID" Then
                        SQLinsert = SQLinsert & C1.ColumnName & ","
                        SQLSelet = SQLSelet & C.ColumnName & ","
                        ' A matched column is removed from the OUTL2 list and the inner loop exits
                        ' at once, so the removal does not disturb the ongoing enumeration and
                        ' later scans are shorter.
                        Dt_OUTL2.Columns.Remove(C1.ColumnName)
                        Exit For
                    End If
                Next
            Next
            ' Substring cuts the trailing comma left by the loop before the closing parenthesis
            ' and the FROM clause are added.
            SQLinsert = SQLinsert.Substring(0, SQLinsert.Length - 1) & ")"
            SQLSelet = SQLSelet.Substring(0, SQLSelet.Length - 1) & " from OUTL2"
            SQL = SQLinsert & SQLSelet
            BD.QueryInsert(SQL)
            MsgBox("done")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
