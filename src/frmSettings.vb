''' <summary>
''' Load copies the stored language, the two zoom levels and the folder from My.Settings into the
''' controls, then passes the title and each Label, Button and CheckBox placed directly on the form
''' through Utilities.Translated_Str. Button3 lets the user pick the folder with a dialog that opens
''' at the folder already typed. Button1 is the only path that writes anything: it adds a trailing
''' separator to the folder, stores every value, saves My.Settings and closes. Closing the form any
''' other way drops the edits.
''' </summary>
Public Class frmSettings

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ComboBox1.SelectedItem = My.Settings.Setting_Language
        NumericUpDown1.Value = My.Settings.Setting_cluster_Zoom
        NumericUpDown2.Value = My.Settings.Setting_Label_Zoom
        TextBox1.Text = My.Settings.SettingPermissFolder

        ' translator code
        For Each ctrl In Me.Controls
            If TypeName(ctrl) = "Label" Or TypeName(ctrl) = "Button" Or TypeName(ctrl) = "CheckBox" Then
                Try
                    ctrl.Text = Utilities.Translated_Str(ctrl.Text)
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            End If
        Next

        Me.Text = Utilities.Translated_Str(Me.Text)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim fb As New FolderBrowserDialog
        fb.SelectedPath = TextBox1.Text
        If fb.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = fb.SelectedPath
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The folder is joined directly to file names (frmFTP, Quality Control), so it keeps a
        ' trailing separator.
        Dim folder As String = TextBox1.Text
        ' For example "C:\Data" becomes "C:\Data\"; an empty box stays empty rather than becoming
        ' a lone separator.
        If folder.Length > 0 And Not folder.EndsWith(IO.Path.DirectorySeparatorChar) Then
            folder &= IO.Path.DirectorySeparatorChar
        End If

        If ComboBox1.SelectedIndex >= 0 Then
            My.Settings.Setting_Language = ComboBox1.Text
            Utilities.Language = ComboBox1.Text
        End If
        My.Settings.Setting_cluster_Zoom = CInt(NumericUpDown1.Value)
        My.Settings.Setting_Label_Zoom = CInt(NumericUpDown2.Value)
        My.Settings.SettingPermissFolder = folder
        My.Settings.Save()
        Me.Close()

    End Sub

End Class
