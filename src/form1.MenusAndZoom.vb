' Menu, combo-box and check-box handlers for the main form, which drive an embedded web map by
' calling its script functions through Utilities.webBrowser1.Document.InvokeScript, plus a routine
' that imports tactic files into the database. Settings and selections are packed into
' fixed-length Object arrays whose positions must match the parameters each script function
' expects. callfunction works through the rows of tb one call at a time and keeps its position in
' i_address, so each step needs another call. The timer handlers take a single screen capture of
' the browser and then disable their timer. copyTAC reads each tactic file through BD_ACCESS and
' writes the rows through BD.
Imports System.Resources
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports ppt = Microsoft.Office.Interop.PowerPoint
Imports Office = Microsoft.Office
Imports System.Data.Odbc
Imports ZedGraph

Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

    ''' <summary>
    ''' Merges rows of D with DMD_ID above 210 into the in-memory table of rows with DMD_ID below
    ''' 200. A row with a matching ID has every column overwritten, and a row with no match is
    ''' appended as a new row.
    ''' </summary>
    Private Sub DEMANDA(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dt_monitor_G_tip As DataTable = BD.QueryView("select * from D where DMD_ID < 200", "")
        Dim dt_monitor_LH_tip As DataTable = BD.QueryView("select * from D where DMD_ID > 210", "")

        Dim equals As Boolean

        ' Each LH row is compared against the G rows in order until the first ID match, so the
        ' cost grows with the product of the two row counts.
        For i As Integer = 0 To dt_monitor_LH_tip.Rows.Count - 1
            Dim dr_monitor_LH As DataRow = dt_monitor_LH_tip.Rows(i)
            equals = False

            For j As Integer = 0 To dt_monitor_G_tip.Rows.Count - 1
                Dim dr_monitor_G As DataRow = dt_monitor_G_tip.Rows(j)

                If dr_monitor_LH("DMD_ID") = dr_monitor_G("DMD_ID") Then
                    'se remplazan campos
                    For k As Integer = 0 To dt_monitor_LH_tip.Columns.Count - 1
                        ' Copies by column position, so both tables must have the same column
                        ' order. That holds here because both queries select * from the same table
                        ' D.
                        dr_monitor_G(k) = dr_monitor_LH(k)
                    Next
                    equals = True
                    ' Stops at the first match, so if several G rows share an ID, only the first
                    ' one is overwritten.
                    Exit For
                End If
            Next


            If equals = False Then 'se crea dato
                ' NewRow gives a row with dt_monitor_G_tip's schema, but the row only becomes part
                ' of the table once Rows.Add runs.
                Dim dr_monitor_G As DataRow = dt_monitor_G_tip.NewRow
                For k As Integer = 0 To dt_monitor_LH_tip.Columns.Count - 1
                    dr_monitor_G(k) = dr_monitor_LH(k)
                Next
                dt_monitor_G_tip.Rows.Add(dr_monitor_G)
            End If
        Next


    End Sub

    Private Sub RemoteContactToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoteContactToolStripMenuItem.Click
        Try
            ' The exe name is relative, so it has to be resolvable from the working directory or
            ' the search path. Any launch failure falls into the Catch and shows a message instead
            ' of ending the program.
            Process.Start("BCGconnect.exe")
        Catch ex As Exception
            MsgBox("it can't be initialized. please check the exe file")
        End Try

    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Try
            ' The .chm is opened through the shell's file association and is also looked up
            ' relative to the working directory.
            Process.Start("Help.chm")
        Catch ex As Exception
            MsgBox("it can't be initialized.")
        End Try

    End Sub

    Private Sub cboLabelSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLabelSize.SelectedIndexChanged
        ' Passes the selected size and a trailing Nothing to the map script, then Combo_Labels
        ' refreshes the label list.
        Utilities.webBrowser1.Document.InvokeScript("changeLabelSize", New Object() {cboLabelSize.SelectedItem, Nothing})
        Combo_Labels()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim form As frmAbout = New frmAbout
        form.Show()
    End Sub

    Private Sub cboActions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboActions.SelectedIndexChanged
        ' Nine slots, indices 0 to 8, each matching a positional parameter of Push_Add_Perimeter.
        Dim obj(8) As Object
        If cboActions.Text = "Isochrone" Then chbIsocrome.Checked = True Else chbIsocrome.Checked = False

        If cboActions.Text = "T.A." Then obj(0) = 1 Else obj(0) = 0

        ' A kilometre distance is converted to miles. For example, TA_Distancia 10 with TA_Unit
        ' "KM" sends about 6.21, while any other unit passes the value through unchanged.
        If My.Settings.TA_Unit = "KM" Then obj(1) = My.Settings.TA_Distancia / 1.609344 Else obj(1) = My.Settings.TA_Distancia

        obj(2) = My.Settings.TA_Color
        obj(3) = My.Settings.TA_Format
        obj(4) = My.Settings.TA_Transparency
        obj(5) = My.Settings.TA_Source

        If chbIsocrome.Checked = True Then obj(6) = 1 Else obj(6) = 0

        If cboActions.Text = "Vol Chart" Then obj(7) = 1 Else obj(7) = 0

        If cboActions.Text = "Relocate" Then 'BOUNDARIES
            ' Boundaries are pushed to the map only the first time "Relocate" is chosen. The flag
            ' keeps later selections from resending every boundary point.
            If loadBoundryFlag = False Then LoadBoundaries() : loadBoundryFlag = True
            obj(8) = 1
        Else
            obj(8) = 0
        End If
        Utilities.webBrowser1.Document.InvokeScript("Push_Add_Perimeter", obj)

    End Sub

    Private Sub TranslationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TranslationsToolStripMenuItem.Click
        Try
            Dim TranslationsForm As New frmTranslation
            TranslationsForm.ShowDialog()


            ' TRANSLATIONS is read twice, first mapping TEXTO to the language column and then the
            ' reverse, and translation() runs after each pass. Rows whose language text is null or
            ' empty are excluded.
            Utilities.tbTranslation = BD.QueryView("Select TEXTO, upper(" & Utilities.Language & ") as `TEXT` from TRANSLATIONS where " & Utilities.Language & " is not null and " & Utilities.Language & " not like '';", "")
            translation()

            Utilities.tbTranslation = BD.QueryView("Select " & Utilities.Language & ", upper(TEXTO) as `TEXT` from TRANSLATIONS where " & Utilities.Language & " is not null and " & Utilities.Language & " not like '';", "")
            translation()

            Acomodarcheckboxes()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The label combo shows the english text wherever the language column is empty.
        FillComboBox(cboLabel, BD.QueryView("Select NameID, if(" & Utilities.Language & " = '',english," & Utilities.Language & ") from OUTL_LABEL order by " & Utilities.Language, ""), True, "")
    End Sub

    Public Sub callfunction() Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.callfunction

        ' Seven slots are declared and six are filled, so the last argument reaches the script as
        ' Nothing.
        Dim args(6) As Object

        ' i_address advances on every call, even past the end. For example, with 3 rows the calls
        ' at 0, 1 and 2 request routes, and every later call only shows "finished".
        If i_address < tb.Rows.Count Then
            args(0) = tb.Rows(i_address).Item("fromLat")
            args(1) = tb.Rows(i_address).Item("fromLon")
            args(2) = tb.Rows(i_address).Item("toLat")
            args(3) = tb.Rows(i_address).Item("toLon")
            args(4) = tb.Rows(i_address).Item("fromID")
            args(5) = tb.Rows(i_address).Item("toID")
            Utilities.webBrowser1.Document.InvokeScript("obtenerRutaPoints", args)
        Else
            MsgBox("finished")
        End If
        i_address = i_address + 1
    End Sub

    Private Sub LoadBoundaries()
        ' args holds four slots (index, longitude, latitude and an unused Nothing), and args2
        ' carries the closing call's color.
        Dim args(3), args2(1) As Object
        Try
            Dim dt As New DataTable
            dt = BD.QueryView("select Lat, Lon from BOUNDARIES", "")
            ' The order matters: one initialising call, then one call per point, then the closing
            ' call with the color.
            Utilities.webBrowser1.Document.InvokeScript("INI_BOUNDERIES")
            For i = 0 To dt.Rows.Count - 1
                args(0) = i
                ' Column 1 (Lon) is sent before column 0 (Lat), so the script receives the index,
                ' then the longitude, then the latitude.
                args(1) = dt.Rows(i).Item(1)
                args(2) = dt.Rows(i).Item(0)
                Utilities.webBrowser1.Document.InvokeScript("ZONES_BOUNDERIES", args)
            Next

            args2(0) = "#0000FF"
            Utilities.webBrowser1.Document.InvokeScript("END_ZONES_BOUNDERIES", args2)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub IEPatchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IEPatchToolStripMenuItem.Click
        Try
            Dim nueva_llave As Microsoft.Win32.RegistryKey
            nueva_llave = My.Computer.Registry.CurrentUser.CreateSubKey("MaxScriptStatements")
            ' Writes -1, which is stored in the DWORD as 0xFFFFFFFF, as MaxScriptStatements under
            ' the current user's browser Styles key.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Styles", "MaxScriptStatements", -1, Microsoft.Win32.RegistryValueKind.DWord)
            MsgBox("Patch it!")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The zoom level travels as a string and is passed straight to the map's zoomMap function.
    ''' </summary>
    Public Sub zoomMap(ByVal zoom As String)
        Dim args(1) As Object
        args(0) = zoom
        Utilities.webBrowser1.Document.InvokeScript("zoomMap", args)
    End Sub

    Private Sub tsZoom1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsZoom21.Click, tsZoom20.Click, tsZoom19.Click, tsZoom18.Click, tsZoom17.Click, tsZoom16.Click, tsZoom15.Click, tsZoom14.Click, tsZoom13.Click, tsZoom12.Click, tsZoom11.Click, tsZoom10.Click, tsZoom9.Click, tsZoom8.Click, tsZoom7.Click, tsZoom6.Click, tsZoom5.Click, tsZoom4.Click, tsZoom3.Click, tsZoom2.Click, tsZoom1.Click, tsZoomMas.Click, tsZoomMenos.Click
        ' The zoom menu items are told apart by their text. "+" and "-" step one level from
        ' CenterZoom, and any other item's text is sent as the level itself. For example,
        ' CenterZoom 12 with "+" sends 13.
        If sender.ToString = "+" Then
            zoomMap(CenterZoom + 1)
        ElseIf sender.ToString = "-" Then
            zoomMap(CenterZoom - 1)
        Else
            zoomMap(sender.ToString)
        End If
    End Sub

    Private Sub chbDragTraffic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbDragTraffic.CheckedChanged
        Dim obj(1) As Object
        obj(0) = chbDragTraffic.Checked
        Utilities.webBrowser1.Document.InvokeScript("DraggableFlujoMarker", obj)
        ' The ordering option is shown only while traffic markers are draggable.
        chbOrderTraffic.Visible = chbDragTraffic.Checked


    End Sub

    Private Sub chbOrderTraffic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbOrderTraffic.CheckedChanged
        ' Resets the ordering sequence counter and its caption, then resends the drag state taken
        ' from chbDragTraffic, not from this box.
        Edit_Flujos_Secuence = 0
        chbOrderTraffic.Text = "Order Traffic"
        Dim obj(1) As Object
        obj(0) = chbDragTraffic.Checked
        Utilities.webBrowser1.Document.InvokeScript("DraggableFlujoMarker", obj)
    End Sub

    Public Sub Product_handle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The last position is captured before the reload, so the map recentres there after
        ' LoadOUTL and createMarkers rebuild the markers.
        Dim Lat As Single = Last_Lat
        Dim Lon As Single = Last_Lon
        tsLabelProduct.Text = "Active Product: " & sender.text
        ' sender is late-bound: its text becomes the caption and its tag becomes ActiveProduct.
        ActiveProduct = sender.tag()
        LoadOUTL()
        createMarkers()
        Utilities.webBrowser1.Document.InvokeScript("CenterMap", New Object() {Lat, Lon, 0})
    End Sub

    Public Sub ShowMarkersTree() Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.ShowMarkersTree
        ' The flag is true only during the rebuild, so just those two calls see it set.
        DisplayMarkersTree = True
        LoadOUTL()
        createMarkers()
        DisplayMarkersTree = False
    End Sub

    Private Sub TimerSaveEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The capture copies on-screen pixels, so the form is brought forward first to stop
        ' overlapping windows from appearing in the image.
        Me.Activate()
        Dim image As Bitmap = CaptureControl(Utilities.webBrowser1)
        image.Save(pathSavePic, System.Drawing.Imaging.ImageFormat.Jpeg) '-------jpg 
        ' Disabling the sending timer makes the save happen exactly once per start.
        sender.Enabled = False
    End Sub

    Private Sub TimerSaveEventHandler2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Activate()
        Dim image As Bitmap = CaptureControl(Utilities.webBrowser1)
        ' Clears the clipboard first, then places the bitmap on it.
        Clipboard.Clear()
        Clipboard.SetImage(image)
        sender.Enabled = False

    End Sub

    Public Function CaptureControl(ByVal c As Control) As Bitmap
        ' Create a Bitmap of the right size.
        Dim bm As New Bitmap(c.Width - 37, c.Height)
        Using srcG As Graphics = c.CreateGraphics()
            Using destG As Graphics = Graphics.FromImage(bm)
                ' Each HDC is released in its own Finally. A Graphics object cannot be drawn on or
                ' disposed normally while its HDC is still held.
                Dim srcHdc As IntPtr = srcG.GetHdc()
                Try
                    Dim destHdc As IntPtr = destG.GetHdc()
                    Try
                        ' SRCCOPY copies the source pixels unchanged into the bitmap.
                        BitBlt(destHdc, 0, 0, c.Width, c.Height, srcHdc, 0, 0, SRCCOPY)
                    Finally
                        destG.ReleaseHdc(destHdc)
                    End Try
                Finally
                    srcG.ReleaseHdc(srcHdc)
                End Try
            End Using
        End Using
        ' Return the memory bitmap.
        Return bm
    End Function

    Private Sub FindAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindAddressToolStripMenuItem.Click
        ' A closed form is disposed and cannot be shown again, so a fresh instance replaces it.
        If frmFindAddress.IsDisposed Then frmFindAddress = New frmFindAddress
        frmFindAddress.Show()

    End Sub

    Public Sub copyTAC(ByVal Tactic_Dir As String)
        Dim info As FileInfo
        Dim dir As DirectoryInfo = New DirectoryInfo(Tactic_Dir)
        Dim files() As FileInfo = dir.GetFiles("*.DORVANEX")
        Dim tacName As String
        Dim dr As DataRow
        Dim id_Tactic As Integer
        Dim dtMaster, dtSlave As DataTable
        For Each info In files
            ' Skips the current market's own file. The last 9 characters are stripped to get the
            ' name, so "MARKET1.DORVANEX" (16 characters) gives "MARKET1".
            If UCase(Strings.Left(info.Name, Len(info.Name) - 9)) <> UCase(Utilities.Market_Name) And UCase(Strings.Right(info.Name, 8)) = "DORVANEX" Then
                tacName = Strings.Left(info.Name, Len(info.Name) - 9)
                ' The new ID is the current maximum plus one. For example, a maximum of 4 gives 5,
                ' and an empty table, where NZ turns the null into 0, gives 1.
                id_Tactic = NZ(BD.QueryView("select max(tactic_ID) from TACTIC", "").Rows(0).Item(0), 0) + 1
                'insert tactic
                BD.QueryInsert("insert into TACTIC(tactic_ID,TACTIC_DESC,TACTIC_DATE) values (" & id_Tactic & ",'" & EscapeSql(tacName) & "','" & Now & "')", "")
                'EDS
                dtMaster = BD_ACCESS.QueryView("select * from EDS", Tactic_Dir & info.ToString)
                ' Only the column names of OUTL_TAC are needed here, so one row is enough.
                dtSlave = BD.QueryView("select * from OUTL_TAC limit 1", "")
                For Each dr In dtMaster.Rows
                    ' First inserts the key pair, then the UPDATE below fills in every other
                    ' column for that same row.
                    BD.QueryInsert("INSERT INTO OUTL_TAC (OUTL_ID,TACTIC_ID) values('" & EscapeSql(dr("EDS_ID")) & "'," & id_Tactic & ")", "")

                    'Update OUTL_TAC
                    Dim sqlOUTLUpdate As String = "Update OUTL_TAC set "
                    ' Copies each source column whose name also exists in OUTL_TAC, adding one
                    ' quoted, escaped assignment per match.
                    For Each dcOUTLMaster As DataColumn In dtMaster.Columns
                        Dim flag As Boolean = False
                        For Each dcOUTLSlave As DataColumn In dtSlave.Columns
                            If dcOUTLMaster.ColumnName = dcOUTLSlave.ColumnName Then
                                sqlOUTLUpdate = sqlOUTLUpdate & dcOUTLSlave.ColumnName & "='" & EscapeSql(dr(dcOUTLMaster.ColumnName)) & "',"
                                flag = True
                                Exit For
                            End If
                        Next
                    Next

                    ' These source columns have different names in the target, so they are mapped
                    ' explicitly rather than matched by name.
                    sqlOUTLUpdate = sqlOUTLUpdate & "Tac_Type ='" & EscapeSql(dr("TAC_Type")) & "',ADDRESS_PRIMARY ='" & EscapeSql(dr("Calle_Principal")) & "',ADDRESS_SECONDARY ='" & EscapeSql(dr("Calle_Secundaria")) & "',COMMENTS ='" & EscapeSql(dr("Comentarios")) & "'"

                    ' The WHERE clause restricts the update to the row just inserted for this
                    ' tactic.
                    sqlOUTLUpdate = sqlOUTLUpdate & " where OUTL_ID= '" & EscapeSql(dr("EDS_ID")) & "' and TACTIC_ID=" & id_Tactic & ""
                    BD.QueryUpdate(sqlOUTLUpdate, "")

                Next

                'VVSR
                dtMaster = BD_ACCESS.QueryView("select * from VVSR", Tactic_Dir & info.ToString)
                ' Same pattern for VVSR: insert the key row, copy the same-named columns, then set
                ' OUTL_NAME from Nombre_EDS.
                dtSlave = BD.QueryView("select * from VVSR_TAC limit 1", "")
                For Each dr In dtMaster.Rows
                    BD.QueryInsert("INSERT INTO VVSR_TAC (OUTL_ID,TACTIC_ID) values('" & EscapeSql(dr("site_ID")) & "'," & id_Tactic & ")", "")
                    'Update VVSR_TAC
                    Dim sqlOUTLUpdate As String = "Update VVSR_TAC set "
                    For Each dcOUTLMaster As DataColumn In dtMaster.Columns
                        Dim flag As Boolean = False
                        For Each dcOUTLSlave As DataColumn In dtSlave.Columns
                            If dcOUTLMaster.ColumnName = dcOUTLSlave.ColumnName Then
                                sqlOUTLUpdate = sqlOUTLUpdate & dcOUTLSlave.ColumnName & "='" & EscapeSql(dr(dcOUTLMaster.ColumnName)) & "',"
                                flag = True
                                Exit For
                            End If
                        Next
                    Next

                    sqlOUTLUpdate = sqlOUTLUpdate & "OUTL_NAME ='" & EscapeSql(dr("Nombre_EDS")) & "'"
                    sqlOUTLUpdate = sqlOUTLUpdate & " where OUTL_ID= '" & EscapeSql(dr("site_ID")) & "' and TACTIC_ID=" & id_Tactic & ""
                    BD.QueryUpdate(sqlOUTLUpdate, "")
                Next
            End If
        Next

        ' Shown once, after every file in the folder has been processed.
        MsgBox("finished")
    End Sub

    Private Shared Function EscapeSql(ByVal value As Object) As String
        ' Convert.ToString turns Nothing and DBNull into an empty string, so null fields are
        ' written as ''. The result is escaped for use inside single-quoted MySQL literals.
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(value))
    End Function

End Class
