''' <summary>
''' Lets the user pick a store, draws points around it and around the stores linked to it through CR
''' on a map page, then saves an area for it. Load fills ComboBox1 with OUTL rows whose P1_BR_NAME
''' is like 'QUADATOR', that have Laty_Num and whose REGION is not 'RM'. Button1 queries the CR
''' links and sends offset points to the page's PriceZonesChargePoints script. When rows come back,
''' it also shows and centres the store and records its coordinates in lat/lon and its combo index
''' in ComboBox1.Tag. Button2 restores that index and calls Save, which finds or creates the AREAS
''' row, writes lat/lon into it and has the page save the polygon under that AREA_ID, so Button1 has
''' to run first. Button3 only clears the overlay.
''' </summary>
Public Class frmTAautomatization
    ''' <summary>
    ''' Coordinates of the store last drawn by Button1, read by Save; they stay 0 until Button1 gets
    ''' at least one row back.
    ''' </summary>
    Dim lat, lon As Single
    Private Sub frmTAautomation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each item shows "ID / name", or just the ID when OUTL_NAME is null, cast to char so the
        ' combo gets text.
        Dim db As DataTable = BD.QueryView("select OUTL_ID, cast( concat(OUTL_ID,  if(OUTL_NAME is null, '', concat(' / ' ,OUTL_NAME))) as char) as name from OUTL where P1_BR_NAME like 'QUADATOR' and Laty_Num is not null and REGION <> 'RM' order by OUTL_ID", "")
        FillComboBox(Me.ComboBox1, db, False, "")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        webBrowser1.Document.InvokeScript("clearOverlayperimeterCircle")


        ' Up to 8 CR rows pointing to the chosen store with CONV_RATE <= 5, lowest first, each
        ' joined to the source store for lat2/lon2; ToID, lat1 and lon1 repeat the chosen store on
        ' every row.
        Dim db As DataTable = BD.QueryView("SELECT tab1.*, EDS.OUTL_ID AS FromID, EDS.LATY_NUM as lat2, EDS.LONX_NUM as lon2 FROM " & _
      " ( SELECT OUTL.OUTL_ID AS ToID, OUTL.LATY_NUM as lat1, OUTL.LONX_NUM as lon1, CR.Fr_OUTL_ID " & _
      " FROM OUTL INNER JOIN CR ON OUTL.OUTL_ID=CR.TO_OUTL_ID where OUTL_ID =" & ComboBox1.SelectedValue & " and CR.CONV_RATE <=5 order by CR.CONV_RATE limit 8 ) " & _
      "  AS tab1 INNER JOIN OUTL AS EDS ON EDS.OUTL_ID=tab1.FR_OUTL_ID;", "")


        ' One row drops the rate limit and two rows raise it to 10, both still capped at 8; zero
        ' or three or more rows keep the first result.
        If db.Rows.Count = 1 Then
            db = BD.QueryView("SELECT tab1.*, EDS.OUTL_ID AS FromID, EDS.LATY_NUM as lat2, EDS.LONX_NUM as lon2 FROM " & _
      " ( SELECT OUTL.OUTL_ID AS ToID, OUTL.LATY_NUM as lat1, OUTL.LONX_NUM as lon1, CR.Fr_OUTL_ID " & _
      " FROM OUTL INNER JOIN CR ON OUTL.OUTL_ID=CR.TO_OUTL_ID where OUTL_ID =" & ComboBox1.SelectedValue & " order by CR.CONV_RATE limit 8 ) " & _
      "  AS tab1 INNER JOIN OUTL AS EDS ON EDS.OUTL_ID=tab1.FR_OUTL_ID;", "")

        ElseIf db.Rows.Count = 2 Then
            db = BD.QueryView("SELECT tab1.*, EDS.OUTL_ID AS FromID, EDS.LATY_NUM as lat2, EDS.LONX_NUM as lon2 FROM " & _
      " ( SELECT OUTL.OUTL_ID AS ToID, OUTL.LATY_NUM as lat1, OUTL.LONX_NUM as lon1, CR.Fr_OUTL_ID " & _
      " FROM OUTL INNER JOIN CR ON OUTL.OUTL_ID=CR.TO_OUTL_ID where OUTL_ID =" & ComboBox1.SelectedValue & " and CR.CONV_RATE <=10 order by CR.CONV_RATE limit 8 ) " & _
      "  AS tab1 INNER JOIN OUTL AS EDS ON EDS.OUTL_ID=tab1.FR_OUTL_ID;", "")


        End If

        ' One array reused for every call, so each call passes only the latitude, longitude and
        ' index set just before it.
        Dim obj(2) As Object
        ''/bounds of circle area
        Dim i As Integer = 0
        For i = 0 To db.Rows.Count - 1
            ' The chosen store is the same on every row, so its four points (lat1/lon1) are sent
            ' only once, on the first row.
            If i = 0 Then
                '''North
                obj(0) = db.Rows(i).Item("lat1") - 0.0005
                obj(1) = db.Rows(i).Item("lon1") - 0.0005
                obj(2) = i
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                obj(0) = db.Rows(i).Item("lat1") + 0.001
                obj(1) = db.Rows(i).Item("lon1") + 0.0005
                obj(2) = i + 1
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                '''East
                obj(0) = db.Rows(i).Item("lat1") - 0.0005
                obj(1) = db.Rows(i).Item("lon1") + 0.0005
                obj(2) = i + 2
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                obj(0) = db.Rows(i).Item("lat1") + 0.001
                obj(1) = db.Rows(i).Item("lon1") - 0.0005
                obj(2) = i + 3
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                ''/bounds of circle area
                '''North
                obj(0) = db.Rows(i).Item("lat2") - 0.0005
                obj(1) = db.Rows(i).Item("lon2") - 0.0005
                obj(2) = i + 1
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                obj(0) = db.Rows(i).Item("lat2") + 0.001
                obj(1) = db.Rows(i).Item("lon2") + 0.0005
                obj(2) = i + 1
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                '''East
                obj(0) = db.Rows(i).Item("lat2") - 0.0005
                obj(1) = db.Rows(i).Item("lon2") + 0.0005
                obj(2) = i + 2
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                obj(0) = db.Rows(i).Item("lat2") + 0.001
                obj(1) = db.Rows(i).Item("lon2") - 0.0005
                obj(2) = i + 3
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
            Else
                ''/bounds of circle area
                '''North
                obj(0) = db.Rows(i).Item("lat2") - 0.0005
                obj(1) = db.Rows(i).Item("lon2") - 0.0005
                obj(2) = i + 0
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                obj(0) = db.Rows(i).Item("lat2") + 0.001
                obj(1) = db.Rows(i).Item("lon2") + 0.0005
                obj(2) = i + 1
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                '''East
                obj(0) = db.Rows(i).Item("lat2") - 0.0005
                obj(1) = db.Rows(i).Item("lon2") + 0.0005
                obj(2) = i + 2
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
                obj(0) = db.Rows(i).Item("lat2") + 0.001
                obj(1) = db.Rows(i).Item("lon2") - 0.0005
                obj(2) = i + 3
                webBrowser1.Document.InvokeScript("PriceZonesChargePoints", obj)
            End If
        Next


        ' Shared by TA_CR_Show and CenterMap; CenterMap still gets TA_Color and True in slots 3
        ' and 4 left over from the first call.
        Dim obj2(5) As Object
        If db.Rows.Count > 0 Then
            ' The store the area is drawn for, which Save goes back to.
            ComboBox1.Tag = ComboBox1.SelectedIndex
            obj2(0) = 3
            obj2(1) = ComboBox1.SelectedValue
            obj2(2) = "My OUTL " & ComboBox1.SelectedValue
            obj2(3) = My.Settings.TA_Color
            obj2(4) = True
            webBrowser1.Document.InvokeScript("TA_CR_Show", obj2)
            webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")
            ' Replaces db with the chosen store's own coordinates, which also become the start
            ' point Save writes.
            db = BD.QueryView("Select Laty_num, Lonx_num from OUTL where OUTL_ID=" & ComboBox1.SelectedValue, "")
            lat = db.Rows(0).Item(0)
            lon = db.Rows(0).Item(1)
            '' ''centering
            obj2(0) = db.Rows(0).Item(0)
            obj2(1) = db.Rows(0).Item(1)
            obj2(2) = 0
            webBrowser1.Document.InvokeScript("CenterMap", obj2)
        Else
            MsgBox("this store doesn't have CR")
        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The centre and the outline belong to the store they were drawn for, even if another
        ' store was picked since.
        If ComboBox1.Tag IsNot Nothing Then ComboBox1.SelectedIndex = ComboBox1.Tag
        ' Save reads ComboBox1.SelectedValue and Text, so the index is restored first.
        Save()
        MsgBox("Saved")


    End Sub
    Public Sub Save()
        ' One above the highest AREA_ID, used only when the store has no area yet.
        Dim db As DataTable = BD.QueryView("select max(AREA_ID) from AREAS", "")
        Dim areaid As Integer = NZ(db.Rows(0).Item(0), 0)
        areaid = areaid + 1

        ' An existing area keeps its id and loses its old coordinates and AREAS_OUTL rows for the
        ' page to rewrite; a new one is named from the combo text with \ and ' doubled, so O'B\
        ' becomes O''B\\.
        If BD.QueryView("select count(*) from AREAS where OUTL_ID=" & ComboBox1.SelectedValue, "").Rows(0).Item(0) > 0 Then
            areaid = BD.QueryView("select AREA_ID from AREAS where OUTL_ID=" & ComboBox1.SelectedValue, "").Rows(0).Item(0)
            BD.QueryDelete("delete from AREAS_COORDINATES where Area_ID=" & areaid, "")
            BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & areaid, "")
        Else
            BD.QueryInsert("insert into AREAS(AREA_ID, OUTL_ID,Deletable, Area_Name) values (" & areaid & "," & ComboBox1.SelectedValue & ",1,'" & Replace(Replace(ComboBox1.Text, "\", "\\"), "'", "''") & "')", "")
        End If

        ' Runs for new and existing areas alike, writing 0,0 if Button1 never got rows back.
        BD.QueryUpdate("Update AREAS set Lat_Ini=" & lat & " , Lon_INI=" & lon & " where AREA_ID=" & areaid, "")
        ' AREAS_ID is not declared in this class, so this sets shared state before the page is
        ' asked to save.
        AREAS_ID = areaid

        '' ''perimeter area
        Dim obj(1) As Object
        obj(0) = areaid
        webBrowser1.Document.InvokeScript("SaveEditPolygoneTAautomat", obj)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' lat, lon and ComboBox1.Tag are kept, so a later Save still targets the last drawn store.
        webBrowser1.Document.InvokeScript("clearOverlayperimeterCircle")

    End Sub
End Class
