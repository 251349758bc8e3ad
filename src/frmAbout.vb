''' <summary>
''' Shows the application name and product version, translating the title, button and "Version"
''' caption through Utilities.Translated_Str on load; the button closes it.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = Utilities.Translated_Str(Me.Text)
        Button1.Text = Utilities.Translated_Str(Button1.Text)
        Label1.Text = Utilities.ApplicationName
        ' Application.ProductVersion is read from the assembly's version attributes.
        Label2.Text = Utilities.Translated_Str("Version") & " " & Application.ProductVersion

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class

