Imports System.Data.SqlClient
Imports ZedGraph
Imports System.IO
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Xml
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

    'Required by the Windows Form Designer

    Public Sub CARGAR(ByVal id As Integer, ByVal name As String)
        ' Builds one output file per tactic. It copies the BASE template to a file named after the
        ' tactic, empties that file's EDS table, then copies every OUTL_TAC row for the given id
        ' into EDS. The column mapping is by identical name, plus pairs chosen by Utilities.MODEL.
        ' Any exception, including File.Copy throwing because a file of that name already exists,
        ' is shown in a message box and ends only this call.
        Try
            Dim COLUMNS(0, 2) As String
            Dim destFile As String = "c:\tacticas\" & name & ".DORVANEX"
            File.Copy("c:\tacticas\BASE.DORVANEX", "c:\tacticas\" & name & ".DORVANEX")
            ' EDS is emptied so rows carried in the template never mix with the rows inserted
            ' below.
            BD_ACCESS.QueryDelete("Delete from EDS;", destFile)
            ' After the delete this table has no rows; it is read only for its column list.
            Dim tbEDS As DataTable = BD_ACCESS.QueryView("select * from EDS", destFile)
            Dim tbTAC As DataTable = BD.QueryView("select * from OUTL_TAC where TACTIC_ID=" & id, "")
            ReDim COLUMNS(tbEDS.Rows.Count, 2)
            ' COLUMNS ends with Columns.Count + 1 mapping slots. Index 0 is the EDS target name,
            ' index 1 is the OUTL_TAC source name, and index 2 stays unused. The matched names
            ' plus the model's extra pairs must fit in these slots.
            ReDim COLUMNS(tbEDS.Columns.Count, 2)
            Dim nCol As Integer = 0
            Dim missingCols As String = ""
            missingCols = ""
            ' Each EDS column is looked up among the OUTL_TAC columns by exact name, and only
            ' matches enter COLUMNS. For example, EDS columns A, B, C against OUTL_TAC columns B,
            ' C, D give COLUMNS = B, C with nCol = 2, and missingCols = "A - ".
            For Each colEDS As DataColumn In tbEDS.Columns
                Dim found As Boolean = False
                For Each colTAC As DataColumn In tbTAC.Columns
                    If colEDS.ColumnName = colTAC.ColumnName Then
                        COLUMNS(nCol, 0) = colTAC.ColumnName
                        COLUMNS(nCol, 1) = colTAC.ColumnName
                        nCol += 1
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then missingCols = missingCols & colEDS.ColumnName & " - "
            Next
            ' The model adds pairs whose EDS name differs from the source name. They go after the
            ' matched names and are counted in nCol the same way.
            If Utilities.MODEL = "LAGAS" Then
                COLUMNS(nCol, 0) = "TAC_TYPE"
                COLUMNS(nCol, 1) = "TAC_Type"
                nCol += 1
                COLUMNS(nCol, 0) = "EDS_ID"
                COLUMNS(nCol, 1) = "OUTL_ID"
                nCol += 1
                COLUMNS(nCol, 0) = "CALLE_PRINCIPAL"
                COLUMNS(nCol, 1) = "ADDRESS_PRIMARY"
                nCol += 1
                COLUMNS(nCol, 0) = "CALLE_SECUNDARIA"
                COLUMNS(nCol, 1) = "ADDRESS_SECONDARY"
                nCol += 1
                COLUMNS(nCol, 0) = "TAC_ID"
                COLUMNS(nCol, 1) = "TACTIC_ID"
                nCol += 1
                COLUMNS(nCol, 0) = "Comentarios"
                COLUMNS(nCol, 1) = "COMMENTS"
                nCol += 1
                ' This blank target sits one slot past the last pair and nCol is not advanced, so
                ' the insert loop never reaches it.
                COLUMNS(nCol, 0) = ""
            ElseIf Utilities.MODEL = "JPCST" Then
                COLUMNS(nCol, 0) = "OUTL_ID"
                COLUMNS(nCol, 1) = "STORE_ID"
                nCol += 1
            End If
            Dim sqlFields As String = "insert into EDS("
            Dim sqlValues As String = "values("
            ' Each tactic row becomes its own INSERT, and only the first nCol mapping slots are
            ' used. A value whose text is empty, which includes DBNull, is written as NULL. Any
            ' other value is quoted with its single quotes doubled, so O'Neil becomes 'O''Neil'.
            For iRow As Integer = 0 To tbTAC.Rows.Count - 1
                sqlFields = "insert into EDS("
                sqlValues = "values("
                For iCol As Integer = 0 To nCol - 1
                    sqlFields = sqlFields & COLUMNS(iCol, 0) & ","
                    If tbTAC.Rows(iRow)(COLUMNS(iCol, 1)).ToString().Length = 0 Then
                        sqlValues &= "NULL,"
                    Else
                        sqlValues = sqlValues & "'" & Replace(CStr(tbTAC.Rows(iRow)(COLUMNS(iCol, 1))), "'", "''") & "',"
                    End If
                Next
                ' Both lists end with a trailing comma after the loop, so the last character is
                ' cut before the closing parenthesis is added.
                sqlFields = sqlFields.Substring(0, sqlFields.Length - 1)
                sqlFields &= ")"
                sqlValues = sqlValues.Substring(0, sqlValues.Length - 1)
                sqlValues &= ")"
                ' Rows are inserted one at a time, so a failing insert leaves earlier rows in the
                ' file and skips the rest.
                BD_ACCESS.QueryInsert(sqlFields & sqlValues, destFile)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub MarketToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarketToolStripMenuItem.Click
        ' frmPricesChart1 is a form field, and PriceChartShowSelected later sends map selections
        ' to this same instance.
        frmPricesChart1 = New frmPricesChart()
        frmPricesChart1.Show()
    End Sub
    Private Sub ToolStripStatusLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel5.Click
        ' CenterMap receives the stored latitude, longitude and zoom. The same array is then
        ' reused for zoomMap with its first element overwritten by the zoom, so zoomMap gets zoom,
        ' longitude, zoom.
        Dim args As Object() = New Object() {previousLat, previousLng, previousZoom}
        webBrowser1.Document.InvokeScript("CenterMap", args)
        args(0) = previousZoom
        webBrowser1.Document.InvokeScript("zoomMap", args)
    End Sub
    Private Sub ThemeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThemeToolStripMenuItem1.Click
        webBrowser1.Document.InvokeScript("SET_THEME_KML", New Object() {KML_DIR & "Income.kml"})
    End Sub
    Private Sub chbDragOUTL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbDragOUTL.CheckedChanged
        ' The checkbox state goes to the map script on every change, so marker dragging follows
        ' the checkbox.
        webBrowser1.Document.InvokeScript("DraggableOUTLMarker", New Object() {chbDragOUTL.Checked, Nothing})
    End Sub
    Private Sub ActiveRegionsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveRegionsToolStripMenuItem1.Click
        Dim frm As frmActiveRegions
        ' The region string is captured before the dialog, so markers are reloaded only when the
        ' dialog actually changed it.
        Dim previousRegion As String = My.Settings.Setting_Active_Region_String
        frm = New frmActiveRegions()
        frm.ShowDialog()
        If My.Settings.Setting_Active_Region_String <> previousRegion Then
            If My.Settings.Setting_Active_Region_String.Length > 0 Then
                ' DisplayMarkersTree is True only for the reload after a non-empty region is
                ' chosen, and it is False again once both calls return.
                DisplayMarkersTree = True
                LoadOUTL()
                createMarkers()
                DisplayMarkersTree = False
            Else
                DisplayMarkersTree = False
                LoadOUTL()
                createMarkers()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Assigns ZONE_ID to every row reachable from CIAfrom by following CIAto links, changing tb in
    ''' place. The zoneID null check stops the walk at rows already assigned. For example, with
    ''' links 1→2, 2→3 and 3→1, starting at 1 marks all three rows, and the second visit to 1 finds
    ''' its row set and returns.
    ''' </summary>
    Private Sub CIASrecursiva(ByRef tb As DataTable, ByVal CIAfrom As Integer, ByVal ZONE_ID As Integer)
        For Each rows As DataRow In tb.Select("CIAfrom = " & CIAfrom & "")
            If IsDBNull(rows("zoneID")) Then
                rows("zoneID") = ZONE_ID
                CIASrecursiva(tb, rows("CIAto"), ZONE_ID)
            End If
        Next
    End Sub
    Private Sub CreateZonesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateZonesToolStripMenuItem.Click
        Dim frmCreatePricing1 As frmCreatePricing
        frmCreatePricing1 = New frmCreatePricing()
        frmCreatePricing1.Show()
    End Sub
    ''' <summary>
    ''' Map callback. The last three characters of the selection are dropped before the id reaches a
    ''' new frmTAList, and an empty selection is ignored. A selection of one or two characters makes
    ''' Substring throw.
    ''' </summary>
    Sub TAShowSelected(ByVal selected As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.TAShowSelected
        If selected.Length = 0 Then
            Exit Sub
        End If
        selected = selected.Substring(0, selected.Length - 3)
        Dim frm As frmTAList
        frm = New frmTAList
        frm.ini_(selected)
        frm.Show()
    End Sub
    ''' <summary>
    ''' Forwards to frmPricesChart1, which exists only after MarketToolStripMenuItem_Click has
    ''' created it.
    ''' </summary>
    Sub PriceChartShowSelected(ByVal selected As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.PriceChartShowSelected
        If selected.Length = 0 Then 'no da el id porque d click fuera de lugar
            Exit Sub
        End If
        selected = selected.Substring(0, selected.Length - 3)
        frmPricesChart1.setSelected(selected)
    End Sub
    ''' <summary>
    ''' Forwards to frmShowZones1, created by ShowZonesToolStripMenuItem_Click, with level and
    ''' myOUTL passed unchanged.
    ''' </summary>
    Sub PriceShowSelected(ByVal selected As String, ByVal level As Integer, ByVal myOUTL As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.PriceShowSelected
        If selected.Length = 0 Then 'no da el id porque d click fuera de lugar
            Exit Sub
        End If
        selected = selected.Substring(0, selected.Length - 3)
        frmShowZones1.setSelected(selected, level, myOUTL)
    End Sub
    Private Sub ShowZonesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowZonesToolStripMenuItem.Click
        frmShowZones1 = New frmPricesShowZones()
        frmShowZones1.Show()
    End Sub
    Private Sub CleanZonesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanZonesToolStripMenuItem.Click
        webBrowser1.Document.InvokeScript("PriceZonesClear")
    End Sub
    ''' <summary>
    ''' Starts the route-distance pass over CR routes whose GM is still null, joining each route to
    ''' the coordinates of both its endpoints. tbCalcRoute and i_address are form fields, so the
    ''' table and the position persist after this handler returns.
    ''' </summary>
    Private Sub RunCRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunCRToolStripMenuItem.Click
        i_address = 0
        tbCalcRoute = BD_ACCESS.QueryView("SELECT tab1.*, EDS.OUTL_ID AS ToID, EDS.LATY_NUM, EDS.LONX_NUM FROM " & _
" (SELECT OUTL.OUTL_ID AS fromID, OUTL.LATY_NUM as lat1, OUTL.LONX_NUM as lon1, CR.TO_OUTL_ID FROM OUTL INNER JOIN CR ON OUTL.OUTL_ID=CR.FR_OUTL_ID where GM is null)  " & _
" AS tab1 INNER JOIN OUTL AS EDS ON EDS.OUTL_ID=tab1.TO_OUTL_ID ", "")
        ' Every route may already have its distance.
        If tbCalcRoute.Rows.Count = 0 Then
            MsgBox("finished")
            Exit Sub
        End If
        ' Only the current row is sent, in the order from-lat, from-lon, to-lat, to-lon, fromID,
        ' ToID. i_address then moves to the next row.
        webBrowser1.Document.InvokeScript("obtenerRutaDistance", New Object() {tbCalcRoute.Rows(i_address)("lat1"), tbCalcRoute.Rows(i_address)("lon1"), tbCalcRoute.Rows(i_address)("LATY_NUM"), tbCalcRoute.Rows(i_address)("LONX_NUM"), tbCalcRoute.Rows(i_address)("fromID"), tbCalcRoute.Rows(i_address)("ToID"), Nothing, Nothing})
        i_address += 1
    End Sub
    Private Sub DistancesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistancesToolStripMenuItem.Click
        ' Sends a fixed pair of coordinates with ids 1 and 2 to the routing script.
        webBrowser1.Document.InvokeScript("obtenerRutaPoints", New Object() {6.338118, -75.544162, 6.248442, -75.586181, 1, 2, Nothing})
    End Sub

    ''' <summary>
    ''' Each CARGAR call runs to completion before the next one. A failing tactic shows its own
    ''' message and the remaining ones still run, so "finished" appears after every call has been
    ''' tried.
    ''' </summary>
    Private Sub CargarTacticasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarTacticasToolStripMenuItem.Click

        CARGAR(5, "Do nothing Test")
        CARGAR(11, "NB Nueva Chorrera Lote Taller Web")
        CARGAR(22, "NB Aereopuerto")
        CARGAR(23, "NB Chorreta Quadator")
        CARGAR(25, "NB Vacamonte")
        CARGAR(26, "Quadator Arraijan DNT")
        CARGAR(27, "Test NB")
        CARGAR(40, "NB Via Centenario Salida Universidad")
        CARGAR(41, "NB Av Boyd Roosevelt")
        CARGAR(42, "NB SALIDA VACAMONTE C TC")
        CARGAR(43, "NB Av Transismica (Shell las Cumbres)")
        CARGAR(44, "NB Av Transismica")
        CARGAR(45, "NB Carr Transistmica Frente Centro de Salud")
        CARGAR(46, "NB Av Domingo Diaz Av Zarate Brisas Del Golf")
        CARGAR(47, "NB Av M. Zaraté Salida Oeste Brisas del Golf")
        CARGAR(48, "NB Cerca Speed Way")
        CARGAR(49, "Rebrand Hnos Madrid a P Blanco")
        CARGAR(50, "San Antonio VayVen")
        CARGAR(53, "Quadator Miraflores Vayven")
        CARGAR(54, "NB SALIDA VACAMONTE")
        CARGAR(56, "test NB by 122")
        CARGAR(57, "DN ENOSIS 122")
        CARGAR(58, "Accel La Pesa Acceso y Surtidores MPD")
        CARGAR(59, "Accel Howard A Quadator Ampliación Vayven SPA")
        CARGAR(60, "Accel Albrook A Quadator Mejora Tienda")
        CARGAR(62, "San Antonio VayVen - Open")
        CARGAR(63, "Quadator Miraflores Vayven open test")
        CARGAR(64, "Miraflores do nothing")
        CARGAR(65, "QUADATOR TUMBA MUERTO Prosp PaP")
        CARGAR(66, "ACCEL El Crisol Imagen Quadator")
        CARGAR(67, "QUADATOR Pedregal Adic 1 PSA DSL")
        CARGAR(68, "DN TEST CENTENNIAL")
        CARGAR(69, "NB SALIDA VACAMONTE C TC Open CST")
        CARGAR(70, "NB Cerca Speed Way Sin Tienda")
        CARGAR(71, "NB Ramal M Zarte Brisal del Golf")
        CARGAR(72, "NB José A Rango - Aereopuerto")
        CARGAR(73, "QUADATOR INTEGRADA")
        CARGAR(74, "Polaris Do Nothing")



        MsgBox("finished")
        Exit Sub


    End Sub

    Private Sub CopyTacticToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyTacticToolStripMenuItem.Click
        copyTAC("Tactic\")
    End Sub

    Private Sub LoadBoundariesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadBoundariesToolStripMenuItem.Click
        LoadBoundaries()
    End Sub
    Private Sub InsertBoundariesFromKmlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertBoundariesFromKmlToolStripMenuItem.Click
        Dim readerSettings As New XmlReaderSettings()
        ' With DTD processing prohibited, a KML file that contains a DTD makes XmlReader throw
        ' instead of the DTD being processed.
        readerSettings.DtdProcessing = DtdProcessing.Prohibit
        Dim p_XDocument As XDocument
        Using kmlReader As XmlReader = XmlReader.Create(My.Settings.Boundaries_KML, readerSettings)
            p_XDocument = XDocument.Load(kmlReader)
        End Using
        Dim wfKml As XNamespace = "http://earth.google.com/kml/2.0"
        Dim elementName As String
        Dim elementLAT As String
        Dim elementLON As String
        Dim xcoorFromFile As String
        Dim counter As Integer
        Dim isFirstCoordinate As Boolean
        Dim SPATIALlongY As String
        ' Only Placemarks under kml/Document/Folder in the KML 2.0 namespace are visited, so files
        ' using another namespace yield no rows.
        For Each parentElement In p_XDocument.Elements(wfKml + "kml").Elements(wfKml + "Document").Elements(wfKml + "Folder").Elements(wfKml + "Placemark")
            elementName = parentElement.Elements(wfKml + "name").Value ' Zona
            elementLAT = parentElement.Elements(wfKml + "LookAt").Elements(wfKml + "latitude").Value
            elementLON = parentElement.Elements(wfKml + "LookAt").Elements(wfKml + "longitude").Value
            Dim elementName_ = Split(elementName, ",")
            xcoorFromFile = parentElement.Elements(wfKml + "Polygon").Elements(wfKml + "outerBoundaryIs").Elements(wfKml + "LinearRing").Elements(wfKml + "coordinates").Value
            ' Splitting on ",0" removes the zero altitude after each coordinate. For example,
            ' "-79.51,9.02,0 -79.62,9.13,0" gives "-79.51,9.02", " -79.62,9.13" and a trailing
            ' empty piece.
            Dim MapPointList() As String = Split(xcoorFromFile, ",0")
            counter = MapPointList.Length
            isFirstCoordinate = False
            For Each newMapPoint As String In MapPointList ' SE ACTUALIZA CON VALORES PARA EL AREA
                ' counter counts down from the piece count. counter <> 0 skips the final piece,
                ' and counter <= 1975 keeps only the last 1975 pieces before it. With three pieces
                ' the counters are 2, 1 and 0, so the first two are processed.
                counter -= 1
                If (counter <> 0) And (counter <= 1975) Then
                    Dim newMapPoint_ = newMapPoint.Trim()
                    Dim ocommaposition = Split(newMapPoint_, ",")
                    Dim lonSql As String = Nothing
                    Dim latSql As String = Nothing
                    ' A "lon,lat" piece is inserted at once for Area_ID 7. Any other piece is
                    ' paired with the next such piece, the first held as longitude in SPATIALlongY
                    ' and the second used as latitude. So "-79.51" followed by "9.02" is stored as
                    ' one point.
                    If ocommaposition.Length = 2 Then
                        ' Pairs where either value fails to parse are skipped without any message.
                        If CoordinateToSql(ocommaposition(0), lonSql) AndAlso CoordinateToSql(ocommaposition(1), latSql) Then
                            BD.QueryInsert("insert into AREAS_COORDINATES(Lon,Lat,Area_ID) values (" & lonSql & "," & latSql & ",7)", "")
                        End If
                    Else
                        If isFirstCoordinate Then
                            If CoordinateToSql(SPATIALlongY, lonSql) AndAlso CoordinateToSql(ocommaposition(0), latSql) Then
                                BD.QueryInsert("insert into AREAS_COORDINATES(Lon,Lat,Area_ID) values (" & lonSql & "," & latSql & ",7)", "")
                            End If
                            isFirstCoordinate = False
                            SPATIALlongY = ""
                        Else
                            isFirstCoordinate = True
                            SPATIALlongY = ocommaposition(0).Trim()
                        End If
                    End If
                End If
            Next

        Next
        MsgBox("FINISHEDDD!!")
        Exit Sub

    End Sub
    ''' <summary>
    ''' Parses with the invariant culture and Float style, which allows surrounding spaces, a sign,
    ''' a '.' decimal point and an exponent. It returns the "R" round-trip text, so the SQL literal
    ''' always uses '.' whatever the machine culture. For example, " -79.51 " gives "-79.51", while
    ''' "9,02" returns False and leaves sqlValue unchanged.
    ''' </summary>
    Private Shared Function CoordinateToSql(ByVal text As String, ByRef sqlValue As String) As Boolean
        Dim number As Double
        If text IsNot Nothing AndAlso Double.TryParse(text.Trim(), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, number) Then
            sqlValue = number.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            Return True
        End If
        Return False
    End Function
    Private Sub PanamaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanamaToolStripMenuItem.Click
        Dim filePath As String
        ' The chosen path is kept in the textbox, and an empty result means the workbook loader is
        ' not called.
        filePath = Selectfile(Me.Text, txtOpenOldXLSfile.Text, "")
        txtOpenOldXLSfile.Text = filePath
        If filePath.Length > 0 Then
            AbrirExcelPanama(txtOpenOldXLSfile.Text)
        End If

    End Sub

    Private Sub RoutingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutingToolStripMenuItem.Click
        Dim frm As frmRouting
        frm = New frmRouting
        frm.Show()
    End Sub
    Private Sub SaveWindowAsImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveWindowAsImageToolStripMenuItem.Click
        Dim SaveFileDialog1 As New SaveFileDialog()

        With SaveFileDialog1
            .Filter = "Image files (*.jpg)|*.jpg|All files (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = "C:\"
            .Title = "Save Windows"
            .CheckFileExists = False
        End With
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' pathSavePic is read later by TimerSaveEventHandler. The 200 ms timer fires only
            ' after this handler returns, so the capture runs once the dialog is closed. The timer
            ' belongs to components.
            pathSavePic = SaveFileDialog1.FileName
            Dim oTimer As New System.Windows.Forms.Timer(components)
            oTimer.Interval = 200
            oTimer.Enabled = True

            AddHandler oTimer.Tick, AddressOf TimerSaveEventHandler
        End If
        SaveFileDialog1 = Nothing
    End Sub
    Private Sub SaveWindowOnClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveWindowOnClipboardToolStripMenuItem.Click

        ' Uses the same deferred-timer pattern as the image save, with TimerSaveEventHandler2
        ' doing the copy.
        Dim oTimer2 As New System.Windows.Forms.Timer(components)
        oTimer2.Interval = 200
        oTimer2.Enabled = True

        AddHandler oTimer2.Tick, AddressOf TimerSaveEventHandler2
    End Sub

    Private Sub ComboIconOUTL_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboIconOUTL.KeyUp
        ' Escape hides the suggestions, and navigation keys and Delete return early so they never
        ' rebuild the list.
        If e.KeyCode = Keys.Escape Then
            ListBox1.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Delete Or _
            e.KeyCode = Keys.Down Or _
            e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or _
            e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
            Exit Sub
        End If

        ListBox1.ImageList = ImageList1
        ListBox1.Items.Clear()
        Dim s As Integer
        s = 0
        ' Every tbAutoComplete word that contains the typed text becomes an item, sorted by word,
        ' with an icon from the brand key. Single quotes are doubled so the text cannot break the
        ' filter expression.
        For Each row As DataRow In tbAutoComplete.Select("word like '%" & Replace(ComboIconOUTL.Text, "'", "''") & "%'", "word asc")
            ListBox1.Items.Add(New ListBoxIconItem(row("word"), Utilities.Key_Num(NZ(row("brand"), ""))))
            s = s + 1
        Next
        ' One match gives a height of 20. Several matches give 16 per item, capped at 20 items
        ' (320), so 5 matches give 80. No matches leaves the list's visibility as it was.
        If s = 1 Then
            ListBox1.Visible = True
            ListBox1.Height = 20
        ElseIf s > 1 Then
            ListBox1.Visible = True
            If s > 20 Then s = 20
            ListBox1.Height = 16 * s
        End If
    End Sub
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Clearing the list for new typing also raises this, with no item selected.
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        ComboIconOUTL.Text = ListBox1.SelectedItem.ToString
        ListBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Geocoding callback. It stores the new coordinates for this outlet, advances
    ''' iCheckLatLonFromAddress and sends the next row's id and address to the script. The chain
    ''' repeats until the rows loaded by the menu handler run out, then shows "finished".
    ''' </summary>
    Sub CheckLatLonFromAddress(ByVal OUTL_Id As Integer, ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.CheckLatLonFromAddress
        BD.QueryUpdate("update OUTL set LATY_NUM_NEW=" & Str(lat) & " , LONX_NUM_NEW=" & Str(lon) & " where OUTL_ID=" & OUTL_Id.ToString(), "")
        iCheckLatLonFromAddress = iCheckLatLonFromAddress + 1
        If iCheckLatLonFromAddress < tbCheckLatLonFromAddress.Rows.Count Then
            webBrowser1.Document.InvokeScript("CheckLatLonFromAddress", New Object() {tbCheckLatLonFromAddress.Rows(iCheckLatLonFromAddress)(0), tbCheckLatLonFromAddress.Rows(iCheckLatLonFromAddress)(1), Nothing})
        Else
            MsgBox("finished")
        End If
    End Sub

    Private Sub CheckLatLonFromAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLatLonFromAddressToolStripMenuItem.Click
        iCheckLatLonFromAddress = 0
        ' Loads the outlets not flagged missing that have no new latitude yet. Column 0 is the id
        ' and column 1 is the address, in the order the script receives them.
        tbCheckLatLonFromAddress = BD.QueryView("select outl_ID, ADDRESS from OUTL where missing<>1 and laty_num_new is null", "")
        If tbCheckLatLonFromAddress.Rows.Count > 0 Then
            webBrowser1.Document.InvokeScript("CheckLatLonFromAddress", New Object() {tbCheckLatLonFromAddress.Rows(iCheckLatLonFromAddress)(0), tbCheckLatLonFromAddress.Rows(iCheckLatLonFromAddress)(1), Nothing})

        Else
            MsgBox("finished")
            Exit Sub
        End If
    End Sub

    Private Sub ConcaxHullToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConcaxHullToolStripMenuItem.Click

        Dim frmConcaxHull1 As FormTest
        frmConcaxHull1 = New FormTest
        frmConcaxHull1.Show()

    End Sub

    Private Sub LoadZonesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadZonesToolStripMenuItem.Click
        Dim frm As frmPricesLoadZones
        frm = New frmPricesLoadZones()
        frm.Show()
    End Sub

    Private Sub TAautomatizationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAautomatizationToolStripMenuItem.Click
        Dim frm As frmTAautomatization
        frm = New frmTAautomatization()
        frm.Show()
    End Sub

    Private Sub StartPowerPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartPowerPointToolStripMenuItem.Click
        Page_LoadPowerPoint()
    End Sub

End Class
