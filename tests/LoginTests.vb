Imports DrareDor

''' <summary>Login and model choice (FrmStart.ini_Login, ini_Model, the Ok button), behind the licence.</summary>
Public Class LoginTests
    ''' <summary>
    ''' Points the database at this machine before the form is built, then fills both text boxes;
    ''' each test then drives ini_Login or the button handler itself.
    ''' </summary>
    Private Shared Function Start(login As String, password As String) As FrmStart
        TestDb.UseThisMachine()
        Dim f As New FrmStart
        f.txtLogin.Text = login
        f.txtPassword.Text = password
        Return f
    End Function

    <Fact>
    Public Sub A_user_of_one_model_opens_the_main_window_on_that_model()
        TestDb.NewModel("drare_login_one")
        TestDb.AddUser(101, "one", "pw-one", "acme", "drare_login_one")
        Dim f = Start("one", "pw-one")
        ' shown is called later to read the windows recorded from here on; this callback answers
        ' every one of them with Yes.
        Dim shown = TestDb.AllShown(Sub(w)
                                        ' form1's Load repeats the licence check; the test answers it with nothing.
                                        If TypeOf w Is frmLicense Then Assert.True(Application.OpenForms.OfType(Of form1).Any())
                                        w.DialogResult = DialogResult.Yes
                                    End Sub)
        f.ini_Login()
        Dim seen = shown()
        ' The first window recorded is the licence, and the callback has already checked that
        ' form1 was open when it appeared.
        Assert.StartsWith("frmLicense|", seen(0))
        Assert.Equal("drare_login_one", BD.getBDname)
        ' The company comes back upper-cased: "acme" given to AddUser reads as "ACME".
        Assert.Equal("ACME", Utilities.ApplicationEmpresaUser)
        Assert.Equal("pw-one", Utilities.ApplicationUserPassword)
        ' With a single model, a successful login disposes the start form.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub A_user_of_two_models_chooses_one()
        TestDb.NewModel("drare_login_a")
        TestDb.NewModel("drare_login_b")
        TestDb.AddUser(102, "two", "pw-two", "acme", "drare_login_a", "drare_login_b")
        Dim f = Start("two", "pw-two")
        f.ini_Login()
        ' With two models the form stays open, retitled for model choice and listing both, so
        ' ini_Model has to follow.
        Assert.Equal("Select Model", f.Text)
        Assert.Equal(2, f.cboModels.Items.Count)
        ' Index 1 picks drare_login_b, as the assertion on BD.getBDname expects.
        f.cboModels.SelectedIndex = 1
        Dim shown = TestDb.AllShown()
        f.ini_Model()
        Assert.StartsWith("frmLicense|", shown()(0))
        Assert.Equal("drare_login_b", BD.getBDname)
    End Sub

    <Fact>
    Public Sub Wrong_password_and_empty_fields_are_refused_and_the_fourth_press_closes()
        TestDb.AddUser(103, "three", "pw-three", "acme", "drare_login_one")
        Dim f = Start("three", "wrong")
        Dim shown = TestDb.AllShown()
        f.ini_Login()
        ' With the password cleared, the second call takes the empty-field path, so the messages
        ' come in that order: wrong login, then missing fields.
        f.txtPassword.Text = ""
        f.ini_Login()
        Dim seen = shown()
        Assert.Contains("|Error at login|", seen(0))
        Assert.Contains("|Must enter all fields|", seen(1))

        ' A fresh recorder, so seen counts only the four presses.
        shown = TestDb.AllShown()
        For i = 1 To 4
            ' Run invokes the non-public click handler by reflection, as a press of the button
            ' would.
            MainWindow.Run(f, "ButtonIngresar_Click", f.ButtonIngresar, EventArgs.Empty)
        Next
        seen = shown()
        ' Each press shows one window; the fourth is the attempts message, and the form is then
        ' disposed.
        Assert.Equal(4, seen.Count)
        Assert.Contains("|You have exceded the amounts of valid attempts...|", seen(3))
        Assert.True(f.IsDisposed)
    End Sub
End Class
