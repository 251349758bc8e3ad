''' <summary>
''' Asks for the user name and the licence key and stores them where verify2 reads them back.
''' The key is only stored here; License.IsGoodKey decides whether it is valid.
''' </summary>
Public Class frmLicense

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim regKey As String = "HKEY_CURRENT_USER\" & Utilities.ApplicationName.Replace(" ", "_")
        My.Computer.Registry.SetValue(regKey, "Username", TextBox1.Text)
        My.Computer.Registry.SetValue(regKey, "Key", TextBox2.Text)
        Me.Close()
    End Sub

End Class
