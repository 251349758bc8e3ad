' Copies outlet data from a user-chosen Access file into MySQL tables, and handles a few
' map-related form events, a menu action that clears an area's outlet links, and a sheet-by-sheet
' Excel import into an Access table. The Access import copies every source column whose name
' equals a destination column, plus extra source-to-destination pairs chosen by MODEL. Rows are
' inserted in bulk through a data adapter whose insert command is generated from an empty "limit
' 0" select. The map handlers pass checkbox state or the current area ID to scripts in the page
' hosted by webBrowser1.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports Ionic.Zip
Imports System.IO.StreamWriter
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System


Partial Public Class form1
    Inherits System.Windows.Forms.Form

    Public Sub Populate_Fit_From_Access1()

        Dim tb As DataTable


        ' The wait cursor is reset to Default on the early exit below and again at the end.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim adp As MySqlDataAdapter
        Dim cmdBuilder As MySqlCommandBuilder

        Dim cn As MySqlConnection

        'Load BD From Access
        Dim strFile As String = ""
        Dim openFileAcess1 As New OpenFileDialog()

        With openFileAcess1
            .Filter = "Text files (*.mdb)|*.mdb|All files (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = "C:\DORVANEX"
            .Title = "Save Windows"
            ' With CheckFileExists off, the dialog can return a path that does not exist; the
            ' failure then surfaces when BD_ACCESS reads the file.
            .CheckFileExists = False
        End With

        If openFileAcess1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            strFile = openFileAcess1.FileName

        End If
        openFileAcess1 = Nothing
        ' A cancelled dialog leaves strFile empty, so nothing is deleted or read.
        If strFile.Length = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        'Read Table STORES (EDS)

        BD.QueryDelete("Delete  from OUTL;")

        ' MODEL picks the source table: STORES for JPCST and EDS for LAGAS.
        If MODEL = "JPCST" Then

            tb = BD_ACCESS.QueryView("Select * from STORES", strFile)
        ElseIf MODEL = "LAGAS" Then

            tb = BD_ACCESS.QueryView("Select * from EDS", strFile)
        End If

        ' "limit 0" returns no rows, only OUTL's columns, which are enough for matching names.
        Dim tb2 As DataTable = BD.QueryView("Select * from OUTL limit 0")

        ' Column 0 of each pair holds the MySQL destination name and column 1 the Access source
        ' name; q counts the pairs filled so far.
        Dim camposTabla(tb.Columns.Count, 2) As String

        Dim q As Integer = 0
        For Each col1 As DataColumn In tb.Columns
            For Each col2 As DataColumn In tb2.Columns
                ' Names are compared with VB's = operator, and the inner loop stops at the first
                ' destination column that matches.
                If (col1.ColumnName = col2.ColumnName) Then
                    camposTabla(q, 0) = col2.ColumnName
                    camposTabla(q, 1) = col2.ColumnName
                    q = q + 1
                    Exit For
                End If
            Next
        Next


        'Parche
        If MODEL = "LAGAS" Then
            ' These pairs map source columns whose names differ from OUTL's. Example: if EDS has
            ' NAME, EDS_ID, Calle_Principal and Comentarios, and OUTL has NAME, OUTL_ID,
            ' ADDRESS_PRIMARY and COMMENTS, matching gives q=1 (NAME), and these three lines raise
            ' q to 4.
            camposTabla(q, 0) = "ADDRESS_PRIMARY" : camposTabla(q, 1) = "Calle_Principal" : q = q + 1
            camposTabla(q, 0) = "OUTL_ID" : camposTabla(q, 1) = "EDS_ID" : q = q + 1
            camposTabla(q, 0) = "COMMENTS" : camposTabla(q, 1) = "Comentarios" : q = q + 1
        ElseIf MODEL = "JPCST" Then
            camposTabla(q, 0) = "OUTL_ID" : camposTabla(q, 1) = "STORE_ID" : q = q + 1
        End If
        'Fin
        '---------------------------------
        cn = New MySqlConnection
        cn.ConnectionString = BD.getConnecionString
        cn.Open()
        Dim ds1 As New DataSet
        ' Filling from an empty select gives ds1 a table with OUTL's schema, and the command
        ' builder derives an INSERT from that select for adp.Update.
        adp = New MySqlDataAdapter("Select * from OUTL limit 0", cn)
        cmdBuilder = New MySqlCommandBuilder(adp)
        adp.Fill(ds1)
        For i8 As Integer = 0 To tb.Rows.Count - 1

            Dim dr3 As DataRow = tb.Rows(i8)
            Dim dr As DataRow = ds1.Tables(0).NewRow
            ' Only the first q pairs are filled, so unmapped OUTL columns keep their default
            ' values in the new row.
            For i7 As Integer = 0 To q - 1

                dr(camposTabla(i7, 0)) = dr3(camposTabla(i7, 1))

            Next
            ds1.Tables(0).Rows.Add(dr)

        Next
        ' Update sends one INSERT for each row added above, using the connection opened before the
        ' Fill.
        adp.Update(ds1)

        MsgBox("Loaded OUTL")
        Exit Sub

        '-----------------------------------TACTIC 0 _-=------------------------------
        ' Tactic ID =0, si es cero, generará + 1
        tb = BD_ACCESS.QueryView("Select * from VVSR_TAC", strFile) 'LAGAS
        tb2 = BD.QueryView("select * from VVSR_TAC limit 0")
        ' The pair array is resized for the new source table, and q restarts at 0, so pairs from
        ' the OUTL pass are not reused.
        ReDim camposTabla(tb.Columns.Count, 2)
        q = 0
        For Each col1 As DataColumn In tb.Columns
            For Each col2 As DataColumn In tb2.Columns

                If (col1.ColumnName = col2.ColumnName) Then
                    camposTabla(q, 0) = col2.ColumnName
                    camposTabla(q, 1) = col2.ColumnName
                    q = q + 1
                    Exit For
                End If
            Next
        Next


        'parche
        If MODEL = "LAGAS" Then
            camposTabla(q, 0) = "OUTL_NAME" : camposTabla(q, 1) = "Nombre_EDS" : q = q + 1
            camposTabla(q, 0) = "OUTL_ID" : camposTabla(q, 1) = "site_ID" : q = q + 1
        ElseIf MODEL = "JPCST" Then
            camposTabla(q, 0) = "OUTL_ID" : camposTabla(q, 1) = "STORE_ID" : q = q + 1
        End If

        '-----------------------------------------------
        cn = New MySqlConnection
        cn.ConnectionString = BD.getConnecionString
        cn.Open()
        ds1 = New DataSet
        adp = New MySqlDataAdapter("Select * from VVSR_TAC limit 0", cn)
        cmdBuilder = New MySqlCommandBuilder(adp)
        adp.Fill(ds1)
        For i8 As Integer = 0 To tb.Rows.Count - 1
            Dim dr3 As DataRow = tb.Rows(i8)
            Dim dr As DataRow = ds1.Tables(0).NewRow
            For i7 As Integer = 0 To q - 1
                dr(camposTabla(i7, 0)) = dr3(camposTabla(i7, 1))
            Next
            ' Tactic_ID is set after the mapping loop, so it replaces any Tactic_ID value copied
            ' from the Access row.
            dr("Tactic_ID") = 0
            ds1.Tables(0).Rows.Add(dr)
        Next
        adp.Update(ds1)
        MsgBox("Loaded VVSR_TAC TACTICID=0")
        Exit Sub


        '--------------------------------------------- Loading VVSR ------------------------------------------------------


        tb = BD_ACCESS.QueryView("Select * from VVSR", strFile)

        tb2 = BD.QueryView("select * from VVSR limit 0")


        ReDim camposTabla(tb.Columns.Count, 2)


        q = 0
        For Each col1 As DataColumn In tb.Columns
            For Each col2 As DataColumn In tb2.Columns

                If (col1.ColumnName = col2.ColumnName) Then

                    camposTabla(q, 0) = col2.ColumnName
                    camposTabla(q, 1) = col2.ColumnName

                    q = q + 1
                    Exit For
                End If
            Next
        Next

        If MODEL = "LAGAS" Then
            camposTabla(q, 0) = "OUTL_NAME" : camposTabla(q, 1) = "Nombre_EDS" : q = q + 1
            camposTabla(q, 0) = "OUTL_ID" : camposTabla(q, 1) = "site_ID" : q = q + 1
        ElseIf MODEL = "JPCST" Then
            camposTabla(q, 0) = "OUTL_ID" : camposTabla(q, 1) = "STORE_ID" : q = q + 1
        End If
        '-----------------------------------------------


        ds1 = New DataSet
        ' This adapter reuses cn, the connection opened for the VVSR_TAC block.
        adp = New MySqlDataAdapter("Select * from VVSR limit 0", cn)
        cmdBuilder = New MySqlCommandBuilder(adp)
        adp.Fill(ds1)
        For i8 As Integer = 0 To tb.Rows.Count - 1

            Dim dr3 As DataRow = tb.Rows(i8)
            Dim dr As DataRow = ds1.Tables(0).NewRow
            For i7 As Integer = 0 To q - 1

                dr(camposTabla(i7, 0)) = dr3(camposTabla(i7, 1))

            Next
            ds1.Tables(0).Rows.Add(dr)

        Next
        adp.Update(ds1)


        MsgBox("Loaded VVSR")

        '----------------------------------------------------------------------------------------------------------

        ' Fill Brand from Brand JPCST
        BD.QueryDelete("Delete from Brand;")
        ' Brand is copied by name matching alone; no MODEL-specific pairs are added.
        tb = BD_ACCESS.QueryView("Select * From Brand", strFile)

        tb2 = BD.QueryView("Select * from Brand limit 0")


        ReDim camposTabla(tb.Rows.Count, 2)


        q = 0
        For Each col1 As DataColumn In tb.Columns
            For Each col2 As DataColumn In tb2.Columns
                If (col1.ColumnName = col2.ColumnName) Then

                    camposTabla(q, 0) = col2.ColumnName
                    camposTabla(q, 1) = col2.ColumnName

                    q = q + 1
                    Exit For
                End If
            Next
        Next



        ds1 = New DataSet
        adp = New MySqlDataAdapter("Select * from Brand limit 0", cn)
        cmdBuilder = New MySqlCommandBuilder(adp)
        adp.Fill(ds1)
        For i8 As Integer = 0 To tb.Rows.Count - 1

            Dim dr3 As DataRow = tb.Rows(i8)
            Dim dr As DataRow = ds1.Tables(0).NewRow
            For i7 As Integer = 0 To q - 1
                dr(camposTabla(i7, 0)) = dr3(camposTabla(i7, 1))
            Next
            ds1.Tables(0).Rows.Add(dr)

        Next
        adp.Update(ds1)
        MsgBox("Loaded Brand")

        '---------------------------------------------------------------------------------

        adp.Update(ds1)
        ' The adapter and command builder are disposed, and then the shared connection is closed.
        ds1 = Nothing
        adp.Dispose()
        cmdBuilder.Dispose()
        adp = Nothing
        cmdBuilder = Nothing
        cn.Close()
        cn.Dispose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        MsgBox("Finished with: " & strFile)

    End Sub
    ''' <summary>
    ''' Substring throws ArgumentOutOfRangeException when count is negative or larger than word's
    ''' length, so callers must keep count within that range.
    ''' </summary>
    Function Left(ByVal word As String, ByVal count As Integer) As String
        Return word.Substring(0, count)
    End Function

    Private Sub tsmUpdateOUTL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmUpdateOUTL.Click
        ' AREAS_ID of 0 means no area has been loaded, so there are no links to replace.
        If AREAS_ID = 0 Then
            MsgBox("Please load a TA")
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' All AREAS_OUTL rows for the current area are deleted before the page script
        ' SaveOutlINPoly is called with the same area ID.
        BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & AREAS_ID)
        webBrowser1.Document.InvokeScript("SaveOutlINPoly", New Object() {AREAS_ID, Nothing})


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub AbrirExcelPanama(ByVal arch As String)
        Try

            Dim tbExcel As DataTable = New DataTable
            If arch.Length > 0 Then
                Dim strCadena As String = ""
                Dim mExcel As Microsoft.Office.Interop.Excel.Application
                ' Excel is started through late-bound automation.
                mExcel = CreateObject("Excel.Application")
                Dim libro As Excel.Workbook = mExcel.Workbooks.Open(arch)
                Dim numHojasExcel As Integer = 0
                Dim NumHojas As String = libro.Worksheets.Count
                ' The array gets one spare slot; entries 0 to NumHojas-1 hold each sheet's
                ' zero-based index as text.
                Dim arreHojas(NumHojas) As String
                For Each hoja As Excel.Worksheet In libro.Worksheets
                    arreHojas(numHojasExcel) = numHojasExcel
                    numHojasExcel = numHojasExcel + 1
                Next
                ' Only the sheet count is needed from this workbook, so Excel is closed at once. Each
                ' sheet is read later by AssemblyXLSfile from the file path.
                libro.Close()
                mExcel.Quit()
                Dim cantCampos As Integer = 0
                For i21 As Integer = 0 To NumHojas - 1
                    'Recorro las hojas del archivo exce
                    Dim okExcel As Boolean = AssemblyXLSfile(tbExcel, arch, arreHojas(i21))
                    If okExcel = True Then
                        Dim ID0 As Integer = 0
                        ' Cells are read from fixed positions: row 5 column 1 is the name, row 7
                        ' column 1 the address, and column 6 of rows 5, 7, 9, 11, 13 and 15 gives
                        ' the six numeric fields. Rows 54 and 55 in column 0 give the comments. An
                        ' empty numeric cell is stored as '0', and every single quote is doubled
                        ' so it stays inside the SQL literal.
                        BD_ACCESS.QueryInsert("insert into Tabla1(nombre, direccion,GAS95, GAS91, dieselNormal, DieselMejorado,Kerosene,LPG, comentario1, comentario2) values ( '" & tbExcel.Rows(5).Item(1).ToString.Replace("'", "''") & "' ," & "'" & tbExcel.Rows(7).Item(1).ToString.Replace("'", "''") & "'," & "'" & IIf(tbExcel.Rows(5).Item(6).ToString().Length = 0, 0, tbExcel.Rows(5).Item(6).ToString().Replace("'", "''")) & "' ," & "'" & IIf(tbExcel.Rows(7).Item(6).ToString().Length = 0, 0, tbExcel.Rows(7).Item(6).ToString().Replace("'", "''")) & "'," & "'" & IIf(tbExcel.Rows(9).Item(6).ToString().Length = 0, 0, tbExcel.Rows(9).Item(6).ToString().Replace("'", "''")) & "' ," & "'" & IIf(tbExcel.Rows(11).Item(6).ToString().Length = 0, 0, tbExcel.Rows(11).Item(6).ToString().Replace("'", "''")) & "'," & "'" & IIf(tbExcel.Rows(13).Item(6).ToString().Length = 0, 0, tbExcel.Rows(13).Item(6).ToString().Replace("'", "''")) & "' ," & "'" & IIf(tbExcel.Rows(15).Item(6).ToString().Length = 0, 0, tbExcel.Rows(15).Item(6).ToString().Replace("'", "''")) & "' ," & "'" & tbExcel.Rows(54).Item(0).ToString().Replace("'", "''") & "'," & "'" & tbExcel.Rows(55).Item(0).ToString().Replace("'", "''") & "' )", "Panama.mdb")
                        ' The largest ID is taken to be the row just inserted.
                        ID0 = BD_ACCESS.QueryView("select max(ID) from Tabla1", "Panama.mdb").Rows(0).Item(0)

                        Dim sqlUpdate As String
                        sqlUpdate = "update Tabla1 set "
                        ' Each of these cells holds a label whose text becomes a column name, and
                        ' the cell beside it holds the value. Example: the label "Telefono:" with
                        ' value 555 appends "[Telefono]='555' ,".
                        If Not tbExcel.Rows(9).Item(0).ToString().Trim() = "" Then sqlUpdate = sqlUpdate & AccessColumnName(tbExcel.Rows(9).Item(0).ToString()) & "='" & tbExcel.Rows(9).Item(1).ToString().Replace("'", "''") & "' ,"
                        If Not tbExcel.Rows(11).Item(2).ToString().Trim() = "" Then sqlUpdate = sqlUpdate & AccessColumnName(tbExcel.Rows(11).Item(2).ToString()) & "='" & tbExcel.Rows(11).Item(3).ToString().Replace("'", "''") & "' ,"
                        If Not tbExcel.Rows(11).Item(0).ToString().Trim() = "" Then sqlUpdate = sqlUpdate & AccessColumnName(tbExcel.Rows(11).Item(0).ToString()) & "='" & tbExcel.Rows(11).Item(1).ToString().Replace("'", "''") & "' ,"
                        If Not tbExcel.Rows(13).Item(0).ToString().Trim() = "" Then sqlUpdate = sqlUpdate & AccessColumnName(tbExcel.Rows(13).Item(0).ToString()) & "='" & tbExcel.Rows(13).Item(1).ToString().Replace("'", "''") & "' ,"
                        If Not tbExcel.Rows(15).Item(0).ToString().Trim() = "" Then sqlUpdate = sqlUpdate & AccessColumnName(tbExcel.Rows(15).Item(0).ToString()) & "='" & tbExcel.Rows(15).Item(1).ToString().Replace("'", "''") & "' ,"
                        ' Dropping the last character removes the trailing comma. If no label was
                        ' present, it removes the trailing space of "update Tabla1 set ", which
                        ' the next line detects so that no UPDATE is run.
                        sqlUpdate = sqlUpdate.Substring(0, sqlUpdate.Length - 1)
                        If Not sqlUpdate = "update Tabla1 set" Then BD_ACCESS.QueryUpdate(sqlUpdate & " where ID=" & ID0, "Panama.mdb")
                    End If
                Next
            End If
            ' This message also appears when arch is empty and nothing was read.
            MsgBox("end")
        Catch ex As Exception
            ' Any exception ends the whole import at that sheet. Rows already inserted for earlier
            ' sheets stay in Tabla1.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Function AccessColumnName(ByVal cellText As String) As String
        ' Colons are removed and spaces trimmed, so a label such as "Ciudad :" becomes the column
        ' Ciudad.
        Dim name As String = cellText.Replace(":", "").Trim()
        ' A bracket would end the bracketed identifier early, so such labels are rejected.
        ' AbrirExcelPanama's Catch then shows the message, and that import stops.
        If name.IndexOfAny(New Char() {"["c, "]"c}) >= 0 Then
            Throw New ArgumentException("Invalid column name: " & name)
        End If
        Return "[" & name & "]"
    End Function

    Private Sub chbNewTraffic_CheckedChanged(sender As Object, e As EventArgs) Handles chbNewTraffic.CheckedChanged
        ' The checkbox state is passed to the page script as its first argument.
        webBrowser1.Document.InvokeScript("NewTraffic", New Object() {chbNewTraffic.Checked, Nothing})
    End Sub

    Private Sub chbNewOUTL_CheckedChanged(sender As Object, e As EventArgs) Handles chbNewOUTL.CheckedChanged
        ' Boundaries are loaded only on the first change of this checkbox, and the flag keeps
        ' later toggles from reloading them.
        If Not loadBoundryFlag Then
            LoadBoundaries()
            loadBoundryFlag = True
        End If
        ' The boundary polygons and the new-outlet layer are both switched to match the checkbox,
        ' in that order.
        webBrowser1.Document.InvokeScript("tooglePolyBounderies", New Object() {chbNewOUTL.Checked, Nothing})
        webBrowser1.Document.InvokeScript("NewOUTL", New Object() {chbNewOUTL.Checked, Nothing})
    End Sub

End Class
