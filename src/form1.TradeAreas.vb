' Connects this form's controls to a map page hosted in Utilities.webBrowser1: handlers read
' settings, check boxes and database tables and push them to the page with InvokeScript. The
' IMapControlInteractable methods go the other way; the map calls them to store polygon vertices,
' report its center and zoom, and pick the matching outlet in the combo. Every shape is drawn the
' same way: one INI_ZONES call, one ZONES call per vertex, then one END_ZONES* call. The
' isochrone, distance-calculator and plot-polygon check boxes switch each other off, and each
' change can raise further CheckedChanged handlers in this file.
Imports MySql.Data.MySqlClient
Imports DrareDor.MISAVEL.WebControlInWinforms
Imports Microsoft.Office.Interop
Imports <xmlns="http://earth.google.com/kml/2.0">
Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

    'para el centrado del mapa
    'Poligonos

    ''Este metodo es el que llama el form de opciones de OUTL para relocalizar
    Private Sub butOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOpen.Click
        'Si no hay OUTL en el combo, no hace nada
        If ComboIconOUTL.SelectedIndex = -1 Then Return
        ' Set before any action branch runs, so Utilities.nSubjectOUTL holds the selected outlet's
        ' ID whichever window or script call follows.
        Utilities.nSubjectOUTL = CInt(OUTL_ID(ComboIconOUTL.SelectedIndex))

        If cboActions.Text = "Photo" Then
            Dim tiendasFoto As New MyPhotos
            tiendasFoto.Show()
        End If


        If cboActions.Text = "Data" Then
            ' Market_Name is upper-cased before the compare, so its case doesn't matter; MODEL is
            ' compared exactly as stored.
            If Utilities.Market_Name.ToUpper = "CHILE BOLICHES" Then
                Dim datostienda_Oil As New frmOnePagerOil
                datostienda_Oil.Show()
            Else
                If Utilities.MODEL = "JPCST" Then
                    Dim datostienda_JP As New frmOnePAGER_JP
                    datostienda_JP.Show()
                Else
                    If Utilities.MODEL = "HOCST" Then
                        Dim datostienda_HO As New OnePAGERHonduras
                        datostienda_HO.Show()
                    Else
                        If Utilities.MODEL = "LAGAS" Then
                            Dim frmGasolinera As New frmOnePAGERgasLat
                            frmGasolinera.Show()
                        Else
                            MsgBox("No form for study:" + Utilities.Market_Name)
                        End If
                    End If
                End If
            End If
        End If

        If cboActions.Text = "Relocate" Then
            ' DefaultButton2 makes No the default, so pressing Enter cancels the relocation.
            Dim Mensaje As MsgBoxResult = MsgBox("You want to re-locate this store? " & ComboIconOUTL.Text, _
                                                                      MsgBoxStyle.YesNo + _
                                                                      MsgBoxStyle.DefaultButton2, _
                                                                      " RELOCATE ")

            If Mensaje = MsgBoxResult.Yes Then
                all_STORES = False
                ' The page is switched into add-point mode; the new spot then comes back through
                ' the interface callbacks.
                Utilities.webBrowser1.Document.InvokeScript("Push_Add_New_Point", New Object() {1, Nothing})
            Else
                Return
            End If
        End If


    End Sub

    ''' <summary>
    ''' Opens the settings dialog modally, then sends the saved trade-area settings to the map as
    ''' one seven-slot array.
    ''' </summary>
    Private Sub tsmSetPerimeter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSetPerimeter.Click
        Dim frmTASett As New frmTradeAreaSettings()
        frmTASett.ShowDialog()
        ' Slots: 0 trade-area action flag, 1 distance in miles, 2 to 5 color, format, transparency
        ' and source, 6 isochrone flag.
        Dim param(6) As Object

        If cboActions.Text = "T.A." Then
            param(0) = 1
        Else
            param(0) = 0
        End If
        If My.Settings.TA_Unit = "KM" Then
            ' Distances stored in kilometres are turned into miles, e.g. 5 km / 1.609344 = about
            ' 3.107; any other unit is passed as is.
            param(1) = (My.Settings.TA_Distancia / 1.609344)
        Else
            param(1) = My.Settings.TA_Distancia
        End If
        param(2) = My.Settings.TA_Color
        param(3) = My.Settings.TA_Format
        param(4) = My.Settings.TA_Transparency
        param(5) = My.Settings.TA_Source
        'Iscrone
        If chbIsocrome.Checked Then
            param(6) = 1
        Else
            param(6) = 0
        End If

        Utilities.webBrowser1.Document.InvokeScript("Push_Add_Perimeter", param)
    End Sub

    ''' <summary>
    ''' Removes both perimeter overlays without touching any check box or Utilities.AREAS_ID.
    ''' </summary>
    Public Sub clearTA_Iscrome()
        'Borra el perimetro y el iscrhome que hay en el mapa
        Utilities.webBrowser1.Document.InvokeScript("clearOverlayMarkerPerimeter")
        Utilities.webBrowser1.Document.InvokeScript("clearOverlayperimeterCircle")
    End Sub


    Private Sub ClearTAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearTAToolStripMenuItem.Click
        Utilities.AREAS_ID = 0
        ' Unchecking the box raises its CheckedChanged, which unchecks tsmIsochrone too and pushes
        ' the perimeter again.
        chbIsocrome.Checked = False
        tsmIsochrone.Checked = False
        ' Runs after the check box change, so it also clears what that handler just pushed; if the
        ' box was already unchecked no event fires and only this call clears.
        clearTA_Iscrome()
    End Sub

    Private Sub SQLQueryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLQueryToolStripMenuItem.Click
        Dim frmQueryGenator As New frmQueryGenerator()
        frmQueryGenator.Show()
    End Sub

    ''' <summary>
    ''' Imports zone boundaries from a KML file into ZONES and ZONES_COORDINATES, replacing the
    ''' vertices of zones already present.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Zonas = XDocument.Load("http://maps.example/boundaries/PanamaBoundary.kml")

        Dim name, latitude, longitude, Lat_Long_Cordinates As String
        Dim count As Integer
        Dim ZoneCoordinatesArray() As String
        Dim ZoneIDArray() As String
        Dim Zone_ID As Integer
        Dim LT As DataTable
        ' The element names resolve in the KML 2.0 namespace imported at the top, so only
        ' Placemarks in that namespace are read.
        For Each placemark As XElement In _
            Zonas.<kml>.<Document>.<Folder>.<Placemark>
            name = placemark.<name>.Value
            latitude = placemark.<LookAt>.<latitude>.Value
            longitude = placemark.<LookAt>.<longitude>.Value
            Lat_Long_Cordinates = placemark.<Polygon>.<outerBoundaryIs>.<LinearRing>.<coordinates>.Value
            ' The zone key is the first comma-separated part of the placemark name, made numeric
            ' by NumericList; a non-numeric key throws and stops the import.
            ZoneIDArray = Split(name, ",")
            ZoneIDArray(0) = NumericList(ZoneIDArray(0))
            LT = BD.QueryView("Select ID2 from ZONES where ID2 =" & ZoneIDArray(0) & "", "")

            ' An existing zone keeps its row and loses only its old vertices, so a re-import does
            ' not duplicate them.
            If LT.Rows.Count > 0 Then
                Zone_ID = LT.Rows(0).Item(0)
                BD.QueryDelete("delete from ZONES_COORDINATES where ZONE_ID=" & Zone_ID.ToString, "")
            Else
                BD.QueryInsert("insert into ZONES(ID2, Income, population, area,Lat_Ini,Lon_Ini) values (" & NumericList(name) & "," & NumericList(latitude) & "," & NumericList(longitude) & ")", "")
                ' The ID is read back after the insert; if that read fails it is tried once more,
                ' and a second failure ends the import.
                Try
                    Zone_ID = BD.QueryView("Select ID2 from ZONES where ID2 =" & ZoneIDArray(0), "").Rows(0).Item(0)
                Catch ex As Exception
                    Zone_ID = BD.QueryView("Select ID2 from ZONES where ID2 =" & ZoneIDArray(0), "").Rows(0).Item(0)
                End Try
            End If

            ' KML writes vertices as "lon,lat,0" pieces; splitting on ",0" gives e.g. "-79.5,9.0,0
            ' -79.6,9.1,0" -> "-79.5,9.0", " -79.6,9.1", "".
            ZoneCoordinatesArray = Split(Lat_Long_Cordinates, ",0")
            count = ZoneCoordinatesArray.Length
            For Each ZC As String In ZoneCoordinatesArray
                count = count - 1
                ' count reaches 0 only on the last piece, which is the empty text after the final
                ' ",0", so that piece is skipped.
                If count <> 0 Then
                    ' Vertices are stored under the zone's ID2, which is the key ThematicMap
                    ' filters on for imported zones.
                    BD.QueryInsert("insert into ZONES_COORDINATES(Lat,Lon,ZONE_ID) values (" & NumericList(ZC.Trim) & ", " & Zone_ID.ToString & ")", "")
                End If
            Next
        Next
        MsgBox("finishedHH!!")
    End Sub

    ''' <summary>
    ''' Reformats a comma-separated list of numbers in invariant culture, e.g. " 9.50 , 1e3" -&gt;
    ''' "9.50,1000"; any part that isn't a number, empty text included, throws FormatException.
    ''' </summary>
    Private Shared Function NumericList(ByVal value As String) As String
        Dim parts() As String = value.Split(","c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = Decimal.Parse(parts(i).Trim(), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Draws each zone that has vertices, filled with one of five colors chosen by the zone's theme
    ''' value as a share of the largest value.
    ''' </summary>
    Public Sub ThematicMap(ByVal theme As String)
        Dim paramIni(3) As Object
        Dim max As Single
        Dim TZ As New DataTable
        Dim TZC As DataView
        Dim zon As Integer
        Dim zoneValue As Single

        ' Vertices are loaded once and kept in tabZONES_COORDINATES for later calls; an empty
        ' table triggers a reload.
        If tabZONES_COORDINATES.Rows.Count = 0 Then
            tabZONES_COORDINATES = BD.QueryView("select Lat, Lon, ZONE_ID from ZONES_COORDINATES where ZONE_ID>0", "")
        End If

        TZ = BD.QueryView("select ID, ID2, ZONE_ID, Income,population,area , population/area as CrowdDensity, Lat_Ini, Lon_Ini from ZONES", "")
        ' Only a column of this query is accepted as theme, and the check runs before theme is
        ' placed in the max() query text.
        If Not TZ.Columns.Contains(theme) Then Throw New ArgumentException("theme")

        If theme = "CrowdDensity" Then
            max = CSng(BD.QueryView("select max(population/area) from ZONES", "").Rows(0).Item(0))
        Else
            max = CSng(BD.QueryView("select max(" & theme & ") from ZONES", "").Rows(0).Item(0))
        End If

        For zon = 0 To TZ.Rows.Count - 1
            ' This is the table's own DefaultView, so each new RowFilter replaces the previous
            ' zone's filter on the shared view.
            TZC = tabZONES_COORDINATES.DefaultView.Table.DefaultView
            ' The boundary file stores each zone's vertices under the zone's ID2, Pricing ▸ Create zones
            ' under its ZONE_ID and leaves ID2 NULL.
            TZC.RowFilter = "[ZONE_ID] = " & NZ(TZ.Rows(zon)("ID2"), TZ.Rows(zon)("ZONE_ID"))
            If TZC.Count > 0 Then
                Dim Zon_Total As Integer
                ' A zone whose filter finds no vertices sends nothing to the map at all.
                Utilities.webBrowser1.Document.InvokeScript("INI_ZONES")
                For Zon_Total = 0 To TZC.ToTable.Rows.Count - 1
                    ' The fourth slot of paramIni is never set and is sent as Nothing.
                    paramIni(0) = Zon_Total
                    paramIni(1) = TZC.Item(Zon_Total).Row.Item("Lat")
                    paramIni(2) = TZC.Item(Zon_Total).Row.Item("Lon")
                    Utilities.webBrowser1.Document.InvokeScript("ZONES", paramIni)
                Next
                Dim param(1) As Object 'Repetitivo
                zoneValue = CSng(TZ.Rows(zon).Item(theme))
                ' Bands of 20% of max: with max 1000, a value of 450 is over 400 and at most 600,
                ' so it gets "#66FF99"; zero or negative values get "#CCCCCC".
                If zoneValue <= max * 0.2 Then
                    param(0) = "#CCCCCC"
                ElseIf zoneValue <= max * 0.4 And zoneValue > max * 0.2 Then
                    param(0) = "#CCFFCC"
                ElseIf zoneValue <= max * 0.6 And zoneValue > max * 0.4 Then
                    param(0) = "#66FF99"
                ElseIf zoneValue <= max * 0.8 And zoneValue > max * 0.6 Then
                    param(0) = "#9999FF"
                ElseIf zoneValue <= max And zoneValue > max * 0.8 Then
                    param(0) = "#CC6666"
                End If
                Utilities.webBrowser1.Document.InvokeScript("END_ZONES_THEMATIC", param)
            End If
        Next zon

    End Sub

    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        Utilities.webBrowser1.Document.InvokeScript("clearOverlayTheme")
    End Sub

    ''' <summary>
    ''' Pushes one marker per zone at Lat_Ini/Lon_Ini with a rank from 1 to 5 set by where the theme
    ''' value falls between the minimum and the maximum.
    ''' </summary>
    Public Sub Thematic_Markers_Mar(ByVal theme As String)
        Dim rango As Single
        Dim rg As Integer
        Dim TZ As DataTable
        Dim Min As Single
        Dim Max As Single
        Dim countFlujos As Integer
        TZ = BD.QueryView("select ID, Income,population,area , population/area as CrowdDensity, Lat_Ini, Lon_Ini from ZONES", "")
        If Not TZ.Columns.Contains(theme) Then Throw New ArgumentException("theme")
        Dim DT As DataTable
        If theme = "CrowdDensity" Then
            ' This query returns max first and min second, the other one the opposite, and the
            ' assignments below follow each order.
            DT = BD.QueryView("select max(population/area),min(population/area) from ZONES", "")
            Max = CSng(DT.Rows(0).Item(0))
            Min = CSng(DT.Rows(0).Item(1))
        Else
            DT = BD.QueryView("select min(" & theme & "), max(" & theme & ") from ZONES", "")
            Max = CSng(DT.Rows(0).Item(1))
            Min = CSng(DT.Rows(0).Item(0))
        End If
        Dim param(3) As Object
        ' From here Max holds the span; when all zones have the same value the span is 0 and every
        ' zone ranks 5.
        Max = Max - Min
        For countFlujos = 0 To TZ.Rows.Count - 1
            rango = TZ.Rows(countFlujos).Item(theme) - Min
            rg = 0
            ' Lower values get higher numbers: with min 100 and max 600 the span is 500, and a
            ' value of 350 gives 250, over 200 and at most 300, so rank 3.
            If rango <= Max * 0.2 Then
                rg = 5
            ElseIf rango <= Max * 0.4 And rango > Max * 0.2 Then
                rg = 4
            ElseIf rango <= Max * 0.6 And rango > Max * 0.4 Then
                rg = 3
            ElseIf rango <= Max * 0.8 And rango > Max * 0.6 Then
                rg = 2
            ElseIf rango <= Max And rango > Max * 0.8 Then
                rg = 1
            End If
            param(0) = TZ.Rows(countFlujos).Item("Lat_Ini")
            param(1) = TZ.Rows(countFlujos).Item("Lon_Ini")
            param(2) = rg
            param(3) = countFlujos
            Utilities.webBrowser1.Document.InvokeScript("Push_Flujos_Thematic_Markers", param)
        Next
        ' Called once after the loop with the last zone's array still in param; with no zones
        ' every slot is Nothing.
        Utilities.webBrowser1.Document.InvokeScript("Add_Flujos_Thematic_Markers_mgr", param)
    End Sub

    ''' <summary>
    ''' Setting chbIsocrome.Checked raises its CheckedChanged, which updates the map; this handler
    ''' only sets the two check states.
    ''' </summary>
    Private Sub tsmIsochrone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmIsochrone.Click
        If chbIsocrome.Checked Then
            chbIsocrome.Checked = False
            tsmIsochrone.Checked = False
        Else
            tsmIsochrone.Checked = True
            chbIsocrome.Checked = True
        End If
    End Sub

    ''isocrome
    Private Sub chbIsocrome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbIsocrome.CheckedChanged
        ' An active isochrone turns off the distance calculator and polygon plotting.
        If chbIsocrome.Checked Then
            chbDistanceCalculator.Checked = False
            cbPlotPoly.Checked = False
        End If
        If chbIsocrome.Checked Then
            tsmIsochrone.Checked = True
        Else
            tsmIsochrone.Checked = False
        End If
        Dim param(6) As Object

        If cboActions.Text = "T.A." Then
            param(0) = 1
        Else
            param(0) = 0
        End If
        If My.Settings.TA_Unit = "KM" Then
            param(1) = (My.Settings.TA_Distancia / 1.609344)
        Else
            param(1) = My.Settings.TA_Distancia
        End If
        param(2) = My.Settings.TA_Color
        param(3) = My.Settings.TA_Format
        param(4) = My.Settings.TA_Transparency
        param(5) = My.Settings.TA_Source
        'Iscrone
        If chbIsocrome.Checked Then
            param(6) = 1
        Else
            param(6) = 0
            ' On uncheck the old overlays are cleared first, then the perimeter is pushed again
            ' with the isochrone flag 0.
            clearTA_Iscrome()
        End If

        Utilities.webBrowser1.Document.InvokeScript("Push_Add_Perimeter", param)
    End Sub

    ''' <summary>
    ''' Refills the label combo with thematic or non-thematic labels and tries to keep the label
    ''' selected before.
    ''' </summary>
    Private Sub chbThematichMarker_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbThematichMarker.CheckedChanged
        ' flagLabel stays False while the combo is refilled and is set True once the selection is
        ' restored.
        flagLabel = False
        Dim Label As String
        Label = cboLabel.SelectedValue
        If chbThematichMarker.Checked = True Then
            ' The label text comes from the column named by Utilities.Language, or from english
            ' when that column is empty.
            FillComboBox(cboLabel, BD.QueryView("select NameID, if(" & Utilities.Language & " = '',english," & Utilities.Language & ") from OUTL_LABEL where Thematic = 1", ""), True, "")
            If Not Label Is Nothing Then
                cboLabel.SelectedValue = Label
                ' Reading SelectedValue back shows whether the old label exists in the new list;
                ' Nothing means it doesn't.
                Label = cboLabel.SelectedValue
                flagLabel = True
                If Not Label Is Nothing Then Combo_Labels()
            Else
                flagLabel = True
            End If
        Else
            FillComboBox(cboLabel, BD.QueryView("select NameID, if(" & Utilities.Language & " = '',english," & Utilities.Language & ") from OUTL_LABEL where Thematic = 0", ""), True, "")
            If Not Label Is Nothing Then
                cboLabel.SelectedValue = Label
                Label = cboLabel.SelectedValue
                flagLabel = True
                If Not Label Is Nothing Then
                    Combo_Labels()
                Else
                    ' Only the non-thematic list falls back to the outlet ID label; the thematic
                    ' list is left with no selection.
                    cboLabel.SelectedValue = "OUTL.OUTL_ID"
                End If
            Else
                flagLabel = True
                cboLabel.SelectedValue = "OUTL.OUTL_ID"
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the save dialog closes, polygon plotting is switched off; that raises
    ''' cbPlotPoly_CheckedChanged, which also tells the map.
    ''' </summary>
    Private Sub tsmSavePlotPoly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSavePlotPoly.Click
        Dim FrmPolyg As New frmPolygonosSave()
        FrmPolyg.ini_(fromWhereLabel)
        FrmPolyg.ShowDialog()
        cbPlotPoly.Checked = False
        tsmSavePlotPoly.Visible = False
    End Sub

    ''' <summary>
    ''' Map callback for each polygon vertex; Str writes a period as decimal separator whatever the
    ''' culture, and the last vertex saved stays in gLat/gLong.
    ''' </summary>
    Public Sub SavePolygone(ByVal Lat As Single, ByVal Lon As Single, ByVal Area_ID As Integer) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.SavePolygone
        BD.QueryInsert("Insert INTO AREAS_COORDINATES(lat, lon, area_ID) VALUES (" & Str(Lat) & "," & Str(Lon) & "," & Area_ID & ")", "")
        Utilities.gLat = Lat
        Utilities.gLong = Lon
    End Sub

    ''' <summary>
    ''' The previous center is kept before parsing, e.g. "(9.1, -79.5)" -&gt; "9.1" and " -79.5".
    ''' </summary>
    Public Sub MapCenter(ByVal LatLon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.MapCenter
        previousLat = Last_Lat
        previousLng = Last_Lon
        LatLon = LatLon.Replace("(", "")
        LatLon = LatLon.Replace(")", "")

        Dim values() As String = LatLon.Split(New Char() {","c})
        Last_Lat = values(0)
        Last_Lon = values(1)
    End Sub
    ''' <summary>
    ''' Colors the zoom button for levels 1 to 21; any other level changes nothing.
    ''' </summary>
    Public Sub changeColorTsZoom(ByVal zoom As Integer, ByVal color As Color)
        Select Case zoom
            Case 1 : tsZoom1.BackColor = color
            Case 2 : tsZoom2.BackColor = color
            Case 3 : tsZoom3.BackColor = color
            Case 4 : tsZoom4.BackColor = color
            Case 5 : tsZoom5.BackColor = color
            Case 6 : tsZoom6.BackColor = color
            Case 7 : tsZoom7.BackColor = color
            Case 8 : tsZoom8.BackColor = color
            Case 9 : tsZoom9.BackColor = color
            Case 10 : tsZoom10.BackColor = color
            Case 11 : tsZoom11.BackColor = color
            Case 12 : tsZoom12.BackColor = color
            Case 13 : tsZoom13.BackColor = color
            Case 14 : tsZoom14.BackColor = color
            Case 15 : tsZoom15.BackColor = color
            Case 16 : tsZoom16.BackColor = color
            Case 17 : tsZoom17.BackColor = color
            Case 18 : tsZoom18.BackColor = color
            Case 19 : tsZoom19.BackColor = color
            Case 20 : tsZoom20.BackColor = color
            Case 21 : tsZoom21.BackColor = color
        End Select
    End Sub
    Public Sub setZoom(ByVal zoom As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.setZoom
        ToolStripStatusLabel2.Text = "    Zoom = " + zoom
        ' The old level's button is reset before CenterZoom changes, so exactly the new level's
        ' button stays highlighted.
        changeColorTsZoom(CenterZoom, Color.RoyalBlue)
        previousZoom = CenterZoom
        CenterZoom = zoom
        changeColorTsZoom(CenterZoom, Color.LightSteelBlue)
    End Sub

    ''Cuando muevo el mapa desde Google Earth, esta llamada selecciona el ComboBox.
    Public Sub selectCombo(ByVal OUTL As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.selectCombo
        ' notCenterOUTL is True only while the text is set, so any handler the text change raises
        ' at once sees it True.
        notCenterOUTL = True
        ComboIconOUTL.Text = OUTL
        notCenterOUTL = False
    End Sub

    ''' <summary>
    ''' Polygon membership for an outlet; REPLACE overwrites a row with the same key instead of
    ''' failing, and NumericList makes the outlet value numeric before it goes into the SQL text.
    ''' </summary>
    Public Sub SaveMarkerInPolygone(ByVal OUTL As String, ByVal Area_ID As Integer) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.SaveMarkerInPolygone
        'Poligonos
        BD.QueryInsert("replace INTO AREAS_OUTL VALUES (" & NumericList(OUTL) & "," & Area_ID & ")", "")
    End Sub

    Public Sub SaveFlujoInPolygone(ByVal flujo As String, ByVal Area_ID As Integer) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.SaveFlujoInPolygone
        'Poligonos
        BD.QueryInsert("replace INTO AREAS_FLUJOS VALUES (" & NumericList(flujo) & "," & Area_ID & ")", "")
    End Sub

    ''' <summary>
    ''' Turning polygon plotting on switches off the distance calculator and the isochrone, shows
    ''' the save item and puts the map into plot mode.
    ''' </summary>
    Private Sub cbPlotPoly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPlotPoly.CheckedChanged
        If cbPlotPoly.Checked Then
            ' flagPoly is True only while the distance calculator is unchecked and the polygon
            ' cleared, so nested handler calls raised in between can see it.
            If chbDistanceCalculator.Checked Then
                flagPoly = True
                chbDistanceCalculator.Checked = False
                Utilities.webBrowser1.Document.InvokeScript("ClearPoly")
                chbDistanceCalculator.Checked = False
                flagPoly = False
            End If
            chbIsocrome.Checked = False
            tsmSavePlotPoly.Visible = True
        Else
            tsmSavePlotPoly.Visible = False
        End If
        ' Returns before the map call only when flagPoly is True at this point, which happens on a
        ' nested call raised while the block above holds it True.
        If flagPoly Then Return
        Utilities.webBrowser1.Document.InvokeScript("DistanceCalculator", New Object() {cbPlotPoly.Checked, False})
    End Sub

    ''' <summary>
    ''' Reads Utilities.Edit_Poly and Utilities.AREAS_ID after the load dialog closes; area 0 means
    ''' nothing was chosen and nothing is drawn.
    ''' </summary>
    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
        clearTA_Iscrome()
        Dim IntPol As New frmPolygonosLoad()
        IntPol.ShowDialog()
        If Not Utilities.Edit_Poly And Utilities.AREAS_ID <> 0 Then
            LoadZones(Utilities.AREAS_ID)

        ElseIf Utilities.Edit_Poly And Utilities.AREAS_ID <> 0 Then
            tsmSavePlotPoly.Visible = True
            Dim tabCoord As New DataTable()
            tabCoord = BD.QueryView("select Lat, Lon from AREAS_COORDINATES where Area_ID=" & Utilities.AREAS_ID & " order by SeqNum", "")
            Dim paramIni(3) As Object
            Utilities.webBrowser1.Document.InvokeScript("INI_ZONES")
            Dim co As Integer
            For co = 0 To tabCoord.Rows.Count - 1
                paramIni(0) = co
                ' Vertices are read in SeqNum order and sent as Lon in slot 1 and Lat in slot 2,
                ' the same order LoadZones uses.
                paramIni(1) = tabCoord.Rows(co).Item("Lon")
                paramIni(2) = tabCoord.Rows(co).Item("Lat")
                Utilities.webBrowser1.Document.InvokeScript("ZONES", paramIni)
            Next
            ' The edit ending leaves the polygon editable on the map, and the save item is shown
            ' for storing it again.
            Utilities.webBrowser1.Document.InvokeScript("END_ZONES_EDIT")
        End If
    End Sub

    ''' <summary>
    ''' Draws a stored area in blue; ID 0 sends an empty shape, negative IDs do nothing, and any
    ''' exception is caught and dropped, so a failure leaves the map as it was at that point.
    ''' </summary>
    Public Sub LoadZones(ByVal ID As Integer)
        Try
            Dim tabCoord As New DataTable()
            Dim paramIni(3) As Object
            If ID > 0 Then
                tabCoord = BD.QueryView("select Lat, Lon from AREAS_COORDINATES where Area_ID=" & ID & " order by SeqNum", "")
                Utilities.webBrowser1.Document.InvokeScript("INI_ZONES")
                For n = 0 To tabCoord.Rows.Count - 1
                    paramIni(0) = n
                    paramIni(1) = tabCoord.Rows(n).Item("Lon")
                    paramIni(2) = tabCoord.Rows(n).Item("Lat")
                    Utilities.webBrowser1.Document.InvokeScript("ZONES", paramIni)
                Next
                Dim param(1) As Object
                param(0) = "#0000FF"
                Utilities.webBrowser1.Document.InvokeScript("END_ZONES", param)
            ElseIf ID = 0 Then
                Utilities.webBrowser1.Document.InvokeScript("INI_ZONES")
                tabCoord = New DataTable()
                Dim param(1) As Object
                param(0) = "#0000FF"
                Utilities.webBrowser1.Document.InvokeScript("END_ZONES", param)
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Needs a selected outlet: with SelectedIndex -1 the Latitudes lookup fails; the map is
    ''' centered on that outlet at zoom 10.
    ''' </summary>
    Public Sub setMapToCenterZoomDefault()
        Dim paramIni(2) As Object
        paramIni(0) = Latitudes(ComboIconOUTL.SelectedIndex)
        paramIni(1) = Longitudes(ComboIconOUTL.SelectedIndex)
        paramIni(2) = 10
        Utilities.webBrowser1.Document.InvokeScript("CenterMap", paramIni)
    End Sub
End Class
