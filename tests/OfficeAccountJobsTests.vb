Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports DrareDor

''' <summary>
''' The competitor workbook and slide deck (Office stand-ins), the outlet photos, ZIP and FTP upload,
''' the account (change password, inactivity lock, licence) and the small Window and Support items.
''' </summary>
Public Class OfficeAccountJobsTests
    ''' <summary>
    ''' One model database name serves every test in this class, so each test seeds or updates what
    ''' it checks before asserting.
    ''' </summary>
    Private Const Db As String = "drare_h10_jobs"

    ''' <summary>Outlets ids(0) and ids(2) of region X (written X and x) and ids(1) of V, each with its trade area; 501 and 502 are competitors.</summary>
    Private Shared Function OpenWithAreas(ids As Integer()) As form1
        Return MainWindow.Open(Db, fill:=Sub()
                                             ' The three own outlets share one brand and sit in
                                             ' regions X, V and x. The two competitors have other
                                             ' brands and sit close to the first outlet.
                                             TestDb.AddOutlet(Db, ids(0), "Norte", "TERPEL", -33.1, -70.1, "X")
                                             TestDb.AddOutlet(Db, ids(1), "", "TERPEL", -33.2, -70.2, "V")
                                             TestDb.AddOutlet(Db, ids(2), "Sur", "TERPEL", -33.3, -70.3, "x")
                                             TestDb.AddOutlet(Db, 501, "Rival", "SHELL", -33.11, -70.11, "X")
                                             TestDb.AddOutlet(Db, 502, "Otro", "ESSO", -33.12, -70.12, "X")
                                             ' Every outlet gets the suburb "Comuna <id>". Only
                                             ' ids(1) gets an empty address, so the V outlet has
                                             ' neither a name nor an address and exercises both
                                             ' fallbacks.
                                             TestDb.Exec(Db, "UPDATE OUTL SET SUBURB=CONCAT('Comuna ', OUTL_ID), ADDRESS_PRIMARY=IF(OUTL_ID=@p0, '', CONCAT('Calle ', OUTL_ID))", ids(1))
                                             ' Area i+1 belongs to ids(i). For {20938, 20920,
                                             ' 20917}, area 1 is 20938, area 2 is 20920 and area 3
                                             ' is 20917.
                                             For i = 0 To 2
                                                 TestDb.Exec(Db, "INSERT INTO AREAS (AREA_ID, OUTL_ID) VALUES (@p0, @p1)", i + 1, ids(i))
                                                 TestDb.Exec(Db, "INSERT INTO AREAS_OUTL (AREA_ID, OUTL_ID) VALUES (@p0, @p1)", i + 1, ids(i))
                                             Next
                                             ' Area 1 holds competitors 501 and 502, and area 3
                                             ' holds only 501. Area 2 gets no competitors.
                                             TestDb.Exec(Db, "INSERT INTO AREAS_OUTL (AREA_ID, OUTL_ID) VALUES (1, 501), (1, 502), (3, 501)")
                                             ' Only area 1 gets vertices, two of them.
                                             TestDb.Exec(Db, "INSERT INTO AREAS_COORDINATES (AREA_ID, Lat, Lon) VALUES (1, -33.0, -70.0), (1, -33.2, -70.2)")
                                         End Sub)
    End Function

    ''' <summary>Answers the next modal window, then the one that opens after it.</summary>
    Private Shared Function TwoShown(first As Action(Of Form), second As Action(Of Form)) As Func(Of String)
        ' Both are declared outside the lambdas. The first handler can then set seen2 when the
        ' first window appears, and the returned function reads whatever exists when it is called.
        Dim seen1 As Func(Of String) = Nothing, seen2 As Func(Of String) = Nothing
        seen1 = TestDb.WhenShown(Sub(f)
                                     ' The second watcher is registered before first(f) answers
                                     ' the window, so it is already waiting for any window that
                                     ' the answer opens.
                                     seen2 = TestDb.WhenShown(second)
                                     If first IsNot Nothing Then first(f)
                                 End Sub)
        ' The two logs are joined with "#". A result ending in "#" means the second watcher has
        ' nothing yet, which the tests below poll on.
        Return Function() seen1() & "#" & If(seen2 Is Nothing, "", seen2())
    End Function

    ''' <summary>Answers a file dialog with the given names (quoted, for several) through its own Open/Save button.</summary>
    Private Shared Sub PickFiles(f As Form, names As String)
        TestDb.Pump(5) ' lets the dialog finish listing its folder, or Mono's lister fails once it is closed
        Dim all = f.Controls.Cast(Of Control)()
        ' The file name box is taken as the plain ComboBox in DropDown style. The exact-type test
        ' skips derived combo boxes the dialog may hold. Several names go in quoted and separated
        ' by spaces.
        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = names
        ' The button reads "Open" or "Save" depending on the kind of dialog.
        all.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
    End Sub

    ''' <summary>Gives a closer still waiting (its window never came) a window to take, so that it stops.</summary>
    Private Shared Sub Drain()
        ' The form closes itself after one second through the timer's Tick, which runs inside
        ' ShowDialog's message loop. Until then, a watcher still waiting can take this window and
        ' stop.
        Using d As New Form, t As New Timer With {.Interval = 1000}
            AddHandler t.Tick, Sub() d.Close()
            t.Start()
            d.ShowDialog()
        End Using
    End Sub

    Private Shared Function NewFolder() As String
        ' A GUID in the name keeps every call's folder distinct.
        Dim d = Path.Combine(Path.GetTempPath(), "h10-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        ' The trailing "/" lets callers append file names by plain concatenation.
        Return d & "/"
    End Function

    <Fact>
    Public Sub Start_Excel_writes_a_sheet_per_region_with_a_block_per_outlet_and_its_competitors()
        ' Every TERPEL outlet with a trade area is exported, whatever its id.
        Dim fo = OpenWithAreas({20938, 20920, 20917})
        ' The job writes its workbook as this text dump. Deleting it first keeps an earlier run's
        ' output from passing the test.
        Dim dump = Path.Combine(TestDb.OutDir, "Excel.txt")
        File.Delete(dump)
        Dim shown = TestDb.WhenShown()
        MainWindow.Run(fo, "StartExcelToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Contains("|done|", shown())
        Dim text = File.ReadAllText(dump)
        ' Splitting on 'Sheet "' leaves one piece per sheet, each starting with the sheet's name
        ' up to the closing quote.
        Dim sheets = text.Split({"Sheet """}, StringSplitOptions.RemoveEmptyEntries)
        ' Region X (first in the code's order) got its sheet first; each new sheet goes in front.
        Assert.Equal({"Región V", "Región X", "Sheet1"}, sheets.Select(Function(s) s.Substring(0, s.IndexOf(""""))).ToArray())
        ' Regions "X" and "x" share one sheet, while each block title keeps the outlet's own
        ' region text.
        Dim x = sheets(1)
        Assert.Contains("merged A1:E1", x)
        ' The first block takes rows 1 to 4: title, header, the outlet and its one competitor
        ' (area 3 holds only 501). Fonts and colours are checked as they stand.
        Assert.Contains("A1: ""20917 / Sur - Calle 20917 - Comuna 20917 - Región x"" bold True, size 15, color 15", x)
        Assert.Contains("A2: ""ID"" bold True, size 14, color 15", x)
        Assert.Contains("A3: ""20917"" bold False, size 11, color 0", x)
        Assert.Contains("A4: ""501"" bold False, size 11, color 20", x)
        Assert.Contains("C4: ""Calle 501""", x)
        ' Two blank rows, then the next outlet's block with the outlet first and its competitors.
        Assert.Contains("A7: ""20938 / Norte - Calle 20938 - Comuna 20938 - Región X""", x)
        Assert.Contains("A9: ""20938""", x)
        Assert.Contains("A10: ""501"" bold False, size 11, color 20", x)
        Assert.Contains("A11: ""502"" bold False, size 11, color 0", x)
        Assert.DoesNotContain("A12:", x)
        ' No address: the title leaves it out, and no name falls back to the suburb.
        Assert.Contains("A1: ""20920 / Comuna 20920 - Comuna 20920 - Región V\r""", sheets(0))
        Assert.DoesNotContain("A4:", sheets(0))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Start_Power_Point_makes_a_slide_per_outlet_with_its_map_and_competitor_table()
        ' Three outlets have areas, yet only one slide is expected. Of the three areas, only area
        ' 1 (outlet 40168) has vertices.
        Dim fo = OpenWithAreas({40168, 1, 2})
        ' A NULL address on competitor 502 makes its table row cope with a null value.
        TestDb.Exec(Db, "UPDATE OUTL SET ADDRESS_PRIMARY=NULL WHERE OUTL_ID=502")
        ' The deck is written under OutDir at this path, so the folder is created beforehand and
        ' any old deck is removed.
        Dim folder = Path.Combine(TestDb.OutDir, "C:", "DORVANEX", "DORVANEX Presentations")
        Directory.CreateDirectory(folder)
        File.Delete(Path.Combine(folder, "MyPPt.ppt"))
        Dim shown = TestDb.WhenShown()
        Dim calls = MainWindow.MapCalls(Sub() MainWindow.Run(fo, "StartPowerPointToolStripMenuItem_Click", Nothing, EventArgs.Empty))
        ' The area is drawn for the picture (its vertices go with a Nothing pad, which Mono's
        ' InvokeScript refuses, and LoadZones passes over).
        Assert.Equal({"clearOverlayMarkerPerimeter()", "clearOverlayperimeterCircle()", "INI_ZONES()"}, calls.Take(3).ToArray())
        Assert.Contains("|Finished...|", shown())
        Dim deck = File.ReadAllText(Path.Combine(folder, "MyPPt.ppt"))
        Assert.Contains("template: C:\DORVANEX\DORVANEX Presentations\Plantilla presentación QUADATOR Chile.pot", deck)
        Assert.Contains("Slide 1 (ppLayoutTitleOnly)", deck)
        Assert.DoesNotContain("Slide 2", deck)
        ' Title parts are upper-cased and separated by "\r".
        Assert.Contains("Title at 10,5 size 702.432x93.75 | ""40168 / NORTE\rCALLE 40168\rCOMUNA 40168 - REGIÓN X"" (ARIAL 24, bold msoCTrue", deck)
        Assert.Contains("Picture at 10,90 size 705x", deck)
        ' The table lists the other outlets of the area, not the outlet itself.
        Assert.Contains("Table at 340,452 size 370x-1", deck)
        Assert.Contains("row 1 height 18: | ""ID"" (ARIAL 7, bold msoCTrue", deck)
        Assert.Contains("row 2 height 15: | ""501"" (ARIAL 7, bold msoFalse, shadow msoFalse, color 0, align ppAlignCenter) | ""SHELL""", deck)
        Assert.Contains("row 3 height 15: | ""502""", deck)
        ' There is one header row, then rows for 501 and 502, and nothing after them.
        Assert.DoesNotContain("row 4", deck)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Power_Point_form_makes_a_slide_per_outlet_with_its_line_and_the_other_outlets_of_its_area()
        Dim fo = OpenWithAreas({40168, 1, 2})
        Dim folder = Path.Combine(TestDb.OutDir, "c:", "MyPP")
        Directory.CreateDirectory(folder)
        File.Delete(Path.Combine(folder, "MyPPt.ppt"))
        ' The deck already exists once Show returns, so the form does its work while being shown.
        ' Using disposes it right after.
        Using f As New FrmPowerpoint
            f.Show()
        End Using
        ' Splitting on "Slide " gives a leading piece plus one per slide, so a length of 4 means
        ' three slides.
        Dim slide = File.ReadAllText(Path.Combine(folder, "MyPPt.ppt")).Split({"Slide "}, StringSplitOptions.None)
        ' Outlets 1, 2 and 40168 in turn: the title, the outlet's line, then its area's other outlets.
        Assert.Equal(4, slide.Length)
        Assert.Contains("Title at 36,21.6 size 648x90 | ""ID Name Address Comuna and region""", slide(1))
        Assert.Contains("Text at 0,0 size 0x0 | ""2 - Calle 2 - Comuna 2 - x""", slide(2))
        ' Outlet 1 is in area 2, which has no competitors, so its table has only the header row.
        Assert.DoesNotContain("row 2", slide(1))
        ' Outlet 2 is in area 3, whose only other outlet is 501.
        Assert.Contains("row 2 height 0: | ""501"" ( 18, bold msoFalse, shadow msoFalse, color 0, align 0) | ""SHELL""", slide(2))
        Assert.DoesNotContain("row 3", slide(2))
        ' Outlet 40168 is in area 1, which lists 501 and then 502 in row 3.
        Assert.Contains("row 3 height 0: | ""502""", slide(3))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Photo_action_shows_the_outlets_first_photo_and_a_button_for_each_other_one_found()
        Dim fo = MainWindow.Open(Db, fill:=Sub() TestDb.AddOutlet(Db, 77, "Foto", "SHELL", -33.4, -70.6))
        Directory.CreateDirectory(Utilities.Photos_Dir)
        ' Photos are named by outlet id plus a letter, with A and C present and B absent. Their
        ' widths of 40 and 60 tell which one is displayed.
        For Each p In {({"A", 40}), ({"C", 60})}
            Using bm As New Bitmap(CInt(p(1)), 30)
                bm.Save(Utilities.Photos_Dir & "77" & p(0) & ".JPG", Imaging.ImageFormat.Jpeg)
            End Using
        Next
        ' Selecting the outlet and the action inside MapCalls keeps the map calls they trigger
        ' from reaching the real map.
        MainWindow.MapCalls(Sub()
                                fo.LoadOUTL()
                                fo.ComboIconOUTL.SelectedIndex = 0
                                fo.cboActions.SelectedItem = "Photo"
                            End Sub)
        MainWindow.Run(fo, "butOpen_Click", Nothing, EventArgs.Empty)
        Dim v = OpenForm(Of MyPhotos)()
        Assert.Equal("PHOTOS OF OUTL (77)", v.Text)
        Assert.Equal(40, v.PictureBox1.Image.Width)
        ' Messages are pumped before the buttons are checked, so work the viewer does after it
        ' appears has already run.
        TestDb.Pump(35)
        ' Only the button leading to the other photo found (C) is visible.
        Assert.True(v.ToolStripButton3.Visible)
        Assert.False(v.ToolStripButton2.Visible)
        v.ToolStripButton3.PerformClick()
        Assert.Equal(60, v.PictureBox1.Image.Width)
        v.Close()
        fo.Dispose()
        ' Photos_Dir outlives the test, so the photos written here are removed.
        File.Delete(Utilities.Photos_Dir & "77A.JPG")
        File.Delete(Utilities.Photos_Dir & "77C.JPG")
    End Sub

    <Fact>
    Public Sub ZIP_files_writes_the_picked_files_into_one_zip()
        Dim dir = NewFolder()
        File.WriteAllText(dir & "a.txt", "alpha")
        File.WriteAllText(dir & "b.csv", "1,2")
        Dim fo = MainWindow.Open(Db)
        MainWindow.Run(fo, "ZIPFilesToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Dim z = OpenForm(Of frmZip)()
        ' The watcher is set before the click so that the file dialog Button1 opens is answered.
        ' The two quoted names pick both files.
        TestDb.WhenShown(Sub(f) PickFiles(f, """" & dir & "a.txt"" """ & dir & "b.csv"""))
        z.Button1.PerformClick()
        Assert.Equal(2, z.ListBox1.Items.Count)
        ' The first window is the save dialog. The message box after it needs no answer.
        Dim shown = TwoShown(Sub(f) PickFiles(f, dir & "out.zip"), Nothing)
        z.Button2.PerformClick()
        Assert.Contains("ZIP file created: " & dir & "out.zip", shown())
        Using zip = Ionic.Zip.ZipFile.Read(dir & "out.zip")
            ' Entries are stored by file name alone, without the folder.
            Assert.Equal({"a.txt", "b.csv"}, zip.EntryFileNames.OrderBy(Function(n) n).ToArray())
            Dim ms As New MemoryStream
            zip("a.txt").Extract(ms)
            Assert.Equal("alpha", System.Text.Encoding.UTF8.GetString(ms.ToArray()))
        End Using
        ' The list is cleared once the ZIP is written.
        Assert.Equal(0, z.ListBox1.Items.Count)
        z.Close()
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub File_Transfer_resizes_photos_and_uploads_every_file_to_the_upload_path()
        Dim dir = NewFolder()
        ' A 2000×1500 photo is expected to arrive as 1024×768, the same 4:3 shape.
        Using bm As New Bitmap(2000, 1500)
            bm.Save(dir & "shop.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        File.WriteAllText(dir & "notes.txt", "hello")
        Using ftp As New FtpServer
            Dim fo = MainWindow.Open(Db)
            ' The upload path comes from SETTINGS, so every file lands under /photos/.
            TestDb.Exec(Db, "UPDATE SETTINGS SET PHOTOS_UPLOAD_PATH='photos/'")
            ' The host points at the local server's port, chosen at run time.
            DrareDor.My.MySettings.Default.FTP_Host = "ftp://127.0.0.1:" & ftp.Port & "/"
            DrareDor.My.MySettings.Default.SettingPermissFolder = NewFolder()
            MainWindow.Run(fo, "FTPUploadToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Dim f = OpenForm(Of frmFTP)()
            TestDb.WhenShown(Sub(d) PickFiles(d, """" & dir & "shop.jpg"" """ & dir & "notes.txt"""))
            f.butFile.PerformClick()
            ' Full paths here hold "/", which the job warns of before it uploads all the same.
            Dim shown = TwoShown(Nothing, Nothing)
            f.Button1.PerformClick()
            ' A second click while the upload runs is ignored.
            f.Button1.PerformClick()
            ' Polls, up to 100 pumps, until the second message has been logged.
            For i = 1 To 100
                If Not shown().EndsWith("#") Then Exit For
                TestDb.Pump(1)
            Next
            Assert.Contains("|Please change the file name to one without this characters ' "" /|", shown())
            Assert.EndsWith("|Files Uploaded|OK", shown())
            ' File names arrive upper-cased.
            Assert.Equal({"/photos/NOTES.TXT", "/photos/SHOP.JPG"}, ftp.Files.Keys.OrderBy(Function(k) k).ToArray())
            Assert.Equal("hello", System.Text.Encoding.ASCII.GetString(ftp.Files("/photos/NOTES.TXT")))
            Using img = Image.FromStream(New MemoryStream(ftp.Files("/photos/SHOP.JPG")))
                Assert.Equal(New Size(1024, 768), img.Size)
            End Using
            f.Close()
            fo.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Change_Password_stores_the_new_password_only_after_the_old_one_and_a_matching_nonempty_confirmation()
        Dim fo = MainWindow.Open(Db)
        ' The apostrophe in the old password and the backslash-quote in the new one must both
        ' survive storage and comparison.
        TestDb.AddUser(1001, "h10user", "old'pw", "ACME", Db)
        Utilities.ApplicationUserPassword = "old'pw"
        fo.setUserID(1001)
        ' Reads the stored, encrypted password straight from the users database.
        Dim stored = Function() TestDb.Query("DORVANEX_USERS", "SELECT user_password FROM USERS WHERE USERS_ID=1001").Rows(0)(0).ToString()
        ' The cases run in order: wrong old password, mismatched confirmation, empty fields, then
        ' success. Only the last one changes the password, so the earlier ones all run against the
        ' old one.
        For Each c In {({"wrong", "new", "new", "The old password is not correct"}), ({"old'pw", "new", "other", "do not match"}), ({"old'pw", "", "", "Must enter all fields"}), ({"old'pw", "n3w\'pw", "n3w\'pw", "The password has been changed"})}
            Dim shown = TwoShown(Sub(f)
                                     Dim p = DirectCast(f, frmChangePassword)
                                     p.TextBox1.Text = c(0)
                                     p.TextBox2.Text = c(1)
                                     p.TextBox3.Text = c(2)
                                     p.Button1.PerformClick()
                                 End Sub, Nothing)
            MainWindow.Run(fo, "ChangePasswordToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            Assert.Contains(c(3), shown())
        Next
        ' The stored value must equal EncriptarStr of the new password, not the plain text.
        Assert.Equal(FuncionEncriptacion.EncriptarStr("n3w\'pw"), stored())
        ' The model database is in use again afterwards, and the inactivity lock asks for the new password.
        Assert.Equal(Db, BD.getBDname())
        Assert.Equal("n3w\'pw", Utilities.ApplicationUserPassword)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub About_shows_the_program_name_and_version()
        Dim fo = MainWindow.Open(Db)
        MainWindow.Run(fo, "AboutToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Dim a = OpenForm(Of frmAbout)()
        Assert.Equal(Utilities.ApplicationName, a.Label1.Text)
        Assert.Equal("Version " & Application.ProductVersion, a.Label2.Text)
        ' The button closes the window, and closing disposes it.
        a.Button1.PerformClick()
        Assert.True(a.IsDisposed)
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub IE_Patch_sets_the_script_limit_value()
        Dim fo = MainWindow.Open(Db)
        Dim shown = TestDb.WhenShown()
        MainWindow.Run(fo, "IEPatchToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.Contains("|Patch it!|", shown())
        ' The menu action's registry value is read back and must be -1.
        Assert.Equal(-1, Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Styles", "MaxScriptStatements", Nothing))
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Help_and_Remote_Contact_say_so_when_their_program_is_absent()
        Dim fo = MainWindow.Open(Db)
        ' Each pair holds a menu handler and the message it shows when its program cannot be
        ' started.
        For Each c In {({"HelpToolStripMenuItem_Click", "|it can't be initialized.|"}), ({"RemoteContactToolStripMenuItem_Click", "|it can't be initialized. please check the exe file|"})}
            Dim shown = TestDb.WhenShown()
            MainWindow.Run(fo, c(0), Nothing, EventArgs.Empty)
            Assert.Contains(c(1), shown())
        Next
        fo.Dispose()
    End Sub

    <Fact>
    Public Sub Inactivity_asks_for_the_password_goes_on_with_the_right_one_and_closes_on_a_wrong_or_none()
        For Each answer In {"secret", "nope", ""}
            Dim fo = MainWindow.Open(Db)
            Dim h = fo.Handle ' the monitor hands Elapsed to the window's thread, which needs the handle
            Utilities.ApplicationUserPassword = "secret"
            ' What Load sets up (before the licence check), with a short interval.
            Dim monitor = UserInactivityMonitoring.MonitorCreator.CreateInstance(UserInactivityMonitoring.MonitorType.ApplicationMonitor)
            monitor.SynchronizingObject = fo
            monitor.Interval = 300
            ' TimeElapsed is bound by name, since the handler is not public.
            AddHandler monitor.Elapsed, [Delegate].CreateDelegate(GetType(Timers.ElapsedEventHandler), fo, "TimeElapsed")
            ' The monitor goes into the window's private field, so the window's own code works on
            ' this instance.
            GetType(form1).GetField("inactivityMonitor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(fo, monitor)
            ' The first window is the password prompt: it gets the answer and OK. Any window that
            ' follows is answered No.
            Dim shown = TwoShown(Sub(f)
                                     f.Controls.OfType(Of TextBox).First().Text = answer
                                     f.DialogResult = DialogResult.OK
                                 End Sub, Sub(f) f.DialogResult = DialogResult.No)
            monitor.Enabled = True
            For i = 1 To 30
                ' The loop stops once the window is gone, or once the prompt was seen and the
                ' monitor is running again.
                If fo.IsDisposed OrElse (shown().StartsWith("Form|Inactivity Period|") AndAlso monitor.Enabled) Then Exit For
                TestDb.Pump(1)
            Next
            Assert.StartsWith("Form|Inactivity Period|", shown())
            ' A wrong password is told; no password (Cancel) closes too, with no exit question to say No to.
            Assert.Equal(answer = "nope", shown().Contains("Wrong password, the program will close."))
            Assert.Equal(answer <> "secret", fo.IsDisposed)
            Assert.Equal(answer = "secret", monitor.Enabled)
            ' If the second watcher never got a window, Drain gives it one, so it cannot catch the
            ' next pass's windows.
            If shown().EndsWith("#") Then Drain()
            monitor.Enabled = False
            fo.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub Main_window_closes_when_the_licence_is_missing_or_wrong()
        ' The licence key is named after the program, with spaces turned into underscores.
        Dim regKey = "HKEY_CURRENT_USER\" & Utilities.ApplicationName.Replace(" ", "_")
        For Each key In {Nothing, "0000000000000000"}
            ' Substring(18) strips "HKEY_CURRENT_USER\" (17 characters plus the backslash).
            ' Passing False means a missing key raises no error.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(regKey.Substring(18), False)
            ' The first pass has no licence values at all. The second writes a username and a key.
            If key IsNot Nothing Then
                Microsoft.Win32.Registry.SetValue(regKey, "Username", "someone")
                Microsoft.Win32.Registry.SetValue(regKey, "Key", key)
            End If
            Dim fo = MainWindow.Open(Db)
            ' Cancel the licence dialog; an exit question, if one came, is answered No.
            Dim shown = TwoShown(Sub(f) f.DialogResult = DialogResult.Cancel, Sub(f) f.DialogResult = DialogResult.No)
            ' Showing the window runs its Load, where the licence check happens.
            fo.Show()
            TestDb.Pump(3)
            ' Only the licence dialog appears. The trailing "#" shows that no exit question
            ' followed.
            Assert.Equal("frmLicense|License|Username|Key|OK|Cancel#", shown())
            Assert.True(fo.IsDisposed)
            ' The stored key is left unchanged, and on the first pass it is still absent.
            Assert.Equal(key, Microsoft.Win32.Registry.GetValue(regKey, "Key", Nothing))
            Drain()
        Next
    End Sub

    ''' <summary>
    ''' A small FTP server on this machine (USER, PASS, PWD, CWD, TYPE, PASV, STOR, QUIT) that keeps
    ''' each stored file by its path; it serves at most 10 connections and stops when disposed.
    ''' </summary>
    Private Class FtpServer
        Implements IDisposable
        ''' <summary>
        ''' Maps each stored file's full path to its bytes. The dictionary is concurrent because the
        ''' server thread writes while the test reads.
        ''' </summary>
        Public ReadOnly Files As New Concurrent.ConcurrentDictionary(Of String, Byte())
        Public ReadOnly Port As Integer
        ''' <summary>
        ''' Port 0 lets the system pick a free port, which is read back in the constructor.
        ''' </summary>
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

        Public Sub New()
            listener.Start()
            Port = CType(listener.LocalEndpoint, IPEndPoint).Port
            ' A background thread does not keep the test process alive.
            Call New Threading.Thread(AddressOf Serve) With {.IsBackground = True}.Start()
        End Sub

        Private Sub Serve()
            Try
                ' Connections are served one after another, up to 10.
                For n = 1 To 10
                    Using c = listener.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                        ' A client silent for 10 seconds raises an exception, which the outer
                        ' Catch takes, ending the whole server loop.
                        c.ReceiveTimeout = 10000
                        ' The current folder and the passive data listener belong to this
                        ' connection only.
                        Dim dir = "/", data As TcpListener = Nothing
                        w.WriteLine("220 ready")
                        Do
                            Dim line = r.ReadLine()
                            If line Is Nothing Then Exit Do
                            ' The command is the upper-cased first word, and the argument is the
                            ' rest. For "PWD", Math.Min(3, 4) = 3 gives an empty argument instead
                            ' of an out-of-range error.
                            Dim cmd = line.Split(" "c)(0).ToUpper(), arg = line.Substring(Math.Min(line.Length, cmd.Length + 1))
                            Select Case cmd
                                Case "USER" : w.WriteLine("331 password please")
                                Case "PASS" : w.WriteLine("230 logged in")
                                Case "PWD" : w.WriteLine("257 ""/""")
                                Case "CWD"
                                    ' Handles both absolute and relative paths and leaves exactly
                                    ' one trailing slash. From "/" with "photos/", "/photos//" is
                                    ' trimmed to "/photos", then "/photos/" is returned.
                                    dir = If(arg.StartsWith("/"), arg, dir & arg).TrimEnd("/"c) & "/"
                                    w.WriteLine("250 ok")
                                Case "PASV"
                                    data = New TcpListener(IPAddress.Loopback, 0)
                                    data.Start()
                                    Dim p = CType(data.LocalEndpoint, IPEndPoint).Port
                                    ' The port goes out as high and low bytes. For example, 50000
                                    ' becomes 195,80, since 195×256+80 = 50000.
                                    w.WriteLine("227 Entering Passive Mode (127,0,0,1," & (p \ 256) & "," & (p Mod 256) & ")")
                                Case "STOR"
                                    w.WriteLine("150 send it")
                                    ' STOR uses the listener from the preceding PASV. It reads
                                    ' until the client closes the data connection, then stores
                                    ' under the absolute or folder-relative path.
                                    Using d = data.AcceptTcpClient(), ms As New MemoryStream
                                        d.GetStream().CopyTo(ms)
                                        Files(If(arg.StartsWith("/"), arg, dir & arg)) = ms.ToArray()
                                    End Using
                                    ' The data listener is stopped after each file, so every
                                    ' upload needs its own PASV.
                                    data.Stop()
                                    w.WriteLine("226 stored")
                                Case "QUIT"
                                    w.WriteLine("221 bye")
                                    Exit Do
                                ' TYPE and any other command are simply acknowledged.
                                Case Else : w.WriteLine("200 ok")
                            End Select
                        Loop
                    End Using
                Next
            Catch ex As Exception
                ' The listener was stopped, or a client went away.
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping the listener makes a waiting Accept throw, which ends the server thread
            ' through its Catch.
            listener.Stop()
        End Sub
    End Class
End Class
