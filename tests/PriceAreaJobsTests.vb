Imports DrareDor

''' <summary>
''' The price areas: Create Zones, Price Areas Show / Load / Price Chart / Clear, and the
''' Adjust window, each run through the program's own handlers on a model database of the test's own.
''' </summary>
Public Class PriceAreaJobsTests
    ''' <summary>
    ''' Each test class fills its own database, so its fixtures do not collide with other classes.
    ''' </summary>
    Private Const Db As String = "drare_h9_price"
    ''' <summary>
    ''' The text of a NullReferenceException, matched against what a job's error dialog shows.
    ''' </summary>
    Private Const NullArg As String = "Object reference not set to an instance of an object"

    ''' <summary>Own outlets 1, 2 (TERPEL) and 3 (ACCEL), closed TERPEL 4, competitors 11-14; zone 1 = outlets 1 and 2, zone 2 = outlet 3.</summary>
    Private Shared Sub Fill()
        For Each o In {(1, "Uno", "TERPEL", -33.4, -70.6), (2, "Dos", "TERPEL", -33.41, -70.61), (3, "Tres", "ACCEL", -33.5, -70.7),
                       (4, "Cuatro", "TERPEL", -33.6, -70.8), (11, "Shell A", "SHELL", -33.402, -70.602), (12, "Esso B", "ESSO", -33.412, -70.612),
                       (13, "Shell C", "SHELL", -33.502, -70.702), (14, "Esso D", "ESSO", -33.51, -70.71)}
            TestDb.AddOutlet(Db, o.Item1, o.Item2, o.Item3, o.Item4, o.Item5)
        Next
        ' Outlet 4 gets operation type 6, which the zone creation test expects the job to skip.
        TestDb.Exec(Db, "UPDATE OUTL SET TYPE_OF_OPERATION=6 WHERE OUTL_ID=4")
        TestDb.Exec(Db, "INSERT INTO PRICE_PRODS (PROD, REF_PROD, ABREVIATION, DESCRIPTION, ACTIVE) VALUES (1, 1, 'G93', 'Gasoline 93', 1)")
        TestDb.Exec(Db, "INSERT INTO PRODS (REF_PROD, PROD_DESC_TXT, CLIENT_NAME, MODELED) VALUES (1, 'GASOLINE', 'TERPEL', 1)")
        ' Six outlet prices cross-joined with four weekly dates give 24 price rows; outlets 4 and
        ' 14 get no prices.
        TestDb.Exec(Db, "INSERT INTO PRICE (OUTL_ID, DATE1, PRODUCT_ID, PRICE) SELECT o.id, d.d, 1, o.p FROM " &
                    "(SELECT 1 id, 700 p UNION SELECT 2, 710 UNION SELECT 3, 690 UNION SELECT 11, 720 UNION SELECT 12, 705 UNION SELECT 13, 730) o, " &
                    "(SELECT '2024-01-01' d UNION SELECT '2024-01-08' UNION SELECT '2024-01-15' UNION SELECT '2024-01-22') d")
        ' The test expects these rows to produce its zone results. Outlets 1 and 2 share
        ' competitor 12, which joins them into one zone. Row (11,1,-3000) becomes the
        ' Vol_SO_EFFECT of competitor 11. Row (13,14,7500) brings 14 to outlet 3 as a secondary
        ' competitor. Row (13,15,6000) is dropped.
        TestDb.Exec(Db, "INSERT INTO GAS_TACTIC_RESULT VALUES (1,1,50000),(1,11,9000),(1,12,8000),(2,2,40000),(2,12,9500),(3,3,30000),(3,13,8000)," &
                    "(4,4,10000),(4,13,9000),(11,1,-3000),(12,1,-1000),(12,2,-2000),(13,14,7500),(13,15,6000)")
        ' Prebuilt rows for the Show and Adjust tests. Zone 1 holds outlets 1 and 2 with
        ' competitors 11 and 12, and zone 2 holds outlet 3 with 13. Row ID 3 (outlet 1 against 12)
        ' is inactive.
        TestDb.Exec(Db, "INSERT INTO PZ (ID, SO, Competitor_ID, Type_Comp, CIA_ID, Ref_Prod, Vol_Change, Vol_SO_EFFECT, ZONE_ID, KC, ACTIVE) VALUES " &
                    "(1,1,1,'SO',1,1,0,0,1,1,1),(2,1,11,'PRIM',1,1,9000,-3000,1,1,1),(3,1,12,'PRIM',1,1,8000,-1000,1,1,0)," &
                    "(4,2,2,'SO',2,1,0,0,1,1,1),(5,2,12,'PRIM',2,1,9500,-2000,1,1,1),(6,3,3,'SO',3,1,0,0,2,1,1),(7,3,13,'PRIM',3,1,8000,0,2,1,1)")
        TestDb.Exec(Db, "INSERT INTO ZONES (ZONE_ID, Zone_Name) VALUES (1, 'Zona 1'), (2, 'Zona 2')")
        ' Three vertices per zone, stored in this order; Show and Load draw them back with indices
        ' 0, 1 and 2.
        TestDb.Exec(Db, "INSERT INTO ZONES_COORDINATES (ZONE_ID, Lat, Lon) VALUES (1,-33.39,-70.59),(1,-33.42,-70.59),(1,-33.42,-70.62),(2,-33.49,-70.69),(2,-33.52,-70.69),(2,-33.52,-70.72)")
    End Sub

    Private Shared Function Open() As form1
        Utilities.Logos_Dir = "Images/" ' Mono's Image.FromFile does not map the "Images\" backslash
        Return MainWindow.Open(Db, fill:=AddressOf Fill)
    End Function

    ''' <summary>Runs a menu handler of the main window and returns the window it opened.</summary>
    Private Shared Function Opened(Of T As Form)(fo As form1, handler As String) As T
        Click(fo, handler)
        ' Gives the message loop a turn so the window the handler opened can be found.
        TestDb.Pump(1)
        Return OpenForm(Of T)()
    End Function

    ''' <summary>Price Areas ▸ Show.</summary>
    Private Shared Function OpenShow(fo As form1) As frmPricesShowZones
        Dim f = Opened(Of frmPricesShowZones)(fo, "ShowZonesToolStripMenuItem_Click")
        Click(f, "cboProduct_SelectedValueChanged") ' raised by .NET when FillComboBox sets ValueMember, not by Mono
        Return f
    End Function

    Private Shared Sub NodeClick(f As Form, node As TreeNode, button As MouseButtons)
        ' Calls the tree handler directly with a one-click event on the given node at position
        ' 0,0.
        MainWindow.Run(f, "TreeView1_NodeMouseClick", Member(f, "TreeView1"), New TreeNodeMouseClickEventArgs(node, button, 1, 0, 0))
    End Sub

    ''' <summary>Runs a job, answers the modal window it opens and returns what it showed (Nothing if none opened).</summary>
    Private Shared Function Said(job As Action, Optional answer As Action(Of Form) = Nothing) As String
        ' The capture is set up before the job so modal windows opened during it are seen; by
        ' default each one is closed.
        Dim shown = TestDb.AllShown(If(answer, Sub(f) f.Close()))
        job()
        ' Pumps after the job so windows posted to the message loop open and get answered before
        ' the result is read.
        TestDb.Pump(3)
        ' Only the first window's text is returned; later ones are still answered.
        Return shown().FirstOrDefault()
    End Function

    Private Shared Function Curves(f As Object) As String()
        ' Reads the chart's curve labels late-bound, in the order the curves were added.
        Return CType(Member(f, "zg1").GraphPane.CurveList, IEnumerable).Cast(Of Object).Select(Function(cv) CStr(cv.Label.Text)).ToArray()
    End Function

    Private Shared Function Yes() As Action(Of Form)
        ' Setting DialogResult on a modal form closes it with that answer.
        Return Sub(f) f.DialogResult = DialogResult.Yes
    End Function

    <Fact>
    Public Sub Create_zones_joins_outlets_sharing_competitors_and_saves_the_hulls_the_page_sends_back()
        Dim fo = Open()
        Dim f = Opened(Of frmCreatePricing)(fo, "CreateZonesToolStripMenuItem_Click")
        Member(f, "TextBox1").Text = ""
        ' An empty entry stops the job at validation, before any database or map work.
        Assert.Contains("Please enter a number", Said(Sub() Click(f, "Button1_Click")))
        Member(f, "TextBox1").Text = "2"
        Dim msg As String = Nothing
        ' MapCalls records each script call sent to the page while the job runs.
        Dim calls = MainWindow.MapCalls(Sub() msg = Said(Sub() Click(f, "Button1_Click")))
        Assert.Contains("finished creating the Price Areas", msg)

        ' Rows(0) assumes all of an outlet's PZ rows carry one zone, which DISTINCT should leave
        ' as a single row.
        Dim zone = Function(cia As Integer) TestDb.Query(Db, "SELECT DISTINCT ZONE_ID FROM PZ WHERE CIA_ID=" & cia).Rows(0)(0)
        ' Outlets 1 and 2 both face competitor 12, so they land in one zone; outlet 3 faces only
        ' 13 and 14, so it stands apart.
        Assert.Equal(zone(1), zone(2))
        Assert.NotEqual(zone(1), zone(3))
        Assert.Equal(0, TestDb.Query(Db, "SELECT * FROM PZ WHERE CIA_ID=4").Rows.Count) ' closed outlet (type 6) left out
        Assert.Equal("SEC", TestDb.Query(Db, "SELECT Type_Comp FROM PZ WHERE CIA_ID=3 AND Competitor_ID=14").Rows(0)(0))
        Assert.Equal(0, TestDb.Query(Db, "SELECT * FROM PZ WHERE Competitor_ID=15").Rows.Count) ' below Min Vol Change
        Assert.Equal(-3000, TestDb.Query(Db, "SELECT Vol_SO_EFFECT FROM PZ WHERE CIA_ID=1 AND Competitor_ID=11").Rows(0)(0))
        ' One SO row per open own outlet: 1, 2 and 3.
        Assert.Equal(3, TestDb.Query(Db, "SELECT * FROM PZ WHERE Type_Comp='SO'").Rows.Count)
        ' The zone names from the fill survive the rebuild.
        Assert.Equal({"Zona 1", "Zona 2"}, TestDb.Query(Db, "SELECT Zone_Name FROM ZONES ORDER BY ZONE_ID").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        ' Hull coordinates are wiped; the page sends new ones back through saveLatLonPriceZone.
        Assert.Equal(0, TestDb.Query(Db, "SELECT * FROM ZONES_COORDINATES").Rows.Count)

        Assert.Equal("PriceZonesClear()", calls(0))
        ' Four corner points per outlet box. Zone 1 draws outlet 1 with 11 and 12, then outlet 2
        ' with 12: five boxes, 20 points. Zone 2 draws 3, 13 and 14: three boxes, 12 points.
        Assert.Equal(20 + 12, calls.Where(Function(s) s.StartsWith("PriceZonesChargePoints(")).Count())
        Assert.Contains("PriceZonesChargePoints(-33.4005,-70.6005,2)", calls) ' outlet 1, third by latitude in its set
        ' Index 0 is the clear and 1 to 20 are zone 1's points, so zone 1's creatingZones comes at
        ' 21. Zone 2's 12 points follow, and its creatingZones is the last call.
        Assert.StartsWith("creatingZones(1,", calls(21))
        Assert.StartsWith("creatingZones(2,", calls.Last())

        fo.saveLatLonPriceZone(1, "-33.39", "-70.59") ' as the page calls it for each vertex of zone 1's hull
        fo.saveLatLonPriceZone(1, "-33.42", "-70.62")
        ' ORDER BY ID keeps insertion order, so Rows(1) is the second vertex sent.
        Assert.Equal("-33.42 -70.62", String.Join(" ", TestDb.Query(Db, "SELECT Lat, Lon FROM ZONES_COORDINATES WHERE ZONE_ID=1 ORDER BY ID").Rows(1).ItemArray))
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Show_lists_the_zones_and_draws_a_zones_outline_and_an_outlets_competitor_set()
        Dim fo = Open()
        Dim f = OpenShow(fo)
        ' The tree runs from market to zones to the outlets of each zone.
        Dim root As TreeNode = Member(f, "TreeView1").Nodes(0)
        Assert.Equal("TEST MARKET", root.Text)
        Assert.Equal({"Zone 1", "Zone 2"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"1 / Uno", "2 / Dos"}, root.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))

        Dim msg As String = Nothing
        ' A left click on a zone clears the map and redraws its three stored vertices in order.
        Dim calls = MainWindow.MapCalls(Sub() msg = Said(Sub() NodeClick(f, root.Nodes(0), MouseButtons.Left)))
        Assert.Equal({"PriceZonesClear()", "PriceZonesChargePoints(-33.39,-70.59,0)", "PriceZonesChargePoints(-33.42,-70.59,1)", "PriceZonesChargePoints(-33.42,-70.62,2)"}, calls)
        Assert.Contains(NullArg, msg) ' Mono's throw at PriceZonesShow(1, brand, "Zone 1", Nothing), shown by the job's Catch

        calls = MainWindow.MapCalls(Sub() Said(Sub() NodeClick(f, root.Nodes(0).Nodes(0), MouseButtons.Left)))
        Assert.Equal("PriceZonesClear()", calls(0))
        Assert.Equal(1 + 8, calls.Count) ' four corners of outlet 1 and of competitor 11; 12 is inactive
        Assert.Equal("PriceZonesChargePoints(-33.4005,-70.6005,1)", calls(5))
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Show_charts_the_market_price_trend_of_the_own_brand_and_each_competitor_brand()
        Dim fo = Open()
        Dim f = OpenShow(fo)
        ' A left click on the market node charts the whole market without raising any dialog.
        Assert.Equal(Nothing, Said(Sub() NodeClick(f, Member(f, "TreeView1").Nodes(0), MouseButtons.Left)))
        ' Here the own brand comes first with its outlet count, then the other brands in name
        ' order, each with its count.
        Assert.Equal({"Price TERPEL (2)", "ACCEL(1)", "ESSO(1)", "SHELL(2)"}, Curves(f))
        Dim pane = Member(f, "zg1").GraphPane
        Assert.Equal(4, pane.CurveList(0).Points.Count)
        ' 705 is the mean of outlets 1 and 2 (700 and 710) on the fourth date.
        Assert.Equal(705.0, pane.CurveList(0).Points(3).Y)
        ' The two-outlet competitor curve averages 720 and 730; doubling the point avoids
        ' comparing 725 against a rounded value.
        Assert.Equal(730.0 + 720.0, pane.CurveList(3).Points(0).Y * 2)
        Assert.Equal("Price Trend & Performance - TEST MARKET - Gasoline 93", pane.Title.Text)
        Assert.Equal("ESSO", Member(f, "KC2").Text)
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Show_charts_a_map_selection_of_a_zone_and_of_an_outlets_set()
        Dim fo = Open()
        Dim f = OpenShow(fo)
        ' The map builds its selection as OUTL_ID clauses, each ending in " or ", trailing one
        ' included.
        Assert.Equal(Nothing, Said(Sub() fo.PriceShowSelected("OUTL_ID=1 or OUTL_ID=11 or OUTL_ID=12 or ", 1, "TERPEL")))
        Assert.Equal({"Price TERPEL (1)", "ESSO(1)", "SHELL(1)"}, Curves(f))
        ' A one-outlet brand plots that outlet's own price, here outlet 11's 720.
        Assert.Equal(720.0, Member(f, "zg1").GraphPane.CurveList(2).Points(0).Y)

        Assert.Equal(Nothing, Said(Sub() fo.PriceShowSelected("OUTL_ID=11 or OUTL_ID=12 or ", 2, "1")))
        ' With the second argument 2, each competitor is its own curve labelled "id/name".
        Assert.Equal({"Price TERPEL (0)", "11/Shell A", "12/Esso B"}, Curves(f))
        Assert.Equal(700.0, Member(f, "zg1").GraphPane.CurveList(0).Points(0).Y)
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Show_and_Show_CIAs_draw_every_zone_and_each_outlets_competitor_boxes()
        Dim fo = Open()
        Dim f = OpenShow(fo)
        Dim root As TreeNode = Member(f, "TreeView1").Nodes(0)
        ' The right click only selects the node the context menu then acts on.
        NodeClick(f, root, MouseButtons.Right)
        Dim calls = MainWindow.MapCalls(Sub() Assert.Equal(Nothing, Said(Sub() Click(f, "ShowToolStripMenuItem_Click"))))
        Assert.Equal("PriceZonesClear()", calls(0))
        ' Each zone takes four calls: three vertices, then its PriceZonesShow. Zone 1's show lands
        ' at 4, zone 2's at 8, and the zoom at 9.
        Assert.Equal("PriceZonesShow(5,0,""Zone 1"",""#FF0000"")", calls(4))
        Assert.Equal("PriceZonesShow(5,0,""Zone 2"",""#FF0000"")", calls(8))
        Assert.Equal("zoomToPolyPtsHull()", calls(9))
        Assert.Equal(4, Curves(f).Length) ' and the market chart

        NodeClick(f, root.Nodes(0), MouseButtons.Right)
        calls = MainWindow.MapCalls(Sub() Click(f, "ShowToolStripMenuItem_Click"))
        ' Showing a zone clears only points, not the zone outlines already drawn.
        Assert.Equal("PriceZonesClearPoints()", calls(0))
        ' Outlet 1 draws eight corners (itself and 11; 12 is inactive for it) before its show at
        ' 9. Outlet 2 and 12 take 10 to 17, with its show at 18.
        Assert.Equal("PriceZonesShow(3,0,""CI ID 1"",""#0000FF"")", calls(9))
        Assert.Equal("PriceZonesShow(3,0,""CI ID 2"",""#FF0000"")", calls(18))

        NodeClick(f, root, MouseButtons.Right)
        calls = UpToPaddedMapCall(Sub() Click(f, "ShowCIAsToolStripMenuItem_Click"))
        Assert.Equal("PriceZonesClear()", calls(0))
        Assert.Equal(1 + 8, calls.Count) ' outlet 1's boxes, then PriceZonesShow with a fifth, Nothing, slot
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Adjust_saves_edited_rows_and_new_rows_of_the_outlets_competitor_set()
        Dim fo = Open()
        Dim sz = OpenShow(fo)
        ' Root, then zone 1, then outlet 1 of that zone.
        NodeClick(sz, Member(sz, "TreeView1").Nodes(0).Nodes(0).Nodes(0), MouseButtons.Right)
        Click(sz, "AdjustToolStripMenuItem_Click")
        ' Last() takes the newest Adjust window if earlier ones are still open.
        Dim f = Application.OpenForms.OfType(Of frmPricesAdjust)().Last()
        Assert.EndsWith(" - 1 / Uno", f.Text)
        Dim grid As DataGridView = Member(f, "DataGridView1")
        ' Competitors come first and the outlet's own row last; inactive 12 is still listed.
        Assert.Equal({11, 12, 1}, Enumerable.Range(0, 3).Select(Function(i) CInt(grid.Rows(i).Cells("Competitor_id").Value)))
        ' The end-edit handler is raised by hand after each value change, because setting cells in
        ' code raises no edit events.
        Dim edited = Sub(row As Integer)
                         MainWindow.Run(f, "DataGridView1_CellEndEdit", grid, New DataGridViewCellEventArgs(1, row))
                     End Sub
        grid.Rows(0).Cells("vol_SO_EFFECT").Value = 123
        grid.Rows(0).Cells("ACTIVE1").Value = False ' the user unticks 11 and ticks 12
        edited(0)
        grid.Rows(1).Cells("ACTIVE1").Value = True
        edited(1)
        ' Values follow the grid's column order; the DBNull ID marks a row with no record yet.
        CType(grid.DataSource, DataTable).Rows.Add(DBNull.Value, 1, 14, "PRIM", 1, 0, 1, 1, "new")
        grid.Rows(3).Cells("ACTIVE1").Value = True
        edited(3)
        Assert.Contains("Data has been saved.", Said(Sub() Click(f, "Button1_Click")))

        Dim q = Function(comp As Integer) String.Join(" ", TestDb.Query(Db, "SELECT CIA_ID, ZONE_ID, Vol_SO_EFFECT, ACTIVE, COMMENTS FROM PZ WHERE Competitor_ID=" & comp & " AND SO=1").Rows(0).ItemArray)
        ' Competitor 11 keeps the edited effect and becomes inactive.
        Assert.Equal("1 1 123 0 ", q(11))
        ' Ticking 12 makes it active while keeping its effect of -1000 from the fill.
        Assert.Equal("1 1 -1000 1 ", q(12))
        Assert.Equal("1 1 0 1 new", q(14))
        ' The new row now stands for its own record, which a second save updates.
        grid.Rows(3).Cells("COMMENTS").Value = "newer"
        edited(3)
        Said(Sub() Click(f, "Button1_Click"))
        Assert.Equal("1 1 0 1 newer", q(14))
        ' The second save updates the record written by the first, instead of adding a duplicate.
        Assert.Equal(1, TestDb.Query(Db, "SELECT * FROM PZ WHERE COMMENTS='newer'").Rows.Count)
        f.Close()
        sz.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Adjust_deletes_a_row_and_excludes_a_row_from_its_zone()
        Dim fo = Open()
        Dim f As New frmPricesAdjust
        ' Loads outlet 1's set directly, without going through the Show window.
        f.Ini_(1, "1 / Uno")
        f.Show()
        Dim grid As DataGridView = Member(f, "DataGridView1")
        ' Grid row 1 is competitor 12, which is PZ record 3; after Yes the record is deleted.
        Assert.Contains("delete this row", Said(Sub() MainWindow.Run(f, "DataGridView1_UserDeletingRow", grid, New DataGridViewRowCancelEventArgs(grid.Rows(1))), Yes()))
        Assert.Equal(0, TestDb.Query(Db, "SELECT * FROM PZ WHERE ID=3").Rows.Count)

        grid.CurrentCell = grid.Rows(0).Cells(1)
        Assert.Contains("exclude the row", Said(Sub() Click(f, "Button3_Click"), Yes()))
        ' Excluding competitor 11 (PZ record 2) moves it to zone 3, one past the highest zone 2.
        ' The outlet's own row stays in zone 1.
        Assert.Equal(3, TestDb.Query(Db, "SELECT ZONE_ID FROM PZ WHERE ID=2").Rows(0)(0))
        Assert.Equal(1, TestDb.Query(Db, "SELECT ZONE_ID FROM PZ WHERE ID=1").Rows(0)(0))
        ' With no row chosen there is nothing to exclude.
        grid.CurrentCell = Nothing
        Assert.Contains("exclude the row", Said(Sub() Click(f, "Button3_Click"), Yes()))
        ' The question still appears, but no further zone is made, so the highest zone stays 3.
        Assert.Equal(3, TestDb.Query(Db, "SELECT MAX(ZONE_ID) FROM PZ").Rows(0)(0))
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Tree_tools_hide_the_tree_show_checkboxes_and_step_through_the_zones()
        Dim fo = Open()
        Dim f = OpenShow(fo)
        Dim split As SplitContainer = Member(f, "SplitContainer1")
        ' Each click toggles the tree panel, so two clicks restore it.
        Click(f, "tsbCollapse_Click")
        Assert.True(split.Panel1Collapsed)
        Click(f, "tsbCollapse_Click")
        Assert.False(split.Panel1Collapsed)
        Click(f, "tsbCheckBox_Click")
        Assert.True(Member(f, "TreeView1").CheckBoxes)

        Dim tv As TreeView = Member(f, "TreeView1")
        Dim zones = tv.Nodes(0).Nodes
        tv.SelectedNode = zones(0)
        ' Each step gives a button, the zone index it should select, and the first latitude that
        ' zone draws. calls(1) is the first vertex, after the clear.
        For Each s In {("tsbNextNode_Click", 1, "-33.49"), ("tsbPreviousNode_Click", 0, "-33.39"), ("tsbLastNode_Click", 1, "-33.49"), ("tsbFirstNode_Click", 0, "-33.39")}
            Dim calls = MainWindow.MapCalls(Sub() Said(Sub() Click(f, s.Item1)))
            Assert.Same(zones(s.Item2), tv.SelectedNode)
            Assert.StartsWith("PriceZonesChargePoints(" & s.Item3 & ",", calls(1))
        Next
        ' The root has no siblings to step through.
        tv.SelectedNode = tv.Nodes(0)
        For Each b In {"tsbFirstNode_Click", "tsbLastNode_Click"}
            Click(f, b)
            Assert.Same(tv.Nodes(0), tv.SelectedNode)
        Next
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Show_opens_with_only_two_price_dates()
        Dim fo = Open()
        ' Leaves only the first two weekly dates.
        TestDb.Exec(Db, "DELETE FROM PRICE WHERE DATE1 > '2024-01-08'")
        Dim f = OpenShow(fo)
        ' With two dates, From takes the first and To the second.
        Assert.Equal(0, Member(f, "cboFrom").SelectedIndex)
        Assert.Equal(1, Member(f, "cboTO").SelectedIndex)
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Load_draws_a_zone_then_edits_renames_saves_and_leaves_editing()
        Dim fo = Open()
        Dim f = Opened(Of frmPricesLoadZones)(fo, "LoadZonesToolStripMenuItem_Click")
        Dim cbo As ComboBox = Member(f, "cboZones"), butEdit As Button = Member(f, "butEdit"), txt As TextBox = Member(f, "txtEditName")
        ' The first zone is preselected when the window opens.
        Assert.Equal("Zona 1", cbo.Text)
        Dim calls = UpToPaddedMapCall(Sub() Click(f, "butLoad_Click"))
        Assert.Equal({"PriceZonesClear()", "PriceZonesChargePoints(-33.39,-70.59,0)", "PriceZonesChargePoints(-33.42,-70.59,1)", "PriceZonesChargePoints(-33.42,-70.62,2)"}, calls)

        calls = UpToPaddedMapCall(Sub() Click(f, "butEdit_Click"))
        Assert.Equal(3, calls.Count)
        Assert.True(txt.Visible)
        Assert.Equal("Zona 1", txt.Text)
        butEdit.Text = "Save" ' set by the line after PriceZonesShow(4, ...), which Mono's throw skips
        txt.Text = "Centro"
        ' Saving writes the new name and removes the zone's stored vertices, ready for the page to
        ' resend the edited outline.
        UpToPaddedMapCall(Sub() Click(f, "butEdit_Click"))
        Assert.Equal("Centro", TestDb.Query(Db, "SELECT Zone_Name FROM ZONES WHERE ZONE_ID=1").Rows(0)(0))
        Assert.Equal(0, TestDb.Query(Db, "SELECT * FROM ZONES_COORDINATES WHERE ZONE_ID=1").Rows.Count)
        fo.saveLatLonPriceZone(1, "-33.3", "-70.5") ' the page sends the edited outline back
        Assert.Equal(1, TestDb.Query(Db, "SELECT * FROM ZONES_COORDINATES WHERE ZONE_ID=1 AND Lat=-33.3").Rows.Count)
        ' Zone 2's outline is untouched by zone 1's save.
        Assert.Equal(3, TestDb.Query(Db, "SELECT * FROM ZONES_COORDINATES WHERE ZONE_ID=2").Rows.Count)

        butEdit.Text = "Save"
        Dim msg As String = Nothing
        ' Moving to another zone while in Save state asks first. No drops the edit, stopping
        ' polygon editing on the page and clearing the map.
        calls = MainWindow.MapCalls(Sub() msg = Said(Sub() cbo.SelectedIndex = 1, Sub(m) m.DialogResult = DialogResult.No))
        Assert.Contains("save the changes", msg)
        Assert.Equal({"CancelEditPolygonePriceZones()", "PriceZonesClear()"}, calls)
        Assert.Equal("Edit", butEdit.Text)
        Assert.False(txt.Visible)

        ' Cancel keeps editing zone 1: the selection goes back to it, and the window stays open.
        cbo.SelectedIndex = 0
        butEdit.Text = "Save"
        ' Tag holds the zone under edit, which Cancel puts the combo back to.
        txt.Tag = cbo.SelectedValue
        Dim cancel = Sub(m As Form) m.DialogResult = DialogResult.Cancel
        Assert.Contains("save the changes", Said(Sub() cbo.SelectedIndex = 1, cancel))
        Assert.Equal({0, "Save"}, {cbo.SelectedIndex, butEdit.Text})
        ' Closing while in Save state asks as well; Cancel keeps the window open.
        Assert.Contains("save before exit", Said(Sub() f.Close(), cancel))
        Assert.True(f.Visible)
        ' Back to Edit so the final Close raises no question.
        butEdit.Text = "Edit"
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Price_chart_plots_the_brand_matrix_outlines_a_zone_and_charts_a_map_selection()
        Dim fo = Open()
        Dim f = Opened(Of frmPricesChart)(fo, "MarketToolStripMenuItem_Click")
        Assert.Equal("All Market", Member(f, "cboLocation").Text)
        Member(f, "Producto").SelectedIndex = 0 ' the user picks the product: Mono's combo finds no "1" for Producto.SelectedValue = 1
        Assert.Equal(Nothing, Said(Sub() Click(f, "Button1_Click")))
        Dim pane = Member(f, "zg1").GraphPane
        Assert.Equal("Price - GASOLINE - TEST MARKET", pane.Title.Text)
        Dim pts = CType(pane.CurveList, IEnumerable).Cast(Of Object).ToDictionary(Function(cv) CStr(cv.Label.Text), Function(cv) cv.Points(0).X & "/" & cv.Points(0).Y)
        ' X is the brand's outlet count and Y its mean price: outlets 1 and 2 average (700 + 710)
        ' / 2 = 705.
        Assert.Equal("2/705", pts("TERPEL"))
        ' Two competitor outlets at 720 and 730 average 725.
        Assert.Equal("2/725", pts("SHELL"))
        Assert.Equal("1/690", pts("ACCEL"))
        ' The point tooltip gives the brand, its price and its site count.
        Assert.Equal("SHELL: 725 (2 Sites)", MainWindow.Run(f, "MyPointValueEvent", Member(f, "zg1"), pane, CType(pane.CurveList, IEnumerable).Cast(Of Object).First(Function(cv) cv.Label.Text = "SHELL"), 0))

        ' Outlets 1, 11 and 12 belong to three brands, giving three curves.
        Assert.Equal(Nothing, Said(Sub() fo.PriceChartShowSelected("OUTL_ID=1 or OUTL_ID=11 or OUTL_ID=12 or ")))
        Assert.Equal(3, Curves(f).Length)
        ' Outlets 11 and 13 share a brand, so they make one curve.
        Assert.Equal(Nothing, Said(Sub() fo.PriceChartShowSelected("OUTL_ID=11 or OUTL_ID=13 or ")))
        Assert.Equal({"SHELL"}, Curves(f))

        ' Choosing a zone makes the same button outline the zone on the map instead of charting.
        Member(f, "cboLocation").SelectedValue = "1"
        Dim calls = UpToPaddedMapCall(Sub() Click(f, "Button1_Click"))
        Assert.Equal({"PriceZonesClear()", "PriceZonesChargePoints(-33.39,-70.59,0)", "PriceZonesChargePoints(-33.42,-70.59,1)", "PriceZonesChargePoints(-33.42,-70.62,2)"}, calls)
        Assert.Equal({"SHELL"}, Curves(f)) ' a zone only outlines; the chart stays

        ' Of six brands the first five are drawn.
        TestDb.AddOutlet(Db, 21, "Copec", "COPEC", -33.7, -70.9)
        TestDb.AddOutlet(Db, 22, "Petro", "PETROBRAS", -33.8, -71)
        ' Prices the two new outlets at 700 on every date already in PRICE.
        TestDb.Exec(Db, "INSERT INTO PRICE (OUTL_ID, DATE1, PRODUCT_ID, PRICE) SELECT OUTL_ID, DATE1, 1, 700 FROM (SELECT 21 OUTL_ID UNION SELECT 22) o, (SELECT DISTINCT DATE1 FROM PRICE) d")
        Assert.Equal(Nothing, Said(Sub() fo.PriceChartShowSelected("OUTL_ID=1 or OUTL_ID=3 or OUTL_ID=11 or OUTL_ID=12 or OUTL_ID=21 or OUTL_ID=22 or ")))
        ' Outlets 1, 3, 11, 12, 21 and 22 cover six brands, yet only five curves appear.
        Assert.Equal(5, Curves(f).Length)
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Clear_empties_the_price_zones_on_the_map()
        Dim fo = Open()
        ' Clear sends exactly one call to the page and nothing else.
        Assert.Equal({"PriceZonesClear()"}, MainWindow.MapCalls(Sub() Click(fo, "CleanZonesToolStripMenuItem_Click")))
        fo.Dispose()
    End Sub
End Class
