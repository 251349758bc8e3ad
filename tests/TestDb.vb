Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>The databases the tests make on this machine's MariaDB (tests/setup-db.sh), and the dialog closer.</summary>
Public Module TestDb
    Public Const Account As String = "drare_test"

    Public ReadOnly Property OutDir As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>Points the catalogue at this machine and makes the output folder the working folder, as the start does.</summary>
    Public Sub UseThisMachine()
        Directory.SetCurrentDirectory(OutDir)
        DrareDor.My.MySettings.Default.Catalogue_Host = "localhost"
        DrareDor.BD.initialize()
    End Sub

    Public Function Connect(db As String) As MySqlConnection
        Dim cn As New MySqlConnection("Server=localhost;uid=" & Account & ";Password=" & Account & ";Database=" & db & ";character set=utf8;Allow User Variables=true")
        cn.Open()
        Return cn
    End Function

    Public Sub Exec(db As String, sql As String, ParamArray values As Object())
        Using cn = Connect(db), cmd As New MySqlCommand(sql, cn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Query(db As String, sql As String) As DataTable
        Dim tb As New DataTable
        Using cn = Connect(db)
            Call New MySqlDataAdapter(sql, cn).Fill(tb)
        End Using
        Return tb
    End Function

    ''' <summary>A fresh model database from src/Database/MODEL.sql with one SETTINGS row, opened for BD.</summary>
    Public Sub NewModel(name As String, Optional model As String = "LAGAS", Optional market As String = "TEST MARKET")
        UseThisMachine()
        Using cn = Connect("mysql")
            Call New MySqlCommand("DROP DATABASE IF EXISTS " & name & "; CREATE DATABASE " & name & " CHARACTER SET utf8mb4", cn).ExecuteNonQuery()
            cn.ChangeDatabase(name)
            Call New MySqlScript(cn, File.ReadAllText(Path.Combine(OutDir, "Database", "MODEL.sql"))).Execute()
        End Using
        Exec(name, "INSERT INTO SETTINGS (MODEL, LANGUAGES, PHOTOS_DIR, Market_Name, KML_DIR, MAX_LAT, MIN_LAT, MAX_LON, MIN_LON, PRICING_MODULE) VALUES (@p0, 'English', @p1, @p2, '', -30, -40, -65, -75, 1)", model, Path.Combine(OutDir, "photos") & "/", market)
        DrareDor.BD.ChangeBD(name, "localhost", Account, Account, 3306)
    End Sub

    ''' <summary>Adds an outlet with the columns the main window reads.</summary>
    Public Sub AddOutlet(db As String, id As Integer, name As String, brand As String, lat As Double, lon As Double, Optional region As String = "R1", Optional vol As Double = 100)
        Exec(db, "INSERT INTO OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, LATY_NUM, LONX_NUM, REGION, P1_VOL) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", id, name, brand, lat, lon, region, vol)
    End Sub

    ''' <summary>A catalogue user of the given models; each model's INFO row points at this machine.</summary>
    Public Sub AddUser(id As Integer, login As String, password As String, empresa As String, ParamArray models As String())
        Exec("DORVANEX_USERS", "DELETE FROM USERS WHERE USERS_ID=@p0 OR User_Login=@p1", id, login)
        Exec("DORVANEX_USERS", "DELETE FROM USERS_MODEL WHERE USER_ID=@p0", id)
        Exec("DORVANEX_USERS", "INSERT INTO USERS (USERS_ID, User_Login, user_password, user_level, user_name, empresa) VALUES (@p0, @p1, @p2, 1, @p1, @p3)", id, login, DrareDor.FuncionEncriptacion.EncriptarStr(password), empresa)
        For i = 0 To models.Length - 1
            Dim modelId = id * 10 + i
            Exec("DORVANEX_USERS", "REPLACE INTO INFO (ID, APP_ID, Name, SOURCE, UID, PWD, PORT) VALUES (@p0, 1, @p1, 'localhost', @p2, @p3, 3306)", modelId, models(i), Account, DrareDor.FuncionEncriptacion.EncriptarStr(Account))
            Exec("DORVANEX_USERS", "INSERT INTO USERS_MODEL (USER_ID, MODEL_ID) VALUES (@p0, @p1)", id, modelId)
        Next
    End Sub

    ''' <summary>
    ''' Closes the next modal window (a dialog, a message box or an input box) that opens while a job
    ''' runs, after answering it through the given action; returns what the window showed.
    ''' </summary>
    Public Function WhenShown(Optional answer As Action(Of Form) = Nothing) As Func(Of String)
        Dim seen As String = Nothing
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not before.Contains(f) AndAlso f.Visible AndAlso f.Modal Then
                                       t.Stop()
                                       Dim box = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       seen = f.GetType().Name & "|" & f.Text & "|" & If(box Is Nothing, "", box.GetValue(f) & "|") & String.Join("|", AllText(f))
                                       If answer IsNot Nothing Then answer(f)
                                       If f.Visible Then f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return Function() seen
    End Function

    ''' <summary>
    ''' Like WhenShown, for every modal window until the returned function is called: each is described,
    ''' answered (by default Yes, which also closes a message box) and closed; the main window is left alone.
    ''' </summary>
    Public Function AllShown(Optional answer As Action(Of Form) = Nothing) As Func(Of List(Of String))
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Visible AndAlso f.Modal AndAlso Not TypeOf f Is DrareDor.form1 Then
                                       Dim box = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       seen.Add(f.GetType().Name & "|" & f.Text & "|" & If(box Is Nothing, "", box.GetValue(f) & "|") & String.Join("|", AllText(f)))
                                       If answer IsNot Nothing Then answer(f) Else f.DialogResult = DialogResult.Yes
                                       If f.Visible Then f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return Function()
                   t.Stop()
                   Return seen
               End Function
    End Function

    ''' <summary>Lets the message loop run for about n tenths of a second.</summary>
    Public Sub Pump(Optional n As Integer = 5)
        For i = 1 To n
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Private Iterator Function AllText(c As Control) As IEnumerable(Of String)
        For Each child As Control In c.Controls
            If child.Text <> "" Then Yield child.Text
            For Each s In AllText(child)
                Yield s
            Next
        Next
    End Function
End Module
