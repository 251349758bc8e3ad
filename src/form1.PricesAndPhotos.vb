' Handlers and helpers of the main form tie its menus, buttons and timer to the embedded web map,
' the MySQL database and local files. A price spreadsheet is picked with Selectfile, read into a
' DataTable by AssemblyXLSfile, staged by AbrirExcelPricing in a temporary table, and then copied
' into PRICE and onto the newest per-outlet prices in OUTL. Photo checks look for an "A.JPG" file
' per outlet, either over HTTP through ExistWebPic or on disk, and write the outlets without one
' to a text file. Methods of the map control interface receive coordinates from the page script
' and store them, while TimerADDRESS sends one outlet address per tick to that script.
Imports System.IO
Imports DrareDor.Utilities
Imports MySql.Data.MySqlClient

Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

#Region " Variables "

#End Region

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim lan = Language
        ' The zoom settings and the language are captured before the dialog opens, so that only
        ' values the dialog actually changed are pushed to the page script or reloaded.
        Dim old_cluster_zoom As Integer = My.Settings.Setting_cluster_Zoom
        Dim old_label_zoom As Integer = My.Settings.Setting_Label_Zoom
        Dim f As New frmSettings
        f.ShowDialog()
        Dim param(0) As Object
        If old_cluster_zoom <> My.Settings.Setting_cluster_Zoom Then
            param(0) = My.Settings.Setting_cluster_Zoom
            webBrowser1.Document.InvokeScript("Settings_Cluster_Zoom", param)
        End If
        If old_label_zoom <> My.Settings.Setting_Label_Zoom Then
            param(0) = My.Settings.Setting_Label_Zoom
            webBrowser1.Document.InvokeScript("Setting_Label_Zoom", param)
        End If
        If lan <> Language Then
            ' Translation runs in two passes. In both queries the TEXT column holds uppercase text
            ' and the first column holds its counterpart: the first pass pairs the old language
            ' with the base TEXTO values, and the second pairs those values with the new language.
            ' Rows whose language column is null or empty are left out.
            tbTranslation = BD.QueryView("Select TEXTO, upper(" & lan & ") as `TEXT` from TRANSLATIONS where " & lan & " is not null  and " & lan & " not like '';", "")
            translation()

            'Changes The label in the case Languages changes
            tbTranslation = BD.QueryView("Select " & Language & ", upper(TEXTO) as `TEXT` from TRANSLATIONS where " & Language & " is not null  and " & Language & " not like '';", "")
            translation()
            Acomodarcheckboxes()
        End If
    End Sub

    Private Sub ActualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualToolStripMenuItem.Click
        Dim param(0) As Object
        ' The theme is chosen by passing the full KML file path to the page's SET_THEME_KML
        ' function.
        param(0) = KML_DIR & "Actual.kml"
        webBrowser1.Document.InvokeScript("SET_THEME_KML", param)
    End Sub

    Private Sub LocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationToolStripMenuItem.Click
        Dim param(0) As Object
        param(0) = KML_DIR & "Location.kml"
        webBrowser1.Document.InvokeScript("SET_THEME_KML", param)
    End Sub

    Private Sub HHDensityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HHDensityToolStripMenuItem.Click
        ThematicMap("CrowdDensity")
    End Sub

    Private Sub IncomeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncomeToolStripMenuItem1.Click
        ThematicMap("Income")
    End Sub


    ''' <summary>
    ''' Each .jpg in the source folder is renamed from its old outlet id to the current OUTL_ID. The
    ''' id is the file name without its last five characters, and those five characters are kept as
    ''' the suffix. For example, "123A.JPG" looks up OLD_OUTL_ID 123, and if the matching OUTL_ID is
    ''' 45 the file is moved to the target folder as "45A.JPG".
    ''' </summary>
    Private Sub ChangePhotosNames(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cont As Integer = 0
        Dim item As String = ""
        For Each fileName As String In My.Computer.FileSystem.GetFiles("D:\test\Panama\", FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")

            item = fileName.Substring(fileName.LastIndexOf("\") + 1).ToString().ToUpper()
            Dim s = BD_ACCESS.QueryView("select OUTL_ID  from OUTL where OLD_OUTL_ID=" & item.Substring(0, item.Count - 5), "")
            ' Rows(0) is read without a count check, so a file name with no matching OLD_OUTL_ID
            ' raises an exception that ends the loop.
            Dim ID As Integer = s.Rows(0)(0)
            Dim MyFile As New FileInfo("D:\test\Panama\" & item)
            MyFile.MoveTo("D:\test\Panama2\" & ID & item.Substring(item.Count - 5, 5))
        Next
    End Sub

    Private Sub AnalisysToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalisysToolStripMenuItem1.Click
        Dim f As New frmTreeViewAnalysis
        ' This opens the tree-view analysis with the current AREAS_ID, whereas the handler below
        ' passes 0.
        f.ini_(AREAS_ID)
        f.Show()
    End Sub

    Private Sub AnalisysToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalisysToolStripMenuItem.Click
        Dim f As New frmTreeViewAnalysis
        f.ini_(0)
        f.Show()
    End Sub

    ''' <summary>
    ''' Only files ending in "xls" or "xlsx" are read, and any other extension returns False. On an
    ''' exception the message is shown and the caller's SLibro is cleared through ByRef. The first
    ''' row is treated as column names.
    ''' </summary>
    Public Function AssemblyXLSfile(ByRef tb As DataTable, ByRef SLibro As String, ByVal sHojaIndex As Integer) As Boolean
        Try
            Dim excelReader As ExcelDataReader2.IExcelDataReader
            Dim stream = File.Open(SLibro, FileMode.Open, FileAccess.Read)

            ' ".xlsx" ends in "LSX", so the three-character test cannot match it, and it falls
            ' through to the four-character XLSX test.
            If SLibro.Substring(SLibro.Length - 3, 3).ToUpper = "XLS" Then
                excelReader = ExcelDataReader2.ExcelReaderFactory.CreateBinaryReader(stream)
            ElseIf SLibro.Substring(SLibro.Length - 4, 4).ToUpper = "XLSX" Then
                excelReader = ExcelDataReader2.ExcelReaderFactory.CreateOpenXmlReader(stream)
            Else
                Return False
            End If
            excelReader.IsFirstRowAsColumnNames = True
            Dim result As DataSet = excelReader.AsDataSet()
            Dim i As Integer = 0
            ' This re-reads the sheet and writes column 1 of each data row back as a DateTime. The
            ' first Read is the header row and is skipped. Read number i then fills row i-1, so
            ' the third Read (i=2) fills Rows(1). The fix-up only touches Tables(0), whatever
            ' sHojaIndex is.
            While excelReader.Read
                If i <> 0 Then result.Tables(0).Rows(i - 1)(1) = excelReader.GetDateTime(1)
                i += 1
            End While
            excelReader.Close()
            excelReader.Dispose()
            tb = result.Tables(sHojaIndex)

            Return True
        Catch EX As Exception
            MsgBox(EX.Message, MsgBoxStyle.Critical)
            SLibro = ""
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The sheet columns are expected in this order: outlet id, date, product code, price, and
    ''' optionally cost and area. Rows are staged in PRICE_TEMP, merged into PRICE, and then the
    ''' newest price per outlet and product is copied onto OUTL. A failed read skips all database
    ''' work.
    ''' </summary>
    Public Sub AbrirExcelPricing(ByVal archivo As String)
        Dim tbExcel As New DataTable
        If AssemblyXLSfile(tbExcel, archivo, 0) = True Then
            BD.QueryUpdate("CREATE TABLE IF NOT EXISTS `PRICE_TEMP` (`OUTL_ID` INT(10) NOT NULL DEFAULT '0', `DATE1` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00', `PRODUCT_ID` INT(10) NOT NULL DEFAULT '0', `PRICE` INT(10) NULL DEFAULT NULL, `COST` INT(10) NULL DEFAULT NULL, `AREA` VARCHAR(255) NULL DEFAULT NULL COLLATE 'utf8_general_ci', PRIMARY KEY (`OUTL_ID`, `DATE1`, `PRODUCT_ID`) ) COLLATE='utf8_unicode_ci' ENGINE = InnoDB ROW_FORMAT = COMPACT", "")
            ' Rows left in PRICE_TEMP from an earlier run are removed so that only this file's
            ' rows are merged.
            BD.QueryUpdate("delete from PRICE_TEMP", "")

            Dim conn As New MySqlConnection
            conn.ConnectionString = BD.getConnecionString()
            conn.Open()
            ' The connection is closed even when the fill or the update fails.
            Try
                Dim ds As New DataSet
                ' "limit 0" fetches the column schema without any rows, which lets the command
                ' builder generate the INSERT used by Update.
                Dim daCust As New MySqlDataAdapter("Select * from PRICE_TEMP limit 0", conn)
                Dim custCB As New MySqlCommandBuilder(daCust)
                daCust.Fill(ds)
                Dim item As DataRow = Nothing
                For i = 0 To tbExcel.Rows.Count - 1
                    item = tbExcel.Rows(i)
                    ' Rows whose outlet id cell is null are skipped.
                    If Not IsDBNull(item.Item(0)) Then
                        Dim newRow As DataRow = ds.Tables(0).NewRow()
                        newRow.Item(0) = item.Item(0)
                        newRow.Item(1) = item.Item(1)
                        ' Product codes map to PRODUCT_ID as G93=1, G95=2, G97=3 and PD=4. Any
                        ' other code leaves that column unassigned.
                        If item.Item(2) = "G93" Then
                            newRow.Item(2) = 1
                        ElseIf item.Item(2) = "G95" Then
                            newRow.Item(2) = 2
                        ElseIf item.Item(2) = "G97" Then
                            newRow.Item(2) = 3
                        ElseIf item.Item(2) = "PD" Then
                            newRow.Item(2) = 4
                        End If
                        newRow.Item(3) = item.Item(3)
                        ' Cost and area are copied only when the sheet has a fifth or sixth
                        ' column.
                        If item.ItemArray.Count >= 5 Then
                            newRow.Item(4) = item.Item(4)
                        End If
                        If item.ItemArray.Count >= 6 Then
                            newRow.Item(5) = item.Item(5).ToString
                        End If
                        ds.Tables(0).Rows.Add(newRow)
                    End If
                Next

                ' Update inserts every added row. PRICE_TEMP's primary key is (OUTL_ID, DATE1,
                ' PRODUCT_ID), so two sheet rows with the same outlet, date and product collide
                ' here.
                daCust.Update(ds)
                ds = Nothing
                daCust.Dispose()
                custCB.Dispose()
                daCust = Nothing
                custCB = Nothing
            Finally
                conn.Close()
                conn.Dispose()
            End Try

            ' REPLACE overwrites PRICE rows that have the same key, so re-importing a file updates
            ' those prices instead of duplicating them.
            BD.QueryUpdate("replace into PRICE select * from PRICE_TEMP;", "")

            ' For each outlet, the subquery keeps the G95 row with the latest DATE1. For example,
            ' if outlet 7 has an earlier and a later G95 row, only the later price is written. It
            ' is written only when OUTL.PRICE_DATE is null or not after that date.
            BD.QueryUpdate("update OUTL, (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, t.Date1 as date1, t.PRICE as price from PRICE_TEMP as t inner join (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, max(t.Date1) as date1 from PRICE_TEMP as t where t.PRODUCT_ID=2 group by t.OUTL_ID,t.PRODUCT_ID) as t1 on t.OUTL_ID =t1.OUTL_ID and t.PRODUCT_ID=t1.PRODUCT_ID and t.Date1=t1.Date1) as temp set OUTL.PRICE_G95= temp.price where OUTL.OUTL_ID = temp.OUTL_ID and (OUTL.PRICE_DATE <= temp.DATE1 or OUTL.PRICE_DATE is null); ", "")

            BD.QueryUpdate("update OUTL,(select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, t.Date1 as date1, t.PRICE as price from PRICE_TEMP as t inner join (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, max(t.Date1) as date1 from PRICE_TEMP as t where t.PRODUCT_ID=3 group by t.OUTL_ID,t.PRODUCT_ID) as t1 on t.OUTL_ID =t1.OUTL_ID and t.PRODUCT_ID=t1.PRODUCT_ID and t.Date1=t1.Date1) as temp set OUTL.PRICE_G97= temp.price where OUTL.OUTL_ID = temp.OUTL_ID and (OUTL.PRICE_DATE <= temp.DATE1 or OUTL.PRICE_DATE is null); ", "")

            BD.QueryUpdate("update OUTL, (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, t.Date1 as date1, t.PRICE as price from PRICE_TEMP as t inner join (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, max(t.Date1) as date1 from PRICE_TEMP as t where t.PRODUCT_ID=4 group by t.OUTL_ID,t.PRODUCT_ID) as t1 on t.OUTL_ID =t1.OUTL_ID and t.PRODUCT_ID=t1.PRODUCT_ID and t.Date1=t1.Date1) as temp set OUTL.PRICE_PD= temp.price where OUTL.OUTL_ID = temp.OUTL_ID and (OUTL.PRICE_DATE <= temp.DATE1 or OUTL.PRICE_DATE is null); ", "")
            ' Only the G93 update moves OUTL.PRICE_DATE, so it runs last: the G95, G97 and PD
            ' updates compare against the date from before this import, and a G93 row newer than
            ' their rows does not keep them from being stored.
            BD.QueryUpdate("update OUTL, (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, t.Date1 as date1, t.PRICE as price from PRICE_TEMP as t inner join (select t.OUTL_ID as OUTL_ID,t.PRODUCT_ID as PRODUCT_ID, max(t.Date1) as date1 from PRICE_TEMP as t where t.PRODUCT_ID=1 group by t.OUTL_ID,t.PRODUCT_ID) as t1 on t.OUTL_ID =t1.OUTL_ID and t.PRODUCT_ID=t1.PRODUCT_ID and t.Date1=t1.Date1) as temp set OUTL.PRICE_G93= temp.price,OUTL.PRICE_DATE= temp.date1 where OUTL.OUTL_ID = temp.OUTL_ID and (OUTL.PRICE_DATE <= temp.DATE1 or OUTL.PRICE_DATE is null);", "")

            ' The staging table is dropped after the merge, so the next import recreates it.
            BD.QueryUpdate("drop table PRICE_TEMP", "")

        Else
        End If
    End Sub

    ''' <summary>
    ''' Month and day are not zero-padded, so month 4 and day 9 give a string ending in "-4-9".
    ''' </summary>
    Public Function AssembleDate(ByVal fecha As Date) As String
        Return fecha.Year & "-" & fecha.Month & "-" & fecha.Day
    End Function

    ''' <summary>
    ''' Long-format rows of (id, date, product code, price) are pivoted into one row per id and
    ''' date, with one column per product. For example, (5, d, G93, 100) and (5, d, G95, 110) become
    ''' one row with KC=5, G93=100 and G95=110, leaving G97 and PD null.
    ''' </summary>
    Public Function data_entry(ByVal tb As DataTable, ByVal productID As Integer) As DataTable
        Dim contador As Integer = 0
        Dim columnas As Integer = 8

        Dim row As DataRow, newTb As New DataTable, clm As DataColumn

        clm = New DataColumn
        clm.DataType = Type.GetType("System.Int32")
        clm.ColumnName = "KC"
        newTb.Columns.Add(clm)

        clm = New DataColumn
        clm.DataType = Type.GetType("System.DateTime")
        clm.ColumnName = "Date"
        newTb.Columns.Add(clm)

        clm = New DataColumn
        clm.DataType = Type.GetType("System.Int32")
        clm.ColumnName = "G93"
        newTb.Columns.Add(clm)

        clm = New DataColumn
        clm.DataType = Type.GetType("System.Int32")
        clm.ColumnName = "G95"
        newTb.Columns.Add(clm)

        clm = New DataColumn
        clm.DataType = Type.GetType("System.Int32")
        clm.ColumnName = "G97"
        newTb.Columns.Add(clm)

        clm = New DataColumn
        clm.DataType = Type.GetType("System.Int32")
        clm.ColumnName = "PD"
        newTb.Columns.Add(clm)

        For count As Integer = 0 To tb.Rows.Count - 1
            Dim i As Integer = 0
            Dim flag As Boolean = False
            ' A linear search finds an existing row with the same id and date. When one is found,
            ' i is left at that row's index and is used below.
            While i <= newTb.Rows.Count - 1
                If newTb.Rows(i)(0) = tb.Rows(count)(0) And newTb.Rows(i)(1) = Convert.ToDateTime(tb.Rows(count)(1)) Then
                    flag = True
                    Exit While
                End If
                i += 1
            End While
            ' A repeated product code for the same id and date overwrites the earlier price. An
            ' unknown code sets no price column.
            If flag Then
                If tb.Rows(count)(2) = "G93" Then
                    newTb.Rows(i)(2) = tb.Rows(count)(3)
                ElseIf tb.Rows(count)(2) = "G95" Then
                    newTb.Rows(i)(3) = tb.Rows(count)(3)
                ElseIf tb.Rows(count)(2) = "G97" Then
                    newTb.Rows(i)(4) = tb.Rows(count)(3)
                ElseIf tb.Rows(count)(2) = "PD" Then
                    newTb.Rows(i)(5) = tb.Rows(count)(3)
                End If
            Else
                row = newTb.NewRow
                row.Item(0) = tb.Rows(count)(0)
                row.Item(1) = tb.Rows(count)(1)
                If tb.Rows(count)(2) = "G93" Then
                    row.Item(2) = tb.Rows(count)(3)
                ElseIf tb.Rows(count)(2) = "G95" Then
                    row.Item(3) = tb.Rows(count)(3)
                ElseIf tb.Rows(count)(2) = "G97" Then
                    row.Item(4) = tb.Rows(count)(3)
                ElseIf tb.Rows(count)(2) = "PD" Then
                    row.Item(5) = tb.Rows(count)(3)
                End If
                newTb.Rows.Add(row)
                row = Nothing
            End If
        Next
        Return newTb
    End Function


#Region "Change Path Photos"
    Private Sub butOpenOldXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOpenOldXLS.Click
        ' The chosen path is written back to the text box even when the dialog is cancelled and
        ' returns an empty string. The import runs only for a non-empty path, but "finished" is
        ' shown either way.
        Dim archivo As String = Selectfile(Me.Text, txtOpenOldXLSfile.Text)
        txtOpenOldXLSfile.Text = archivo
        If archivo.Length > 0 Then
            AbrirExcelPricing(txtOpenOldXLSfile.Text)
        End If
        MsgBox("finished")
    End Sub

    ''' <summary>
    ''' The dialog starts on archactual when it is given, and in the ruta folder when that is given.
    ''' Cancelling returns an empty string.
    ''' </summary>
    Public Function Selectfile(ByVal DoctoUbicacionfisicaCuadroDeTexto As String, ByVal archactual As String, Optional ByVal ruta As String = "") As String
        Dim obj As New OpenFileDialog()
        obj.Filter = "Excel 2003 or lower files (*.xls)|*.xls|Excel 2007 files (*.xlsx) |*.xlsx"

        Dim archivoSeleccionado As String = ""

        obj.CheckFileExists = True
        obj.CheckPathExists = True
        obj.Multiselect = False
        If ruta <> "" Then
            obj.InitialDirectory = ruta
        End If

        If archactual <> "" Then
            obj.FileName = archactual
        End If
        Dim resultado As DialogResult = obj.ShowDialog
        If resultado = Windows.Forms.DialogResult.OK Then
            archivoSeleccionado = obj.FileName
            Return archivoSeleccionado
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' This re-runs the import on the path already in the text box, without opening the dialog.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AbrirExcelPricing(txtOpenOldXLSfile.Text)
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only for an HTTP 200 answer to a HEAD request. A response with any other status
    ''' falls through to the function's default False. Exceptions other than WebException, such as
    ''' those raised for a malformed address, are not caught here and reach the caller.
    ''' </summary>
    Public Function ExistWebPic(ByVal dir As String) As Boolean
        Try
            'create the web request object with the URL parameter
            Dim request As Net.WebRequest = Net.WebRequest.Create(dir)

            'make a request to the image with HEAD
            request.Method = "HEAD"

            ' The current Windows user's credentials are sent in case the photo server requires
            ' authentication.
            request.Credentials = Net.CredentialCache.DefaultCredentials

            'get the response object
            Dim response As Net.HttpWebResponse = request.GetResponse()

            Using response
                'if the status code is an HTTP 200 then the image is fetchable and the function returns true
                If response.StatusCode = Net.HttpStatusCode.OK Then Return True
            End Using

        Catch web_exception As Net.WebException
            'otherwise the return exception is HttpWebResponse, unsuccessful in getting an HEAD request
            Dim web_response As Net.HttpWebResponse = web_exception.Response
            'if a resource is not immediately available, an HTTP 404 is returned
            If web_response IsNot Nothing AndAlso web_response.StatusCode = Net.HttpStatusCode.NotFound Then
            Else
            End If
            ' in any case return false
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Every outlet whose "&lt;OUTL_ID&gt;A.JPG" photo is missing gets a line of the form "id|
    ''' name| P1_BR_Name" in the report file. The file is written as ASCII, so characters outside
    ''' ASCII come out as '?'.
    ''' </summary>
    Private Sub CheckPhotosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPhotosToolStripMenuItem.Click
        Dim Row As DataRow
        Dim tb As New DataTable
        Dim f1 As FileStream
        Dim fw As StreamWriter
        f1 = New FileStream("C:\Missing Photos.txt", FileMode.Create, FileAccess.Write)
        fw = New StreamWriter(f1, System.Text.Encoding.ASCII)
        fw.WriteLine("Missing pictures for: ")
        tb = BD.queryDataTable("Select * from OUTL order by OUTL_ID;")
        If tb.Rows.Count > 0 Then
            For i = 0 To tb.Rows.Count - 1
                Row = tb.Rows(i)
                ' The check is made over HTTP when Photos_Dir starts with "http" in any letter
                ' case, and as a local file path otherwise. Photos_Dir needs at least four
                ' characters for this Substring.
                If Photos_Dir.Substring(0, 4).ToUpper = "HTTP" Then
                    If Not ExistWebPic(Photos_Dir & Row.Item("OUTL_ID").ToString & "A.JPG") Then
                        fw.WriteLine(Row.Item("OUTL_ID").ToString & "| " & Row.Item("OUTL_NAME").ToString & "| " & Row.Item("P1_BR_Name").ToString)
                    End If
                Else
                    If Not System.IO.File.Exists(Photos_Dir & Row.Item("OUTL_ID").ToString & "A.JPG") Then
                        fw.WriteLine(Row.Item("OUTL_ID").ToString & "| " & Row.Item("OUTL_NAME").ToString & "| " & Row.Item("P1_BR_Name").ToString)
                    End If
                End If
            Next
        End If
        fw.Close()
        MsgBox("END")
    End Sub

    Private Sub FTPUploadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTPUploadToolStripMenuItem.Click
        Dim f As New frmFTP
        f.Show()
    End Sub

    Sub saveLatLonPriceZone(ByVal zone_Id As Integer, ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.saveLatLonPriceZone
        ' Latitude and longitude go into the SQL unquoted, so they have to be numeric text. One
        ' row is added for each point the map sends for the zone.
        BD.QueryInsert("INSERT INTO ZONES_COORDINATES(Lat, Lon, ZONE_ID) values(" & Str(lat) & "," & Str(lon) & "," & zone_Id & ")", "")
    End Sub


    Sub saveLatLonPolygoneTAautomat(ByVal area_ID As Integer, ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.saveLatLonPolygoneTAautomat
        BD.QueryInsert("INSERT INTO AREAS_COORDINATES(Lat, Lon, AREA_ID) values(" & Str(lat) & "," & Str(lon) & "," & area_ID & ")", "")
    End Sub


#Region "ADRESS DEL OUTLET"

    Public Sub SaveLatLongFromAddress(ByVal outletId As Integer, ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.SaveLatLongFromAddress
        ' This stores the coordinates returned for an outlet address on that outlet's OUTL row.
        BD.QueryUpdate("update OUTL set LATY_NUM=" & Str(lat) & " , LONX_NUM=" & Str(lon) & " where Outl_ID=" & outletId.ToString(), "")
    End Sub

#End Region

    ''' <summary>
    ''' Each tick sends one row of tb, at index i_address, to the page's showAddress function along
    ''' with its outlet id. Spacing the rows out over ticks limits how fast they are sent. An empty
    ''' city gives "address , CHILE", and a city gives "address ,city , CHILE". Past the last row,
    ''' the timer stops and "finished" is shown.
    ''' </summary>
    Private Sub TimerADDRESS_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerADDRESS.Tick
        Dim args(1) As Object
        If i_address < tb.Rows.Count Then
            args(0) = NZ(tb.Rows(i_address).Item("ADDRESS_PRIMARY"), "")
            If NZ(tb.Rows(i_address).Item("CITY"), "") = "" Then
                args(0) &= " , CHILE"
            Else
                args(0) = args(0) & " ," & NZ(tb.Rows(i_address).Item("CITY"), "") & " , CHILE"
            End If
            args(1) = tb.Rows(i_address).Item("OUTL_Id")
            webBrowser1.Document.InvokeScript("showAddress", args)
        Else
            TimerADDRESS.Enabled = False
            MsgBox("finished")
        End If
        i_address += 1
    End Sub


    ''' <summary>
    ''' Both branches only show the distance text, whatever the outlet ids are.
    ''' </summary>
    Public Sub OUTL_Run_Action2(ByVal OUTL_ID1 As Integer, ByVal OUTL_ID2 As Integer, ByVal dist As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.OUTL_Run_Action
        If OUTL_ID1 > 0 Then
            MsgBox(dist)
        Else
            MsgBox(dist)
        End If
    End Sub

#Region "Pestaña Mapa"
    ''' <summary>
    ''' The button caption decides which market is switched to, and the caption is then flipped. The
    ''' label combo shows the current-language name, falling back to english when that name is
    ''' empty. flagLabel is held False while the combo is refilled and set back to True afterwards.
    ''' The map script is then reinitialised and outlets are reloaded with the loading flags reset.
    ''' </summary>
    Private Sub butChileBoliche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butChileBoliche.Click
        flagLabel = False
        If butChileBoliche.Text = "Switch Boliches" Then
            Market_Name = "CHILE BOLICHES"
            butChileBoliche.Text = "Switch EDS"

            FillComboBox(cboLabel, BD.QueryView("select NameID, if(" & Language & " = '',english," & Language & ") from OUTL_LABEL", ""), True, "")
        Else
            Market_Name = "CHILE"
            butChileBoliche.Text = "Switch Boliches"
            FillComboBox(cboLabel, BD.QueryView("Select NameID, if(" & Language & " = '',english," & Language & ") from OUTL_LABEL", ""), True, "")
        End If
        flagLabel = True
        webBrowser1.Document.InvokeScript("InitializeAll")
        entro = 0
        Is_It_Loading = True
        LoadOUTL()
    End Sub

#End Region

    Private Sub ZIPFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZIPFilesToolStripMenuItem.Click
        Dim f As frmZip = New frmZip()
        f.Show()
    End Sub


End Class
