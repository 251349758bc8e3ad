Imports System.IO
Imports ZedGraph
Imports System.Drawing.Drawing2D
Public Class frmPricesShowZones
    Dim MyOutlId As Integer ' Outlet ID
    Dim EDS_NOMBRE As String 'Outlet Name
    Dim Estacion As Integer
    Dim SettingAppName As String = "DORVANEX"
    ''' <summary>
    ''' Depth of the last node acted on through doAction_: 0 for the root, 1 for a zone, 2 for an
    ''' outlet. Refresh_Graph and the Show, Adjust and ShowCIAs menu handlers branch on it, so it
    ''' must be set before those are used. It starts at 0, the market view.
    ''' </summary>
    Dim levelNode As Integer = 0
    ''' <summary>
    ''' Zone id taken from a level-1 node's Tag. It is read by the level-1 queries in
    ''' DrawPriceGraph, by the zone outline in doAction_ and by ShowToolStripMenuItem_Click. It
    ''' keeps its last value when a node at another level is selected.
    ''' </summary>
    Dim MyZoneId As Integer
    ''' <summary>
    ''' Per-slot competitor names, written at index j (1 to 9) when DrawPriceGraph flushes a series,
    ''' and read by Turn_kC_On_off for the KC1–KC9 tooltips. Index 0 is never written. Entries are
    ''' not cleared between draws, so a slot keeps a name from an earlier graph until it is
    ''' overwritten.
    ''' </summary>
    Dim KC_Graph_Name(9) As String
    ''' <summary>
    ''' Client name for the selected product, loaded by cboProduct_SelectedValueChanged. It labels
    ''' the own-brand curve and checkbox. It is passed as mySO for the market-level graph, so
    ''' competitor queries exclude it. It is also sent as the second argument of PriceZonesShow for
    ''' a zone outline.
    ''' </summary>
    Dim MY_BRAND As String
    ''' <summary>
    ''' Builds the filter combos and the three-level tree. The date combos get every distinct
    ''' PRICE.DATE1. With at least two dates, the range defaults to the last four: with 10 dates,
    ''' From gets index 6 and To gets index 9. With 3 dates, Math.Max clamps From to 0. With a
    ''' single date, neither combo is given an index here.
    ''' </summary>
    Private Sub frmShowZones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TreeView1.ContextMenuStrip = Menu1
        Dim dt_Dates As DataTable = BD.QueryView("select distinct (DATE1),(DATE1) from PRICE order by DATE1", "")
        ' The areas toolbar stays visible only when the user's company equals the fixed name
        ' string compared here.
        If ApplicationEmpresaUser <> "DORVANEX" Then
            tsAreas.Visible = False
        End If
        TreeView1.ImageList = Utilities.photoList

        FillComboBoxDate(cboFrom, dt_Dates, False, "")
        FillComboBoxDate(cboTO, dt_Dates, False, "")
        FillComboBox(cboProduct, BD.QueryView("select REF_PROD, DESCRIPTION from PRICE_PRODS where ACTIVE =1 order by REF_PROD", ""), False, "")

        If dt_Dates.Rows.Count > 1 Then
            cboFrom.SelectedIndex = Math.Max(0, dt_Dates.Rows.Count - 4)
            cboTO.SelectedIndex = dt_Dates.Rows.Count - 1
        End If
        Dim i As Integer
        Dim dt As DataTable
        Dim k As Integer
        Dim rec As DataRow

        Dim taxstack As TreeNode, subNode As TreeNode
        Dim DSTreeView As DataTable
        Dim strMyquery As String

        ' Root node, level 0, labelled with the market name. Its Tag is left unset; the level-0
        ' paths in doAction_ never use the tag.
        taxstack = Me.TreeView1.Nodes.Add(Utilities.Market_Name)
        taxstack.SelectedImageKey = "WORLD.BMP"
        taxstack.ImageKey = "WORLD.BMP"
        taxstack.TreeView.ShowPlusMinus = True
        ' One query fetches every outlet/zone pair from PZ, joined to OUTL for the name and brand.
        ' It is then filtered in memory per zone below rather than queried once per zone. An
        ' outlet listed in several zones appears under each of them.
        strMyquery = "Select Distinct `CIA_ID`, OUTL.OUTL_NAME,P1_BR_NAME, ZONE_ID from `PZ` Inner Join OUTL on OUTL.OUTL_ID=PZ.CIA_ID;"
        DSTreeView = BD.queryDataTable(strMyquery)
        dt = BD.queryDataTable("Select Distinct ZONE_ID from `PZ` order by ZONE_ID")
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                ' Zone node at level 1. Its key and Tag hold the ZONE_ID, which doAction_ converts
                ' back into MyZoneId with CType, so the tag must stay numeric.
                Dim subLevel1 As TreeNode = taxstack.Nodes.Add(dt.Rows(i)("ZONE_ID"), "Zone " & dt.Rows(i)("ZONE_ID"), 1, 0)
                subLevel1.ImageKey = "WORLD.BMP"
                subLevel1.Tag = dt.Rows(i)("ZONE_ID")
                subLevel1.SelectedImageKey = "WORLD.BMP"
                If dt.Rows(i)("ZONE_ID") = 25 Then
                    k = 0
                End If

                ' DataTable.Select takes this zone's rows, sorted by CIA_ID, from the preloaded
                ' table. The filter text splices in the zone value as a bare number.
                Dim rows() As DataRow = DSTreeView.Select(" ZONE_ID = " & dt.Rows(i)("ZONE_ID"), "CIA_ID")

                Dim j As Integer
                For j = 0 To (rows.Length) - 1

                    rec = rows(j)
                    Dim strClave As String = rec("CIA_ID")
                    Dim strDescripcion As String = rec("CIA_ID") & " / " & rec("OUTL_NAME")
                    ' Outlet node at level 2, shown as "id / name", with the id as both key and
                    ' Tag. doAction_ turns that Tag into MyOutlId.
                    subNode = subLevel1.Nodes.Add(strClave, strDescripcion, 1, 0)
                    Dim strBrand As String
                    ' The icon key is the brand bitmap name only when that file exists in
                    ' Logos_Dir; otherwise a fixed fallback key is used. Either key must also
                    ' exist in Utilities.photoList for the TreeView to show an image.
                    If File.Exists(Logos_Dir & rec("P1_BR_NAME") & ".bmp") Then
                        strBrand = (rec("P1_BR_NAME") & ".bmp")
                    Else
                        strBrand = "CVS.bmp"
                    End If
                    subNode.Tag = rec("CIA_ID")
                    subNode.ImageKey = strBrand
                    subNode.SelectedImageKey = strBrand
                Next
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Public entry that draws the graph with a caller-built SQL condition. selected is spliced
    ''' into WHERE clauses, and for levels 1 and 2 each OUTL_ID in it is rewritten to OUTL.OUTL_ID.
    ''' myOUTL becomes mySO: a brand name at levels 0 and 1, but an outlet id compared with
    ''' OUTL.OUTL_ID at level 2. Within this file, it is the only route by which DrawPriceGraph
    ''' receives a non-empty filter.
    ''' </summary>
    Public Sub setSelected(ByVal selected As String, ByVal level As Integer, ByVal myOUTL As String)
        DrawPriceGraph(zg1, level, cboProduct.SelectedValue, selected, myOUTL)
    End Sub
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Right-clicking a TreeView node does not select it on its own, so the node is selected
        ' explicitly. The context menu and the navigation buttons both rely on SelectedNode.
        TreeView1.SelectedNode = e.Node
        Dim Eventleft As Boolean
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Eventleft = True
        Else
            Eventleft = False
        End If
        ' Node depth serves as the level code (0 root, 1 zone, 2 outlet), and the Tag carries the
        ' zone or outlet id.
        doAction_(Eventleft, e.Node.Level, e.Node.Tag, e.Node.Text)
    End Sub

    ''' <summary>
    ''' Central dispatcher for a node action. Right clicks only set which context items are visible
    ''' and record ids for the menu handlers. Left clicks also act: the root draws the market graph,
    ''' a zone outlines its polygon on the map, and an outlet boxes its competitors. level arrives
    ''' as a String and is compared with numbers through implicit conversion. At levels 1 and 2 the
    ''' tag must convert to Integer; the CType calls sit outside any Try, so a bad tag throws to the
    ''' caller.
    ''' </summary>
    Public Sub doAction_(ByVal Eventleft As Boolean, ByVal level As String, ByVal tag As String, ByVal text As String)
        If Eventleft = True And level = 0 Then
            ' Left click on the root hides all three context items and plots the whole market for
            ' the chosen product, with MY_BRAND as the own series. This is the only branch that
            ' calls DrawPriceGraph.
            Me.Menu1.Items(0).Visible = False
            Me.Menu1.Items(1).Visible = False
            Me.Menu1.Items(2).Visible = False
            levelNode = 0
            DrawPriceGraph(zg1, 0, cboProduct.SelectedValue, "", MY_BRAND)
        ElseIf Eventleft = False And (level = 0) Then
            ' Right click on the root shows items 0 and 2. The menu handlers that act at the root
            ' check for levelNode = 0, which is set just below.
            Me.Menu1.Items(0).Visible = True
            Me.Menu1.Items(1).Visible = False
            Me.Menu1.Items(2).Visible = True
            levelNode = 0
        ElseIf Eventleft = False And (level = 2) Then
            ' Right click on an outlet stores its id and text for the outlet-level menu handler,
            ' which acts only when levelNode is 2.
            MyOutlId = CType(tag, Integer)
            EDS_NOMBRE = text
            'Outlet Name
            Me.Menu1.Items(0).Visible = False
            Me.Menu1.Items(1).Visible = True
            Me.Menu1.Items(2).Visible = False
            levelNode = 2
        ElseIf Eventleft = False And (level = 1) Then
            ' Right click on a zone records only the zone id and text. ShowToolStripMenuItem_Click
            ' reads MyZoneId when levelNode is 1.
            EDS_NOMBRE = text
            'Outlet Name
            MyZoneId = CType(tag, Integer)
            'Outlet Id
            Me.Menu1.Items(1).Visible = False
            Me.Menu1.Items(0).Visible = True
            Me.Menu1.Items(2).Visible = False
            levelNode = 1

        ElseIf Eventleft = True And level = 0 Then
            levelNode = 0
        ElseIf Eventleft = True And level = 1 Then
            levelNode = 1
            ' The map panel is forced open and enabled before the page inside it is scripted.
            SplitContainer1.Panel2Collapsed = False
            SplitContainer1.Panel2.Enabled = True
            SplitContainer1.Panel2.VerticalScroll.Enabled = True

            EDS_NOMBRE = text
            'Outlet Name
            MyZoneId = CType(tag, Integer)
            'Outlet Id

            Try
                Dim myArray() As Object
                Dim j As Integer
                Dim dtOUTL As DataTable
                Dim i As Integer


                ' Zone outline sequence: clear the map, then push each ZONES_COORDINATES vertex
                ' with its running index, in stored ID order, then call PriceZonesShow and finally
                ' zoom. The vertices reach the page in the order of their ID column.
                webBrowser1.Document.InvokeScript("PriceZonesClear")
                dtOUTL = BD.QueryView("Select Lat, Lon from ZONES_COORDINATES where ZONE_ID=" & MyZoneId & " Order by ID", "")
                ReDim myArray(2)
                j = 0
                For i = 0 To dtOUTL.Rows.Count - 1
                    myArray(0) = dtOUTL.Rows(i)("Lat")
                    myArray(1) = dtOUTL.Rows(i)("Lon")
                    myArray(2) = i

                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                Next
                ' ReDim without Preserve gives a fresh array with slots 0–3 for the show call.
                ' Slot 0 is a numeric code passed to the page script, slot 1 is MY_BRAND and slot
                ' 2 is the label "Zone n". Slot 3 is left empty.
                ReDim myArray(3)
                myArray(0) = 1
                myArray(1) = MY_BRAND
                myArray(2) = "Zone " & MyZoneId
                webBrowser1.Document.InvokeScript("PriceZonesShow", myArray)
                webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")


            Catch ex As Exception
                ' A script or query failure stops the sequence where it happened and is reported
                ' in a message box. Points already sent are not withdrawn.
                MsgBox(ex.Message)
            End Try

        ElseIf Eventleft = True And level = 2 Then
            levelNode = 2
            SplitContainer1.Panel2Collapsed = False
            SplitContainer1.Panel2.Enabled = True
            SplitContainer1.Panel2.VerticalScroll.Enabled = True

            EDS_NOMBRE = text
            'Outlet Name
            MyOutlId = CType(tag, Integer)
            'Outlet Id


            Try
                Dim myArray() As Object
                Dim dtOUTL As DataTable
                Dim i As Integer


                webBrowser1.Document.InvokeScript("PriceZonesClear")
                ' Competitor list for the outlet: one row per Competitor_ID among active PZ rows
                ' with CIA_ID = MyOutlId. The rows are joined to OUTL for coordinates and sorted
                ' by latitude, then longitude.
                dtOUTL = BD.QueryView("Select  `CIA_ID` as SO, ZONE_ID, `Competitor_ID`, OUTL.Laty_Num, OUTL.LonX_Num, `Type_Comp`,`Ref_Prod`  From PZ INNER JOIN OUTL on OUTL.OUTL_ID=PZ.`Competitor_ID` Where ACTIVE=1 and  CIA_ID=" & MyOutlId & " Group by `Competitor_ID` Order by OUTL.Laty_Num, OUTL.LonX_Num", "")

                ReDim myArray(2)
                For i = 0 To dtOUTL.Rows.Count - 1
                    ' Each competitor is sent as four points offset by 0.0005 in both latitude and
                    ' longitude, one per corner of a small box. For a site at 10.0 / -74.0, the
                    ' points are (9.9995, -74.0005), (10.0005, -73.9995), (9.9995, -73.9995) and
                    ' (10.0005, -74.0005). The subtraction works on the column values through late
                    ' binding.
                    myArray(0) = dtOUTL.Rows(i)("Laty_Num") - 0.0005
                    myArray(1) = dtOUTL.Rows(i)("LonX_Num") - 0.0005
                    myArray(2) = i
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(i)("Laty_Num") + 0.0005
                    myArray(1) = dtOUTL.Rows(i)("LonX_Num") + 0.0005
                    myArray(2) = i + 1
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(i)("Laty_Num") - 0.0005
                    myArray(1) = dtOUTL.Rows(i)("LonX_Num") + 0.0005
                    myArray(2) = i + 2
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(i)("Laty_Num") + 0.0005
                    myArray(1) = dtOUTL.Rows(i)("LonX_Num") - 0.0005
                    myArray(2) = i + 3
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)
                Next
                ReDim myArray(3)
                ' Show call for the outlet view: a different numeric code, the outlet id, and the
                ' label "My OUTL n".
                myArray(0) = 2
                myArray(1) = MyOutlId
                myArray(2) = "My OUTL " & MyOutlId
                webBrowser1.Document.InvokeScript("PriceZonesShow", myArray)
                webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds zgc's pane for product prod between the two combo dates. It clears the curves,
    ''' titles the pane by level, and optionally adds the own-brand series (chbSO). It then queries
    ''' competitor prices and splits them into up to nine series tied to KC1–KC9, and finally lays
    ''' out those checkboxes and repaints. When where is non-empty, it is extra SQL that limits
    ''' outlets. mySO is the own brand, or an outlet id at level 2 with a filter. Any exception
    ''' after the date check is shown as a message.
    ''' </summary>
    Private Sub DrawPriceGraph(ByVal zgc As ZedGraph.ZedGraphControl, ByVal Level_Click As Byte, ByVal prod As Integer, ByVal where As String, ByVal mySO As String)
        Dim graphPane As GraphPane
        Dim MyKC As String
        Dim SO As String
        Dim yy As Double
        Dim i, j As Integer
        ' Equal From and To texts are rejected before anything is cleared, so the previous graph
        ' stays on screen.
        If cboFrom.Text = cboTO.Text Then
            MsgBox("please select two diferents dates")
            Exit Sub
        End If

        graphPane = zgc.GraphPane
        ' Both the curve list and the text-object list are emptied, so curves from an earlier
        ' level or product do not accumulate.
        graphPane.CurveList.Clear()
        graphPane.GraphObjList.Clear()
        zgc.IsShowPointValues = True
        If (Level_Click = 0) Then
            graphPane.Title.Text = "Price Trend & Performance - " & Market_Name & " - " & cboProduct.Text
        ElseIf (Level_Click = 1) Then
            graphPane.Title.Text = "Price Trend & Performance - " & EDS_NOMBRE & " - " & cboProduct.Text
        ElseIf (Level_Click = 2) Then
            graphPane.Title.Text = "Price Trend & Performance - " & EDS_NOMBRE & " - " & cboProduct.Text
        End If

        ' Axis titles are fixed. Every curve added below is placed on Y2, so the left axis, with
        ' its minimum fixed at 0, carries no data.
        graphPane.XAxis.Title.Text = "Fecha"
        graphPane.YAxis.Title.Text = "Galones"
        graphPane.Y2Axis.Title.Text = "Pesos"

        Dim PriceDataSource As New ZedGraph.DataSourcePointList
        Dim listKC1 As New ZedGraph.PointPairList()
        Dim listKC2 As New ZedGraph.PointPairList()
        Dim listKC3 As New ZedGraph.PointPairList()
        Dim listKC4 As New ZedGraph.PointPairList()
        Dim listKC5 As New ZedGraph.PointPairList()
        Dim listKC6 As New ZedGraph.PointPairList()
        Dim listKC7 As New ZedGraph.PointPairList()
        Dim listKC8 As New ZedGraph.PointPairList()
        Dim listKC9 As New ZedGraph.PointPairList()

        Dim dsOther_Price As DataSet
        Dim dsDrivethru_PriceTmp As New DataSet()
        Dim dsDrivethru_Price As New DataSet()
        Dim dsSO_Price As New DataSet()
        Dim dtOutl As New DataTable()
        Dim dtOutl_Names As New DataTable()
        Dim dsRates As New DataSet()
        Dim MyFrom As String
        Dim MyTO As String
        Dim HOY, dr1 As DataRow
        Dim CountTotCif As Integer
        ' MyFrom and MyTO hold the same strings that each query below rebuilds inline from the
        ' combos.
        MyFrom = AssembleDate((cboFrom.SelectedValue))
        MyTO = AssembleDate((cboTO.SelectedValue))
        Try
            ' dtOutl_Names only feeds rows_KC_Names, the count above which competitor symbols
            ' shrink. The level-0 query picks its brand column by product number: prod 1 reads
            ' P1_BR_NAME and prod 3 reads P3_BR_NAME. OUTL therefore needs a matching column for
            ' each product that can be chosen.
            If where.Length > 0 Then
                dtOutl_Names = BD.QueryView("select OUTL_ID from OUTL where " & where, "")
            Else
                If (Level_Click = 0) Then
                    dtOutl_Names = BD.QueryView("select distinct P" & prod & "_BR_NAME from OUTL", "")
                ElseIf (Level_Click = 1) Then
                    dtOutl_Names = BD.QueryView("select distinct PZ.Competitor_ID as KC_ID from PZ where PZ.ZONE_ID=" & MyZoneId & " order by Competitor_ID", "")
                ElseIf (Level_Click = 2) Then
                    dtOutl_Names = BD.QueryView("select distinct PZ.Competitor_ID as KC_ID from PZ where PZ.CIA_ID=" & MyOutlId & " order by Competitor_ID", "")
                End If
            End If
            Dim rows_KC_Names As Integer = dtOutl_Names.Rows.Count
            Dim N_Eds As Integer
            ' N_Eds becomes the number of distinct own-brand outlets priced in the range and is
            ' shown in the own curve's legend. It stays 0 on the paths that do not run a count.
            N_Eds = 0

            If chbSO.Checked Then
                If where.Length > 0 Then
                    If (Level_Click = 0) Then

                        ' Own-brand average. The inner query keeps distinct (outlet, date, price)
                        ' rows for outlets whose brand for this product equals mySO. The outer
                        ' query averages them per date. For example, three outlets at 10, 12 and
                        ' 14 on one day give price 12 and countTot 3.
                        dsSO_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                                   " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                                   " WHERE OUTL.P" & prod & "_BR_NAME = '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "')  " & _
                                   " Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                    ElseIf (Level_Click = 1) Then
                        dsSO_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                                   " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                                   " WHERE OUTL.P" & prod & "_BR_NAME = '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "') " & _
                                   " and (" + where.Replace("OUTL_ID", "OUTL.OUTL_ID") + ")  Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                        N_Eds = BD.QueryView(" select count(*)  from (SELECT distinct PRICE.OUTL_ID " & _
                                   " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                                   " WHERE OUTL.P" & prod & "_BR_NAME = '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "') " & _
                                   " and (" + where.Replace("OUTL_ID", "OUTL.OUTL_ID") + ")) as tb1", "").Rows(0)(0)
                    ElseIf (Level_Click = 2) Then
                        ' With a filter at outlet level, the own series is that single outlet's
                        ' raw prices rather than an average.
                        dsSO_Price = BD.QueryViewDataSet("SELECT distinct PRICE.OUTL_ID as KC_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                                   " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                                   " WHERE PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "') " & _
                                    " and ( OUTL.OUTL_ID='" & mySO & "')  " & _
                                   " Order by PRICE.OUTL_ID, Fecha", "")
                    End If
                Else
                    If (Level_Click = 0) Then

                        dsSO_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                                   " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                                   " WHERE OUTL.P" & prod & "_BR_NAME = '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "')  " & _
                                   " Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                        N_Eds = BD.QueryView(" select count(*)   from (SELECT distinct PRICE.OUTL_ID " & _
                                   " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                                   " WHERE OUTL.P" & prod & "_BR_NAME = '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "')  )  as tb1 ", "").Rows(0)(0)
                    ElseIf (Level_Click = 2 Or Level_Click = 1) Then
                        ' Zone and outlet levels without a filter have no own-brand query. The
                        ' method returns here with the pane already cleared and retitled, so no
                        ' competitor series are drawn either.
                        Exit Sub
                    End If

                End If
                ' A null price is replaced by the previous row's price, and a null in the first
                ' row becomes 0. The queries already filter out null prices at the row level.
                For I = 0 To dsSO_Price.Tables(0).Rows.Count - 1
                    HOY = dsSO_Price.Tables(0).Rows(I)
                    If IsDBNull(HOY.Item("Price")) Then
                        If I = 0 Then
                            HOY.Item("Price") = 0
                        Else
                            dr1 = dsSO_Price.Tables(0).Rows(I - 1)
                            HOY.Item("Price") = dr1.Item("PRICE")
                        End If
                    End If
                Next

                ' The table is bound directly: X comes from Fecha, and Y and the tag come from
                ' Price. The values filled in above are what ZedGraph plots.
                PriceDataSource.DataSource = dsSO_Price.Tables(0)
                PriceDataSource.XDataMember = "Fecha"
                PriceDataSource.YDataMember = "Price"
                PriceDataSource.TagDataMember = "Price"
            End If

            If chbSO.Checked Then
                ' The own-brand checkbox is renamed to the brand. Logo_Line runs twice, first with
                ' SettingAppName and then with MY_BRAND, so the brand logo, or the fallback icon,
                ' is what finally fills the symbols. Both calls also reset the symbol size to 8.
                chbSO.Text = MY_BRAND
                Dim myCurve As LineItem = graphPane.AddCurve("Price " & MY_BRAND & " (" & N_Eds & ")", PriceDataSource, Color.OrangeRed, ZedGraph.SymbolType.Square)
                Logo_Line(SettingAppName, myCurve)
                myCurve.Symbol.Size = 8
                myCurve.Line.Width = 3
                myCurve.IsY2Axis = True
                Logo_Line(MY_BRAND, myCurve)

            End If


            ' The X axis spans exactly the From and To dates as OLE automation values, the same
            ' scale as the XDate values built below. Tick labels show weekday, month, day and
            ' year, with a major step of 7.
            graphPane.XAxis.Type = ZedGraph.AxisType.Date
            graphPane.XAxis.MajorGrid.IsVisible = True
            graphPane.XAxis.Scale.FontSpec.Angle = 90
            graphPane.XAxis.Scale.MinorStep = 1
            graphPane.XAxis.Scale.FormatAuto = True
            graphPane.XAxis.Scale.MinorUnit = DateUnit.Day
            graphPane.XAxis.Scale.MinorStepAuto = True
            graphPane.XAxis.Scale.MajorStep = 7
            graphPane.XAxis.Scale.FontSpec.Size = 6
            graphPane.XAxis.Scale.Format = "ddd-MMM-dd-yy"
            graphPane.XAxis.Scale.Min = Convert.ToDateTime(cboFrom.SelectedValue).ToOADate()
            graphPane.XAxis.Scale.Max = Convert.ToDateTime(cboTO.SelectedValue).ToOADate()
            graphPane.YAxis.Scale.FontSpec.FontColor = Color.Red
            graphPane.YAxis.Title.FontSpec.FontColor = Color.Red
            graphPane.YAxis.MajorTic.IsOpposite = False
            graphPane.YAxis.MinorTic.IsOpposite = False
            graphPane.YAxis.MajorGrid.IsZeroLine = False
            graphPane.YAxis.Scale.Align = AlignP.Inside
            graphPane.YAxis.Scale.MaxAuto = True
            graphPane.YAxis.Scale.Min = 0
            graphPane.Y2Axis.IsVisible = True
            graphPane.Y2Axis.Scale.FontSpec.FontColor = Color.Blue
            graphPane.Y2Axis.Title.FontSpec.FontColor = Color.Blue
            graphPane.Y2Axis.MajorTic.IsOpposite = False
            graphPane.Y2Axis.MinorTic.IsOpposite = False
            graphPane.Y2Axis.MajorGrid.IsVisible = True
            graphPane.Y2Axis.Scale.Align = AlignP.Inside
            graphPane.Y2Axis.Scale.MaxAuto = True
            graphPane.Y2Axis.Scale.MinAuto = True
            graphPane.Y2Axis.Scale.FontSpec.Size = 8
            graphPane.YAxis.Scale.FontSpec.Size = 8

            dsOther_Price = New DataSet
            ' j numbers competitor series from 1. The series being filled goes into list j-1
            ' (listKC1 when j = 1) and is governed by checkbox KC j.
            j = 1
            ' Get the KC ID number
            If KC1.Checked Or KC2.Checked Or KC3.Checked Or KC4.Checked Or KC5.Checked Or KC6.Checked Or KC7.Checked Or KC8.Checked Or KC9.Checked Then
                If where.Length > 0 Then
                    If (Level_Click = 0) Then
                        ' Levels 0 and 1 average competitor prices per date and brand, excluding
                        ' mySO's brand. Level 2 returns each competitor outlet's raw prices, with
                        ' its id as KC_ID. These two result shapes drive the two grouping loops
                        ' below.
                        dsOther_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                           " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                           " WHERE OUTL.P" & prod & "_BR_NAME <> '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "')  " & _
                           " Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                    ElseIf (Level_Click = 1) Then
                        dsOther_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                           " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                           " WHERE OUTL.P" & prod & "_BR_NAME <> '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "')  and (" + where.Replace("OUTL_ID", "OUTL.OUTL_ID") + ") and OUTL.OUTL_ID<>'" & mySO & "'  Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                    ElseIf (Level_Click = 2) Then
                        dsOther_Price = BD.QueryViewDataSet("SELECT distinct PRICE.OUTL_ID as KC_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                           " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                           " WHERE PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "') " & _
                           " and (" + where.Replace("OUTL_ID", "OUTL.OUTL_ID") + ") and OUTL.OUTL_ID<>'" & mySO & "'    Order by PRICE.OUTL_ID, Fecha", "")
                    End If
                Else
                    If (Level_Click = 0) Then
                        dsOther_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                           " FROM PRICE inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                           " WHERE OUTL.P" & prod & "_BR_NAME <> '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "')   Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                    ElseIf (Level_Click = 1) Then
                        ' Without a filter, the zone view keeps competitor outlets listed in PZ
                        ' for MyZoneId, and the outlet view keeps those listed for MyOutlId. The
                        ' outlet view does not exclude the own brand.
                        dsOther_Price = BD.QueryViewDataSet(" select avg(price) as price,Fecha, brand , count(*) as countTot  from (SELECT distinct PRICE.OUTL_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                               " FROM PRICE INNER JOIN PZ ON (PRICE.OUTL_ID = PZ.Competitor_ID) inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                               " WHERE OUTL.P" & prod & "_BR_NAME <> '" & mySO & "' and PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "') " & _
                               " and PZ.ZONE_ID=" & MyZoneId & "  Order by PRICE.OUTL_ID, Fecha) as tb1 group by Fecha,brand order by brand, Fecha ", "")
                    ElseIf (Level_Click = 2) Then
                        dsOther_Price = BD.QueryViewDataSet("SELECT distinct PRICE.OUTL_ID as KC_ID, (PRICE.Date1) as Fecha, PRICE.PRICE as Price, OUTL.OUTL_NAME as name, OUTL.P1_BR_NAME as brand " & _
                           " FROM PRICE INNER JOIN PZ ON (PRICE.OUTL_ID = PZ.Competitor_ID) inner join OUTL on PRICE.OUTL_ID=OUTL.OUTL_ID  " & _
                           " WHERE PRICE.PRICE is not null AND (PRICE.Product_ID=" & prod & ") AND (PRICE.Date1 Between '" + AssembleDate((cboFrom.SelectedValue)) + "' AND '" + AssembleDate((cboTO.SelectedValue)) + "') " & _
                           " and PZ.CIA_ID=" & MyOutlId & "  Order by PRICE.OUTL_ID, Fecha", "")
                    End If
                End If


                For I = 0 To dsOther_Price.Tables(0).Rows.Count - 1
                    HOY = dsOther_Price.Tables(0).Rows(I)
                    If IsDBNull(HOY.Item("PRICE")) Then
                        If I = 0 Then
                            HOY.Item("PRICE") = 0
                        Else
                            dr1 = dsOther_Price.Tables(0).Rows(I - 1)
                            HOY.Item("PRICE") = dr1.Item("PRICE")
                        End If
                    End If
                Next
                ' Grouping state. KC_BRAND and KC_Name identify the series being filled.
                ' CountTotCif holds the countTot of that series' first row, for the legend. SO
                ' holds the competitor's name at level 2.
                Dim KC_Name As Integer = 0
                SO = ""
                Dim KC_BRAND As String = ""
                Dim KC_Str As String
                i = 0
                If Level_Click = 0 Or Level_Click = 1 Then
                    If dsOther_Price.Tables(0).Rows.Count > 0 Then
                        ' The loop runs one step past the last row so the final series is flushed.
                        ' Rows arrive sorted by brand, then date. A matching row is appended to
                        ' the current list and i advances. A brand change, or the extra step,
                        ' flushes the series without advancing i, so that same row starts the next
                        ' series. Example with rows A, A, B: both A rows go to listKC1. At B, the
                        ' A curve is added and j becomes 2, and B goes to listKC2. The extra step
                        ' then flushes B and exits with j = 2.
                        While i <= dsOther_Price.Tables(0).Rows.Count
                            If i < dsOther_Price.Tables(0).Rows.Count Then
                                ' On the extra step HOY stays on the last row. The i bound in the
                                ' comparison below then forces the flush branch.
                                HOY = dsOther_Price.Tables(0).Rows(i)
                            Else
                                KC_Name = 0
                            End If
                            If i = 0 Then
                                KC_BRAND = HOY.Item("Brand")
                                CountTotCif = HOY.Item("countTot")
                            End If

                            If KC_BRAND = HOY.Item("Brand") And (i <= dsOther_Price.Tables(0).Rows.Count - 1) Then
                                Dim year As Integer = CDate(HOY.Item("Fecha")).Year
                                Dim month As Integer = CDate(HOY.Item("Fecha")).Month
                                Dim Day As Integer = CDate(HOY.Item("Fecha")).Day


                                ' The date is rebuilt from year, month and day only, which drops
                                ' any time part. It is then stored as the XDate double that the
                                ' date axis expects.
                                Dim x As XDate = New XDate(year, month, Day)
                                yy = x
                                ' Slot j-1 selects the list. A tenth group never reaches here,
                                ' because the loop stops when j reaches 10.
                                Select Case j - 1
                                    Case 0
                                        listKC1.Add(yy, HOY.item("Price"))
                                    Case 1
                                        listKC2.Add(yy, HOY.item("Price"))
                                    Case 2
                                        listKC3.Add(yy, HOY.item("Price"))
                                    Case 3
                                        listKC4.Add(yy, HOY.item("Price"))
                                    Case 4
                                        listKC5.Add(yy, HOY.item("Price"))
                                    Case 5
                                        listKC6.Add(yy, HOY.item("Price"))
                                    Case 6
                                        listKC7.Add(yy, HOY.item("Price"))
                                    Case 7
                                        listKC8.Add(yy, HOY.item("Price"))
                                    Case 8
                                        listKC9.Add(yy, HOY.item("Price"))
                                End Select
                                i += 1
                            Else

                                ' Flush. The brand is stored for the tooltip, and the legend reads
                                ' brand(countTot), for example "B(3)" when the brand's first row
                                ' counted three rows. The curve is added only if its checkbox is
                                ' checked, but j advances either way, so each brand keeps its slot
                                ' position regardless of which boxes are ticked.
                                KC_Graph_Name(j) = KC_BRAND
                                KC_Str = KC_BRAND + "(" + CountTotCif.ToString() + ")"
                                Select Case j - 1
                                    Case 0
                                        If KC1.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC1, Color.Green, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            ' Logo_Line sets the symbol size to 8, so the shrink
                                            ' to 7 when there are more than 14 competitor names
                                            ' must come after it.
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC1.Text = KC_BRAND
                                        End If
                                    Case 1
                                        If KC2.Checked Then
                                            If i = dsOther_Price.Tables(0).Rows.Count - 1 Then
                                                listKC2.Add(yy, HOY.item("Price"))
                                            End If
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC2, Color.Brown, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC2.Text = KC_BRAND
                                        End If
                                    Case 2
                                        If KC3.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC3, Color.Blue, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC3.Text = KC_BRAND
                                        End If
                                    Case 3
                                        If KC4.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC4, Color.Teal, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC4.Text = KC_BRAND
                                        End If
                                    Case 4
                                        If KC5.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC5, Color.Violet, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC5.Text = KC_BRAND
                                        End If
                                    Case 5
                                        If KC6.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC6, Color.SandyBrown, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                        End If
                                    Case 6
                                        If KC7.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC7, Color.SlateGray, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC7.Text = KC_BRAND
                                        End If
                                    Case 7
                                        If KC8.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC8, Color.Tomato, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC8.Text = KC_BRAND
                                        End If
                                    Case 8
                                        If KC9.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(KC_Str, listKC9, Color.Turquoise, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC9.Text = KC_BRAND
                                        End If
                                End Select


                                ' After the last row the loop exits here. Otherwise the next slot
                                ' opens. Once nine series are flushed, j is 10 and the loop stops,
                                ' and any further brands are not drawn.
                                If i <= dsOther_Price.Tables(0).Rows.Count - 1 Then
                                    j = j + 1
                                Else
                                    Exit While
                                End If
                                If j >= 10 Then
                                    Exit While
                                End If
                                ' HOY is the first row of the new brand, so its brand and countTot
                                ' seed the next series. Because i was not advanced, that row is
                                ' appended on the next pass.
                                KC_BRAND = HOY.Item("Brand")
                                CountTotCif = HOY.Item("countTot")
                            End If
                        End While
                    End If

                ElseIf Level_Click = 2 Then
                    If dsOther_Price.Tables(0).Rows.Count > 0 Then
                        ' Same flush-on-change walk, but keyed on KC_ID, because level-2 rows are
                        ' per competitor outlet and sorted by OUTL_ID, then date.
                        While i <= dsOther_Price.Tables(0).Rows.Count
                            If i < dsOther_Price.Tables(0).Rows.Count Then
                                HOY = dsOther_Price.Tables(0).Rows(i)
                            Else
                                ' For the extra step, the last row's KC_ID is set to 0 in the
                                ' DataTable itself. The comparison then fails and the last
                                ' competitor is flushed, provided no real id is 0.
                                HOY.Item("KC_ID") = 0
                            End If
                            If i = 0 Then
                                KC_Name = HOY.Item("KC_ID")
                                KC_BRAND = HOY.Item("Brand")
                                SO = HOY.Item("Name")
                            End If
                            If KC_Name = HOY.Item("KC_ID") Then
                                Dim year As Integer = CDate(HOY.Item("Fecha")).Year
                                Dim month As Integer = CDate(HOY.Item("Fecha")).Month
                                Dim Day As Integer = CDate(HOY.Item("Fecha")).Day
                                Dim x As XDate = New XDate(year, month, Day)
                                yy = x
                                Select Case j - 1
                                    Case 0
                                        listKC1.Add(yy, HOY.item("Price"))
                                    Case 1
                                        listKC2.Add(yy, HOY.item("Price"))
                                    Case 2
                                        listKC3.Add(yy, HOY.item("Price"))
                                    Case 3
                                        listKC4.Add(yy, HOY.item("Price"))
                                    Case 4
                                        listKC5.Add(yy, HOY.item("Price"))
                                    Case 5
                                        listKC6.Add(yy, HOY.item("Price"))
                                    Case 6
                                        listKC7.Add(yy, HOY.item("Price"))
                                    Case 7
                                        listKC8.Add(yy, HOY.item("Price"))
                                    Case 8
                                        listKC9.Add(yy, HOY.item("Price"))
                                End Select
                                i += 1
                            Else
                                KC_Graph_Name(j) = KC_BRAND
                                ' Legend text is "id/name". For example, KC_ID 57 gives "57/"
                                ' followed by the outlet name. The checkbox shows the id, while
                                ' the tooltip slot stores the brand.
                                MyKC = KC_Name & "/" & SO
                                Select Case j - 1
                                    Case 0
                                        If KC1.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC1, Color.Green, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC1.Text = KC_Name
                                        End If
                                    Case 1
                                        If KC2.Checked Then
                                            If i = dsOther_Price.Tables(0).Rows.Count - 1 Then
                                                listKC2.Add(yy, HOY.item("Price"))
                                            End If
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC2, Color.Brown, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC2.Text = KC_Name
                                        End If
                                    Case 2
                                        If KC3.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC3, Color.Blue, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC3.Text = KC_Name
                                        End If
                                    Case 3
                                        If KC4.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC4, Color.Teal, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC4.Text = KC_Name
                                        End If
                                    Case 4
                                        If KC5.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC5, Color.Violet, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC5.Text = KC_Name
                                        End If
                                    Case 5
                                        If KC6.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC6, Color.SandyBrown, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC6.Text = KC_Name
                                        End If
                                    Case 6
                                        If KC7.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC7, Color.SlateGray, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC7.Text = KC_Name
                                        End If
                                    Case 7
                                        If KC8.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC8, Color.Tomato, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC8.Text = KC_Name
                                        End If
                                    Case 8
                                        If KC9.Checked Then
                                            Dim myCurve As LineItem = graphPane.AddCurve(MyKC, listKC9, Color.Turquoise, ZedGraph.SymbolType.Square)
                                            Logo_Line(KC_BRAND, myCurve)
                                            myCurve.Line.Width = 2
                                            If rows_KC_Names > 14 Then myCurve.Symbol.Size = 7
                                            myCurve.IsY2Axis = True
                                            KC9.Text = KC_Name
                                        End If

                                End Select


                                If i <= dsOther_Price.Tables(0).Rows.Count - 1 Then
                                    j = j + 1
                                Else
                                    Exit While
                                End If
                                If j >= 10 Then
                                    Exit While
                                End If
                                KC_Name = HOY.Item("KC_ID")
                                KC_BRAND = HOY.Item("Brand")
                                SO = HOY.Item("Name")
                            End If

                        End While
                    End If
                End If
            End If
            ' j is passed on as the slot count. With nothing flushed it is 1, and after nine
            ' series it is 10, which Turn_kC_On_off handles in Case Else. The legend font drops to
            ' 8 when j is 9 or more.
            Turn_kC_On_off(j)
            If j >= 9 Then
                graphPane.Legend.FontSpec.Size = 8
            Else
                graphPane.Legend.FontSpec.Size = 10
            End If
            graphPane.Chart.Fill = New Fill(Color.White, Color.Khaki, 45.0F)
            graphPane.Chart.Border.GradientFill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)
            graphPane.Fill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)
            ' AxisChange recomputes the auto-scaled axes from the new curves, and Invalidate
            ' repaints the control with them.
            zgc.AxisChange()
            zgc.Invalidate()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the curve's symbol fill with a clamped bitmap: the brand's .bmp in Logos_Dir, or
    ''' Pumpicon.bmp when that file is absent. It fixes the size at 8 with no border. Image.FromFile
    ''' throws if the fallback file is missing as well, and the exception reaches the caller's Try.
    ''' </summary>
    Private Sub Logo_Line(ByVal KC_Brand As String, ByVal myCurve As LineItem)
        Dim bit As Bitmap
        If File.Exists(Logos_Dir & KC_Brand & ".bmp") Then
            bit = Image.FromFile(Logos_Dir & KC_Brand & ".bmp", True)
        Else
            bit = Image.FromFile(Logos_Dir & "Pumpicon.bmp", True)
        End If

        myCurve.Symbol.Size = 8

        myCurve.Symbol.Border.IsVisible = False
        myCurve.Symbol.Fill = New Fill(bit, WrapMode.Clamp)
    End Sub

    ''' <summary>
    ''' Formats a Date as year-month-day for SQL literals, without zero padding: month 3 and day 5
    ''' come out as "3" and "5". Callers pass a combo SelectedValue, which is converted to Date on
    ''' the way in.
    ''' </summary>
    Public Function AssembleDate(ByVal fecha As Date) As String
        Return fecha.Year & "-" & fecha.Month & "-" & fecha.Day
    End Function
    ''' <summary>
    ''' Hides all nine competitor boxes and refreshes their tooltips. It chains them left to right
    ''' after chbSO with 5-pixel gaps, then shows the first N_Eds boxes and sizes Panel1 to fit. The
    ''' width is 5·N + 50 plus the boxes' widths, except N = 1, which omits the gap term. For
    ''' example, three 60-pixel boxes give 15 + 50 + 180 = 245. A count outside 1 to 9 leaves all
    ''' nine hidden and Panel1 unchanged.
    ''' </summary>
    Private Sub Turn_kC_On_off(ByVal N_Eds As Integer)
        KC1.Visible = False
        KC2.Visible = False
        KC3.Visible = False
        KC4.Visible = False
        KC5.Visible = False
        KC6.Visible = False
        KC7.Visible = False
        KC8.Visible = False
        KC9.Visible = False
        ToolTip1.SetToolTip(chbSO, MY_BRAND)
        ToolTip1.SetToolTip(KC1, KC_Graph_Name(1))
        ToolTip1.SetToolTip(KC2, KC_Graph_Name(2))
        ToolTip1.SetToolTip(KC3, KC_Graph_Name(3))
        ToolTip1.SetToolTip(KC4, KC_Graph_Name(4))
        ToolTip1.SetToolTip(KC5, KC_Graph_Name(5))
        ToolTip1.SetToolTip(KC6, KC_Graph_Name(6))
        ToolTip1.SetToolTip(KC7, KC_Graph_Name(7))
        ToolTip1.SetToolTip(KC8, KC_Graph_Name(8))
        ToolTip1.SetToolTip(KC9, KC_Graph_Name(9))
        ' Each position is computed from the previous box's location and width, so these
        ' assignments must run in this order.
        KC1.Location = New Point(chbSO.Location.X + chbSO.Size.Width + 5, chbSO.Location.Y)
        KC2.Location = New Point(KC1.Location.X + KC1.Size.Width + 5, KC1.Location.Y)
        KC3.Location = New Point(KC2.Location.X + KC2.Size.Width + 5, KC1.Location.Y)
        KC4.Location = New Point(KC3.Location.X + KC3.Size.Width + 5, KC1.Location.Y)
        KC5.Location = New Point(KC4.Location.X + KC4.Size.Width + 5, KC1.Location.Y)
        KC6.Location = New Point(KC5.Location.X + KC5.Size.Width + 5, KC1.Location.Y)
        KC7.Location = New Point(KC6.Location.X + KC6.Size.Width + 5, KC1.Location.Y)
        KC8.Location = New Point(KC7.Location.X + KC7.Size.Width + 5, KC1.Location.Y)
        KC9.Location = New Point(KC8.Location.X + KC8.Size.Width + 5, KC1.Location.Y)
        Select Case N_Eds
            Case 1
                KC1.Visible = True
                Panel1.Width = 50 + KC1.Size.Width
            Case 2
                KC1.Visible = True
                KC2.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width
            Case 3
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width
            Case 4
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width + KC4.Size.Width
            Case 5
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width + KC4.Size.Width + KC5.Size.Width
            Case 6
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width + KC4.Size.Width + KC5.Size.Width + KC6.Size.Width
            Case 7
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                KC7.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width + KC4.Size.Width + KC5.Size.Width + KC6.Size.Width + KC7.Size.Width
            Case 8
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                KC7.Visible = True
                KC8.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width + KC4.Size.Width + KC5.Size.Width + KC6.Size.Width + KC7.Size.Width + KC8.Size.Width
            Case 9
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                KC7.Visible = True
                KC8.Visible = True
                KC9.Visible = True
                Panel1.Width = 5 * N_Eds + 50 + KC1.Size.Width + KC2.Size.Width + KC3.Size.Width + KC4.Size.Width + KC5.Size.Width + KC6.Size.Width + KC7.Size.Width + KC8.Size.Width + KC9.Size.Width
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Checks or clears the four graph-option boxes together, following chbEnableGraph1.
    ''' </summary>
    Private Sub chbEnableGraph1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbEnableGraph1.CheckedChanged
        If chbEnableGraph1.Checked = True Then
            chb7dayRollingAVG.Checked = True
            chbTarget.Checked = True
            chbVolume.Checked = True
            chbGoal.Checked = True
        Else
            chb7dayRollingAVG.Checked = False
            chbTarget.Checked = False
            chbVolume.Checked = False
            chbGoal.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checks or clears the own-brand box and all nine competitor boxes together. Those boxes
    ''' decide which series DrawPriceGraph queries and adds on the next draw.
    ''' </summary>
    Private Sub chbEnableGraph2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbEnableGraph2.CheckedChanged
        If chbEnableGraph2.Checked = True Then
            chbSO.Checked = True
            KC1.Checked = True
            KC2.Checked = True
            KC3.Checked = True
            KC4.Checked = True
            KC5.Checked = True
            KC6.Checked = True
            KC7.Checked = True
            KC8.Checked = True
            KC9.Checked = True
        Else
            chbSO.Checked = False
            KC1.Checked = False
            KC2.Checked = False
            KC3.Checked = False
            KC4.Checked = False
            KC5.Checked = False
            KC6.Checked = False
            KC7.Checked = False
            KC8.Checked = False
            KC9.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Replays a left click on the last level acted on, using the stored ids. Only level 0 redraws
    ''' the graph; levels 1 and 2 redraw their map outline. Errors, including a failed id conversion
    ''' in doAction_, are shown as messages.
    ''' </summary>
    Private Sub Refresh_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refresh_Graph.Click

        Try
            If levelNode = 0 Then
                doAction_(True, levelNode, MY_BRAND, EDS_NOMBRE)
            ElseIf levelNode = 1 Then
                doAction_(True, levelNode, MyZoneId, EDS_NOMBRE)
            ElseIf levelNode = 2 Then
                doAction_(True, levelNode, MyOutlId, EDS_NOMBRE)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub tsbCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCollapse.Click
        ' Tag toggles between 1 (panel shown) and 0. Any other Tag, including an unset one, takes
        ' the Else branch, which shows the panel and sets the Tag to 1.
        If tsbCollapse.Tag = 1 Then
            SplitContainer1.Panel1Collapsed = True
            tsbCollapse.Image = My.Resources.restore
            tsbCollapse.Tag = 0
            tsbCollapse.ToolTipText = "Restore"
        Else
            SplitContainer1.Panel1Collapsed = False
            tsbCollapse.Image = My.Resources.collapse
            tsbCollapse.Tag = 1
            tsbCollapse.ToolTipText = "Hide"
        End If
    End Sub

    Private Sub tsbCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCheckBox.Click
        Dim MyNode As New TreeNode
        ' The selected node is captured before CheckBoxes is switched and assigned back
        ' afterwards. Tag alternates between 1 and 0, as in the collapse button.
        If tsbCheckBox.Tag = 1 Then
            MyNode = Me.TreeView1.SelectedNode
            TreeView1.CheckBoxes = True
            Me.TreeView1.SelectedNode = MyNode
            tsbCheckBox.Image = My.Resources.UnCheck
            tsbCheckBox.Tag = 0
            tsbCheckBox.ToolTipText = "Exclude Selection"
        Else
            MyNode = Me.TreeView1.SelectedNode
            TreeView1.CheckBoxes = False
            Me.TreeView1.SelectedNode = MyNode
            tsbCheckBox.Image = My.Resources.Check
            tsbCheckBox.Tag = 1
            tsbCheckBox.ToolTipText = "Include Selection"
        End If
    End Sub
    ''' <summary>
    ''' Stores an externally supplied id and name and shows them in the form caption. It does not
    ''' touch the tree, levelNode or the graph.
    ''' </summary>
    Public Sub Populate_from_Tree_Selection(ByVal EDS_ID As Integer, ByVal name As String)
        Estacion = EDS_ID
        EDS_NOMBRE = name
        Me.Text = "Estacion: " & EDS_NOMBRE & " (" & CStr(Estacion) & ")"
    End Sub

    ''' <summary>
    ''' Jumps to the first child of the same parent and replays it as a left click, so zones and
    ''' outlets redraw their map outline.
    ''' </summary>
    Private Sub tsbFirstNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirstNode.Click
        ' The root, or no node, has no siblings to step through.
        If Me.TreeView1.SelectedNode Is Nothing OrElse Me.TreeView1.SelectedNode.Parent Is Nothing Then Exit Sub
        Me.TreeView1.SelectedNode = Me.TreeView1.SelectedNode.Parent.FirstNode
        TreeView1.Focus()
        doAction_(True, Me.TreeView1.SelectedNode.Level, Me.TreeView1.SelectedNode.Tag, Me.TreeView1.SelectedNode.Text)
    End Sub

    Private Sub tsbPreviousNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPreviousNode.Click
        ' Steps to the previous sibling, if there is one, and replays it as a left click. At the
        ' first sibling nothing happens.
        If Me.TreeView1.SelectedNode IsNot Nothing AndAlso Not Me.TreeView1.SelectedNode.PrevNode Is Nothing Then
            Me.TreeView1.SelectedNode = Me.TreeView1.SelectedNode.PrevNode
            TreeView1.Focus()
            doAction_(True, Me.TreeView1.SelectedNode.Level, Me.TreeView1.SelectedNode.Tag, Me.TreeView1.SelectedNode.Text)
        End If
    End Sub

    Private Sub tsbNextNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNextNode.Click
        ' Steps to the next sibling, if there is one, and replays it as a left click. At the last
        ' sibling nothing happens.
        If Me.TreeView1.SelectedNode IsNot Nothing AndAlso Not Me.TreeView1.SelectedNode.NextNode Is Nothing Then
            Me.TreeView1.SelectedNode = Me.TreeView1.SelectedNode.NextNode
            TreeView1.Focus()
            doAction_(True, Me.TreeView1.SelectedNode.Level, Me.TreeView1.SelectedNode.Tag, Me.TreeView1.SelectedNode.Text)
        End If
    End Sub

    Private Sub tsbLastNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLastNode.Click
        ' The root, or no selection, has no parent to take a last child from, so the button does
        ' nothing in that case.
        If Me.TreeView1.SelectedNode Is Nothing OrElse Me.TreeView1.SelectedNode.Parent Is Nothing Then Exit Sub
        Me.TreeView1.SelectedNode = Me.TreeView1.SelectedNode.Parent.LastNode
        TreeView1.Focus()

        doAction_(True, Me.TreeView1.SelectedNode.Level, Me.TreeView1.SelectedNode.Tag, Me.TreeView1.SelectedNode.Text)
    End Sub

    ''' <summary>
    ''' Map action chosen by levelNode. For a zone, it draws competitor corner boxes and a labelled
    ''' shape for each active outlet in that zone, in a color chosen by the outlet's position. For
    ''' the root, it outlines every active zone from ZONES_COORDINATES, zooms, and redraws the
    ''' market graph. Other levels do nothing. The zone path starts with PriceZonesClearPoints
    ''' rather than PriceZonesClear.
    ''' </summary>
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click

        Dim i, j, k As Integer
        Dim color As String
        Dim zone As Integer
        Dim dt, dtOUTL As DataTable
        Dim myArray() As Object
        If levelNode = 1 Then
            webBrowser1.Document.InvokeScript("PriceZonesClearPoints")
            dt = BD.QueryView("Select distinct `CIA_ID`  From PZ Where  ACTIVE=1 and  Zone_ID=" & MyZoneId, "")
            For i = 0 To dt.Rows.Count - 1
                ' One query per outlet fetches its active competitors' coordinates, one row per
                ' Competitor_ID, sorted by latitude then longitude. The four-corner sequence below
                ' is the same one doAction_ sends.
                dtOUTL = BD.QueryView("Select  OUTL.Laty_Num, OUTL.LonX_Num  From PZ INNER JOIN OUTL on OUTL.OUTL_ID=PZ.`Competitor_ID` Where  ACTIVE=1 and  CIA_ID=" & dt.Rows(i)(0) & " Group by `Competitor_ID` Order by OUTL.Laty_Num, OUTL.LonX_Num", "")
                ReDim myArray(2)
                For j = 0 To dtOUTL.Rows.Count - 1
                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") - 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") - 0.0005
                    myArray(2) = j
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") + 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") + 0.0005
                    myArray(2) = j + 1
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") - 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") + 0.0005
                    myArray(2) = j + 2
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") + 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") - 0.0005
                    myArray(2) = j + 3
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)
                Next
                ReDim myArray(3)
                myArray(0) = 3
                myArray(1) = 0
                myArray(2) = "CI ID " & dt.Rows(i)(0)
                zone = 0
                ' Color index from the outlet's position i: 0–15 map directly, 16–29 wrap to 1–14,
                ' and 30 and above subtract 30. For example, i = 20 gives 5 and i = 40 gives 10,
                ' while i = 46 gives 16 and takes the fallback color. Index 15 is reached only at
                ' i = 15 or i = 45.
                If i > 15 And i < 30 Then
                    zone = i - 15
                ElseIf i >= 30 Then
                    zone = i - 30
                Else
                    zone = i
                End If
                If zone = 0 Then
                    color = "#0000FF"
                ElseIf zone = 1 Then
                    color = "#FF0000"
                ElseIf zone = 2 Then
                    color = "#FFFF00"
                ElseIf zone = 3 Then
                    color = "#808080"
                ElseIf zone = 4 Then
                    color = "#00FF00"
                ElseIf zone = 5 Then
                    color = "#800080"
                ElseIf zone = 6 Then
                    color = "#0101DF"
                ElseIf zone = 7 Then
                    color = "#4B088A"
                ElseIf zone = 8 Then
                    color = "#BEF781"
                ElseIf zone = 9 Then
                    color = "#FA58F4"
                ElseIf zone = 10 Then
                    color = "#61210B"
                ElseIf zone = 11 Then
                    color = "#0B3B24"
                ElseIf zone = 12 Then
                    color = "#2ECCFA"
                ElseIf zone = 13 Then
                    color = "#FF4000"
                ElseIf zone = 14 Then
                    color = "#A4A4A4"
                ElseIf zone = 15 Then
                    color = "#210B61"
                Else
                    color = "#00FFFF"
                End If

                ' The fourth slot carries the color string; the zone outline sent from doAction_
                ' leaves that slot empty.
                myArray(3) = color


                webBrowser1.Document.InvokeScript("PriceZonesShow", myArray)
            Next

        ElseIf levelNode = 0 Then
            Dim myZones As DataTable
            webBrowser1.Document.InvokeScript("PriceZonesClear")
            ' Every distinct active zone is outlined with one fixed color and the label "Zone n",
            ' and a single zoom call afterwards covers them all.
            myZones = BD.QueryView("Select distinct Zone_ID From PZ where  ACTIVE=1 order by Zone_ID", "")
            For i = 0 To myZones.Rows.Count - 1
                dtOUTL = BD.QueryView("Select Lat, Lon from ZONES_COORDINATES where ZONE_ID=" & myZones.Rows(i)(0) & " Order by ID", "")
                ReDim myArray(2)
                j = 0
                For k = 0 To dtOUTL.Rows.Count - 1
                    myArray(0) = dtOUTL.Rows(k)("Lat")
                    myArray(1) = dtOUTL.Rows(k)("Lon")
                    myArray(2) = k
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)
                Next
                ReDim myArray(3)
                myArray(0) = 5
                myArray(1) = 0
                myArray(2) = "Zone " & myZones.Rows(i)(0)
                myArray(3) = "#FF0000"
                webBrowser1.Document.InvokeScript("PriceZonesShow", myArray)
            Next
            webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")
            ' After the map, the market-level graph is redrawn for the current product.
            DrawPriceGraph(zg1, 0, cboProduct.SelectedValue, "", MY_BRAND)
        End If

    End Sub

    Private Sub AdjustToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustToolStripMenuItem.Click
        ' Opens the adjust form for the outlet remembered by the last outlet-level action. At any
        ' other level the click is ignored.
        If levelNode = 2 Then
            Dim MyFrm As New frmPricesAdjust()
            MyFrm.Ini_(MyOutlId, EDS_NOMBRE)
            MyFrm.Show()
        End If
    End Sub
    Private Sub cboProduct_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProduct.SelectedValueChanged
        ' During combo binding, SelectedValue can be a DataRowView rather than the product id, so
        ' that case is skipped. Otherwise MY_BRAND is looked up in PRODS; a product id with no
        ' PRODS row makes Rows(0) throw.
        If TypeOf cboProduct.SelectedValue Is DataRowView Then Exit Sub
        MY_BRAND = BD.QueryView("select CLIENT_NAME from PRODS where REF_PROD=" & cboProduct.SelectedValue, "").Rows(0)(0)
    End Sub
    ''' <summary>
    ''' Root-level map action that draws competitor boxes for every active outlet in PZ, colored by
    ''' zone. Rows come ordered by Zone_ID, and the color is recomputed only when Zone_ID differs
    ''' from the previous row (starting from 0), so all outlets of one zone share a color. i counts
    ''' the zones seen: 0–15 map directly, 16–30 subtract 15, and above 30 subtract 30. For example,
    ''' the 17th zone (i = 16) gets index 1.
    ''' </summary>
    Private Sub ShowCIAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCIAsToolStripMenuItem.Click
        Dim i, j, k As Integer
        Dim color As String
        Dim lastZone As Integer
        Dim dt, dtOUTL As DataTable
        Dim myArray() As Object

        ' The wait cursor covers the one-query-per-outlet loop below and is reset at the end.
        Me.Cursor = Cursors.WaitCursor

        If levelNode = 0 Then
            webBrowser1.Document.InvokeScript("PriceZonesClear")
            dt = BD.QueryView("Select distinct `CIA_ID`, Zone_ID  From PZ Where  ACTIVE=1 order by Zone_ID", "")
            lastZone = 0
            i = 0
            For k = 0 To dt.Rows.Count - 1

                dtOUTL = BD.QueryView("Select  OUTL.Laty_Num, OUTL.LonX_Num  From PZ INNER JOIN OUTL on OUTL.OUTL_ID=PZ.`Competitor_ID` Where  ACTIVE=1 and  CIA_ID=" & dt.Rows(k)(0) & " Group by `Competitor_ID` Order by OUTL.Laty_Num, OUTL.LonX_Num", "")
                If lastZone <> dt.Rows(k)("Zone_ID") Then
                    j = 0

                    If i > 15 And i <= 30 Then
                        j = i - 15
                    ElseIf i > 30 Then
                        j = i - 30
                    Else
                        j = i
                    End If

                    If j = 0 Then
                        color = "#0000FF"
                    ElseIf j = 1 Then
                        color = "#FF0000"
                    ElseIf j = 2 Then
                        color = "#FFFF00"
                    ElseIf j = 3 Then
                        color = "#808080"
                    ElseIf j = 4 Then
                        color = "#00FF00"
                    ElseIf j = 5 Then
                        color = "#800080"
                    ElseIf j = 6 Then
                        color = "#0101DF"

                    ElseIf j = 7 Then
                        color = "#4B088A"
                    ElseIf j = 8 Then
                        color = "#BEF781"
                    ElseIf j = 9 Then
                        color = "#FA58F4"
                    ElseIf j = 10 Then
                        color = "#61210B"
                    ElseIf j = 11 Then
                        color = "#0B3B24"
                    ElseIf j = 12 Then
                        color = "#2ECCFA"
                    ElseIf j = 13 Then
                        color = "#FF4000"
                    ElseIf j = 14 Then
                        color = "#A4A4A4"
                    ElseIf j = 15 Then
                        color = "#210B61"
                    Else

                        color = "#00FFFF"
                    End If
                    lastZone = dt.Rows(k)("Zone_ID")
                    i = i + 1
                End If

                ' j is reused here as the point counter once the color has been chosen above.
                ReDim myArray(2)
                For j = 0 To dtOUTL.Rows.Count - 1
                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") - 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") - 0.0005
                    myArray(2) = j
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") + 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") + 0.0005
                    myArray(2) = j + 1
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") - 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") + 0.0005
                    myArray(2) = j + 2
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)

                    myArray(0) = dtOUTL.Rows(j)("Laty_Num") + 0.0005
                    myArray(1) = dtOUTL.Rows(j)("LonX_Num") - 0.0005
                    myArray(2) = j + 3
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", myArray)
                Next
                ReDim myArray(4)
                ' Code 3 is the same one sent per outlet in the zone-level Show path, followed by
                ' the label and the zone's color.
                myArray(0) = 3
                myArray(1) = 0
                myArray(2) = "Zone " & dt.Rows(k)(0)
                myArray(3) = color

                webBrowser1.Document.InvokeScript("PriceZonesShow", myArray)
            Next

        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
        ' Opens the zone-loading form modeless. This form's tree is not rebuilt afterwards.
        Dim MyFrm As New frmPricesLoadZones()
        MyFrm.Show()

    End Sub

    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        ' Calls the page's PriceZonesClear, the same reset sent before each outline is drawn.
        webBrowser1.Document.InvokeScript("PriceZonesClear")
    End Sub


End Class
