Imports System.IO
Imports System.Text.RegularExpressions
Imports DrareDor

''' <summary>The map page (Webpage/DORVANEX2.HTML) and the calls that join it to form1.</summary>
Public Class PageTests
    <Fact>
    Public Sub The_page_defines_every_function_the_program_invokes()
        ' Reads the page from the test output folder, so the build must copy
        ' Webpage/DORVANEX2.HTML beside the test assembly or this throws before any assertion.
        Dim page = File.ReadAllText(Path.Combine(TestDb.OutDir, "Webpage", "DORVANEX2.HTML"))
        ' Climbs four folders above the output directory to reach the source folder, so the test
        ' only works when run from the build tree.
        Dim src = Path.Combine(TestDb.OutDir, "..", "..", "..", "..", "src")
        ' Collects each distinct name given as a string literal first argument to InvokeScript
        ' across the source files; for example, InvokeScript("CenterMap", args) yields
        ' "CenterMap". Names passed in variables are not seen.
        Dim names = Directory.GetFiles(src, "*.vb").SelectMany(Function(f) Regex.Matches(File.ReadAllText(f), "InvokeScript\(""([^""]*)""").Cast(Of Match)()).Select(Function(m) m.Groups(1).Value).Distinct().ToList()
        ' The floor stops a regex that matches nothing from letting the next assertion pass on an
        ' empty list.
        Assert.True(names.Count > 60)
        ' A name passes only if the page holds the exact text "function name(", so a function
        ' assigned as "name = function" would be reported as missing.
        Assert.Empty(names.Where(Function(n) Not Regex.IsMatch(page, "function " & Regex.Escape(n) & "\(")))
    End Sub

    <Fact>
    Public Sub Every_callback_the_page_makes_is_on_the_interface_window_external_shows()
        Dim page = File.ReadAllText(Path.Combine(TestDb.OutDir, "Webpage", "DORVANEX2.HTML"))
        Dim members = GetType(MISAVEL.WebControlInWinforms.IMapControlInteractable).GetMethods().Select(Function(m) m.Name).ToList()
        ' Takes the quoted word after each ext(' in the page; only word characters are captured.
        Dim called = Regex.Matches(page, "ext\('(\w+)'").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).Distinct().ToList()
        Assert.True(called.Count > 20)
        ' The second OUTL_Run_Action (the marker click) is exposed to script as OUTL_Run_Action_2.
        Assert.Empty(called.Where(Function(n) Not members.Contains(n.Replace("OUTL_Run_Action_2", "OUTL_Run_Action"))))
    End Sub

    <Fact>
    Public Sub A_marker_click_selects_its_outlet_without_centring_the_map_again()
        ' Two outlets give the combo two entries, in the order they were added.
        Dim fo = MainWindow.Open("drare_page", fill:=Sub()
                                                        TestDb.AddOutlet("drare_page", 7, "Siete", "SHELL", -33.41, -70.61)
                                                        TestDb.AddOutlet("drare_page", 8, "Ocho", "ESSO", -33.52, -70.72)
                                                    End Sub)
        fo.LoadOUTL()
        ' Selecting through the combo's "ID / name" text must make no map call at all.
        Dim calls = MainWindow.MapCalls(Sub() fo.selectCombo("8 / Ocho"))
        Assert.Equal(1, fo.ComboIconOUTL.SelectedIndex)
        Assert.Empty(calls)
        ' Setting the index directly goes through the selection handler, which centres on outlet
        ' 7's coordinates.
        calls = MainWindow.MapCalls(Sub() fo.ComboIconOUTL.SelectedIndex = 0)
        ' Push_Add_New_Point follows with a Nothing argument, which Mono's InvokeScript refuses.
        Assert.Equal("CenterMap(-33.41,-70.61,10)", calls(0))
        fo.Dispose()
    End Sub
End Class
