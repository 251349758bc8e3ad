' Shows up to twelve lettered JPEG photos (A to L) for the current subject, loading each one
' either over HTTP or from disk depending on the form of Photos_Dir. On load, the form sets its
' title, shows photo A if it exists, translates its captions, and starts Timer1. The timer's
' single tick then checks each remaining letter B to L and shows only the toolbar buttons whose
' files exist. Each button reloads the shared PictureBox1 through LoadWebImageToPictureBox. The
' displayed image can then be opened in Paint, copied to the clipboard, or passed on to a
' sort-order dialog.
Imports System.Net
Imports System.IO

Public Class MyPhotos
    Private Sub MyPhotos_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "PHOTOS OF OUTL (" & nSubjectOUTL & ")"

            ' Button 1 stays visible only when photo A exists; buttons 2 to 12 are handled later
            ' by Timer1_Tick.
            If Exist(Photos_Dir & nSubjectOUTL & "A.JPG") Then
                LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "A.JPG")
            Else : Me.ToolStripButton1.Visible = False
            End If

            Dim c As Object, Child As Object

            ' Translation reaches only top-level controls and the direct children of a GroupBox,
            ' so labels nested deeper keep their original text. A failure on one control shows its
            ' message and the loop moves on to the next control.
            For Each c In Me.Controls
                If TypeName(c) = "GroupBox" Then
                    For Each Child In c.Controls
                        If TypeName(Child) = "Label" Or TypeName(Child) = "Button" Or TypeName(Child) = "CheckBox" Then
                            Try
                                Child.Text = Translated_Str(Child.Text)
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        End If
                    Next Child
                Else
                    If TypeName(c) = "Label" Or TypeName(c) = "Button" Or TypeName(c) = "CheckBox" Then
                        Try
                            c.Text = Translated_Str(c.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                End If
            Next c
            Me.Text = Translated_Str(Me.Text)
            ' On a machine with this name the timer never ticks, so the visibility pass for
            ' buttons 2 to 12 is skipped and they keep their designer settings.
            If My.Computer.Name = "DEV-PC" Then
                Me.Timer1.Stop()
            Else
                Me.Timer1.Start()
            End If

        Catch ex As Exception

        End Try
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Replaces the image in pb and returns True, or returns False on any exception; the callers in
    ''' this form ignore the result. The branch is chosen from Photos_Dir, not from ImageURL, so a
    ''' Photos_Dir shorter than four characters makes Substring throw, and the call returns False.
    ''' </summary>
    Public Function LoadWebImageToPictureBox(ByRef pb As PictureBox, ByVal ImageURL As String) As Boolean
        Try
            If Photos_Dir.Substring(0, 4).ToUpper = "HTTP" Then
                Dim strURL As String = Trim(ImageURL)

                Dim wrGETURL As WebClient
                wrGETURL = New WebClient()

                ' The whole response is downloaded into memory first. The MemoryStream is left
                ' open because an image built with Image.FromStream reads from its stream for as
                ' long as the image lives.
                Dim ms As New MemoryStream(wrGETURL.DownloadData(strURL))

                pb.Image = Image.FromStream(ms)
                Me.DoubleBuffered = True
                Return True
            Else
                ' Image.FromFile keeps the file locked while the image is in use, so the image
                ' it replaces is released.
                Dim old As Image = pb.Image
                pb.Image = Image.FromFile(ImageURL)
                If old IsNot Nothing Then old.Dispose()
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Button n maps to the nth letter; for example, with subject "123" button 5 loads Photos_Dir
    ''' &amp; "123E.JPG". A missing file makes the loader return False, and the current image stays
    ''' in place.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "A.JPG")
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "B.JPG")
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "C.JPG")
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "D.JPG")
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "E.JPG")
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "F.JPG")
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "G.JPG")
    End Sub
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "H.JPG")
    End Sub
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "I.JPG")
    End Sub
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "J.JPG")
    End Sub
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "K.JPG")
    End Sub
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        LoadWebImageToPictureBox(Me.PictureBox1, Photos_Dir & nSubjectOUTL & "L.JPG")
    End Sub
    ''' <summary>
    ''' Stopping the timer first makes this a one-shot pass, even if a check below throws. Each
    ''' letter B to L is tested in order and decides the visibility of buttons 2 to 12 respectively.
    ''' Any exception is shown to the user, and the buttons after the failing letter keep their
    ''' previous visibility.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Focus()
            Me.Timer1.Stop()
            If Exist(Photos_Dir & nSubjectOUTL & "B.JPG") Then
                Me.ToolStripButton2.Visible = True
            Else
                Me.ToolStripButton2.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "C.JPG") Then
                Me.ToolStripButton3.Visible = True
            Else
                Me.ToolStripButton3.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "D.JPG") Then
                Me.ToolStripButton4.Visible = True
            Else
                Me.ToolStripButton4.Visible = False
            End If
            Me.Focus()
            If Exist(Photos_Dir & nSubjectOUTL & "E.JPG") Then
                Me.ToolStripButton5.Visible = True
            Else
                Me.ToolStripButton5.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "F.JPG") Then
                Me.ToolStripButton6.Visible = True
            Else
                Me.ToolStripButton6.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "G.JPG") Then
                Me.ToolStripButton7.Visible = True
            Else
                Me.ToolStripButton7.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "H.JPG") Then
                Me.ToolStripButton8.Visible = True
            Else
                Me.ToolStripButton8.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "I.JPG") Then
                Me.ToolStripButton9.Visible = True
            Else
                Me.ToolStripButton9.Visible = False
            End If
            Me.Focus()
            If Exist(Photos_Dir & nSubjectOUTL & "J.JPG") Then
                Me.ToolStripButton10.Visible = True
            Else
                Me.ToolStripButton10.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "K.JPG") Then
                Me.ToolStripButton11.Visible = True
            Else
                Me.ToolStripButton11.Visible = False
            End If
            If Exist(Photos_Dir & nSubjectOUTL & "L.JPG") Then
                Me.ToolStripButton12.Visible = True
            Else
                Me.ToolStripButton12.Visible = False
            End If
            Me.Timer1.Stop()
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Timer1.Stop()
        End Try
        Me.Focus()
    End Sub

    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        If PictureBox1.Image IsNot Nothing Then
            ' GetTempFileName creates an empty .tmp file, which Save then overwrites with PNG
            ' data. The path is quoted so that a path with spaces reaches Paint as a single
            ' argument.
            Dim imageFile As String = System.IO.Path.GetTempFileName()
            PictureBox1.Image.Save(imageFile, Imaging.ImageFormat.Png)
            Dim pro As Process = Process.Start("mspaint.exe", """" & imageFile & """")
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Clearing first means that, when there is no image, the clipboard ends up empty instead
        ' of keeping its earlier content.
        Clipboard.Clear()
        If Me.PictureBox1.Image IsNot Nothing Then
            Clipboard.SetImage(Me.PictureBox1.Image)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' ini_ receives the subject before ShowDialog, so the dialog has it when it opens.
        ' ShowDialog blocks this form until the dialog closes.
        Dim FP As New frmPhotoSortOrder
        FP.ini_(nSubjectOUTL)
        FP.ShowDialog()
    End Sub
End Class
