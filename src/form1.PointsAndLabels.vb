Partial Public Class form1
    Inherits System.Windows.Forms.Form

    'MAP_ELEMENTS
    'Arrays to store all the Stores ID, Location and Label
    'Traffic Elements
    'Arrays to store all the Flujos ID, Location and Label

    'Add New POint when is marked with a click
    Public Sub addNewPoint(ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.addNewPoint

        Dim index As Integer = Me.ComboIconOUTL.SelectedIndex

        Latitudes(index) = CDbl(lat)
        Longitudes(index) = CDbl(lon)
        gLat = lat
        gLong = lon
        If cboActions.Text = "Relocate" Then
            savePoint()
            cboActions.SelectedIndex = 0
        End If

    End Sub

    'Add New Point when is marked with a click
    Public Sub addNewPointTraffic(ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.addNewPointTraffic
        Dim oFormTraffic As frmEditTraffic
        Dim data As DataTable

        If CDbl(lat) = 0 And CDbl(lon) = 0 Then
            Exit Sub
        End If

        'Muestra el formulario de edición de tráfico
        oFormTraffic = New frmEditTraffic
        oFormTraffic.setLatLon(CSng(lat), CSng(lon))
        oFormTraffic.ShowDialog()

        'Hace update de todo el tráfico
        data = BD.QueryView("select * from FLUJOS;", "")

        Num_Flujos = data.Rows.Count
        ReDim FlujosID(Num_Flujos)
        ReDim FlujosLatitudes(Num_Flujos)
        ReDim FlujosLongitudes(Num_Flujos)
        ReDim Flujos(Num_Flujos)
        Dim i As Integer

        For i = 0 To Num_Flujos - 1

            Dim fila As DataRow = data.Rows(i)

            If i = 0 Then
                chTraffic.Visible = True
                chTraffic.Checked = False
                If ApplicationEmpresaUser <> "DORVANEX" Then
                    chbDragTraffic.Visible = False
                Else
                    chbDragTraffic.Visible = True
                End If
            End If

            FlujosID(i) = fila("ID")
            FlujosLatitudes(i) = fila("latiY")
            FlujosLongitudes(i) = fila("longX")

            If NZ(fila("GASOLINE_TRAFFIC"), -1) <> -1 Then
                Flujos(i) = fila("GASOLINE_TRAFFIC") & "/"
            End If

            If NZ(fila("GNV_TRAFFIC"), -1) <> -1 Then
                Flujos(i) = Flujos(i) & fila("GNV_TRAFFIC") & "/"
            End If

            If NZ(fila("DIESEL_TRAFFIC"), -1) <> -1 Then
                Flujos(i) = Flujos(i) & fila("DIESEL_TRAFFIC") & "/"
            End If

            If Len(Flujos(i)) > 0 Then
                Flujos(i) = Flujos(i).ToString.Substring(0, Flujos(i).ToString.Length - 1)
            End If

            'Arma el HTML de la burbuja
            Flujos(i) = Flujos(i) & "<BR>" & NZ(fila("SiteID_1"), "") & "/" & NZ(fila("StreetName"), "")
        Next

        FirstTraffic = False
        chTraffic.Checked = True
        chbNewTraffic.Checked = False
    End Sub

    Public Sub addNewPointOUTL(ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.addNewPointOUTL
        If CDbl(lat) = 0 And CDbl(lon) = 0 Then
            Exit Sub
        End If

        createNewOUTL(lat, lon)
        chbNewOUTL.Checked = False
    End Sub

    Public Sub Save_Flujos_Moved(ByVal Id As Integer, ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.Save_Flujos_Moved

        BD.QueryUpdate("update FLUJOS set LatiY=" & Str(lat) & " , " & _
            "LongX=" & Str(lon) & _
            " where ID=" & Id.ToString, "")
    End Sub

    Public Sub Save_OUTL_Moved(ByVal OUTL_ID As Integer, ByVal lat As String, ByVal lon As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.Save_OUTL_Moved

        BD.QueryUpdate("update OUTL set LatY_num=" & Str(lat) & " , " & _
                       "Lonx_num=" & Str(lon) & " , Moved=1 where OUTL_ID=" & _
                       OUTL_ID.ToString, "")
    End Sub

    Public Sub Edit_Flujos(ByVal id As Integer) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.Edit_Flujos
        Dim frmTraf As frmEditTraffic

        If chbOrderTraffic.Checked Then
            Edit_Flujos_Secuence += 1
            BD.QueryUpdate("update FLUJOS set TC_ORDER=" & Edit_Flujos_Secuence & _
                " where ID=" & id, "")
            chbOrderTraffic.Text = "Order Traffic:" & Edit_Flujos_Secuence
            If Edit_Flujos_Secuence >= 24 Then
                MsgBox("We reach the Order of 24")
            End If
        Else
            frmTraf = New frmEditTraffic
            frmTraf.editFlujo(id)
            frmTraf.ShowDialog()
        End If

    End Sub

    'MAP_ELEMENTS
    Private Sub MapView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapView.SelectedIndexChanged

        webBrowser1.Document.InvokeScript("SetMapType", New Object() {MapView.SelectedIndex})
        If MapView.Text = "DORVANEX1" Then
            tsZoom21.Visible = False
            tsZoom20.Visible = False
            tsZoom19.Visible = False
            tsZoom18.Visible = False
            tsZoom17.Visible = True
            tsZoom16.Visible = True
        ElseIf MapView.Text = "DORVANEX2" Then
            tsZoom21.Visible = False
            tsZoom20.Visible = False
            tsZoom19.Visible = False
            tsZoom18.Visible = True
            tsZoom17.Visible = True
            tsZoom16.Visible = True
        ElseIf MapView.Text = "TERRAIN" Then
            tsZoom21.Visible = False
            tsZoom20.Visible = False
            tsZoom19.Visible = False
            tsZoom18.Visible = False
            tsZoom17.Visible = False
            tsZoom16.Visible = False
        Else
            tsZoom21.Visible = True
            tsZoom20.Visible = True
            tsZoom19.Visible = True
            tsZoom18.Visible = True
            tsZoom17.Visible = True
            tsZoom16.Visible = True
        End If

    End Sub

    Private Sub chbDistanceCalculator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbDistanceCalculator.CheckedChanged
        If chbDistanceCalculator.Checked = True Then
            chbIsocrome.Checked = False
            cbPlotPoly.Checked = False
        End If

        If flagPoly = True Then Exit Sub

        If cbPlotPoly.Checked Then
            flagPoly = True

            cbPlotPoly.Checked = False
            webBrowser1.Document.InvokeScript("ClearPoly")
            flagPoly = False
        End If

        webBrowser1.Document.InvokeScript("DistanceCalculator", New Object() {chbDistanceCalculator.Checked, True})
    End Sub

    Private Sub chbPTA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbPTA.CheckedChanged
        If flag = True Then
            webBrowser1.Document.InvokeScript("side_bar")
        End If
    End Sub

    Private Sub chbLabelsBoth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbLabelsBoth.CheckedChanged
        If labelFlag = True Then
            If chbLabelsBoth.Checked = True Then
                OUTL.Checked = True
                Labels.Checked = True
            Else
                OUTL.Checked = False
                Labels.Checked = False
            End If
        End If
    End Sub

    Private Sub cboLabel_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLabel.SelectedValueChanged
        Me.Cursor = Cursors.WaitCursor
        Combo_Labels()
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub Combo_Labels()
        Dim row As DataRow
        Dim data As DataSet
        Dim i As Integer
        Dim sql As String, n As Integer, sql_search As String, lower_search As String
        Dim result As DataTable
        Dim maxvalue, minvalue, thr1, Thr0, thr2, thr3, thr4 As Single
        Dim sql_Column As String

        Try
            Dim html_body(10) As Object
            If flagLabel = True Then
                If cboLabel.SelectedValue = Nothing OrElse cboLabel.SelectedValue.ToString.Length = 0 Then
                    Exit Sub
                End If

                sql = "Select " & cboLabel.SelectedValue & fromWhereLabel
                data = BD.QueryViewDataSet(sql, "")
                If Num_Outl > 0 Then
                    For i = 0 To Num_Outl - 1
                        row = data.Tables(0).Rows(i)
                        Label2(i) = NZ(row(0), "")
                    Next
                End If


                If chbThematichMarker.Checked And (cboLabel.SelectedValue = "OUTL_ID" Or cboLabel.SelectedValue = "OUTL_NAME") Then
                    MsgBox("Thematic Labels are for numeric labels")
                End If

                If chbThematichMarker.Checked = False Then
                    If frmThematic Is Nothing Then
                    Else
                        If frmThematic.Visible = True Then
                            frmThematic.Close()
                        End If
                    End If
                    If cboLabel.SelectedValue <> Nothing Then
                        createMarkers()
                    End If
                    Exit Sub
                End If

                'Busca maximo y minimo
                lower_search = cboLabel.SelectedValue.ToString.ToLower
                n = lower_search.LastIndexOf(" as ")
                If n <> -1 Then
                    sql_Column = cboLabel.SelectedValue.ToString.Substring(0, n)
                Else
                    sql_Column = cboLabel.SelectedValue.ToString
                End If


                lower_search = fromWhereLabel.ToLower
                n = lower_search.ToString.LastIndexOf("order by")
                If n <> -1 Then
                    sql_search = fromWhereLabel.Substring(0, n)
                Else
                    sql_search = fromWhereLabel
                End If

                n = lower_search.ToString.LastIndexOf(" where ")
                If n <> -1 Then
                    result = BD.QueryView("Select MAX(" & sql_Column & "), MIN(" & sql_Column & ")" & sql_search & " and " & sql_Column & " is not null ", "")
                Else
                    result = BD.QueryView("Select MAX(" & sql_Column & "), MIN(" & sql_Column & ")" & sql_search & " where " & sql_Column & " is not null ", "")
                End If
                maxvalue = NZ(result.Rows(0).Item(0), 0)
                minvalue = NZ(result.Rows(0).Item(1), 0)
                maxvalue = maxvalue - minvalue

                If Market_Name = "CHILE BOLICHES" Then
                    sql = "Select " & sql_Column & " FROM BOLICHES where " & sql_Column & " is not null order by  " & sql_Column & " desc;"
                ElseIf n <> -1 Then
                    sql = "Select distinct " & sql_Column & sql_search & " and " & sql_Column & " is not null order by  " & sql_Column & " desc;"
                Else
                    sql = "Select distinct " & sql_Column & sql_search & " where " & sql_Column & " is not null order by  " & sql_Column & " desc;"
                End If

                result = BD.QueryView(sql, "")

                If result.Rows.Count = 0 Then
                    Exit Sub
                End If

                thr1 = result.Rows.Count / 5
                If thr1 < 1 Then
                    thr1 = 1
                    Thr0 = result.Rows(thr1 - 1).Item(0)
                    thr2 = result.Rows(thr1 - 1).Item(0)
                    thr3 = result.Rows(thr1 - 1).Item(0)
                    thr4 = result.Rows(thr1 - 1).Item(0)
                Else
                    Thr0 = result.Rows(thr1).Item(0)
                    thr2 = result.Rows(thr1 * 2).Item(0)
                    thr3 = result.Rows(thr1 * 3).Item(0)
                    thr4 = result.Rows(thr1 * 4).Item(0)
                End If
                For n = 0 To Num_Outl - 1
                    If Latitudes(n) <> Nothing And Longitudes(n) <> Nothing Then
                        html_body(0) = Latitudes(n)
                        html_body(1) = Longitudes(n)
                        html_body(2) = Label(n)
                        html_body(3) = HTML_LABEL(n)
                        If Label2(n) = "" Then
                            thr1 = minvalue
                        Else
                            thr1 = Label2(n)
                        End If
                        html_body(4) = 0
                        If thr1 > Thr0 Then
                            html_body(4) = 1
                        ElseIf thr1 > thr2 And thr1 <= Thr0 Then
                            html_body(4) = 2
                        ElseIf thr1 > thr3 And thr1 <= thr2 Then
                            html_body(4) = 3
                        ElseIf thr1 > thr4 And thr1 <= thr3 Then
                            html_body(4) = 4
                        ElseIf thr1 <= thr4 Then
                            html_body(4) = 5
                        End If

                        html_body(5) = "C:\\test\\101A.jpg"
                        html_body(6) = n
                        html_body(7) = OUTL_ID(n)
                        html_body(8) = TYPE_OF_BUSINESS(n)
                        html_body(9) = Label2(n)
                        html_body(10) = 2
                        webBrowser1.Document.InvokeScript("Push_Markers", html_body)
                    End If
                Next
                If frmThematic Is Nothing Then
                Else
                    If frmThematic.Visible = True Then
                        frmThematic.Close()
                    End If
                End If
                frmThematic = New frmThematic

                frmThematic.Text = "Theme Variable: " & cboLabel.Text
                frmThematic.lbl1.Text = "> " & Thr0
                frmThematic.lbl2.Text = "> " & thr2 & " And <= " & Thr0
                frmThematic.lbl3.Text = "> " & thr3 & " And <= " & thr2
                frmThematic.lbl4.Text = "> " & thr4 & " And <= " & thr3
                frmThematic.lbl5.Text = "<= " & thr4

                frmThematic.Show()

                webBrowser1.Document.InvokeScript("clearOverlayMarker", html_body)
                webBrowser1.Document.InvokeScript("Add_Markers_mgr", html_body)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'MAP_ELEMENTS
    Private Sub Window_Error(ByVal sender As Object, ByVal e As HtmlElementErrorEventArgs)

        MsgBox("aaaaaaaaaa")
        ' Ignore the error and suppress the error dialog box.  
        e.Handled = True
    End Sub
    'MAP_ELEMENTS
    Private Sub webBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs)

        webBrowser1.Document.InvokeScript("Settings_Cluster_Zoom", New Object() {My.Settings.Setting_cluster_Zoom})
        webBrowser1.Document.InvokeScript("Setting_Label_Zoom", New Object() {My.Settings.Setting_Label_Zoom})
        ComboIconOUTL.SelectedIndex = 0
        'Judge if javascript error need to be suppressed.  

        webBrowser1.ScriptErrorsSuppressed = True
        MapView.Text = My.Settings.Setting_last_Map
        ToogleTA()

        'Control's which position to load.
        webBrowser1.Document.InvokeScript("CenterMap", New Object() {My.Settings.Last_Lat, My.Settings.Last_Lon, My.Settings.Last_Zoom})
        zoomMap(My.Settings.Last_Zoom)
    End Sub

    Public Sub savePoint()
        If Not (CDbl(gLat) = 0 And CDbl(gLong) = 0) And ComboIconOUTL.SelectedIndex >= 0 Then
            BD.QueryUpdate("update OUTL set LatY_NUM=" & Str(gLat) & " , " & _
            "LONX_NUM=" & Str(gLong) & _
            " where OUTL_ID=" & OUTL_ID(ComboIconOUTL.SelectedIndex), "")
            saved = True
            all_STORES = True
            Latitudes(ComboIconOUTL.SelectedIndex) = CDbl(gLat)
            Longitudes(ComboIconOUTL.SelectedIndex) = CDbl(gLong)
            Dim args(1) As Object
            args(0) = 0
            webBrowser1.Document.InvokeScript("clearOverlayMarker", args)
            args(0) = 0
            webBrowser1.Document.InvokeScript("tooglePolyBounderies", args)
            args(0) = 0
            webBrowser1.Document.InvokeScript("Push_Add_New_Point", args)

            Dim html_body(17) As Object
            Dim n As Integer
            For n = 0 To Num_Outl - 1
                If (Latitudes(n) <> Nothing And Longitudes(n) <> Nothing) Then
                    html_body(0) = Latitudes(n)
                    html_body(1) = Longitudes(n)
                    html_body(2) = Label(n)
                    html_body(3) = HTML_LABEL(n)
                    html_body(4) = Brand(n)
                    html_body(5) = "C:\\test\\101A.jpg"
                    html_body(6) = n
                    html_body(7) = OUTL_ID(n)
                    html_body(8) = TYPE_OF_BUSINESS(n)
                    html_body(9) = Label2(n)
                    html_body(10) = 1
                    html_body(11) = P1_Vol(n)
                    html_body(12) = P2_Vol(n)
                    html_body(13) = P3_Vol(n)
                    html_body(14) = P4_Vol(n)
                    html_body(15) = P5_Vol(n)
                    html_body(16) = P6_Vol(n)
                    html_body(17) = 0
                    webBrowser1.Document.InvokeScript("Push_Markers", html_body)
                End If
            Next
            webBrowser1.Document.InvokeScript("Add_Markers_mgr_Save", html_body)
            MsgBox("Location has been saved")
        End If
    End Sub

    'MAP_ELEMENTS
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        savePoint()
    End Sub

    Public Sub createNewOUTL(ByVal lat As Single, ByVal lon As Single)
        Dim x As frmOnePagerOil
        Dim y As frmOnePAGER_JP
        Dim f As OnePAGERHonduras
        Dim g As frmOnePAGERgasLat

        If Market_Name.ToUpper = "CHILE BOLICHES" Then
            nSubjectNum = 0
            x = New frmOnePagerOil()
            x.INI(True, lat, lon)
            x.Show()
        ElseIf MODEL = "JPCST" Then
            nSubjectNum = 0
            y = New frmOnePAGER_JP
            y.INI(True, lat, lon)
            y.ShowDialog()
            LoadOUTL()
            createMarkers()
        ElseIf MODEL = "HOCST" Then
            nSubjectNum = 0
            f = New OnePAGERHonduras
            f.INI(True, lat, lon)
            f.ShowDialog()
            LoadOUTL()
            createMarkers()
        ElseIf MODEL = "LAGAS" Then
            g = New frmOnePAGERgasLat
            nSubjectNum = 0
            g.INI(True, lat, lon)
            g.ShowDialog()
            LoadOUTL()
            createMarkers()
        Else
            MsgBox("No form for study:" & Market_Name)
        End If
    End Sub

    'MAP_ELEMENTS
    Private Sub tsmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNew.Click

        createNewOUTL(0, 0)
    End Sub

End Class
