' Shows up to seven photos of the current subject, kept as files named Photos_Dir plus
' nSubjectOUTL plus a letter A to G and ".JPG", where Photos_Dir may be a local folder or an HTTP
' base. On load the A photo is displayed, and a single timer tick then shows or hides the buttons
' for B through G by whether Exist reports each file. Each button disposes the current image,
' records its letter in pictureShow and loads that file. Double-clicking a photo other than A
' swaps it with A through a temporary Z file.
Imports System.Net

Public Class MyPhotosNEW

   ''' <summary>
   ''' Letter of the photo now displayed; the double-click swap builds its source file name from it,
   ''' and it stays empty when no A photo exists at load.
   ''' </summary>
   Private pictureShow As String = ""

    Private Sub MyPhotosNEW_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = "PHOTOS OF OUTL (" & nSubjectOUTL & ")"
        If Exist(Photos_Dir & nSubjectOUTL & "A.JPG") Then
            pictureShow = "A"
            LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "A.JPG")
        Else
            ToolStripButton1.Visible = False
        End If


        ' Moves the B to G visibility checks into Timer1_Tick, which stops the timer after one
        ' pass.
        Timer1.Start()
    End Sub

    Function LoadWebImageToPictureBox(ByRef pb As PictureBox, ByVal ImageURL As String) As Boolean
        Try


            If Photos_Dir.Substring(0, 4).ToUpper = "HTTP" Then
                Dim URL2 As String = Trim(ImageURL)
                Dim myclient As New WebClient()
                ' The stream is left open because Image.FromStream needs its source stream for the
                ' life of the image.
                Dim stream As New IO.MemoryStream(myclient.DownloadData(URL2))
                pb.Image = Image.FromStream(stream)
                Return True
            Else
                ' Image.FromFile keeps the file locked until the image is disposed. This is why
                ' handlers dispose before loading or renaming.
                pb.Image = Image.FromFile(ImageURL)
                Return True

            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Disposing releases the previous image's file lock and GDI+ resources. Every button
        ' handler repeats these steps with only the letter changed.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "A"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "A.JPG")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "B"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "B.JPG")
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "C"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "C.JPG")
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "D"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "D.JPG")
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "E"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "E.JPG")
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "F"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "F.JPG")
    End Sub

    ''' <summary>
    ''' Also handles DoubleClick, so a double-click on this button reloads G again after the click.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, ToolStripButton7.DoubleClick
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        pictureShow = "G"
        LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "G.JPG")
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each letter is tested with the same name pattern. Visibility reflects the files present
        ' at the single tick only.
        If Exist(Photos_Dir & nSubjectOUTL & "B.JPG") Then
            ToolStripButton2.Visible = True
        Else
            ToolStripButton2.Visible = False
        End If

        If Exist(Photos_Dir & nSubjectOUTL & "C.JPG") Then
            ToolStripButton3.Visible = True
        Else
            ToolStripButton3.Visible = False
        End If

        If Exist(Photos_Dir & nSubjectOUTL & "D.JPG") Then
            ToolStripButton4.Visible = True
        Else
            ToolStripButton4.Visible = False
        End If

        If Exist(Photos_Dir & nSubjectOUTL & "E.JPG") Then
            ToolStripButton5.Visible = True
        Else
            ToolStripButton5.Visible = False
        End If

        If Exist(Photos_Dir & nSubjectOUTL & "F.JPG") Then
            ToolStripButton6.Visible = True
        Else
            ToolStripButton6.Visible = False
        End If
        If Exist(Photos_Dir & nSubjectOUTL & "G.JPG") Then
            ToolStripButton7.Visible = True
        Else
            ToolStripButton7.Visible = False
        End If
        ' Stopping inside the handler makes this a one-time pass after load.
        Timer1.Stop()

    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        If pictureShow <> "A" Then

            ' DefaultButton2 makes No the default answer.
            Dim resp As MsgBoxResult = MsgBox("You want make this picture the first? ", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, " ??? ")
            If resp = MsgBoxResult.Yes Then
                Try
                    ' Releases the lock on the displayed file, which is about to be renamed.
                    PictureBox1.Image.Dispose()
                    PictureBox1.Image = Nothing
                    ' Three renames swap the files. With pictureShow "C", A goes to Z, C goes to
                    ' A, then Z goes to C. MoveTo throws if the destination exists, so a leftover
                    ' Z.JPG stops the swap at the first step.
                    Dim fia As New System.IO.FileInfo(Utilities.Photos_Dir & nSubjectOUTL & "A.JPG")
                    fia.MoveTo(Photos_Dir & nSubjectOUTL & "Z.JPG")
                    Dim fib As New System.IO.FileInfo(Utilities.Photos_Dir & nSubjectOUTL & pictureShow & ".JPG")
                    fib.MoveTo(Photos_Dir & nSubjectOUTL & "A.JPG")
                    Dim fiz As New System.IO.FileInfo(Utilities.Photos_Dir & nSubjectOUTL & "Z.JPG")
                    fiz.MoveTo(Utilities.Photos_Dir & nSubjectOUTL & pictureShow & ".JPG")
                    ' A.JPG now holds the chosen photo, so it is reloaded and recorded as shown.
                    pictureShow = "A"
                    LoadWebImageToPictureBox(PictureBox1, Photos_Dir & nSubjectOUTL & "A.JPG")
                Catch ex As Exception
                    ' A move that failed after A.JPG was parked puts it back.
                    If Not IO.File.Exists(Photos_Dir & nSubjectOUTL & "A.JPG") AndAlso IO.File.Exists(Photos_Dir & nSubjectOUTL & "Z.JPG") Then IO.File.Move(Photos_Dir & nSubjectOUTL & "Z.JPG", Photos_Dir & nSubjectOUTL & "A.JPG")
                    MsgBox(ex.Message)
                End Try


            End If
        End If
    End Sub

End Class
