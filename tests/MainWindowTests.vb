Imports DrareDor

''' <summary>The main window's load on a model database, as the start opens it.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub Loads_the_outlets_into_the_combo_and_sends_their_markers_to_the_map()
        Dim fo = MainWindow.Open("drare_main", fill:=Sub()
                                                        TestDb.AddOutlet("drare_main", 1, "Uno", "SHELL", -33.4, -70.6)
                                                        TestDb.AddOutlet("drare_main", 2, "Dos", "ESSO", -33.5, -70.7)
                                                    End Sub)
        Dim calls = MainWindow.MapCalls(Sub()
                                            fo.LoadOUTL()
                                            fo.createMarkers()
                                        End Sub)
        Assert.Equal(2, fo.ComboIconOUTL.Items.Count)
        Assert.Contains(calls, Function(c) c.StartsWith("Push_Markers(-33.4,-70.6,""Uno"",""Uno"",""SHELL"""))
        Assert.Contains(calls, Function(c) c.StartsWith("Push_Markers(-33.5,-70.7,""Dos"""))
        Assert.Equal("Add_Markers_mgr(12)", calls.Last())
        fo.Dispose()
    End Sub
End Class
