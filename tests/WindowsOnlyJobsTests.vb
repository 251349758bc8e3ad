Imports System.IO
Imports DrareDor

''' <summary>
''' The jobs that end in a Windows DLL: Jet (BD_ACCESS) and gdi32's BitBlt. Mono's OleDb throws
''' NotImplementedException as a connection is made, and that half-made connection's finalizer
''' later ends the test process, so these tests stop each job before its Access call.
''' </summary>
Public Class WindowsOnlyJobsTests
    <Fact>
    Public Sub Copy_tactic_skips_the_markets_own_file_and_takes_the_other_DORVANEX_files()
        Const Db = "drare_h11_tac"
        Dim fo = MainWindow.Open(Db, market:="Test Market")
        Dim dir = Path.Combine(Path.GetTempPath(), "drare_h11")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(Path.Combine(dir, "Tactic"))
        For Each name In {"TEST MARKET.DORVANEX", "Alpha.txt"}
            File.WriteAllText(Path.Combine(dir, "Tactic", name), "")
        Next
        ' Without TACTIC, the new tactic id's lookup for a file the job takes fails, which stops
        ' the job just before it opens that file with Jet.
        TestDb.Exec(Db, "DROP TABLE TACTIC")
        Directory.SetCurrentDirectory(dir)
        Try
            ' Only the market's own file is a .DORVANEX file: no file is taken.
            Dim shown = TestDb.AllShown()
            MainWindow.Run(fo, "CopyTacticToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"finished"}, shown().Select(Function(s) s.Split("|"c)(2)))

            ' Another .DORVANEX file is taken.
            File.WriteAllText(Path.Combine(dir, "Tactic", "Alpha.DORVANEX"), "")
            shown = TestDb.AllShown()
            Dim ex = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() MainWindow.Run(fo, "CopyTacticToolStripMenuItem_Click", Nothing, EventArgs.Empty))
            Assert.IsType(Of IndexOutOfRangeException)(ex.InnerException)
            Assert.Contains(shown(), Function(s) s.ToLower.Contains("tactic' doesn't exist"))
        Finally
            Directory.SetCurrentDirectory(TestDb.OutDir)
            Directory.Delete(dir, True)
            fo.Dispose()
        End Try
    End Sub
End Class
