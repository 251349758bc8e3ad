''' <summary>
''' Picks files and writes them, without their folders, into one .zip file.
''' </summary>
Public Class frmZip

    Private Sub frmZip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' translator code
        For Each ctrl In Me.Controls
            ' Only controls placed directly on the form are translated; controls inside a
            ' container keep their text.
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ofd As New OpenFileDialog
        ofd.Multiselect = True
        If ofd.ShowDialog() = DialogResult.OK Then
            ' Items are appended, so picking again adds to the list, and a file picked twice is
            ' listed twice.
            ListBox1.Items.AddRange(ofd.FileNames)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListBox1.Items.Count = 0 Then Exit Sub
        Dim sfd As New SaveFileDialog
        sfd.Filter = "ZIP (*.zip)|*.zip"
        If sfd.ShowDialog() <> DialogResult.OK Then Exit Sub
        Try
            Using zip As New Ionic.Zip.ZipFile
                For Each f As String In ListBox1.Items
                    ' The empty folder argument puts every file at the root of the archive, so two
                    ' files with the same name clash. DotNetZip then throws before Save, and the
                    ' Catch reports it.
                    zip.AddFile(f, "")
                Next
                zip.Save(sfd.FileName)
            End Using
            MsgBox("ZIP file created: " & sfd.FileName)
            ' The list is cleared only after a successful save, so after an error the picks stay
            ' for another try.
            ListBox1.Items.Clear()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
