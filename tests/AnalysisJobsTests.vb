Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports DrareDor

''' <summary>
''' File ▸ Tree Region and File ▸ Analysis (whole market), Query ▸ Query Builder, Support ▸ Translations,
''' Theme ▸ Region, and DORVANEX ▸ Market Quality Control, Concax hull, Distances, Migrar and insert
''' boundaries from kml.
''' </summary>
Public Class AnalysisJobsTests
    Implements IDisposable
    ''' <summary>
    ''' Covers instance members whether or not they are public, so Modals can read the msgbox_text
    ''' field off a message box window.
    ''' </summary>
    Private Const Flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>
    ''' Taken when the instance is built. xUnit builds a new instance for each test, so Dispose
    ''' closes only the forms that test opened.
    ''' </summary>
    Private ReadOnly shownBefore As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
    ''' <summary>
    ''' Set by Open and disposed last in Dispose. It stays Nothing if the test fails before Open
    ''' returns.
    ''' </summary>
    Private main As form1

    ''' <summary>
    ''' Keeps the window in main so Dispose can close it even when an assertion fails part way
    ''' through the test.
    ''' </summary>
    Private Function Open(db As String, Optional model As String = "LAGAS", Optional market As String = "TEST MARKET", Optional fill As Action = Nothing) As form1
        main = MainWindow.Open(db, model, market, fill)
        Return main
    End Function

    ''' <summary>Closes the windows the test opened, and its main window.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the list first, because disposing a form takes it out of
        ' Application.OpenForms while the loop runs.
        For Each f In Application.OpenForms.Cast(Of Form).Except(shownBefore).ToList()
            f.Dispose()
        Next
        ' main is Nothing if Open was never reached.
        main?.Dispose()
    End Sub

    ' Outlets 1-3 are the base case in two regions; 4 is a project (type 7) whose tactic gas volume replaces its own.
    Private Shared Sub FillOutlets(db As String)
        TestDb.AddOutlet(db, 1, "Uno", "SHELL", -33.4, -70.6, "R1", 100)
        TestDb.AddOutlet(db, 2, "Dos", "SHELL", -33.5, -70.7, "R2", 300)
        TestDb.AddOutlet(db, 3, "Tres", "ESSO", -33.6, -70.8, "R1", 500)
        TestDb.AddOutlet(db, 4, "Cuatro", "COPEC", -33.7, -70.9, "R1", 400)
        ' The second product takes the same brand and half the volume: 50, 150, 250 and 200 for
        ' outlets 1 to 4. The second block of numbers in the tests comes from these.
        TestDb.Exec(db, "UPDATE OUTL SET P2_BR_NAME=P1_BR_NAME, P2_VOL=P1_VOL/2")
        ' Only outlet 4 becomes a project. Its tactic volume of 600 is what the Projects node
        ' counts in place of its 400.
        TestDb.Exec(db, "UPDATE OUTL SET TYPE_OF_OPERATION=7, P1_VOL_TAC=600 WHERE OUTL_ID=4")
    End Sub

    ''' <summary>
    ''' The tree forms give their grid AutoSize, which Mono's DataGridView answers by repainting without
    ''' end once the message loop runs (a map call or a message box): the test turns it off.
    ''' </summary>
    Private Shared Function OpenedTree(Of T As Form)() As T
        Dim f = OpenForm(Of T)()
        CType(Member(f, "DataGridView1"), DataGridView).AutoSize = False
        Return f
    End Function

    ''' <summary>
    ''' Each name in path is looked up among the children of the node found for the previous name,
    ''' starting from the tree's roots. An empty path gives Nothing.
    ''' </summary>
    Private Shared Function Node(f As Form, ParamArray path As String()) As TreeNode
        Dim nodes = CType(Member(f, "TreeView1"), TreeView).Nodes
        Dim n As TreeNode = Nothing
        For Each p In path
            ' First throws when no child has this text, so a wrong path fails the test at the step
            ' that is missing.
            n = nodes.Cast(Of TreeNode).First(Function(x) x.Text = p)
            nodes = n.Nodes
        Next
        Return n
    End Function

    ''' <summary>
    ''' Calls the form's node-click handler directly, with the node's own tree as sender and one
    ''' click of button b at (0, 0). The default is a left click; passing Right sets the outlet that
    ''' the context menu acts on.
    ''' </summary>
    Private Shared Sub ClickNode(f As Form, n As TreeNode, Optional b As MouseButtons = MouseButtons.Left)
        MainWindow.Run(f, "TreeView1_NodeMouseClick", n.TreeView, New TreeNodeMouseClickEventArgs(n, b, 1, 0, 0))
    End Sub

    ''' <summary>
    ''' Reads the DataTable the form bound to the grid. A grid with no source gives Nothing, and a
    ''' source of any other type makes CType throw.
    ''' </summary>
    Private Shared Function Grid(f As Form, Optional name As String = "DataGridView1") As DataTable
        Return CType(CType(Member(f, name), DataGridView).DataSource, DataTable)
    End Function

    ''' <summary>The first n values of the row whose first value is key, numbers rounded to 2 decimals.</summary>
    Private Shared Function Row(t As DataTable, key As String, n As Integer) As String
        ' Matches on the text of column 0, where a DBNull key reads as an empty string. First
        ' throws if no row matches.
        Return Vals(t.Rows.Cast(Of DataRow).First(Function(x) x(0).ToString() = key), n)
    End Function

    Private Shared Function Vals(r As DataRow, n As Integer) As String
        ' Strings and DBNull are written as their text, and DBNull gives an empty field. Every
        ' other value goes through CDbl and Math.Round to 2 places (ties to even) in the invariant
        ' culture. So 400/900*100 gives "44.44", 200.0 gives "200", and a null gives the empty
        ' field in "2||||||300|150|0". An n past the last column throws.
        Return String.Join("|", Enumerable.Range(0, n).Select(Function(i) If(TypeOf r(i) Is String OrElse IsDBNull(r(i)), r(i).ToString(), Math.Round(CDbl(r(i)), 2).ToString(CultureInfo.InvariantCulture))))
    End Function

    ''' <summary>
    ''' Runs a job and closes every modal window it opens, in turn, after giving it the next answer;
    ''' returns the text of each message box, or the type and title of each other window.
    ''' </summary>
    Private Shared Function Modals(job As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        ' seen grows by one entry for each modal window, in the order the windows appear, and its
        ' count also picks that window's answer. failure keeps the first error an answer throws.
        Dim seen As New List(Of String), done As New List(Of Form), failure As Exception = Nothing
        ' Windows that were open before the job, such as the form that starts it, are never
        ' answered or closed.
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        ' A Windows Forms timer ticks on this thread only while messages are pumped, which
        ' ShowDialog and message boxes do. So each tick runs inside the job's modal loop every 200
        ' ms, and closing the window lets the job go on from where it waited.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    ' done keeps a window that is still open at a later tick from being counted
                    ' again.
                    If Not before.Contains(f) AndAlso Not done.Contains(f) AndAlso f.Visible AndAlso f.Modal Then
                        done.Add(f)
                        Dim box = f.GetType().GetField("msgbox_text", Flags)
                        ' A window type with a msgbox_text field, as the message box window has
                        ' here, adds that field's text. Any other window adds its type and title,
                        ' for example "frmQueryLoad|Load Query" or "Form|Name:".
                        seen.Add(If(box Is Nothing, f.GetType().Name & "|" & f.Text, box.GetValue(f)))
                        Try
                            ' The nth modal window gets answers(n-1). Past the end of the list, or
                            ' where the answer is Nothing, the window is only closed.
                            If seen.Count <= answers.Length AndAlso answers(seen.Count - 1) IsNot Nothing Then answers(seen.Count - 1)(f)
                        Catch ex As Exception
                            ' The error is held until the job ends, so it reaches the test instead
                            ' of escaping from the message loop inside the tick.
                            failure = If(failure, ex)
                        End Try
                        ' An answer that sets DialogResult, as Typed does, has already ended the
                        ' modal loop. Otherwise Close ends it, with Cancel as the result.
                        If f.Visible Then f.Close()
                        ' Only one window is handled per tick, so two windows that appear close
                        ' together still get their answers in order.
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
        Try
            job()
        Finally
            ' Stopped even when the job throws, so no later tick reaches the windows of a later
            ' step or test.
            t.Stop()
        End Try
        If failure IsNot Nothing Then Throw failure
        Return seen
    End Function

    ''' <summary>
    ''' Fills the first TextBox of an input window and sets OK, which closes the modal box. First
    ''' throws if the window has no TextBox.
    ''' </summary>
    Private Shared Sub Typed(box As Form, text As String)
        box.Controls.OfType(Of TextBox).First().Text = text
        box.DialogResult = DialogResult.OK
    End Sub

    <Fact>
    Public Sub Tree_region_shows_brand_shares_of_the_market_and_a_region_the_outlets_and_one_outlet()
        Dim db = "drare_h8_region"
        Dim fo = Open(db, fill:=Sub() FillOutlets(db))
        Click(fo, "TreeToolStripMenuItem_Click")
        Dim f = OpenedTree(Of frmTreeRegion)()
        Dim root = Node(f, "REGIONS - BASE CASE")
        ' OrderBy makes the check independent of the order in which the tree lists the regions.
        Assert.Equal({"R1", "R2"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))

        ' The project (outlet 4) stays out of the base case: shares of 3 outlets and 900 of gas.
        ClickNode(f, root)
        Dim t = Grid(f)
        ' Outlets 1 and 2 share this brand: 100+300 = 400 of 900, the average is 200, 2 of 3
        ' outlets is 66.67, 400/900 is 44.44 and 44.44/66.67 is 0.67. The next block repeats this
        ' for the second volumes, where 50+150 = 200 of 450.
        Assert.Equal("SHELL|2|200|400|66.67|44.44|0.67|2|100|200|66.67|44.44|0.67|2", Row(t, "SHELL", 14))
        ' Outlet 3 alone: 500 of 900 is 55.56, 1 of 3 outlets is 33.33, and 55.56/33.33 is 1.67.
        Assert.Equal("ESSO|1|500|500|33.33|55.56|1.67", Row(t, "ESSO", 7))
        ' The average of 350 is the mean of the brand averages, (200+500)/2, not 900/3 = 300.
        ' Likewise 175 = (100+250)/2 for the second volumes.
        Assert.Equal("MARKET|3|350|900|100|100|1|3|175|450", Row(t, "MARKET", 10))

        ClickNode(f, Node(f, root.Text, "R1"))
        t = Grid(f)
        ' R1 holds outlets 1 and 3, since 4 is a project: 100 of 600 is 16.67, 1 of 2 outlets is
        ' 50, and 16.67/50 is 0.33.
        Assert.Equal("SHELL|1|100|100|50|16.67|0.33", Row(t, "SHELL", 7))
        Assert.Equal("MARKET|2|300|600", Row(t, "MARKET", 4))

        ' The region's outlets and a summary row: count in ID, average volumes.
        ClickNode(f, Node(f, root.Text, "R1", "MARKET"))
        t = Grid(f)
        Assert.Equal({"1", "3"}, t.Rows.Cast(Of DataRow).Where(Function(r) Not IsDBNull(r("NAME"))).Select(Function(r) r("ID").ToString()))
        ' Two outlets, with averages (100+500)/2 = 300 and (50+250)/2 = 150.
        Assert.Equal("2||||||300|150|0", Vals(t.Select("NAME IS NULL")(0), 9))

        ClickNode(f, Node(f, root.Text, "R1", "ESSO", "3/Tres"))
        ' The form's title follows the outlet that was clicked.
        Assert.Equal("STORE: 3", f.Text)
        Assert.Equal("3|Tres|ESSO", Row(Grid(f), "3", 3))
    End Sub

    <Fact>
    Public Sub Tree_region_takes_names_with_an_apostrophe_and_shares_gas_plus_diesel_among_outlets_with_either()
        Dim db = "drare_h8_region2"
        Dim fo = Open(db, fill:=Sub()
                TestDb.AddOutlet(db, 1, "Uno", "SHELL", -33.4, -70.6, "O'Higgins", 100)
                TestDb.AddOutlet(db, 2, "Dos", "L'ESSO", -33.5, -70.7, "O'Higgins", 300)
                TestDb.AddOutlet(db, 3, "Tres", "SHELL", -33.6, -70.8, "R2", 200)
                ' Outlet 2 gets a second volume of 0, and outlets 1 and 3 get 50.
                TestDb.Exec(db, "UPDATE OUTL SET P2_BR_NAME=P1_BR_NAME, P2_VOL=IF(OUTL_ID=2, 0, 50)")
            End Sub)
        ' No message box may appear while the regions and brands carry an apostrophe.
        Assert.Empty(Modals(Sub() Click(fo, "TreeToolStripMenuItem_Click")))
        Dim f = OpenedTree(Of frmTreeRegion)()
        Assert.Equal({"MARKET", "L'ESSO", "SHELL"}, Node(f, "REGIONS - BASE CASE", "O'Higgins").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"2/Dos"}, Node(f, "REGIONS - BASE CASE", "O'Higgins", "L'ESSO").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' SHELL's two outlets sell both; L'ESSO's sells gasoline only, so three outlets sell either.
        ClickNode(f, Node(f, "REGIONS - BASE CASE"))
        ' Skip(16) keeps fields 17 to 19. Outlets 1 and 3 sell 100+50 and 200+50, which is 400 of
        ' the 700 total once outlet 2 adds 300+0. That gives 400/700 = 57.14, 2 of 3 outlets =
        ' 66.67, and 57.14/66.67 = 0.86.
        Assert.Equal("66.67|57.14|0.86", String.Join("|", Vals(Grid(f).Select("Brand = 'SHELL'")(0), 19).Split("|"c).Skip(16)))
    End Sub

    <Fact>
    Public Sub Tree_region_menu_centres_shows_photo_and_data_and_the_map_reloads_the_checked_outlets()
        Dim db = "drare_h8_regmenu"
        Dim fo = Open(db, market:="Sapporo", fill:=Sub() FillOutlets(db))
        Click(fo, "TreeToolStripMenuItem_Click")
        Dim f = OpenedTree(Of frmTreeRegion)()
        ClickNode(f, Node(f, "REGIONS - BASE CASE", "R1", "MARKET", "3/Tres"))

        ' Outlet 3 is selected, so the map is centred on its coordinates from FillOutlets.
        Assert.Equal({"CenterMap(-33.6,-70.8)"}, MainWindow.MapCalls(Sub() Click(f, "MapaToolStripMenuItem_Click")))
        Assert.Equal({"No Picture available for outlet 3"}, Modals(Sub() Click(f, "FotoToolStripMenuItem_Click")))
        ' Datos picks the one-pager by market name.
        Click(f, "DatosToolStripMenuItem_Click")
        Assert.EndsWith("- 3", OpenForm(Of frmOnePAGER_JP)().Text)

        ' Turns on the tree's check boxes; ToolStripMenuItem2 turns them off again at the end of
        ' the test.
        Click(f, "ToolStripMenuItem1_Click")
        Dim r2 = Node(f, "REGIONS - BASE CASE", "R2")
        r2.Checked = True
        ' Checking a region also checks the outlets under it.
        Assert.True(Node(f, "REGIONS - BASE CASE", "R2", "SHELL", "2/Dos").Checked)
        Assert.Equal({"ShowMarkersTree()"}, MainWindow.MapCalls(Sub() Click(f, "ViewSelectionToolStripMenuItem_Click")))
        ' The filter is left in Utilities.gTreeCheckNodeWhere for form1 to read back. With only R2
        ' checked, it names outlet 2 alone.
        Assert.Equal(" ( OUTL.OUTL_ID = 2 Or OUTL.OUTL_ID = 2 )", Utilities.gTreeCheckNodeWhere)
        ' The page calls back form1.ShowMarkersTree, which reloads only the checked outlets.
        fo.ShowMarkersTree()
        Assert.Equal(1, fo.ComboIconOUTL.Items.Count)
        Assert.Contains("Active Region", fo.Text)

        r2.Checked = False
        ' With no node checked, the view stops at a message box.
        Assert.Equal({"No nodes selected"}, Modals(Sub() Click(f, "ViewSelectionToolStripMenuItem_Click")))
        Click(f, "ToolStripMenuItem2_Click")
        Assert.False(r2.TreeView.CheckBoxes)
    End Sub

    <Fact>
    Public Sub Analysis_shows_brand_shares_of_base_case_and_projects_a_brand_list_and_one_outlet()
        Dim db = "drare_h8_analysis"
        Dim fo = Open(db, fill:=Sub() FillOutlets(db))
        Click(fo, "AnalisysToolStripMenuItem_Click")
        Dim f = OpenedTree(Of frmTreeViewAnalysis)()
        Assert.Equal("TEST MARKET", f.Text)

        ClickNode(f, Node(f, "TEST MARKET - BASE CASE"))
        Dim t = Grid(f)
        ' Two brands plus MARKET. The project outlet's brand stays out of the base case.
        Assert.Equal(3, t.Rows.Count)
        Assert.Equal("SHELL|2|200|400|66.67|44.44|0.67|2|100|200|66.67|44.44|0.67", Row(t, "SHELL", 13))
        Assert.Equal("MARKET|3|350|900|100|100|1|3|175|450|100|100|1", Row(t, "MARKET", 13))

        ' Projects add type 7 and take a positive tactic volume: COPEC counts 600, not 400.
        ClickNode(f, Node(f, "TEST MARKET - PROJECTS"))
        t = Grid(f)
        ' Outlet 4 counts its tactic 600: 600 of 1500 is 40, 1 of 4 outlets is 25, and 40/25 is
        ' 1.6.
        Assert.Equal("COPEC|1|600|600|25|40|1.6", Row(t, "COPEC", 7))
        ' 1500 = 100+300+500+600. The average 433.33 is (200+500+600)/3, the mean of the brand
        ' averages, not 1500/4 = 375.
        Assert.Equal("MARKET|4|433.33|1500", Row(t, "MARKET", 4))

        ClickNode(f, Node(f, "TEST MARKET - BASE CASE", "SHELL"))
        t = Grid(f)
        Assert.Equal({"1", "2"}, t.Rows.Cast(Of DataRow).Where(Function(r) Not IsDBNull(r("Name"))).Select(Function(r) r("ID").ToString()))
        ' Two outlets, with (100+300)/2 = 200 and (50+150)/2 = 100.
        Assert.Equal("2|||200|100|0", Vals(t.Select("Name IS NULL")(0), 6))

        ClickNode(f, Node(f, "TEST MARKET - BASE CASE", "MARKET"))
        Assert.Equal(3, Grid(f).Rows.Count)

        ClickNode(f, Node(f, "TEST MARKET - PROJECTS", "COPEC", "4/Cuatro"))
        ' 600 is the tactic volume that replaces 400, and 200 is its second volume, half of 400.
        Assert.Equal("4||Cuatro|COPEC||600|200", Row(Grid(f), "4", 7))
    End Sub

    <Fact>
    Public Sub Analysis_menu_acts_on_the_outlet_right_clicked()
        Dim db = "drare_h8_anmenu"
        Dim fo = Open(db, fill:=Sub() FillOutlets(db))
        ' The path ends in a slash because file names are added to it by plain concatenation, as
        ' the save below does.
        Dim photos = Path.Combine(Path.GetTempPath(), "h8photos") & "/"
        Directory.CreateDirectory(photos)
        Using b As New Drawing.Bitmap(4, 4)
            b.Save(photos & "3A.JPG", Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        ' Photos_Dir is shared Utilities state and stays set after this test.
        Utilities.Photos_Dir = photos
        Click(fo, "AnalisysToolStripMenuItem_Click")
        Dim f = OpenedTree(Of frmTreeViewAnalysis)()
        ClickNode(f, Node(f, "TEST MARKET - BASE CASE", "MARKET", "1/Uno"))
        ' The left click selects outlet 1 and the right click outlet 3. The map call below carries
        ' outlet 3's coordinates, so the menu follows the right click.
        ClickNode(f, Node(f, "TEST MARKET - BASE CASE", "ESSO", "3/Tres"), MouseButtons.Right)

        Assert.Equal({"CenterMap(-33.6,-70.8)"}, MainWindow.MapCalls(Sub() Click(f, "MapaToolStripMenuItem_Click")))
        Click(f, "FotoToolStripMenuItem_Click")
        Assert.Equal("PHOTOS OF OUTL (3)", OpenForm(Of MyPhotos)().Text)
        ' LAGAS has the LatAm gas one-pager, as everywhere else in the program.
        Click(f, "DatosToolStripMenuItem_Click")
        Assert.EndsWith("- 3", OpenForm(Of frmOnePAGERgasLat)().Text)

        Click(f, "ToolStripMenuItem1_Click")
        ' Checking this brand under Projects reaches outlet 3 only.
        Node(f, "TEST MARKET - PROJECTS", "ESSO").Checked = True
        Assert.Equal({"ShowMarkersTree()"}, MainWindow.MapCalls(Sub() Click(f, "ViewSelectionToolStripMenuItem_Click")))
        Assert.Equal(" ( OUTL.OUTL_ID = 3 )", Utilities.gTreeCheckNodeWhere)
    End Sub

    <Fact>
    Public Sub Query_builder_builds_runs_saves_loads_and_overwrites_a_query()
        Dim db = "drare_h8_query"
        Dim fo = Open(db, fill:=Sub()
                FillOutlets(db)
                ' These labels give the display names that appear as column aliases in the select
                ' text.
                TestDb.Exec(db, "INSERT INTO OUTL_LABEL (NAMEID, English) VALUES ('OUTL_NAME', 'Name'), ('P1_BR_NAME', 'Brand')")
            End Sub)
        Click(fo, "SQLQueryToolStripMenuItem_Click")
        Dim f = OpenForm(Of frmQueryGenerator)()
        Dim box = Function(name As String) CType(Member(f, name), Control)
        ' Index 0 picks the table and fills From_str with OUTL.
        CType(box("Selectable"), ComboBox).SelectedIndex = 0
        Dim fields = CType(box("SelectItems"), ComboBox)
        fields.SelectedValue = "OUTL_NAME"
        ' Each field chosen is added to the select list, in the order chosen, with its label as
        ' alias.
        fields.SelectedValue = "P1_BR_NAME"
        box("Where_str").Text = "OUTL_ID < 3"
        Assert.Equal("OUTL|OUTL_NAME as 'Name', P1_BR_NAME as 'Brand'", box("From_str").Text & "|" & box("Select_str").Text)

        ' Runs the query: OUTL_ID < 3 keeps outlets 1 and 2.
        Click(f, "Button3_Click")
        Dim t = CType(CType(box("DataGridView1"), DataGridView).DataSource, DataTable)
        Assert.Equal("Uno|SHELL", Row(t, "Uno", 2))
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal({"Syntax is okay"}, Modals(Sub() Click(f, "Syntax_Click")))

        ' Save asks for a name in a plain Form titled "Name:", which Typed answers.
        Assert.Equal({"Form|Name:"}, Modals(Sub() Click(f, "Button2_Click"), Sub(b) Typed(b, "Two")))
        Dim saved = Function() TestDb.Query(db, "SELECT * FROM QUERIES")
        ' ID 1, the name, then the select, from and where texts as typed; the last two columns
        ' stay empty.
        Assert.Equal("1|Two|OUTL_NAME as 'Name', P1_BR_NAME as 'Brand'|OUTL|OUTL_ID < 3||", Vals(saved().Rows(0), 7))

        Click(f, "butNew_Click")
        Assert.Equal("", box("Select_str").Text & box("From_str").Text & box("Where_str").Text)
        ' Load picks a saved query in frmQueryLoad.
        Assert.Equal({"frmQueryLoad|Load Query"}, Modals(Sub() Click(f, "Button1_Click"), Sub(l)
                ' The answer picks query 1 and presses the load window's button while that window
                ' is still modal.
                CType(Member(l, "ComboBox1"), ComboBox).SelectedValue = "1"
                Click(l, "Button1_Click")
            End Sub))
        ' Loading leaves the query's ID in shared Utilities state, and the next save reads it.
        Assert.Equal(1, Utilities.LoadQueryID)
        Assert.Equal("OUTL_ID < 3", box("Where_str").Text)

        ' Saving a loaded query overwrites it once the user agrees.
        box("Where_str").Text = "OUTL_ID > 1"
        Assert.Equal({"you want to override the loaded query?"}, Modals(Sub() Click(f, "Button2_Click"), Sub(b) b.DialogResult = DialogResult.Yes))
        ' Answering Yes overwrites row 1 in place, so the table still holds one row, with the new
        ' where text.
        Assert.Equal(1, saved().Rows.Count)
        Assert.Equal("OUTL_ID > 1", saved().Rows(0)("where"))

        Click(f, "Clear_Click")
        Assert.Equal("", box("Select_str").Text & box("Where_str").Text)
        ' Clear also unbinds the result grid.
        Assert.Null(CType(box("DataGridView1"), DataGridView).DataSource)
    End Sub

    <Fact>
    Public Sub Query_builder_save_replaces_a_query_of_the_same_name_and_refuses_an_empty_name()
        Dim db = "drare_h8_query2"
        Dim fo = Open(db, fill:=Sub() TestDb.Exec(db, "INSERT INTO QUERIES VALUES (4, 'Two', 'OUTL_ID', 'OUTL', '', '', '')"))
        ' A previous test may leave this shared value at 1. Setting it to 0 makes the save a new
        ' query, so the name check is what finds the clash.
        Utilities.LoadQueryID = 0
        Click(fo, "SQLQueryToolStripMenuItem_Click")
        Dim f = OpenForm(Of frmQueryGenerator)()
        CType(Member(f, "Select_str"), Control).Text = "OUTL_NAME"
        CType(Member(f, "From_str"), Control).Text = "OUTL"
        ' Two windows appear in turn: the name box, then the replace question. Each gets its own
        ' answer.
        Assert.Equal({"Form|Name:", "This name already exists, you want to replace it?"},
                     Modals(Sub() Click(f, "Button2_Click"), Sub(b) Typed(b, "Two"), Sub(b) b.DialogResult = DialogResult.Yes))
        ' The clash keeps ID 4 and replaces the select text.
        Assert.Equal("4|Two|OUTL_NAME", Vals(TestDb.Query(db, "SELECT * FROM QUERIES").Rows(0), 3))
        ' Only the last message is checked: an empty name ends with this box, and the count below
        ' shows nothing was added.
        Assert.Equal("Do not leave this field empty", Modals(Sub() Click(f, "Button2_Click"), Sub(b) Typed(b, "")).Last())
        Assert.Equal(1, TestDb.Query(db, "SELECT * FROM QUERIES").Rows.Count)
        ' A name with an apostrophe is looked up and saved as it is.
        Assert.Equal({"Form|Name:"}, Modals(Sub() Click(f, "Button2_Click"), Sub(b) Typed(b, "It's")))
        ' The name with an apostrophe is stored as typed, after the existing query.
        Assert.Equal({"Two", "It's"}, TestDb.Query(db, "SELECT Name FROM QUERIES ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub

    <Fact>
    Public Sub Translations_saves_the_three_grids_and_the_main_window_translates_itself_again()
        Dim db = "drare_h8_transl"
        Dim fo = Open(db, fill:=Sub()
                TestDb.Exec(db, "INSERT INTO TRANSLATIONS (ID, TEXTO, English) VALUES (5, 'File', 'File')")
                TestDb.Exec(db, "INSERT INTO OUTL_LABEL (NAMEID, English) VALUES ('OUTL_NAME', 'Name')")
                TestDb.Exec(db, "INSERT INTO LK (LK_GRP_NAME, CODE_NAME, English) VALUES ('TYPE_STORE', 'GAS', 'Gas')")
            End Sub)
        ' Both the setting and Utilities.Language are switched, and Finally puts both back so
        ' later tests run in English even if this one fails.
        DrareDor.My.MySettings.Default.Setting_Language = "French"
        Utilities.Language = "French"
        Dim saved As List(Of String) = Nothing
        Try
            ' The Translations window is modal, so all of the editing runs as its answer while it
            ' is open. Its own Save is watched by a nested Modals.
            Modals(Sub() Click(fo, "TranslationsToolStripMenuItem_Click"), Sub(f)
                ' As the user edits in French (Française): CellBeginEdit marks the row, the value goes in; one text is new.
                Dim edit = Sub(name As String, col As Integer, r As Integer, value As String)
                    MainWindow.Run(f, name & "_CellBeginEdit", Nothing, New DataGridViewCellCancelEventArgs(col, r))
                    Grid(f, name).Rows(r)(col) = value
                End Sub
                ' A new row with no ID and no French text. Saving gives it ID 6, after the 5
                ' inserted above.
                Grid(f).Rows.Add(DBNull.Value, "Tools", Nothing, 0)
                edit("DataGridView1", 2, 0, "Fichier")
                edit("DataGridView1", 2, 1, "Outils")
                edit("DataGridViewLabels", 1, 0, "Nom")
                edit("DataGridViewLK", 2, 0, "Essence")
                saved = Modals(Sub() Click(f, "Button1_Click"))
            End Sub)
        Finally
            DrareDor.My.MySettings.Default.Setting_Language = "English"
            Utilities.Language = "English"
        End Try
        Assert.Equal({"saved"}, saved)
        Assert.Equal("5|File|Fichier;6|Tools|Outils", String.Join(";", TestDb.Query(db, "SELECT ID, TEXTO, French FROM TRANSLATIONS ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) Vals(r, 3))))
        ' Each of the two tables holds one row here, so each subquery gives a single value.
        Assert.Equal("Nom|Essence", Vals(TestDb.Query(db, "SELECT (SELECT French FROM OUTL_LABEL), (SELECT French FROM LK)").Rows(0), 2))
        ' form1 reads the texts again: the menu and the label list come out in French.
        Assert.Equal("Fichier", CType(Member(fo, "FileToolStripMenuItem"), ToolStripMenuItem).Text)
        Assert.Contains("Nom", CType(Member(fo, "cboLabel"), ComboBox).Items.Cast(Of DataRowView).Select(Function(r) r("Display").ToString()))
    End Sub

    ''' <summary>
    ''' Each model gets its own database. The CSV from an earlier run is deleted so only this run's
    ''' file can be read, and SettingPermissFolder tells the program where to write it.
    ''' </summary>
    Private Function QualityRun(model As String, fill As Action(Of String)) As String()
        Dim db = "drare_h8_qc_" & model.ToLower()
        Dim fo = Open(db, model, fill:=Sub() fill(db))
        Dim dir = Path.Combine(Path.GetTempPath(), "h8qc") & "/"
        Directory.CreateDirectory(dir)
        File.Delete(dir & "Quality_Control_Run.CSV")
        DrareDor.My.MySettings.Default.SettingPermissFolder = dir
        Assert.Equal({"Error cheched has finished."}, Modals(Sub() Click(fo, "MarketQualityControlToolStripMenuItem_Click")))
        Return File.ReadAllLines(dir & "Quality_Control_Run.CSV")
    End Function

    <Fact>
    Public Sub Quality_control_for_JPCST_lists_the_faults_of_the_outlets_it_checks()
        Dim lines = QualityRun("JPCST", Sub(db)
                TestDb.Exec(db, "INSERT INTO LK (LK_GRP_NAME, CODE_NAME, BASE_CODE) VALUES ('TYPE_STORE', 'Konbini', 1), ('TYPE_STORE', 'Depot', 2)")
                TestDb.AddOutlet(db, 1, "Uno", "ENEOS", -33.4, -70.6)
                ' Outlets 2 to 4 have no name or brand and a latitude of -20, far from outlet 1 at
                ' -33.4.
                TestDb.AddOutlet(db, 2, "", "", -20, -70.6)
                TestDb.AddOutlet(db, 3, "", "", -20, -70.6)
                TestDb.AddOutlet(db, 4, "", "", -20, -70.6, vol:=0)
                TestDb.Exec(db, "UPDATE OUTL SET TYPE_BUSINESS_LK=1")
                ' Outlet 2 also gets a negative second volume.
                TestDb.Exec(db, "UPDATE OUTL SET P2_VOL=-5 WHERE OUTL_ID=2")
                TestDb.Exec(db, "UPDATE OUTL SET TYPE_BUSINESS_LK=2 WHERE OUTL_ID=3")
            End Sub)
        ' Outlet 3 (business type 2) and outlet 4 (no volume) are not checked.
        Assert.Equal({"Error Messages for TEST MARKET",
                      "1,2,Konbini,2,OUTL_NAME,Outlet has no name",
                      "1,2,Konbini,2,P1_BR_NAME,Outlet has no brand",
                      "1,2,Konbini,2,LATY_NUM,Latitude outside the market limits",
                      "1,2,Konbini,2,P2_VOL,Negative volume"}, lines)
    End Sub

    <Fact>
    Public Sub Quality_control_for_HOCST_checks_every_outlet_and_for_LAGAS_writes_the_header_alone()
        Dim fill = Sub(db As String)
            TestDb.AddOutlet(db, 1, "Uno", "", -33.4, -70.6, vol:=0)
            TestDb.AddOutlet(db, 2, "Dos", "", -33.4, -80)
            TestDb.Exec(db, "UPDATE OUTL SET TYPE_BUSINESS_LK=3")
            ' Outlet 1 loses its brand and latitude. Outlet 2 keeps both, but its longitude of -80
            ' lies outside the market limits.
            TestDb.Exec(db, "UPDATE OUTL SET TYPE_BUSINESS_LK=NULL, LATY_NUM=NULL WHERE OUTL_ID=1")
        End Sub
        ' The Honduras brand is TYPE_BUSINESS_LK.
        Assert.Equal({"Error Messages for TEST MARKET",
                      "0- 1: TYPE_BUSINESS_LK| Outlet has no brand",
                      "0- 1: LATY_NUM| Outlet has no coordinates",
                      "1- 2: LONX_NUM| Longitude outside the market limits"}, QualityRun("HOCST", fill))
        ' The same data under LAGAS gives the header line and nothing else.
        Assert.Equal({"Error Messages for TEST MARKET"}, QualityRun("LAGAS", fill))
    End Sub

    <Fact>
    Public Sub Concax_hull_clusters_the_test_points_and_sends_the_border_to_the_map()
        Dim db = "drare_h8_hull"
        Dim fo = Open(db, fill:=Sub()
                ' Two groups of three points, each group within about 0.002 degrees, with the
                ' groups more than a degree apart.
                For Each p In {"-33.400,-70.600", "-33.401,-70.601", "-33.400,-70.602", "-34.500,-71.500", "-34.501,-71.501", "-34.500,-71.502"}
                    TestDb.Exec(db, "INSERT INTO TEST (lat, lon) VALUES (" & p & ")")
                Next
            End Sub)
        Dim calls = MainWindow.MapCalls(Sub() Click(fo, "ConcaxHullToolStripMenuItem_Click"))
        ' Four corner points per row; each group of three rows is one cluster of its own.
        Dim t = Grid(OpenForm(Of FormTest)())
        ' Six points times four gives 24 rows, numbered 1 to 24 in order.
        Assert.Equal(Enumerable.Range(1, 24), t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Point"))))
        ' Takes the 12 rows of one group and the distinct cluster IDs of its rows that are not
        ' noise.
        Dim clusters = Function(first As Integer) t.Rows.Cast(Of DataRow).Skip(first).Take(12).Where(Function(r) r("Type").ToString() <> "Noise").Select(Function(r) CInt(r("ClusterID"))).Distinct()
        Assert.Equal({1}, clusters(0))
        Assert.Equal({2}, clusters(12))
        ' A neighbour that is not mutual leaves the point's other neighbours counted (point 8 is a
        ' core), and a point's likeness to a core is the neighbours they share (point 10 is noise).
        Assert.Equal("CBCCCCCCBNBN", String.Concat(t.Rows.Cast(Of DataRow).Take(12).Select(Function(r) r("Type").ToString()(0))))
        ' The border points go to the map in order, after the zones are cleared.
        Dim border = t.Select("Type = 'Border'").Select(Function(r, i) String.Format(CultureInfo.InvariantCulture, "PriceZonesChargePoints({0},{1},{2})", r("CoordY"), r("CoordX"), i))
        Assert.NotEmpty(border)
        Assert.Equal({"PriceZonesClear()"}.Concat(border), calls)
    End Sub

    <Fact>
    Public Sub Distances_asks_the_map_for_a_route_whose_callbacks_show_it_and_finish()
        Dim fo = Open("drare_h8_dist")
        ' obtenerRutaPoints is padded with Nothing, which Mono's InvokeScript refuses before the engine sees it.
        Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() Click(fo, "DistancesToolStripMenuItem_Click"))
        Assert.IsType(Of NullReferenceException)(ex.InnerException)
        ' As the page calls back with the route, then for the next pair: none is left.
        Assert.Equal({"12.3 km", "finished"}, Modals(Sub()
                fo.OUTL_Run_Action2(1, 2, "12.3 km")
                fo.callfunction()
            End Sub))
    End Sub

    <Fact>
    Public Sub Migrar_copies_the_rows_of_OUTL2_into_OUTL_without_their_ID()
        Dim db = "drare_h8_migrar"
        Dim fo = Open(db, fill:=Sub()
                TestDb.AddOutlet(db, 1, "Uno", "SHELL", -33.4, -70.6)
                ' The OUTL2 row has OUTL_ID 7 and ID 70.
                TestDb.Exec(db, "INSERT INTO OUTL2 (OUTL_ID, ID, OUTL_NAME, P1_BR_NAME, P1_VOL) VALUES (7, 70, 'Siete', 'ESSO', 250)")
            End Sub)
        Assert.Equal({"done"}, Modals(Sub() Click(fo, "MigrarFromOUTLbkpToOUTlToolStripMenuItem_Click")))
        Dim t = TestDb.Query(db, "SELECT OUTL_ID, ID, OUTL_NAME, P1_BR_NAME, P1_VOL FROM OUTL ORDER BY OUTL_ID")
        Assert.Equal(2, t.Rows.Count)
        ' Row 1 is the copy: OUTL_ID 7 is kept, ID is empty, and the other columns are as in
        ' OUTL2.
        Assert.Equal("7||Siete|ESSO|250", Vals(t.Rows(1), 5))
    End Sub

    <Fact>
    Public Sub Theme_Income_draws_each_zone_from_its_coordinates()
        ' As the boundary file loads them, each zone's vertices under its ID2; as Pricing ▸ Create zones
        ' makes them, ID2 NULL and the vertices under ZONE_ID.
        For Each c In {("drare_h8_theme", "ID2"), ("drare_h8_theme_pz", "ZONE_ID")}
            ' Runs once for each layout of ZONES: keyed by ID2 first, then by ZONE_ID.
            Dim db = c.Item1, key = c.Item2
            Dim fo = Open(db, fill:=Sub()
                    TestDb.Exec(db, "INSERT INTO ZONES (ID, " & key & ", Income, population, area) VALUES (1, 11, 100, 10, 1), (2, 12, 500, 20, 1)")
                    ' Key 11 has two vertices and key 12 has one. Key 12's vertex goes into the
                    ' table first.
                    TestDb.Exec(db, "INSERT INTO ZONES_COORDINATES (ZONE_ID, Lat, Lon) VALUES (12, -34.1, -71.1), (11, -33.1, -70.1), (11, -33.2, -70.2)")
                End Sub)
            ' The vertex call ZONES is padded with Nothing, which Mono's InvokeScript refuses: the vertex
            ' it carries is the first row of the zone's view.
            Dim calls As List(Of String) = Nothing
            Assert.Empty(Modals(Sub() calls = UpToPaddedMapCall(Sub() Click(fo, "IncomeToolStripMenuItem1_Click"))))
            Assert.Equal({"INI_ZONES()"}, calls)
            ' Zone 11's first vertex comes first, even though zone 12's row was inserted earlier.
            Assert.Equal("-33.1|-70.1", Vals(CType(Member(fo, "tabZONES_COORDINATES"), DataTable).DefaultView(0).Row, 2))
        Next
    End Sub

    <Fact>
    Public Sub Insert_boundaries_from_kml_writes_the_vertices_of_each_placemark_into_area_7()
        Dim db = "drare_h8_kml"
        Dim fo = Open(db)
        Dim place = Function(coordinates As String) "<Placemark><name>Zona</name><Polygon><outerBoundaryIs><LinearRing><coordinates>" & coordinates & "</coordinates></LinearRing></outerBoundaryIs></Polygon></Placemark>"
        ' KML writes each vertex as longitude, latitude, altitude, so "-70.1,-33.1,0" is latitude
        ' -33.1 and longitude -70.1.
        Dim kml = Text.Encoding.UTF8.GetBytes("<kml xmlns=""http://earth.google.com/kml/2.0""><Document><Folder>" & place("-70.1,-33.1,0 -70.2,-33.2,0") & place("-71.5,-34.5,0 -71.6,-34.6,0 -71.7,-34.5,0") & "</Folder></Document></kml>")
        ' Port 0 lets the system pick a free port. The listener is stopped at once so the
        ' HttpListener below can take that port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim url = "http://127.0.0.1:" & CType(free.LocalEndpoint, Net.IPEndPoint).Port & "/"
        free.Stop()
        Using server As New Net.HttpListener
            server.Prefixes.Add(url)
            server.Start()
            ' Answers a single request with the KML bytes; no further BeginGetContext is made.
            server.BeginGetContext(Sub(ar)
                                       Dim c = server.EndGetContext(ar)
                                       c.Response.ContentLength64 = kml.Length
                                       c.Response.OutputStream.Write(kml, 0, kml.Length)
                                       c.Response.Close()
                                   End Sub, Nothing)
            ' Points the program at the local server for the boundary file.
            DrareDor.My.MySettings.Default.Boundaries_KML = url & "boundaries.kml"
            Assert.Equal({"FINISHEDDD!!"}, Modals(Sub() Click(fo, "InsertBoundariesFromKmlToolStripMenuItem_Click")))
        End Using
        Dim t = TestDb.Query(db, "SELECT Area_ID, Lat, Lon FROM AREAS_COORDINATES ORDER BY SeqNum")
        ' Latitude and longitude come out swapped from the KML order. The five vertices of both
        ' placemarks follow one another in order, all under area 7.
        Assert.Equal({"7|-33.1|-70.1", "7|-33.2|-70.2", "7|-34.5|-71.5", "7|-34.6|-71.6", "7|-34.5|-71.7"}, t.Rows.Cast(Of DataRow).Select(Function(r) Vals(r, 3)))
    End Sub
End Class
