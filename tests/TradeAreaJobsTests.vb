Imports DrareDor

''' <summary>
''' Trade areas (TA menu, TA automatization, a click on an area), traffic points, routing, find
''' address, the address check and the isochrone: each job through its handler or the callback
''' the page makes, as the page would make it.
''' </summary>
Public Class TradeAreaJobsTests
    ''' <summary>
    ''' Every test works in this one database, so each test's rows come from the fill that Open
    ''' runs.
    ''' </summary>
    Private Const Db As String = "drare_h7_ta"

    Private Shared Function Open(Optional fill As Action = Nothing) As form1
        ' AREAS_ID and Edit_Poly are shared state that outlives a test; resetting them keeps one
        ' test's loaded area or edit mode from leaking into the next.
        Utilities.AREAS_ID = 0
        Utilities.Edit_Poly = False
        Return MainWindow.Open(Db, fill:=Sub()
                                              ' Outlets 1 and 2 share a brand, with volumes 100
                                              ' and 50, and outlet 3 has another brand with the
                                              ' default 100; the click-on-an-area test relies on
                                              ' these rows for its 2 sites and 150.
                                              TestDb.AddOutlet(Db, 1, "Uno", "SHELL", -33.4, -70.6, vol:=100)
                                              TestDb.AddOutlet(Db, 2, "Dos", "SHELL", -33.5, -70.7, vol:=50)
                                              TestDb.AddOutlet(Db, 3, "Tres", "ESSO", -33.6, -70.8)
                                              ' Extra rows go in after the outlets, so they can
                                              ' refer to outlet ids 1 to 3.
                                              If fill IsNot Nothing Then fill()
                                          End Sub)
    End Function

    ''' <summary>
    ''' As MainWindow.UpToPaddedMapCall, for a job whose form makes the padded call in its Load or FormClosed:
    ''' WinForms hands that exception to Application.ThreadException (with no handler there, Mono
    ''' leaves every later dialog unshown).
    ''' </summary>
    Private Shared Sub FormUpToPaddedMapCall(job As Action)
        Dim ex As Exception = Nothing
        ' The handler keeps the exception instead of letting WinForms report it, so the test can
        ' check it.
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, e) ex = e.Exception
        AddHandler Application.ThreadException, h
        Try
            job()
        Finally
            ' The handler is removed even if the job throws, so it cannot swallow exceptions from
            ' later tests.
            RemoveHandler Application.ThreadException, h
        End Try
        ' If the job raised nothing, ex stays Nothing and this check fails, so the padded call
        ' must really be reached.
        Assert.IsType(Of NullReferenceException)(ex)
        Assert.Contains("HtmlDocument.InvokeScript", ex.StackTrace)
    End Sub

    ''' <summary>Answers the windows a job opens one after the other, each watcher set up inside the previous answer.</summary>
    Private Shared Function Chain(ParamArray answers As Action(Of Form)()) As List(Of Func(Of String))
        Dim seen As New List(Of Func(Of String))
        Dim start As Action(Of Integer) = Nothing
        ' WhenShown snapshots the open forms when it is created, so starting watcher i+1 while
        ' window i is still open keeps window i out of the next catch. It is started before answer
        ' i runs because that answer may open the next window at once.
        start = Sub(i) seen.Add(TestDb.WhenShown(Sub(f)
                                                      ' For example, Chain(Yes, Ok) gives seen(0) for a
                                                      ' confirmation and seen(1) for the message after it;
                                                      ' seen(1) exists only once the first window has been
                                                      ' answered.
                                                      If i + 1 < answers.Length Then start(i + 1)
                                                      answers(i)(f)
                                                  End Sub))
        start(0)
        Return seen
    End Function

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it with that result.
    ''' </summary>
    Private Shared ReadOnly Ok As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK
    Private Shared ReadOnly Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes

    Private Shared Function Rows(sql As String) As String
        ' Columns are joined by commas and rows by semicolons, so two rows (-33.4,-70.6) and
        ' (-33.5,-70.5) become "-33.4,-70.6;-33.5,-70.5", and no rows give "".
        Return String.Join(";", TestDb.Query(Db, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    Private Shared Sub AddArea()
        ' Area 1 belongs to outlet 1 and is deletable; area 5 has outlet 0 and is not. Tests use
        ' area 1 as the outlet's area and area 5 as the one chosen by name.
        TestDb.Exec(Db, "INSERT INTO AREAS (AREA_ID, OUTL_ID, Area_Name, Deletable) VALUES (1, 1, 'Zona Uno', 1), (5, 0, 'Centro', 0)")
        ' Area 1 has two vertices and area 5 has one.
        TestDb.Exec(Db, "INSERT INTO AREAS_COORDINATES (AREA_ID, Lat, Lon) VALUES (1, -33.3, -70.5), (1, -33.5, -70.5), (5, -33.4, -70.6)")
        ' Outlets 1 and 2 lie in area 1 and outlet 3 in area 5.
        TestDb.Exec(Db, "INSERT INTO AREAS_OUTL (OUTL_ID, AREA_ID) VALUES (1, 1), (2, 1), (3, 5)")
    End Sub

    '--- TA menu

    <Fact>
    Public Sub Create_TA_then_Save_for_an_outlet_writes_the_area_its_vertices_and_outlets()
        Dim fo = Open()
        fo.LoadOUTL()
        ' Ticking the plot box is expected to send exactly one map call and to make the Save item
        ' available.
        Assert.Equal({"DistanceCalculator(True,False)"}, MainWindow.MapCalls(Sub() fo.cbPlotPoly.Checked = True))
        Assert.True(fo.tsmSavePlotPoly.Available)
        ' The first window is the save dialog, where list item 1 is picked and confirmed; the
        ' window that follows is answered OK.
        Dim seen = Chain(Sub(f)
                             DirectCast(f, frmPolygonosSave).ComboIcon1.SelectedIndex = 1
                             DirectCast(f, frmPolygonosSave).Button1.PerformClick()
                         End Sub, Ok)
        Assert.Equal({"DistanceCalculator(False,False)"}, MainWindow.MapCalls(Sub() Click(fo, "tsmSavePlotPoly_Click")))
        Assert.Contains("frmPolygonosSave|", seen(0)())
        ' Save's SavePoly(area) is answered by the page: a vertex each, then the outlets inside.
        fo.SavePolygone(-33.4F, -70.6F, Utilities.AREAS_ID)
        fo.SavePolygone(-33.5F, -70.5F, Utilities.AREAS_ID)
        fo.SaveMarkerInPolygone("2", Utilities.AREAS_ID)
        ' The table was empty, so the new area gets id 1.
        Assert.Equal(1, Utilities.AREAS_ID)
        ' The area is owned by outlet 2 and named after the picked item "2 / Dos", which shows
        ' that index 1 is outlet 2.
        Assert.Equal("1,2,2 / Dos,1", Rows("select AREA_ID, OUTL_ID, Area_Name, Deletable from AREAS"))
        ' Ordering by SeqNum shows the vertices are kept in the order the page sent them.
        Assert.Equal("-33.4,-70.6;-33.5,-70.5", Rows("select Lat, Lon from AREAS_COORDINATES order by SeqNum"))
        Assert.Equal("2,1", Rows("select OUTL_ID, AREA_ID from AREAS_OUTL"))
        ' After a save, plotting is switched off and Save is hidden again.
        Assert.False(fo.cbPlotPoly.Checked)
        Assert.False(fo.tsmSavePlotPoly.Available)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Save_by_an_existing_name_reuses_that_area_and_drops_its_old_vertices_and_outlets()
        Dim fo = Open(AddressOf AddArea)
        fo.LoadOUTL()
        ' With no outlet to list, the area is saved by its name.
        TestDb.Exec(Db, "DELETE FROM OUTL")
        ' RadioButton2 switches the dialog to saving by name, and "Centro" already exists as area
        ' 5.
        Chain(Sub(f)
                  Dim s = DirectCast(f, frmPolygonosSave)
                  s.RadioButton2.Checked = True
                  s.TextBox1.Text = "Centro"
                  s.Button1.PerformClick()
              End Sub, Ok)
        Click(fo, "tsmSavePlotPoly_Click")
        ' The existing id is reused rather than a new one made.
        Assert.Equal(5, Utilities.AREAS_ID)
        Assert.Equal("1;5", Rows("select AREA_ID from AREAS order by AREA_ID"))
        ' Area 5's single vertex is dropped while area 1's two remain; no new vertices come in
        ' because the page's answer is not simulated here.
        Assert.Equal("1;1", Rows("select AREA_ID from AREAS_COORDINATES"))
        ' Outlet 3's link to area 5 is dropped; area 1's links to outlets 1 and 2 remain.
        Assert.Equal("1;1", Rows("select AREA_ID from AREAS_OUTL"))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Load_draws_the_outlet_area_chosen()
        Dim fo = Open(AddressOf AddArea)
        ' Button1 loads the selected area; the dialog's last text is expected to be "Zona Uno".
        Dim seen = Chain(Sub(f) DirectCast(f, frmPolygonosLoad).Button1.PerformClick())
        Dim calls = MainWindow.MapCalls(Sub() Click(fo, "LoadToolStripMenuItem_Click"))
        Assert.EndsWith("|Zona Uno", seen(0)())
        ' Area 1 is now the loaded area, and it is not in edit mode.
        Assert.Equal(1, Utilities.AREAS_ID)
        Assert.False(Utilities.Edit_Poly)
        ' LoadZones stops (and catches) at its first ZONES call, whose argument list is padded with Nothing.
        Assert.Equal({"clearOverlayMarkerPerimeter()", "clearOverlayperimeterCircle()", "INI_ZONES()"}, calls)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub After_an_edit_is_saved_the_next_new_area_is_not_saved_over_the_edited_one()
        Dim fo = Open(AddressOf AddArea)
        ' Button4 loads the selected area for editing instead.
        Chain(Sub(f) DirectCast(f, frmPolygonosLoad).Button4.PerformClick())
        UpToPaddedMapCall(Sub() Click(fo, "LoadToolStripMenuItem_Click"))
        Assert.True(Utilities.Edit_Poly)
        Assert.True(fo.tsmSavePlotPoly.Available)
        ' TA > Save's dialog saves the edit in its Load (and closes once the page has answered SavePoly).
        Chain(Ok)
        FormUpToPaddedMapCall(Sub() Click(fo, "tsmSavePlotPoly_Click"))
        ' The edit clears area 1's old vertices and outlets before the page answers.
        Assert.Equal("", Rows("select Lat from AREAS_COORDINATES where AREA_ID=1") & Rows("select OUTL_ID from AREAS_OUTL where AREA_ID=1"))
        ' This is the page's answer for the edit: one vertex for area 1.
        fo.SavePolygone(-33.2F, -70.4F, 1)
        fo.LoadOUTL()
        fo.cbPlotPoly.Checked = True
        Dim seen = Chain(Sub(f)
                             Dim s = DirectCast(f, frmPolygonosSave)
                             s.RadioButton2.Checked = True
                             s.TextBox1.Text = "Norte"
                             s.Button1.PerformClick()
                         End Sub, Ok)
        Click(fo, "tsmSavePlotPoly_Click")
        Assert.Contains("frmPolygonosSave|", seen(0)() & "")
        ' The new area gets id 6, the next after 5, not 1, so saving the edit left the edited area
        ' no longer loaded.
        Assert.Equal(6, Utilities.AREAS_ID)
        ' Area 1 keeps only the vertex saved for the edit; none of the new area's save went to it.
        Assert.Equal("-33.2", Rows("select Lat from AREAS_COORDINATES where AREA_ID=1"))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Delete_removes_a_deletable_area_with_its_rows_and_refuses_any_other()
        Dim fo = Open(AddressOf AddArea)
        Dim delete As List(Of Func(Of String)) = Nothing, refuse As List(Of Func(Of String)) = Nothing
        Chain(Sub(f)
                  Dim l = DirectCast(f, frmPolygonosLoad)
                  ' The dialog is already open, so each watcher is set just before its click:
                  ' deleting asks Yes, then reports with OK.
                  delete = Chain(Yes, Ok)
                  l.Button3.PerformClick()
                  ' RadioButton2 changes the list so that Button3 then targets area 5, which is
                  ' not deletable and is refused.
                  l.RadioButton2.Checked = True
                  refuse = Chain(Ok)
                  l.Button3.PerformClick()
                  ' Button2 closes the load dialog, which ends the outer click.
                  l.Button2.PerformClick()
              End Sub)
        Dim calls = MainWindow.MapCalls(Sub() Click(fo, "LoadToolStripMenuItem_Click"))
        Assert.Contains("You want to delete this area?", delete(0)())
        Assert.Contains("|Deleted|", delete(1)())
        Assert.Contains("you can't delete this area", refuse(0)())
        ' Only area 5 remains, with its vertex and outlet link, so the deletion removed area 1's
        ' rows from all three tables.
        Assert.Equal("5,Centro", Rows("select AREA_ID, Area_Name from AREAS"))
        Assert.Equal("5", Rows("select distinct AREA_ID from AREAS_COORDINATES"))
        Assert.Equal("3,5", Rows("select OUTL_ID, AREA_ID from AREAS_OUTL"))
        ' Deleting also forgets the loaded area.
        Assert.Equal(0, Utilities.AREAS_ID)
        Assert.Equal(2, calls.Count)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Update_Outlet_and_Update_Flujos_refill_the_loaded_area_only()
        Dim fo = Open(Sub()
                          AddArea()
                          TestDb.Exec(Db, "INSERT INTO AREAS_FLUJOS (FLUJO_ID, AREA_ID) VALUES (7, 1), (8, 5)")
                      End Sub)
        ' With no area loaded, AREAS_ID is 0 and each handler refuses with a message.
        For Each handler In {"tsmUpdateOUTL_Click", "UpdateFlujosToolStripMenuItem_Click"}
            Dim seen = Chain(Ok)
            Click(fo, handler)
            Assert.Contains("Please load a TA", seen(0)())
        Next
        ' Area 1 is marked as loaded without drawing it.
        Utilities.AREAS_ID = 1
        UpToPaddedMapCall(Sub() Click(fo, "tsmUpdateOUTL_Click"))
        ' The page answers that only outlet 3 is inside area 1, so outlets 1 and 2 lose their
        ' links while area 5's link is kept.
        fo.SaveMarkerInPolygone("3", 1)
        Assert.Equal("3,1;3,5", Rows("select OUTL_ID, AREA_ID from AREAS_OUTL order by AREA_ID"))
        UpToPaddedMapCall(Sub() Click(fo, "UpdateFlujosToolStripMenuItem_Click"))
        ' Likewise, traffic point 7 leaves area 1 and 8 joins it, while 8's link to area 5 is
        ' kept.
        fo.SaveFlujoInPolygone("8", 1)
        Assert.Equal("8,1;8,5", Rows("select FLUJO_ID, AREA_ID from AREAS_FLUJOS order by AREA_ID"))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Settings_saves_the_trade_area_and_sends_its_distance_in_miles_and_Reset_restores_the_defaults()
        ' Under Mono an earlier Save can leave unread settings empty; start from the defaults.
        DrareDor.My.MySettings.Default.Reset()
        ' Reset also put back the catalogue host, so the database is pointed at this machine
        ' again.
        TestDb.UseThisMachine()
        Dim fo = Open()
        ' Each key is the Push_Add_Perimeter argument list expected after its answer. 5 km is sent
        ' as 5 × 0.621371192237334 = 3.10685596118667 miles, 2 miles as 2, and the 1 km default as
        ' 0.621371192237334.
        Dim answers As New Dictionary(Of String, Action(Of frmTradeAreaSettings)) From {
            {"(0,3.10685596118667,""Red"",""4"",""0.5"",""0"",0)", Sub(s)
                                                                         s.rbKM.Checked = True
                                                                         s.nudDistancia.Value = 5
                                                                         s.cboColor.Text = "Red"
                                                                         s.cboFormat.SelectedValue = "4"
                                                                         s.cboTransparencia.SelectedValue = "0.5"
                                                                         s.Button1.PerformClick()
                                                                     End Sub},
            {"(0,2,""Red"",""4"",""0.5"",""1"",0)", Sub(s)
                                                         s.rbMilles.Checked = True
                                                         s.nudDistancia.Value = 2
                                                         s.cboSource.SelectedValue = "1"
                                                         ' With source "1" the format box is hidden, and the
                                                         ' earlier format "4" is still sent.
                                                         Assert.False(s.cboFormat.Visible)
                                                         s.Button1.PerformClick()
                                                     End Sub},
            {"(0,0.621371192237334,""Blue"",""0"",""0.25"",""0"",0)", Sub(s)
                                                                          ' Button3 restores the defaults, 1 km, Blue, format
                                                                          ' "0", transparency "0.25" and source "0", as the
                                                                          ' third key shows.
                                                                          s.Button3.PerformClick()
                                                                          Assert.Equal(1D, s.nudDistancia.Value)
                                                                          Assert.True(s.rbKM.Checked)
                                                                      End Sub}}
        Try
            For Each a In answers
                Dim answer = a.Value
                Chain(Sub(f) answer(DirectCast(f, frmTradeAreaSettings)))
                Assert.Equal({"Push_Add_Perimeter" & a.Key}, MainWindow.MapCalls(Sub() Click(fo, "tsmSetPerimeter_Click")))
            Next
        Finally
            TestDb.UseThisMachine() ' Reset also put the catalogue host back to its default
        End Try
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Clear_forgets_the_loaded_area_and_clears_the_map()
        Dim fo = Open()
        ' Any nonzero id works as a loaded area here.
        Utilities.AREAS_ID = 4
        Assert.Equal({"clearOverlayMarkerPerimeter()", "clearOverlayperimeterCircle()"}, MainWindow.MapCalls(Sub() Click(fo, "ClearTAToolStripMenuItem_Click")))
        Assert.Equal(0, Utilities.AREAS_ID)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Analisys_shows_the_tree_of_the_loaded_area()
        Dim fo = Open(AddressOf AddArea)
        ' Area 1 is analysed as if loaded.
        Utilities.AREAS_ID = 1
        Click(fo, "AnalisysToolStripMenuItem1_Click")
        Dim t = OpenForm(Of frmTreeViewAnalysis)()
        Assert.Equal("Zona Uno", t.Text)
        Dim root = t.TreeView1.Nodes(0)
        Assert.Equal("Zona Uno - BASE CASE", root.Text)
        ' The MARKET node lists area 1's two outlets as id/name.
        Assert.Equal({"1/Uno", "2/Dos"}, root.Nodes("MARKET").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' After MARKET comes one node for the brand those two outlets share.
        Assert.Equal({"MARKET", "SHELL"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        t.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub A_click_on_an_area_lists_its_brands_with_sites_and_volumes()
        Dim fo = Open()
        Dim before = Application.OpenForms.Count
        ' An empty filter opens no window.
        fo.TAShowSelected("")
        Assert.Equal(before, Application.OpenForms.Count)
        ' The filter is a chain of OUTL_ID conditions ending in "or ", as the page sends it.
        fo.TAShowSelected("OUTL_ID=1 or OUTL_ID=2 or ")
        Dim l = OpenForm(Of frmTAList)()
        ' The brand row has 2 sites and a total of 150 = 100 + 50 from outlets 1 and 2.
        Assert.Equal("SHELL,2,150,0,150", String.Join(";", DirectCast(l.DataGridView1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray))))
        l.Close()
        fo.Dispose()
    End Sub

    '--- TA automatization

    <Fact>
    Public Sub TA_automatization_draws_the_area_from_CR_saves_it_and_clears_it()
        Dim fo = Open(Sub()
                          TestDb.AddOutlet(Db, 10, "Quad", "QUADATOR", -33.45, -70.65)
                          ' Outlet 11 is in region RM; the list below shows only 10 and 12, so it
                          ' is left out.
                          TestDb.AddOutlet(Db, 11, "Quad RM", "QUADATOR", -33.46, -70.66, region:="RM")
                          TestDb.AddOutlet(Db, 12, "Quad2", "QUADATOR", -33.47, -70.67)
                          ' One feeder within a conversion rate of 5: the draw looks again without the limit.
                          TestDb.Exec(Db, "INSERT INTO CR (FR_OUTL_ID, TO_OUTL_ID, CONV_RATE) VALUES (2, 10, 3), (3, 10, 8)")
                      End Sub)
        Click(fo, "TAautomatizationToolStripMenuItem_Click")
        Dim a = OpenForm(Of frmTAautomatization)()
        Assert.Equal({"10 / Quad", "12 / Quad2"}, a.ComboBox1.Items.Cast(Of DataRowView).Select(Function(r) r(1).ToString()))
        Dim calls = UpToPaddedMapCall(Sub() Click(a, "Button1_Click"))
        Assert.Equal("clearOverlayperimeterCircle()", calls(0))
        ' A box of 4 points around the outlet and around each of the 2 feeders (TA_CR_Show is padded).
        Assert.Equal(12, calls.Skip(1).Count(Function(c) c.StartsWith("PriceZonesChargePoints(")))
        ' Another store picked before Save: the area drawn is still saved for outlet 10.
        a.ComboBox1.SelectedIndex = 1
        UpToPaddedMapCall(Sub() Click(a, "Button2_Click"))
        ' The area is created with id 1 and kept for outlet 10, the store it was drawn for.
        Assert.Equal(1, Utilities.AREAS_ID)
        Assert.Equal("1,10,10 / Quad,1", Rows("select AREA_ID, OUTL_ID, Area_Name, Deletable from AREAS"))
        ' SaveEditPolygoneTAautomat(area) is answered by the page: a vertex each, then the outlets inside.
        fo.saveLatLonPolygoneTAautomat(1, "-33.44", "-70.64")
        fo.saveLatLonPolygoneTAautomat(1, "-33.51", "-70.71")
        fo.SaveMarkerInPolygone("2", 1)
        Assert.Equal("-33.44,-70.64;-33.51,-70.71", Rows("select Lat, Lon from AREAS_COORDINATES order by SeqNum"))
        ' Saving the same area again keeps its AREAS row but drops its vertices and outlets until
        ' the page answers again.
        UpToPaddedMapCall(Sub() Click(a, "Button2_Click"))
        Assert.Equal("1", Rows("select AREA_ID from AREAS"))
        Assert.Equal("", Rows("select Lat from AREAS_COORDINATES") & Rows("select AREA_ID from AREAS_OUTL"))
        ' Button3 only clears the drawn circle.
        Assert.Equal({"clearOverlayperimeterCircle()"}, MainWindow.MapCalls(Sub() Click(a, "Button3_Click")))
        a.Close()
        fo.Dispose()
    End Sub

    '--- Traffic points

    <Fact>
    Public Sub New_Traffic_point_is_added_through_the_traffic_form_and_reloaded()
        ' A point whose traffic is all unknown is reloaded too.
        Dim fo = Open(Sub() TestDb.Exec(Db, "INSERT INTO FLUJOS (ID, LatiY, LongX, GASOLINE_TRAFFIC, GNV_TRAFFIC, DIESEL_TRAFFIC) VALUES (0, -33.3, -70.3, NULL, NULL, NULL)"))
        ' No watcher is set yet, so a point at 0,0 must open no modal window, or the test would
        ' block.
        fo.addNewPointTraffic("0", "0")
        Chain(Sub(f)
                  Dim t = DirectCast(f, frmEditTraffic)
                  Assert.False(t.Button2.Visible) ' nothing to delete yet
                  ' Site index 1 is stored as SiteID_1 2 and named "Dos", PrimSec index 0 as 1,
                  ' and site index 2 as SiteID_2 3; an index maps to the id one above it.
                  t.cboSite1.SelectedIndex = 1
                  t.cboPrimSec1.SelectedIndex = 0
                  t.cboSite2.SelectedIndex = 2
                  t.txtxStreet.Text = "Alameda"
                  t.txtGas.Text = "1200"
                  ' GNV is left empty and is saved as 0, while PrimSec_2 stays empty.
                  t.txtDSL.Text = "300"
                  t.txtTerritorio.Text = "4"
                  t.txtOrder.Text = "7"
                  t.butsave.PerformClick()
              End Sub)
        ' The reload ends by showing the traffic markers, whose Push_Flujos_Markers is padded.
        UpToPaddedMapCall(Sub() fo.addNewPointTraffic("-33.45", "-70.65"))
        Assert.Equal("1,Dos,Alameda,-33.45,-70.65,2,1,3,,1200,0,300,4,7", Rows("select ID, Nombre_OUTL, StreetName, LatiY, LongX, SiteID_1, PrimSec_1, SiteID_2, PrimSec_2, GASOLINE_TRAFFIC, GNV_TRAFFIC, DIESEL_TRAFFIC, TC_Territory, TC_Order from FLUJOS where ID=1"))
        ' The count includes point 0, whose traffic is all unknown, and the new point, which got
        ' id 1, comes second.
        Assert.Equal(2, fo.Num_Flujos)
        Assert.Equal(-33.45, fo.FlujosLatitudes(1))
        Assert.True(fo.chTraffic.Checked)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Edit_Traffic_moves_edits_and_deletes_a_point()
        Dim fo = Open(Sub() TestDb.Exec(Db, "INSERT INTO FLUJOS (ID, Nombre_OUTL, StreetName, LatiY, LongX, SiteID_1, PrimSec_1, GASOLINE_TRAFFIC, GNV_TRAFFIC, DIESEL_TRAFFIC) VALUES (1, 'Uno', 'Alameda', -33.45, -70.65, 1, 1, 1200, 0, 300)"))
        ' The page reports point 1 dragged to a new position, which is saved before the edit.
        fo.Save_Flujos_Moved(1, "-33.46", "-70.66")
        Chain(Sub(f)
                  Dim t = DirectCast(f, frmEditTraffic)
                  Assert.Equal("1200", t.txtGas.Text)
                  ' The stored SiteID_1 of 1 shows as index 0.
                  Assert.Equal(0, t.cboSite1.SelectedIndex)
                  t.txtGas.Text = "900"
                  t.txtTerritorio.Text = "2"
                  t.butsave.PerformClick()
              End Sub)
        fo.Edit_Flujos(1)
        Assert.Equal("-33.46,-70.66,Uno,1,900,2", Rows("select LatiY, LongX, Nombre_OUTL, SiteID_1, GASOLINE_TRAFFIC, TC_Territory from FLUJOS"))
        ' Button2 deletes the point, and the message that follows is answered OK.
        Dim seen = Chain(Sub(f) DirectCast(f, frmEditTraffic).Button2.PerformClick(), Ok)
        fo.Edit_Flujos(1)
        Assert.Contains("DELETE IT!", seen(1)())
        Assert.Equal("", Rows("select ID from FLUJOS"))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Order_Traffic_numbers_the_points_in_click_order_from_1_each_time_it_is_ticked()
        Dim fo = Open(Sub() TestDb.Exec(Db, "INSERT INTO FLUJOS (ID, LatiY, LongX) VALUES (1, -33.45, -70.65), (2, -33.55, -70.75)"))
        ' Ticking starts the numbering, and each Edit_Flujos click gives the clicked point the
        ' next order.
        UpToPaddedMapCall(Sub() fo.chbOrderTraffic.Checked = True)
        fo.Edit_Flujos(2)
        fo.Edit_Flujos(1)
        ' Point 2 was clicked first, so it gets 1 and point 1 gets 2.
        Assert.Equal("1,2;2,1", Rows("select ID, TC_ORDER from FLUJOS order by ID"))
        Assert.Equal("Order Traffic:2", fo.chbOrderTraffic.Text)
        ' Unticking and ticking again restarts at 1, so point 1 gets 1 while point 2 keeps the 1
        ' it already had.
        UpToPaddedMapCall(Sub() fo.chbOrderTraffic.Checked = False)
        UpToPaddedMapCall(Sub() fo.chbOrderTraffic.Checked = True)
        fo.Edit_Flujos(1)
        Assert.Equal("1,1;2,1", Rows("select ID, TC_ORDER from FLUJOS order by ID"))
        fo.Dispose()
    End Sub

    '--- Support and DORVANEX menus

    <Fact>
    Public Sub Routing_lists_the_outlets_refuses_the_same_two_and_clears_the_route()
        Dim fo = Open()
        FormUpToPaddedMapCall(Sub() Click(fo, "RoutingToolStripMenuItem_Click"))
        Dim r = OpenForm(Of frmRouting)()
        ' Both lists hold the three outlets.
        Assert.Equal(3, r.ComboBox1.Items.Count)
        Assert.Equal(3, r.ComboBox2.Items.Count)
        Dim seen = Chain(Ok)
        ' Both lists start on the same outlet, so routing is refused.
        Click(r, "Button1_Click")
        Assert.Contains("the two outlet can't be the same", seen(0)())
        Assert.Equal({"ClearDisplayRouting()"}, MainWindow.MapCalls(Sub() Click(r, "Button3_Click")))
        FormUpToPaddedMapCall(Sub() Click(r, "Button2_Click")) ' Close reaches FormClosed's RoutingDistanceVisible
        r.Dispose()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Find_Address_finds_clears_remembers_the_address_and_opens_again_after_closing()
        ' The remembered address is cleared so the check below shows it was written by this test.
        DrareDor.My.MySettings.Default.Setting_Find_Address = ""
        Dim fo = Open()
        Click(fo, "FindAddressToolStripMenuItem_Click")
        Dim f = OpenForm(Of frmFindAddress)()
        f.TextBox1.Text = "Providencia 1234"
        Assert.Equal({"ClearFindAddress()"}, MainWindow.MapCalls(Sub() Click(f, "Button2_Click")))
        ' Button1 also clears the last result before it reaches the padded call.
        Assert.Equal({"ClearFindAddress()"}, UpToPaddedMapCall(Sub() Click(f, "Button1_Click")))
        ' Button3 closes the form and stores the typed address.
        Click(f, "Button3_Click")
        Assert.Equal("Providencia 1234", DrareDor.My.MySettings.Default.Setting_Find_Address)
        Click(fo, "FindAddressToolStripMenuItem_Click")
        f = OpenForm(Of frmFindAddress)()
        Assert.True(f.Visible)
        Assert.Equal("Providencia 1234", f.TextBox1.Text)
        f.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Check_Lat_Lon_from_Address_saves_each_answer_and_asks_for_the_next_until_finished()
        ' Outlets 1 and 2 get addresses and outlet 3 is marked missing.
        Dim fo = Open(Sub() TestDb.Exec(Db, "UPDATE OUTL SET ADDRESS = concat('Calle ', OUTL_ID), MISSING = (OUTL_ID = 3)"))
        UpToPaddedMapCall(Sub() Click(fo, "CheckLatLonFromAddressToolStripMenuItem_Click"))
        ' Each answer from the page is saved and the next outlet is asked for.
        UpToPaddedMapCall(Sub() fo.CheckLatLonFromAddress(1, "-33.41", "-70.61"))
        Dim seen = Chain(Ok)
        ' The answer for outlet 2 is the last, so a "finished" message is shown instead.
        fo.CheckLatLonFromAddress(2, "-33.51", "-70.71")
        Assert.Contains("finished", seen(0)())
        ' Outlet 3 is never asked for, so its new columns stay empty.
        Assert.Equal("1,-33.41,-70.61;2,-33.51,-70.71;3,,", Rows("select OUTL_ID, LATY_NUM_NEW, LONX_NUM_NEW from OUTL order by OUTL_ID"))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Isochrone_asks_the_map_at_the_selected_outlet()
        Dim fo = Open()
        fo.LoadOUTL()
        ' Index 1 picks an outlet whose position is looked up for the call.
        fo.ComboIconOUTL.SelectedIndex = 1
        ' ViewIsochrone(lat, lon) is padded: the outlet's position was found for it.
        UpToPaddedMapCall(Sub() Click(fo, "IsochroneToolStripMenuItem_Click"))
        fo.Dispose()
    End Sub
End Class
