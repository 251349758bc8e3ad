Imports DrareDor

''' <summary>The main window's load on a model database, as the start opens it.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub Loads_the_outlets_into_the_combo_and_sends_their_markers_to_the_map()
        ' The fill callback seeds the model database before the window opens. Outlet 1 carries a
        ' volume of 120, which shows up as the twelfth Push_Markers argument below. The VOL_CHART
        ' row ties the OUTL.P1_VOL column to the "Gasoline" label that ChartLabels reports.
        Dim fo = MainWindow.Open("drare_main", fill:=Sub()
                                                        TestDb.AddOutlet("drare_main", 1, "Uno", "SHELL", -33.4, -70.6, vol:=120)
                                                        TestDb.AddOutlet("drare_main", 2, "Dos", "ESSO", -33.5, -70.7)
                                                        TestDb.Exec("drare_main", "INSERT INTO VOL_CHART VALUES ('OUTL.P1_VOL', 'Gasoline')")
                                                    End Sub)
        ' MapCalls runs the action and returns, as text, the map calls made during it, in order.
        ' LoadOUTL runs before createMarkers, as the window's start does.
        Dim calls = MainWindow.MapCalls(Sub()
                                            fo.LoadOUTL()
                                            fo.createMarkers()
                                        End Sub)
        Assert.Equal(2, fo.ComboIconOUTL.Items.Count)
        ' The whole marker call is matched exactly, so any change to argument order, quoting or
        ' the photo path breaks it. The doubled backslashes are the escaping inside the script
        ' string.
        Assert.Contains("Push_Markers(-33.4,-70.6,""Uno"",""Uno"",""SHELL"",""C:\\test\\101A.jpg"",0,""1"",""0"",""1"",1,120,0,0,0,0,0,0)", calls)
        ' Index 1 and "Gasoline" come from the VOL_CHART row inserted in the fill callback.
        Assert.Contains(calls, Function(c) c.StartsWith("ChartLabels(1,""Gasoline"""))
        Assert.Contains(calls, Function(c) c.StartsWith("Push_Markers(-33.5,-70.7,""Dos"""))
        ' The manager call must come after every Push_Markers call. Its argument is checked as it
        ' stands.
        Assert.Equal("Add_Markers_mgr(12)", calls.Last())
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub A_HOCST_model_shows_its_offered_outlets_under_their_business_type()
        ' Both outlets get business type 3. P1_OFFR_ANS is set from the comparison OUTL_ID = 1, so
        ' it is true only for outlet 1 and false for outlet 2.
        Dim fo = MainWindow.Open("drare_main_ho", "HOCST", fill:=Sub()
                                                                   TestDb.AddOutlet("drare_main_ho", 1, "Uno", "", 14.1, -87.2)
                                                                   TestDb.AddOutlet("drare_main_ho", 2, "Dos", "", 14.2, -87.3)
                                                                   TestDb.Exec("drare_main_ho", "UPDATE OUTL SET TYPE_BUSINESS_LK = 3, P1_OFFR_ANS = (OUTL_ID = 1)")
                                                               End Sub)
        Dim calls = MainWindow.MapCalls(Sub()
                                            fo.LoadOUTL()
                                            fo.createMarkers()
                                        End Sub)
        ' Combo items read "id / name". Only the offered outlet 1 is listed, so the count is 1.
        Assert.Equal("1 / Uno", fo.ComboIconOUTL.Items(0).ToString())
        Assert.Equal(1, fo.ComboIconOUTL.Items.Count)
        ' For this model the fifth marker argument carries the business type 3, where the first
        ' test had the brand.
        Assert.Contains(calls, Function(c) c.StartsWith("Push_Markers(14.1,-87.2,""Uno"",""Uno"",""3"""))
        fo.Dispose()
    End Sub
End Class
