''' <summary>
''' Orders the photos of one outlet, Photos_Dir &amp; id &amp; "A".."L" &amp; ".JPG", by renaming the
''' files. The photos keep the letters that exist; only which photo has which letter changes.
''' </summary>
Public Class frmPhotoSortOrder
    Private outlId As Integer
    Private letters As New List(Of String)

    Public Sub ini_(ByVal outletId As Integer)
        outlId = outletId
    End Sub

    Private Function PhotoPath(ByVal letter As String) As String
        Return Utilities.Photos_Dir & outlId & letter & ".JPG"
    End Function

    Private Sub frmPhotoSortOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        For Each letter As String In New String() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L"}
            If Exist(PhotoPath(letter)) Then
                letters.Add(letter)
                ListBox1.Items.Add(letter)
            End If
        Next
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0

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

        Me.Text = Utilities.Translated_Str(Me.Text) & " (" & outlId & ")"

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        ' A copy is shown, so the file is not locked when it is renamed.
        Try
            Using img As Image = Image.FromFile(PhotoPath(ListBox1.SelectedItem))
                PictureBox1.Image = New Bitmap(img)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MoveSelected(ByVal offset As Integer)
        Dim i As Integer = ListBox1.SelectedIndex
        If i < 0 Or i + offset < 0 Or i + offset >= ListBox1.Items.Count Then Exit Sub
        Dim item As Object = ListBox1.Items(i)
        ListBox1.Items.RemoveAt(i)
        ListBox1.Items.Insert(i + offset, item)
        ListBox1.SelectedIndex = i + offset
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MoveSelected(-1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MoveSelected(1)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' As in MyPhotosNEW, a move cannot overwrite, so every photo is first parked under a
            ' Z name and then takes the letter of its new place.
            For i As Integer = 0 To ListBox1.Items.Count - 1
                IO.File.Move(PhotoPath(ListBox1.Items(i)), PhotoPath("Z" & i))
            Next
            For i As Integer = 0 To ListBox1.Items.Count - 1
                IO.File.Move(PhotoPath("Z" & i), PhotoPath(letters(i)))
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Close()
    End Sub

End Class
