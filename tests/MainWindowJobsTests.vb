Imports System.IO
Imports DrareDor

''' <summary>
''' The main window's outlet, layer, label, view, action, settings, photo and Chile jobs, each
''' driven through the handler the user or the page reaches, on a model database of its own.
''' </summary>
Public Class MainWindowJobsTests
    ''' <summary>
    ''' The program's shared default settings object; tests that change it restore it with
    ''' ResetSettings in a Finally block, because later tests read the same object.
    ''' </summary>
    Private Shared ReadOnly Settings As DrareDor.My.MySettings = DrareDor.My.MySettings.Default

    ''' <summary>The main window on drare_h6_name with three outlets; 603 has no coordinates.</summary>
    Private Shared Function Open(name As String, Optional market As String = "TEST MARKET", Optional more As String = Nothing) As form1
        ' Settings go back to defaults first, so a last view or active region saved by an earlier
        ' test does not shape this window.
        ResetSettings()
        Dim db = "drare_h6_" & name
        ' Fill runs inside MainWindow.Open after the model database exists and before form1 is
        ' built, so the outlets are already stored when LoadOUTL reads them.
        Dim fo = MainWindow.Open(db, market:=market, fill:=Sub() Fill(db, more))
        ' LoadOUTL is called by hand because Load stops at the licence; one pump lets the work it
        ' queued run.
        fo.LoadOUTL()
        TestDb.Pump(1)
        Return fo
    End Function

    Private Shared Sub Fill(db As String, more As String)
        ' 601 and 602 get coordinates through AddOutlet; 603 is inserted without LATY_NUM and
        ' LONX_NUM, which gives the outlet with no position.
        TestDb.AddOutlet(db, 601, "Uno", "SHELL", -33.5, -70.75, "R1", 10)
        TestDb.AddOutlet(db, 602, "Dos", "ESSO", -33.25, -70.5, "R2", 20)
        TestDb.Exec(db, "INSERT INTO OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, REGION, P1_VOL) VALUES (603, 'Tres', 'COPEC', 'R2', 30)")
        ' more is extra SQL run after the three outlets, such as label rows, CR rows or BOLICHES.
        If more IsNot Nothing Then TestDb.Exec(db, more)
    End Sub

    ''' <summary>
    ''' Defaults back in the settings file (Mono's settings store saves each setting not yet read as
    ''' empty and later reads it so); the catalogue stays on this machine.
    ''' </summary>
    Private Shared Sub ResetSettings()
        Settings.Reset()
        Settings.Catalogue_Host = "localhost"
    End Sub

    ''' <summary>The arguments of a map call as printed, without quotes.</summary>
    Private Shared Function Args(c As String) As String()
        ' inner is the text between the first "(" and the last ")": for CenterMap(-33.25,-70.5,10)
        ' it is -33.25,-70.5,10.
        Dim inner = c.Substring(c.IndexOf("("c) + 1, c.LastIndexOf(")"c) - c.IndexOf("("c) - 1)
        ' Each match is either a whole double-quoted run, commas inside kept, or a run with no
        ' comma; the quotes are then trimmed, so 1,"a,b" gives {1, a,b} as two items.
        Return Text.RegularExpressions.Regex.Matches(inner, """[^""]*""|[^,]+").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Value.Trim(""""c)).ToArray()
    End Function

    Private Shared Function Pushed(calls As List(Of String)) As List(Of String())
        ' One argument array per Push_Markers call, in push order; the tests index into it, for
        ' example a(2) for the name and a(9) for the label.
        Return calls.Where(Function(c) c.StartsWith("Push_Markers(")).Select(Function(c) Args(c)).ToList()
    End Function

    Private Shared Function Items(c As ComboBox) As String()
        ' The entries as the combo shows them, such as "602 / Dos".
        Return c.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    Private Shared Function Row(db As String, sql As String) As DataRow
        ' Adds the drare_h6_ prefix that Open used and returns the first row, so a query that
        ' finds nothing throws here.
        Return TestDb.Query("drare_h6_" & db, sql).Rows(0)
    End Function

    ''' <summary>Answers the next modal windows in turn (TestDb.WhenShown for a chain of them).</summary>
    Private Shared Function Dialogs(ParamArray answers As Action(Of Form)()) As List(Of String)
        ' seen is returned at once and filled later by the timer, so callers read it only after
        ' the code that shows the windows has run.
        Dim seen As New List(Of String)
        ' Windows already open now count as handled, so only those opened afterwards are answered.
        Dim handled As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        ' A WinForms timer ticks on the UI thread, so it keeps firing inside a modal window's own
        ' message loop; every 200 ms it looks for a visible modal window not yet answered.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso Not handled.Contains(x))
                               If f Is Nothing Then Return
                               handled.Add(f)
                               ' msgbox_text is read by reflection only where the window's type
                               ' has that private field; otherwise the third part is empty.
                               ' Entries read as type|title|text, which the tests match with
                               ' StartsWith or Contains.
                               Dim box = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                               seen.Add(f.GetType().Name & "|" & f.Text & "|" & If(box Is Nothing, "", box.GetValue(f)))
                               ' The n-th window gets the n-th answer; any window still visible
                               ' afterwards is closed here, so an answer may do nothing at all.
                               answers(seen.Count - 1)(f)
                               If f.Visible Then f.Close()
                               ' Polling stops once every answer is used; if fewer windows appear,
                               ' the timer keeps ticking.
                               If seen.Count = answers.Length Then t.Stop()
                           End Sub
        t.Start()
        Return seen
    End Function

    ''' <summary>
    ''' An answer that does nothing; Dialogs closes the window after it returns.
    ''' </summary>
    Private Shared Sub Shut(f As Form)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth first, each control before its children; used to find a
    ''' dialog's button by its text.
    ''' </summary>
    Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each x In AllControls(k)
                Yield x
            Next
        Next
    End Function

    <Fact>
    Public Sub Picking_an_outlet_centres_the_map_and_one_without_coordinates_asks_to_plot_it()
        Dim fo = Open("pick")
        ' Index 1 is 602 at -33.25,-70.5, so the first call centres the map there at zoom 10.
        Dim calls = MainWindow.MapCalls(Sub() fo.ComboIconOUTL.SelectedIndex = 1)
        Assert.Equal("CenterMap(-33.25,-70.5,10)", calls(0))

        ' Type-ahead offers the outlets whose "id / name" holds the text; picking one selects it.
        fo.ComboIconOUTL.Text = "Tr"
        ' Setting Text raises no key event, so the handler is called directly; "Tr" matches only
        ' "603 / Tres".
        MainWindow.Run(fo, "ComboIconOUTL_KeyUp", fo.ComboIconOUTL, New KeyEventArgs(Keys.R))
        Assert.Equal({"603 / Tres"}, fo.ListBox1.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        ' Armed before the pick, because the no-coordinates box is modal and would otherwise block
        ' the next line.
        Dim seen = Dialogs(AddressOf Shut)
        calls = MainWindow.MapCalls(Sub() fo.ListBox1.SelectedIndex = 0)
        ' Picking list entry 0 selects combo index 2, outlet 603; it has no position, so a box
        ' appears and no map call is made.
        Assert.Equal(2, fo.ComboIconOUTL.SelectedIndex)
        Assert.Contains("doesn't have lat and Long", seen.Single())
        Assert.Empty(calls)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Data_action_for_a_model_without_a_one_pager_says_so_and_leaves_no_timer_behind()
        Dim fo = Open("nodata")
        ' Data is chosen as a user would choose it; MapCalls only captures the console output.
        MainWindow.MapCalls(Sub() fo.cboActions.Text = "Data")
        ' MODEL is switched only after the action is chosen, and set back to LAGAS in Finally
        ' because it is a shared global.
        Utilities.MODEL = "OTHER"
        Dim failed As Exception = Nothing
        ' An exception raised later from a UI event reaches Application.ThreadException; catching
        ' it here lets the final assertion see one thrown while the 15 ticks are pumped.
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, e) failed = e.Exception
        AddHandler Application.ThreadException, h
        Try
            Dim seen = Dialogs(AddressOf Shut)
            fo.OUTL_Run_Action(602, "Dos")
            TestDb.Pump(15)
            Assert.Contains("No form for study", seen.Single())
        Finally
            RemoveHandler Application.ThreadException, h
            Utilities.MODEL = "LAGAS"
        End Try
        Assert.Null(failed)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Layer_boxes_switch_the_label_field_and_the_traffic_menu()
        Dim fo = Open("layers")
        ' The label field follows Labels before the page is told (ToggleOUTL).
        UpToPaddedMapCall(Sub() fo.Labels.Checked = True)
        Assert.True(fo.cboLabel.Enabled)
        UpToPaddedMapCall(Sub() fo.Labels.Checked = False)
        Assert.False(fo.cboLabel.Enabled)
        ' Turning traffic on makes the flow-update menu item available.
        UpToPaddedMapCall(Sub() fo.chTraffic.Checked = True)
        Assert.True(fo.UpdateFlujosToolStripMenuItem.Available)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Label_field_and_label_theme_push_the_values_and_five_classes_with_a_legend()
        ' Adds 604 and 605 with positions and volumes 40 and 50, plus four label rows of which
        ' Volume and Share are thematic; P2_VOL becomes P1_VOL / 100, giving 0.1 to 0.5.
        Dim fo = Open("labels", more:="INSERT INTO OUTL (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, REGION, P1_VOL) VALUES (604, 'Cuatro', -33.3, -70.6, 'R1', 40), (605, 'Cinco', -33.4, -70.6, 'R1', 50); " &
            "INSERT INTO OUTL_LABEL (NAMEID, English, Thematic) VALUES ('OUTL.OUTL_ID', 'Id', 0), ('OUTL.OUTL_NAME', 'Name', 0), ('OUTL.P1_VOL', 'Volume', 1), ('OUTL.P2_VOL', 'Share', 1); UPDATE OUTL SET P2_VOL = P1_VOL / 100")
        ' As Load fills the field after the licence check.
        fo.FillComboBox(fo.cboLabel, BD.QueryView("Select NameID, if(English = '',english,English) from OUTL_LABEL order by English", ""), True, "")
        fo.cboLabel.SelectedValue = "OUTL.OUTL_ID"
        ' flagLabel is a private field of form1, so it can only be set by reflection.
        GetType(form1).GetField("flagLabel", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(fo, True)

        Dim calls = MainWindow.MapCalls(Sub() fo.cboLabel.SelectedValue = "OUTL.OUTL_NAME")
        ' Argument 9 of each push is the label text; only the four outlets with positions are
        ' pushed.
        Assert.Equal({"Uno", "Dos", "Cuatro", "Cinco"}, Pushed(calls).Select(Function(a) a(9)))
        calls = MainWindow.MapCalls(Sub() fo.cboLabel.SelectedValue = "OUTL.P1_VOL")
        Assert.Equal({"10", "20", "40", "50"}, Pushed(calls).Select(Function(a) a(9)))

        ' Theme on keeps Volume; 10..50 (30 has no position) fall in one class each, highest first.
        calls = MainWindow.MapCalls(Sub() fo.chbThematichMarker.Checked = True)
        ' Argument 2 is the name, 4 the class and 10 the thematic flag. Cuatro's 40 falls in "> 30
        ' And <= 40", the second legend line, so it gets class 2; Cinco's 50 gets class 1.
        Assert.Equal({"Uno|5|2", "Dos|4|2", "Cuatro|2|2", "Cinco|1|2"}, Pushed(calls).Select(Function(a) a(2) & "|" & a(4) & "|" & a(10)))
        Dim legend = OpenForm(Of frmThematic)()
        Assert.Equal("Theme Variable: Volume", legend.Text)
        Assert.Equal({"> 40", "> 30 And <= 40", "> 20 And <= 30", "> 10 And <= 20", "<= 10"}, {legend.lbl1.Text, legend.lbl2.Text, legend.lbl3.Text, legend.lbl4.Text, legend.lbl5.Text})
        ' The marker pushes end with an Add_Markers_mgr call.
        Assert.StartsWith("Add_Markers_mgr(", calls.Last())
        ' A column of fractions keeps its thresholds: 0.1 to 0.5 fall in the same five classes.
        calls = MainWindow.MapCalls(Sub() fo.cboLabel.SelectedValue = "OUTL.P2_VOL")
        Assert.Equal({"Uno|5", "Dos|4", "Cuatro|2", "Cinco|1"}, Pushed(calls).Select(Function(a) a(2) & "|" & a(4)))
        legend = OpenForm(Of frmThematic)()
        ' The thresholds are shown on the column's own scale, 0.4 and 0.1.
        Assert.Equal({"> 0.4", "<= 0.1"}, {legend.lbl1.Text, legend.lbl5.Text})
        legend.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Map_type_zoom_history_and_the_view_kept_from_closing_to_the_next_page()
        Dim fo = Open("view")
        ' The items are added in the order Load would add them; the list index is what SetMapType
        ' receives, so TERRAIN gives 3 and DORVANEX2 gives 5.
        For Each t In {"ROAD", "SATELLITE", "HYBRID", "TERRAIN", "DORVANEX1", "DORVANEX2", "arcgis"}
            fo.MapView.Items.Add(t)
        Next
        Assert.Equal({"SetMapType(3)"}, MainWindow.MapCalls(Sub() fo.MapView.Text = "TERRAIN"))
        Assert.False(fo.tsZoom16.Available)
        MainWindow.MapCalls(Sub() fo.MapView.Text = "DORVANEX2")
        ' DORVANEX2 hides zoom 19 but keeps 18 and 16, while TERRAIN hid 16.
        Assert.Equal({False, True, True}, {fo.tsZoom19.Available, fo.tsZoom18.Available, fo.tsZoom16.Available})

        ' The page reports each move and zoom; "Previous" goes back one step.
        fo.MapCenter("(-33.5, -70.75)")
        fo.setZoom("12")
        fo.MapCenter("(-33.25, -70.5)")
        fo.setZoom("14")
        Assert.Equal("    Zoom = 14", fo.ToolStripStatusLabel2.Text)
        ' The current zoom button is LightSteelBlue and the previous one RoyalBlue.
        Assert.Equal({Drawing.Color.LightSteelBlue, Drawing.Color.RoyalBlue}, {fo.tsZoom14.BackColor, fo.tsZoom12.BackColor})
        Dim calls = MainWindow.MapCalls(Sub() fo.ToolStripStatusLabel5.PerformClick())
        ' Previous returns to the first step, -33.5,-70.75 at zoom 12.
        Assert.Equal({"CenterMap(-33.5,-70.75,12)", "zoomMap(12,-70.75,12)"}, calls)

        ' Closing keeps the view even when the exit is refused; the next page starts there.
        Try
            ' No answers the exit question, which refuses the close.
            Dim seen = Dialogs(Sub(f) f.DialogResult = DialogResult.No)
            Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
            ' The handler is called directly with UserClosing; Cancel starts False, and the
            ' refusal sets it to True.
            MainWindow.Run(fo, "form1_FormClosing", fo, closing)
            Assert.Contains("Are you sure", seen.Single())
            Assert.True(closing.Cancel)
            ' The last centre and zoom, -33.25,-70.5 at 14, are saved as singles even though the
            ' exit was refused.
            Assert.Equal({-33.25F, -70.5F, 14.0F}, {Settings.Last_Lat, Settings.Last_Lon, CSng(Settings.Last_Zoom)})
            Assert.Equal("DORVANEX2", Settings.Setting_last_Map)
            ' The map type and the selection are changed so that the next page can only start from
            ' what was saved: SetMapType(5) is DORVANEX2.
            fo.MapView.Text = "ROAD"
            fo.ComboIconOUTL.SelectedIndex = -1
            calls = UpToPaddedMapCall(Sub() MainWindow.Run(fo, "webBrowser_DocumentCompleted", Nothing, Nothing))
            Assert.Equal({"Settings_Cluster_Zoom(12)", "Setting_Label_Zoom(14)", "CenterMap(-33.5,-70.75,14)", "SetMapType(5)"}, calls.Take(4))
            ' The last call centres on the saved -33.25,-70.5 at zoom 14.
            Assert.Equal("CenterMap(-33.25,-70.5,14)", calls.Last())
        Finally
            ResetSettings()
        End Try
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Outlet_actions_open_the_one_pager_relocate_the_outlet_and_draw_the_trade_area()
        ' One CR row from 601 to 602; the T.A. part below draws from it.
        Dim fo = Open("actions", more:="INSERT INTO CR (FR_OUTL_ID, TO_OUTL_ID, CONV_RATE) VALUES (601, 602, 0.5)")
        ' Data through "...": the model's one-pager of the selected outlet.
        fo.ComboIconOUTL.SelectedIndex = 0
        Dim calls = MainWindow.MapCalls(Sub() fo.cboActions.Text = "Data")
        Assert.Equal("Push_Add_Perimeter(0,0.621371192237334,Blue,0,0.25,0,0,0,0)", calls.Single().Replace("""", ""))
        ' butOpen is the "..." button; with Data chosen, it opens the one-pager of the selected
        ' outlet.
        MainWindow.Run(fo, "butOpen_Click", Nothing, EventArgs.Empty)
        Dim pager = OpenForm(Of frmOnePAGERgasLat)()
        Assert.Equal("Outlet Data - 601", pager.Text)
        ' The grid lists field name and value pairs.
        Assert.Contains(pager.dgvData.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells(0).Value = "OUTL_NAME" AndAlso r.Cells(1).Value = "Uno")
        pager.Close()

        ' A marker click with Data: that outlet's one-pager, on top for a second.
        fo.OUTL_Run_Action(602, "Dos")
        pager = OpenForm(Of frmOnePAGERgasLat)()
        Assert.Equal("Outlet Data - 602", pager.Text)
        Assert.True(pager.TopMost)
        ' After 13 pumped ticks the one-pager is no longer on top.
        TestDb.Pump(13)
        Assert.False(pager.TopMost)
        pager.Close()

        ' Relocate: the choice loads the boundaries (LoadBoundaries shows Mono's exception from its
        ' last, padded page call in a box), "..." asks and arms a point, the page's click saves it.
        Dim seen = Dialogs(AddressOf Shut)
        calls = MainWindow.MapCalls(Sub() fo.cboActions.Text = "Relocate")
        Assert.Equal({"INI_BOUNDERIES()", "Push_Add_Perimeter(0,0.621371192237334,Blue,0,0.25,0,0,0,1)"}, calls.Select(Function(c) c.Replace("""", "")))
        ' Yes confirms the relocation question.
        seen = Dialogs(Sub(f) f.DialogResult = DialogResult.Yes)
        UpToPaddedMapCall(Sub() MainWindow.Run(fo, "butOpen_Click", Nothing, EventArgs.Empty))
        Assert.Contains("re-locate this store? 601 / Uno", seen.Single())
        ' addNewPoint is what the page calls on a click; it writes the point to OUTL and to
        ' Latitudes(0).
        UpToPaddedMapCall(Sub() fo.addNewPoint("-33.45", "-70.65"))
        Dim r1 = Row("actions", "SELECT LATY_NUM, LONX_NUM FROM OUTL WHERE OUTL_ID = 601")
        Assert.Equal({-33.45, -70.65, -33.45}, {r1(0), r1(1), fo.Latitudes(0)})

        ' T.A. from the CR table: four corners round the outlet and round its competitor.
        Try
            ' TA_Source "1" takes the trade area from the CR table; ResetSettings in Finally puts
            ' it back.
            Settings.TA_Source = "1"
            MainWindow.MapCalls(Sub() fo.cboActions.Text = "T.A.")
            calls = UpToPaddedMapCall(Sub() fo.OUTL_Run_Action(601, "Uno"))
            ' Eight calls: four corners round 601 and four round 602, its CR competitor.
            Assert.Equal(8, calls.Count)
            ' A corner is the outlet's position shifted by 0.0005: 601, now at -33.45,-70.65,
            ' gives -33.4505,-70.6505. The last argument is 0 for the outlet and 1 for the
            ' competitor; 602 at -33.25,-70.5 gives -33.2495,-70.4995.
            Assert.Equal({"-33.4505", "-70.6505", "0"}, Args(calls(0)))
            Assert.Equal({"-33.2495", "-70.4995", "1"}, Args(calls(5)))
            ' No CR rows: only the plain perimeter (TAwithoutCR).
            Assert.Empty(UpToPaddedMapCall(Sub() fo.OUTL_Run_Action(602, "Dos")))
        Finally
            ResetSettings()
        End Try
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub New_outlet_from_the_menu_or_a_map_click_is_stored_and_a_dragged_outlet_saved()
        Dim fo = Open("newoutl")
        Dim seen = Dialogs(AddressOf Shut)
        ' The menu adds 604 with no coordinates and opens its one-pager; the combo grows to four.
        fo.tsmNew.PerformClick()
        Assert.StartsWith("frmOnePAGERgasLat|Outlet Data - 604|", seen.Single())
        Assert.True(IsDBNull(Row("newoutl", "SELECT LATY_NUM FROM OUTL WHERE OUTL_ID = 604")(0)))
        Assert.Equal(4, fo.ComboIconOUTL.Items.Count)

        ' The New Outlet box arms the page (boundaries, NewOUTL); the page's click stores the point.
        seen = Dialogs(AddressOf Shut, AddressOf Shut)
        UpToPaddedMapCall(Sub() fo.chbNewOUTL.Checked = True)
        ' The page's click stores the point, clears the New Outlet box and adds "605 / ", whose
        ' name is empty.
        UpToPaddedMapCall(Sub() fo.addNewPointOUTL("-33.45", "-70.65"))
        Assert.StartsWith("frmOnePAGERgasLat|Outlet Data - 605|", seen(1))
        Dim r = Row("newoutl", "SELECT LATY_NUM, LONX_NUM FROM OUTL WHERE OUTL_ID = 605")
        ' Compared to four decimal places.
        Assert.Equal(-33.45, CDbl(r(0)), 4)
        Assert.Equal(-70.65, CDbl(r(1)), 4)
        Assert.False(fo.chbNewOUTL.Checked)
        Assert.Equal("605 / ", Items(fo.ComboIconOUTL)(4))

        ' With dragging on, Save_OUTL_Moved writes the coordinates and sets MOVED to 1.
        UpToPaddedMapCall(Sub() fo.chbDragOUTL.Checked = True)
        fo.Save_OUTL_Moved(601, "-33.41", "-70.61")
        r = Row("newoutl", "SELECT LATY_NUM, LONX_NUM, MOVED FROM OUTL WHERE OUTL_ID = 601")
        Assert.Equal({-33.41, -70.61, 1}, {r(0), r(1), CInt(r(2))})
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Distance_calculator_and_Create_TA_exclude_each_other()
        Dim fo = Open("distance")
        Assert.Equal({"DistanceCalculator(True,True)"}, MainWindow.MapCalls(Sub() fo.chbDistanceCalculator.Checked = True))
        ' Drawing a polygon clears the old one and switches the calculator off, which shows Save.
        Assert.Equal({"ClearPoly()", "DistanceCalculator(True,False)"}, MainWindow.MapCalls(Sub() fo.cbPlotPoly.Checked = True))
        Assert.Equal({False, True}, {fo.chbDistanceCalculator.Checked, fo.tsmSavePlotPoly.Available})
        ' Checking the calculator again sends off and then on, unchecks the polygon and hides
        ' Save.
        Assert.Equal({"DistanceCalculator(False,False)", "DistanceCalculator(True,True)"}, MainWindow.MapCalls(Sub() fo.chbDistanceCalculator.Checked = True))
        Assert.Equal({False, False}, {fo.cbPlotPoly.Checked, fo.tsmSavePlotPoly.Available})
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Active_product_reloads_the_outlets_with_that_products_brand()
        ' P2_BR_NAME becomes "GAS-" plus the id, such as GAS-601.
        Dim fo = Open("product", more:="UPDATE OUTL SET P2_BR_NAME = CONCAT('GAS-', OUTL_ID)")
        ' An item as Load builds them from PRODS.
        Dim item = fo.DDLPRODUCT.DropDownItems.Add("DSL", Nothing, AddressOf fo.Product_handle_Click)
        ' With Tag 2, the pushed brands (argument 4) come from P2_BR_NAME.
        item.Tag = 2
        ' Sets the centre that the reload returns to; setZoom was never called in this window, so
        ' the zoom is 0.
        fo.MapCenter("(-33.5, -70.75)")
        Dim calls = MainWindow.MapCalls(Sub() item.PerformClick())
        Assert.Equal("Active Product: DSL", fo.tsLabelProduct.Text)
        Assert.Equal({"GAS-601", "GAS-602"}, Pushed(calls).Select(Function(a) a(4)))
        Assert.Equal("CenterMap(-33.5,-70.75,0)", calls.Last())
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Settings_push_changed_zooms_and_a_new_language_retranslates_the_window()
        ' Translation rows for two of the window's texts, so the Spanish text can be checked after
        ' the change.
        Dim fo = Open("settings", more:="INSERT INTO TRANSLATIONS (ID, TEXTO, English, Spanish) VALUES (1, 'Labels', 'Labels', 'Etiquetas'), (2, 'Logos', 'Logos', 'Logotipos')")
        Try
            Dim seen = Dialogs(Sub(f)
                                   Dim s = CType(f, frmSettings)
                                   s.ComboBox1.SelectedItem = "Spanish"
                                   s.NumericUpDown1.Value = 9
                                   ' The answer picks Spanish and cluster zoom 9, then confirms
                                   ' with Button1.
                                   s.Button1.PerformClick()
                               End Sub)
            Dim calls = MainWindow.MapCalls(Sub() fo.SettingsToolStripMenuItem.PerformClick())
            Assert.StartsWith("frmSettings|Settings|", seen.Single())
            ' Only the changed zoom is pushed to the page.
            Assert.Equal({"Settings_Cluster_Zoom(9)"}, calls)
            Assert.Equal("Spanish", Utilities.Language)
            Assert.Equal({"Etiquetas", "Logotipos"}, {fo.Labels.Text, fo.OUTL.Text})
        Finally
            ResetSettings()
            ' Language is a shared global, so it is set back here.
            Utilities.Language = "English"
        End Try
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Active_region_reloads_only_that_regions_outlets_and_none_reloads_all()
        Dim fo = Open("regions")
        Dim wasChecked = False
        ' pick builds an answer that records whether region item 1 was already checked, sets it to
        ' check and confirms.
        Dim pick = Function(check As Boolean) CType(Sub(f As Form)
                                                        Dim a = CType(f, frmActiveRegions)
                                                        wasChecked = a.CheckedListBox1.GetItemChecked(1)
                                                        a.CheckedListBox1.SetItemChecked(1, check)
                                                        a.Button1.PerformClick()
                                                    End Sub, Action(Of Form))
        Try
            Dim seen = Dialogs(pick(True))
            fo.ActiveRegionsToolStripMenuItem1.PerformClick()
            Assert.StartsWith("frmActiveRegions|Active Regions|", seen.Single())
            ' Item 1 is R2; the filter is kept in the settings as a WHERE fragment.
            Assert.Equal("OUTL.REGION = 'R2'", Settings.Setting_Active_Region_String)
            Assert.Equal({"602 / Dos", "603 / Tres"}, Items(fo.ComboIconOUTL))
            Assert.EndsWith("Active Region:  'R2'", fo.Text)

            ' The second pass unchecks R2: wasChecked shows the first choice was kept, and all
            ' three outlets come back.
            Dialogs(pick(False))
            fo.ActiveRegionsToolStripMenuItem1.PerformClick()
            Assert.True(wasChecked)
            Assert.Equal(3, fo.ComboIconOUTL.Items.Count)
        Finally
            ResetSettings()
            ' A shared global the region choice can change, cleared for later tests.
            Utilities.gTreeCheckNodeWhere = ""
        End Try
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Photos_show_the_outlets_pictures_copy_one_and_change_their_order()
        Dim fo = Open("photos")
        ' Photos are named id plus letter plus .JPG; widths 10 and 20 tell A from C.
        Directory.CreateDirectory(Utilities.Photos_Dir)
        For Each p In {"A|10", "C|20"}
            Using b As New Drawing.Bitmap(CInt(p.Substring(2)), 5)
                b.Save(Utilities.Photos_Dir & "601" & p(0) & ".JPG", Drawing.Imaging.ImageFormat.Jpeg)
            End Using
        Next
        fo.ComboIconOUTL.SelectedIndex = 0
        MainWindow.MapCalls(Sub() fo.cboActions.Text = "Photo")
        MainWindow.Run(fo, "butOpen_Click", Nothing, EventArgs.Empty)
        Dim ph = OpenForm(Of MyPhotos)()
        Assert.Equal("PHOTOS OF OUTL (601)", ph.Text)
        ' The first photo, A, is shown.
        Assert.Equal(10, ph.PictureBox1.Image.Width)
        TestDb.Pump(35)
        Assert.Equal({True, False, True, False}, {ph.ToolStripButton1.Available, ph.ToolStripButton2.Available, ph.ToolStripButton3.Available, ph.ToolStripButton4.Available})
        ' Button3 moves on to C, which is 20 wide.
        ph.ToolStripButton3.PerformClick()
        Assert.Equal(20, ph.PictureBox1.Image.Width)
        ' Button1 copies the photo to the clipboard.
        ph.Button1.PerformClick()
        Assert.True(Clipboard.ContainsImage())

        ' Sort order: C moved up takes the letter A.
        Dim seen = Dialogs(Sub(f)
                               Dim s = CType(f, frmPhotoSortOrder)
                               ' Selects C, then presses Button1 and Button3; afterwards A has C's
                               ' width, 20, and C has 10.
                               s.ListBox1.SelectedIndex = 1
                               s.Button1.PerformClick()
                               s.Button3.PerformClick()
                           End Sub)
        ph.Button2.PerformClick()
        Assert.StartsWith("frmPhotoSortOrder|Photo Sort Order (601)|", seen.Single())
        For Each p In {"A|20", "C|10"}
            Using img = Drawing.Image.FromFile(Utilities.Photos_Dir & "601" & p(0) & ".JPG")
                Assert.Equal(CInt(p.Substring(2)), img.Width)
            End Using
        Next
        ph.Close()
        fo.Dispose()
    End Sub

    ''' <summary>A one-sheet .xlsx (a zip of XML parts); cells are numbers, dates (style 1) or text.</summary>
    Private Shared Function Xlsx(ParamArray rows As Object()()) As String
        ' The common prefix of the Open XML namespace URIs.
        Const ns = "http://schemas.openxmlformats.org/"
        ' Strings become inline-string cells, dates become OLE Automation dates with style 1, and
        ' anything else becomes a plain value: 790 becomes <c><v>790</v></c>, and 10 January 2024
        ' becomes 45301.
        Dim sheet = String.Concat(rows.Select(Function(r) "<row>" & String.Concat(r.Select(Function(v) If(TypeOf v Is String, "<c t=""inlineStr""><is><t>" & v & "</t></is></c>", If(TypeOf v Is Date, "<c s=""1""><v>" & CDate(v).ToOADate() & "</v></c>", "<c><v>" & v & "</v></c>")))) & "</row>"))
        Dim file = Path.Combine(Path.GetTempPath(), "h6-prices.xlsx")
        Using z As New Ionic.Zip.ZipFile()
            z.AddEntry("xl/workbook.xml", "<workbook xmlns=""" & ns & "spreadsheetml/2006/main"" xmlns:r=""" & ns & "officeDocument/2006/relationships""><sheets><sheet name=""Prices"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
            ' {0} is the id, {1} the relationship type and {2} the target; rId1 is the sheet named
            ' in workbook.xml, and rId2 is the styles part.
            Dim rel = "<Relationship Id=""rId{0}"" Type=""" & ns & "officeDocument/2006/relationships/{1}"" Target=""{2}""/>"
            z.AddEntry("xl/_rels/workbook.xml.rels", "<Relationships xmlns=""" & ns & "package/2006/relationships"">" & String.Format(rel, 1, "worksheet", "worksheets/sheet1.xml") & String.Format(rel, 2, "styles", "styles.xml") & "</Relationships>")
            ' Two cell formats: index 0 is general, and index 1 is built-in format 14, a date,
            ' which s="1" selects.
            z.AddEntry("xl/styles.xml", "<styleSheet xmlns=""" & ns & "spreadsheetml/2006/main""><cellXfs count=""2""><xf numFmtId=""0""/><xf numFmtId=""14"" applyNumberFormat=""1""/></cellXfs></styleSheet>")
            z.AddEntry("xl/worksheets/sheet1.xml", "<worksheet xmlns=""" & ns & "spreadsheetml/2006/main""><sheetData>" & sheet & "</sheetData></worksheet>")
            z.Save(file)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub Chile_price_import_fills_PRICE_and_the_outlets_latest_prices_and_the_switch_shows_Boliches()
        ' Market CHILE; more adds one Boliche with coordinates.
        Dim fo = Open("chile", "CHILE", "INSERT INTO BOLICHES (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM) VALUES (651, 'Bolicho', -33.6, -70.8)")
        Dim jan10 As New Date(2024, 1, 10), jan5 As New Date(2024, 1, 5)
        ' 601 has G93 on both days (790, then 800) and G95 on the 10th; 602 has PD on the 5th and
        ' G93 on the 10th.
        fo.txtOpenOldXLSfile.Text = Xlsx({"OUTL", "DATE", "PRODUCT", "PRICE"}, {601, jan5, "G93", 790}, {601, jan10, "G93", 800}, {601, jan10, "G95", 850}, {602, jan5, "PD", 600}, {602, jan10, "G93", 700})
        ' The file dialog opens on the file named in the box beside the button; Open takes it.
        Dim seen = Dialogs(Sub(f) CType(AllControls(f).First(Function(c) c.Text = "Open"), Button).PerformClick(), AddressOf Shut)
        MainWindow.Run(fo, "butOpenOldXLS_Click", Nothing, EventArgs.Empty)
        Assert.Contains("finished", seen(1))
        ' Each of the five data rows goes into PRICE; the header row does not.
        Assert.Equal(5, TestDb.Query("drare_h6_chile", "SELECT * FROM PRICE").Rows.Count)
        Dim o = TestDb.Query("drare_h6_chile", "SELECT PRICE_G93, PRICE_G95, PRICE_PD, PRICE_DATE FROM OUTL ORDER BY OUTL_ID")
        ' 602's PD is stored though its G93 is newer.
        Assert.Equal({800, 850, jan10, 600, 700, jan10}, {o.Rows(0)(0), o.Rows(0)(1), o.Rows(0)(3), o.Rows(1)(2), o.Rows(1)(0), o.Rows(1)(3)})
        ' The PRICE_TEMP work table is gone after the import.
        Assert.Empty(TestDb.Query("drare_h6_chile", "SHOW TABLES LIKE 'PRICE_TEMP'").Rows)

        ' The switch shows the Boliches on the map and in the list; a new outlet goes there too.
        Dim calls = MainWindow.MapCalls(Sub() MainWindow.Run(fo, "butChileBoliche_Click", Nothing, EventArgs.Empty))
        Assert.Equal({"CHILE BOLICHES", "Switch EDS"}, {Utilities.Market_Name, fo.butChileBoliche.Text})
        Assert.Equal("InitializeAll()", calls(0))
        ' Argument 2 of the second call is the Boliche's name.
        Assert.Equal("Bolicho", Args(calls(1))(2))
        Assert.Equal({"651 / Bolicho"}, Items(fo.ComboIconOUTL))
        ' In Boliche mode, New takes 652, the next id after 651, stores it in BOLICHES and opens
        ' frmOnePagerOil.
        fo.tsmNew.PerformClick()
        Dim pager = OpenForm(Of frmOnePagerOil)()
        Assert.Equal("Outlet Data - 652", pager.Text)
        Assert.Equal(652, Row("chile", "SELECT OUTL_ID FROM BOLICHES WHERE OUTL_ID = 652")(0))
        pager.Close()
        ' Switching back restores CHILE and the three outlets.
        MainWindow.MapCalls(Sub() MainWindow.Run(fo, "butChileBoliche_Click", Nothing, EventArgs.Empty))
        Assert.Equal("CHILE", Utilities.Market_Name)
        Assert.Equal(3, fo.ComboIconOUTL.Items.Count)

        ' The Boliches load with OUTL empty. The first Boliche has no coordinates, so the marker load
        ' asks to plot it and stops at its padded page call; a later pick still centres the map.
        TestDb.Exec("drare_h6_chile", "DELETE FROM OUTL; INSERT INTO BOLICHES (OUTL_ID, OUTL_NAME) VALUES (650, 'Sin')")
        seen = Dialogs(AddressOf Shut)
        MainWindow.MapCalls(Sub() MainWindow.Run(fo, "butChileBoliche_Click", Nothing, EventArgs.Empty))
        Assert.Contains("doesn't have lat and Long", seen.Single())
        ' The combo holds 650, 651 and 652.
        Assert.Equal(3, fo.ComboIconOUTL.Items.Count)
        ' Index 1 is 651, Bolicho at -33.6,-70.8.
        Assert.Equal("CenterMap(-33.6,-70.8,10)", MainWindow.MapCalls(Sub() fo.ComboIconOUTL.SelectedIndex = 1).FirstOrDefault())
        fo.Dispose()
    End Sub
End Class
