' Adds menu and form handlers for a map form that hosts a web page in webBrowser1. One handler
' pulls outlets from MySQL and builds an Excel workbook through Office interop, with one sheet per
' region and one block per outlet listing every outlet in that outlet's area. Other handlers call
' JavaScript functions in the hosted page through InvokeScript, run per-model quality checks into
' a CSV file, or save screenshots of the map for each traffic point. The closing handler saves the
' last map position to My.Settings and asks the user to confirm the exit.
Imports System.IO
Imports System.Environment
Imports System.Math
Imports Microsoft.Office.Core
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient

Partial Public Class form1
    Inherits Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

    Private Sub StartExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartExcelToolStripMenuItem.Click

        Dim dt As DataTable

        ' MySQL FIELD returns a region's position in the list, or 0 if it is not listed, so
        ' unlisted regions sort first, then XIV, X and so on. Each region's rows stay together,
        ' which the sheet-per-region logic below relies on.
        dt = BD.queryDataTable("Select OUTL.* , AREA_ID From OUTL inner join AREAS on (OUTL.OUTL_ID=AREAS.OUTL_ID) Where P1_BR_NAME = 'TERPEL' Order by FIELD(REGION,'XIV','X','IX','VIII','VII','VI' ,'V','IV') asc, OUTL.OUTL_ID")
        Dim xlApp As Microsoft.Office.Interop.Excel.Application

        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWS As Microsoft.Office.Interop.Excel.Worksheet


        Try
            xlApp = New Microsoft.Office.Interop.Excel.Application
            xlWorkBook = xlApp.Workbooks.Add()


            Dim count_Sheet As Integer = 0
            Dim ID_Region As String = ""
            Dim rows As Integer = 1
            Dim SheetID As Integer = 1
            For J As Integer = 0 To dt.Rows.Count - 1
                Dim dt_ID_store As DataTable
                ' The first SELECT returns the current outlet and the second returns the other
                ' outlets in the same AREA_ID. The block therefore shows the outlet together with
                ' the outlets that share its area.
                dt_ID_store = BD.queryDataTable("" & _
                                             "Select OUTL.OUTL_ID as ID, OUTL.P1_BR_NAME as Marca, OUTL.Address_Primary As Dirección, OUTL.SUBURB as Comuna, OUTL.REGION as Región" & _
                                             " From OUTL inner join AREAS_OUTL on (OUTL.OUTL_ID=AREAS_OUTL.OUTL_ID) " & _
                                             " Where AREAS_OUTL.AREA_ID=" & dt.Rows(J)("Area_ID") & " And OUTL.OUTL_ID=" & dt.Rows(J)("OUTL_ID") & _
                                             " UNION" & _
                                             " Select OUTL.OUTL_ID as ID, OUTL.P1_BR_NAME as Marca, OUTL.Address_Primary As Dirección, OUTL.SUBURB as Comuna, OUTL.REGION as Región" & _
                                             " From OUTL inner join AREAS_OUTL on (OUTL.OUTL_ID=AREAS_OUTL.OUTL_ID) " & _
                                             " Where AREAS_OUTL.AREA_ID=" & dt.Rows(J)("Area_ID") & " And OUTL.OUTL_ID<>" & dt.Rows(J)("OUTL_ID") _
                                             )

                ' The case-insensitive compare starts a new sheet whenever the region changes. For
                ' example, regions XIV, XIV, X give two sheets, and rows restarts at 1 on each.
                If Not ID_Region.ToUpper = dt.Rows(J)("Region").ToString.ToUpper Then
                    ID_Region = dt.Rows(J)("Region").ToString.ToUpper
                    count_Sheet = count_Sheet + 1
                    rows = 1

                    xlWS = xlWorkBook.Worksheets.Item(count_Sheet)

                    xlWS = xlWorkBook.Worksheets.Add(, , , )

                    SheetID = 1

                End If


                ' Showing Excel at this point lets the user watch the sheets fill as the loop
                ' runs.
                xlApp.Visible = True


                With xlWS
                    ' The sheet name is set again for every outlet, but it only changes when a new
                    ' sheet starts.
                    .Name = "Región " & ID_Region
                    Dim title As String
                    ' With no primary address, the title leaves that part out. In both cases the
                    ' outlet name falls back to the suburb when the name is null or empty.
                    If dt.Rows(J)("ADDRESS_PRIMARY").ToString.Length = 0 Then
                        title = dt.Rows(J)("OUTL_ID") & " / " & IIf(NZ(dt.Rows(J)("outl_name"), "") = "", dt.Rows(J)("SUBURB"), dt.Rows(J)("outl_name")) & " - " & dt.Rows(J)("SUBURB") & " - Región " & dt.Rows(J)("Region") & Chr(13) & ""
                    Else
                        title = dt.Rows(J)("OUTL_ID") & " / " & IIf(NZ(dt.Rows(J)("outl_name"), "") = "", dt.Rows(J)("SUBURB"), dt.Rows(J)("outl_name")) & " - " & dt.Rows(J)("ADDRESS_PRIMARY") & " - " & dt.Rows(J)("SUBURB") & " - Región " & dt.Rows(J)("Region")

                    End If
                    ' The title takes one grey row merged across A:E, the same five columns used
                    ' by the table below it.
                    .Range("A" & rows & ":E" & rows).Interior.ColorIndex = 15
                    .Range("A" & rows & ":E" & rows).Merge()
                    .Range("A" & rows).Value = title
                    .Range("A" & rows).Font.Bold = True
                    .Range("A" & rows & ":E" & rows).Font.Size = 15
                    rows = rows + 1

                    ' Every column gets a fixed width first. The AutoFit calls after each block
                    ' then resize A to E to fit their content.
                    .Columns.ColumnWidth = 21.71
                    .Range("A" & rows).Value = "ID"
                    .Range("A" & rows).Font.Bold = True
                    .Range("B" & rows).Value = "Marca"
                    .Range("B" & rows).Font.Bold = True
                    .Range("C" & rows).Value = "Dirección"
                    .Range("C" & rows).Font.Bold = True
                    .Range("D" & rows).Value = "Comuna"
                    .Range("D" & rows).Font.Bold = True
                    .Range("E" & rows).Value = "Región"
                    .Range("E" & rows).Font.Bold = True
                    .Range("A" & rows & ":E" & rows).Font.Size = 14
                    .Range("A" & rows & ":E" & rows).Interior.ColorIndex = 15

                    rows = rows + 1
                    ' Change_Color runs 0,1,0,1, so only the 2nd, 4th and later even data rows of
                    ' a block get fill 20. Row 1 leaves it at 1. Row 2 fills, sets it to -1, and
                    ' the increment brings it back to 0.
                    Dim Change_Color As Integer = 0
                    For Each Row As DataRow In dt_ID_store.Rows
                        .Range("A" & rows.ToString).Value = Row("ID")
                        .Range("B" & rows.ToString).Value = Row("Marca")
                        .Range("C" & rows.ToString).Value = Row("Dirección")
                        .Range("D" & rows.ToString).Value = Row("Comuna")
                        .Range("E" & rows.ToString).Value = Row("Región")
                        If Change_Color = 1 Then
                            .Range("A" & rows & ":E" & rows).Interior.ColorIndex = 20
                            Change_Color = -1
                        End If
                        Change_Color = Change_Color + 1
                        rows = rows + 1
                    Next

                End With
                ' After the last data row, rows points at the next empty row. The two increments
                ' leave two blank rows before the next outlet's title.
                SheetID = SheetID + 1
                rows = rows + 1
                rows = rows + 1

                xlWS.Range("A1").EntireColumn.AutoFit()
                xlWS.Range("B1").EntireColumn.AutoFit()
                xlWS.Range("C1").EntireColumn.AutoFit()
                xlWS.Range("D1").EntireColumn.AutoFit()
                xlWS.Range("E1").EntireColumn.AutoFit()


            Next

            ' Any exception stops the whole loop and shows only its message. Sheets already
            ' written stay in the open Excel instance.
            MsgBox("done")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub MarkerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkerToolStripMenuItem.Click

        ' InvokeScript takes its script arguments as an object array, so the single KML path goes
        ' in a one-element array.
        Dim List(0) As Object

        List(0) = KML_DIR & "Hokkaido2009.kml"
        webBrowser1.Document.InvokeScript("SET_THEME_KML", List)

    End Sub

    Private Sub MarketQualityControlToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MarketQualityControlToolStripMenuItem.Click
        Dim mRow As DataRow
        Dim outlDt As New DataTable


        ' Only the JPCST model joins LK for the store-type name that is written in its output
        ' lines.
        If MODEL = "JPCST" Then
            outlDt = BD.queryDataTable("Select OUTL.*, LK.Code_name as LK_TYPE_STORE From OUTL left join LK on(LK.BASE_CODE=Type_Business_LK and LK.LK_GRP_NAME = 'TYPE_STORE')")
        Else
            outlDt = BD.queryDataTable("Select OUTL.* From OUTL")
        End If

        ' FileMode.Create overwrites the CSV from any earlier run in the same folder.
        Dim Error_File As New FileStream(My.Settings.SettingPermissFolder & "Quality_Control_Run" & ".CSV", FileMode.Create, FileAccess.Write)
        Dim Error_SW As New StreamWriter(Error_File, System.Text.Encoding.ASCII)


        Error_SW.WriteLine("Error Messages for " & Market_Name)

        For I As Integer = 0 To outlDt.Rows.Count - 1

            mRow = outlDt.Rows(I)

            ' LAGAS rows, and rows of any model not listed here, add nothing after the header
            ' line.
            If MODEL = "LAGAS" Then

            ElseIf MODEL = "JPCST" Then
                ' Only JPCST outlets with positive P1_Vol, an operation type other than 6 and a
                ' business type other than 2 or 3 are checked.
                If mRow("P1_Vol") > 0 And mRow("Type_Of_Operation") <> 6 And mRow("Type_Business_LK") <> 2 And mRow("Type_Business_LK") <> 3 Then

                    ' LogicChecks_Japan must run before the loop reads Error_Index_JP and
                    ' Errorlist_JP. The loop reads columns 1 and 2 of the first Error_Index_JP
                    ' rows for this outlet.
                    Call clsQControl_JP.LogicChecks_Japan(mRow)

                    For j As Integer = 0 To clsQControl_JP.Error_Index_JP - 1
                        Error_SW.WriteLine(I & "," & mRow("OUTL_ID") & "," & mRow("LK_TYPE_STORE") & "," & mRow("OUTL_ID") & "," & (clsQControl_JP.Errorlist_JP(j, 1)) & "," & (clsQControl_JP.Errorlist_JP(j, 2)))
                    Next

                End If

            ElseIf MODEL = "HOCST" Then

                Call QControlHonduras.LogicChecks_Honduras(mRow)

                ' The Honduras checks run on every row with no filter. Their output uses dash,
                ' colon and pipe separators instead of commas.
                For J As Integer = 0 To QControlHonduras.Error_IndexHonduras - 1
                    Error_SW.WriteLine(I & "- " & mRow("OUTL_ID") & ": " & (QControlHonduras.ErrorListHonduras(J, 1)) & "| " & (QControlHonduras.ErrorListHonduras(J, 2)))
                Next

            End If
        Next

        ' Closing the writer flushes the buffered lines to the file.
        Error_SW.Close()
        MsgBox("Error cheched has finished.")

    End Sub

    Private Sub ChangePasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePasswordToolStripMenuItem.Click

        Dim changePassword As New frmChangePassword
        changePassword.setUserId(UserId)

        changePassword.ShowDialog()


    End Sub

    Private Sub UpdateFlujosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateFlujosToolStripMenuItem.Click
        ' An AREAS_ID of 0 means no area is loaded, so nothing is deleted or sent to the map.
        If AREAS_ID = 0 Then
            MsgBox("Please load a TA")

        Else

            Cursor.Current = Cursors.WaitCursor

            ' The stored AREAS_FLUJOS rows for this area are removed before the page script is
            ' called with the area id.
            BD.QueryDelete("delete from AREAS_FLUJOS where Area_ID=" & AREAS_ID, "")

            Dim t_path(1) As Object


            t_path(0) = AREAS_ID
            webBrowser1.Document.InvokeScript("SaveFlujosINPoly", t_path)

            Cursor.Current = Cursors.Default

        End If
    End Sub


    Private Sub CreatePicForTrafficToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreatePicForTrafficToolStripMenuItem.Click


        Dim dt As DataTable

        dt = BD.QueryView("select * from FLUJOS", "")

        ' For each FLUJOS row, the map is centred on that row's latitude and longitude, with 0 as
        ' the third script argument. The handler then waits and captures the map.
        For J As Integer = 0 To dt.Rows.Count - 1
            Dim t_path(3) As Object
            t_path(0) = dt.Rows(J)("latiy")
            t_path(1) = dt.Rows(J)("longX")
            t_path(2) = 0
            webBrowser1.Document.InvokeScript("CenterMap", t_path)
            ' The pause gives the page time to redraw at the new centre before the capture.
            Delay(3)
            ' The capture copies pixels from the control's on-screen device context, so the form
            ' must be in front. Any window covering the map would appear in the image.
            Me.Activate()
            Dim bitmapCapture As Bitmap

            bitmapCapture = CaptureControlTraffic(webBrowser1)
            ' Each image is named by the FLUJOS ID at the root of C:, so rerunning replaces
            ' earlier files with the same ID.
            bitmapCapture.Save("C:\" & dt.Rows(J)("ID") & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)

        Next

        MsgBox("FINISHED")

    End Sub
    Public Function CaptureControlTraffic(ByVal c As Control) As System.Drawing.Bitmap
        ' The bitmap is 35 pixels narrower than the control. The full-width copy below is clipped
        ' to the bitmap, so the rightmost 35 pixels of the control are not kept.
        Dim result As New Bitmap(c.Width - 35, c.Height)
        Using LcontrolGraphics As Graphics = c.CreateGraphics()
            Using LdestinationGraphics As Graphics = Graphics.FromImage(result)
                Dim hdcSource As IntPtr = LcontrolGraphics.GetHdc()
                Try
                    Dim hdcDestination As IntPtr = LdestinationGraphics.GetHdc()
                    Try
                        ' SRCCOPY copies the source pixels unchanged. The nested Finally blocks
                        ' release each HDC even if BitBlt throws, so both Graphics objects can
                        ' then be disposed by Using.
                        BitBlt(hdcDestination, 0, 0, c.Width, c.Height, hdcSource, 0, 0,
                               SRCCOPY)
                    Finally
                        LdestinationGraphics.ReleaseHdc(hdcDestination)
                    End Try
                Finally
                    LcontrolGraphics.ReleaseHdc(hdcSource)
                End Try
            End Using
        End Using
        Return result
    End Function

    Private Sub PopulateFitFromAccessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PopulateFitFromAccessToolStripMenuItem.Click
        Try

            Call Populate_Fit_From_Access1()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' gLat and gLong are cleared only when all_STORES and saved are both False.
        If all_STORES = False And saved = False Then
            gLat = 0
            gLong = 0
        End If


        ' The position and map view are saved before the confirmation, so they are stored even if
        ' the user cancels the close.
        My.Settings.Last_Lat = Last_Lat
        My.Settings.Last_Lon = Last_Lon
        My.Settings.Last_Zoom = CenterZoom
        My.Settings.Setting_last_Map = MapView.Text
        My.Settings.Save()

        ' After the wrong-password timeout, or a failed licence check in Load, the form closes
        ' without asking.
        If timeElapsedWrongPwd Then

            e.Cancel = False

        Else
            If System.Windows.Forms.MessageBox.Show("Are you sure you want to close " & Market_Name & " and exit the application?" _
             , "Exit", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = False

            Else
                ' Answering No sets Cancel, which keeps the form and the application open.
                e.Cancel = True
            End If


        End If

    End Sub

End Class
