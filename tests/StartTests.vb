Imports DrareDor

''' <summary>The start: licence, login and model choice (FrmStart), and the rules they rest on.</summary>
Public Class StartTests
    ''' <summary>
    ''' Substring(18) removes the 18-character "HKEY_CURRENT_USER\" prefix, giving the subkey name
    ''' under CurrentUser that Registry.SetValue writes to through the full path.
    ''' </summary>
    Private Shared ReadOnly RegKey As String = "HKEY_CURRENT_USER\" & Utilities.ApplicationName.Replace(" ", "_")

    <Fact>
    Public Sub Licence_refuses_a_missing_and_a_wrong_key_and_closes_the_start()
        ' Nothing stands for no stored licence; the other pass stores a username with a key that
        ' must fail the check.
        For Each key In {Nothing, "0000000000000000"}
            ' Passing False means a missing subkey is not an error, so each pass starts from an
            ' empty licence subkey.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegKey.Substring(18), False)
            If key IsNot Nothing Then
                Microsoft.Win32.Registry.SetValue(RegKey, "Username", "someone")
                Microsoft.Win32.Registry.SetValue(RegKey, "Key", key)
            End If
            Dim f As New FrmStart
            ' The watcher is set up before Show so that the licence window opened during Show is
            ' caught and closed.
            Dim shown = TestDb.WhenShown()
            f.Show()
            Application.DoEvents()
            ' Appending "" turns Nothing, meaning no window was seen, into an empty string, so the
            ' check fails instead of meeting a null.
            Assert.StartsWith("frmLicense", shown() & "")
            Assert.True(f.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub Licence_key_rules()
        Dim l As New License
        ' An empty user, an empty key, and a key that does not match the user are each refused.
        Assert.False(l.IsGoodKey(Utilities.ApplicationName, "", "0123456789ABCDEF"))
        Assert.False(l.IsGoodKey(Utilities.ApplicationName, "someone", ""))
        Assert.False(l.IsGoodKey(Utilities.ApplicationName, "someone", "0123456789ABCDEF"))
    End Sub

    <Fact>
    Public Sub Stored_passwords_round_trip()
        For Each s In {"secret", "Pass word 12345678901", "a'b\c"}
            ' The samples cover spaces, a long text, a quote and a backslash.
            Dim enc = FuncionEncriptacion.EncriptarStr(s)
            Assert.NotEqual(s, enc)
            Assert.Equal(s, FuncionEncriptacion.DesencriptarStr(enc))
        Next
    End Sub
End Class
