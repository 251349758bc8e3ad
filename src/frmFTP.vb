Public Class frmFTP

    Dim path As String = ""
    Dim filesCount As Integer = 0
    Dim files(1) As String

    Function NameOnlyFromFullPath(ByVal FileFullPath As String) As _
       String
        'extract only the filename
        Dim intPos As Integer
        ' LastIndexOfAny takes the string as a character array, so a backslash or a slash (the
        ' separator of the paths the file dialog gives under Mono) ends the folder part. If there is
        ' none it returns -1, so +1 gives 0 and the whole string is returned. Example:
        ' "C:\fotos\a.jpg" gives 8, then 9, then "a.jpg".
        intPos = FileFullPath.LastIndexOfAny("\/")
        intPos = intPos + 1
        Return FileFullPath.Substring(intPos, Len(FileFullPath) - intPos)
    End Function


    Sub Process()
        ' Process runs on the worker's thread, so the box is read on the window's own thread.
        Dim fileText As String = Invoke(New Func(Of String)(Function() txtfile.Text))
        ' This only warns. The upload below still goes ahead.
        If fileText.Contains("'") Or fileText.Contains("""") Or fileText.Contains("/") Then
            MsgBox("Please change the file name to one without this characters ' "" /")
        End If
        Try
            If fileText.Length > 0 Then
                'UPLOAD----------------------------------------------------------------------------
                Dim ftp As New Utility.FTP.FTPclient(My.Settings.FTP_Host, "ftpuser", "YOUR_FTP_PASSWORD")

                For fileIndex = 0 To filesCount - 1
                    ' Only names ending in "JPG" in any case are resized. ".jpeg" and every other
                    ' file are uploaded unchanged.
                    If files(fileIndex).Substring(files(fileIndex).Length - 3, 3).ToUpper = "JPG" Then
                        'change the size
                        Dim bm As New Bitmap(files(fileIndex))
                        Dim SaveWidth As Integer = 1024
                        Dim SaveHeight As Integer = 768
                        Dim intNewWidth As Integer = SaveWidth
                        Dim intNewHeight As Integer = SaveHeight
                        Dim flScale As Single = 0
                        ' A square image takes the vertical branch. Landscape: 3000×2000 gives a
                        ' scale of 2.93, so 1024×683. Portrait: 1500×2000 gives 2000/768 = 2.604,
                        ' so 576×768. Smaller images are scaled up: 800×600 gives 0.78125, so
                        ' 1024×768.
                        If bm.Width > bm.Height Then
                            'horizontal
                            flScale = CType(bm.Width / SaveWidth, Single)
                            intNewWidth = CInt(bm.Width / flScale)
                            intNewHeight = CInt(bm.Height / flScale)
                        Else
                            'vertical 
                            flScale = CType(bm.Height / SaveHeight, Single)
                            intNewWidth = CInt(bm.Width / flScale)
                            intNewHeight = CInt(bm.Height / flScale)
                        End If

                        Dim bGr As New Bitmap(intNewWidth, intNewHeight)
                        Dim g As Graphics = Graphics.FromImage(bGr)
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.DrawImage(bm, New Rectangle(0, 0, intNewWidth, intNewHeight), New Rectangle(0, 0, bm.Width, bm.Height), GraphicsUnit.Pixel)
                        g.Dispose()

                        ' The temp name is fixed, so each photo overwrites the previous one. It is
                        ' deleted after its upload.
                        bGr.Save(My.Settings.SettingPermissFolder & "NEWIMAGE.JPG", Imaging.ImageFormat.Jpeg)

                        bm.Dispose()
                        bGr.Dispose()
                        If Not IO.File.Exists(My.Settings.SettingPermissFolder & "NEWIMAGE.JPG") Then
                            MsgBox("the temp file can't be found, please check in the settings form if the public folder is correct and have admin permiss")
                            ' This leaves the remaining files unsent and shows no success message.
                            Exit Sub
                        End If
                        ' path is joined directly to the file name, so the stored setting needs
                        ' its own trailing separator. The remote name is uppercased.
                        ftp.Upload(My.Settings.SettingPermissFolder & "NEWIMAGE.JPG", path & NameOnlyFromFullPath(files(fileIndex)).ToUpper)

                        Dim File As New IO.FileInfo(My.Settings.SettingPermissFolder & "NEWIMAGE.JPG")
                        File.Delete()
                    Else
                        ftp.Upload(files(fileIndex), path & NameOnlyFromFullPath(files(fileIndex)).ToUpper)
                    End If


                Next
                ' The count comes from the last dialog selection, not from the text box.
                If filesCount = 1 Then
                    MsgBox("File Uploaded")
                Else
                    MsgBox("Files Uploaded")
                End If
            Else
                MsgBox("Please select a file")
            End If

        Catch ex As Exception
            BackgroundWorker1.CancelAsync()
            MsgBox(ex.Message)

        End Try


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A click while the previous upload still runs is ignored.
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The percentage is ignored. Any report just switches the bar to marquee.
        BackgroundWorker1.ReportProgress(50)
        Process()
    End Sub
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProgressBar1.Style = ProgressBarStyle.Marquee
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressBar1.Style = ProgressBarStyle.Continuous
    End Sub

    Function Selectfile(ByVal DoctoUbicacionfisicaCuadroDeTexto As String, ByVal archactual As String, Optional ByVal ruta As String = "") As String

        Dim SeleccionDoctoCuadroDeDialogo As New OpenFileDialog 'Definir un nuevo cuadro de dialogo
        Selectfile = "" 'inicializa el valor de la función Selectfile

        SeleccionDoctoCuadroDeDialogo.CheckFileExists = True 'El valor de un archivo seleccionado en el OpenFileDialog debe existir física y verdaderamente en el directorio
        SeleccionDoctoCuadroDeDialogo.CheckPathExists = True 'La ruta del archivo seleccionado debe ser válida

        SeleccionDoctoCuadroDeDialogo.Multiselect = True
        If ruta <> "" Then SeleccionDoctoCuadroDeDialogo.InitialDirectory = ruta 'Establece el directorio inicial de la ventana OpenFileDialog
        If archactual <> "" Then SeleccionDoctoCuadroDeDialogo.FileName = archactual 'Establece el archivo inicial de la ventana OpenFileDialog

        Dim dr As DialogResult = SeleccionDoctoCuadroDeDialogo.ShowDialog 'Creación la variable dr para saber el valor del botón presionado en la ventana de dialogo

        If dr = Windows.Forms.DialogResult.OK Then 'Verifica la selección del botón pulsado. Para "OK", entonces
            Selectfile = ""
            ' files and filesCount are refilled only on OK. After a cancel the old selection
            ' stays.
            filesCount = 0
            For Each fileName As String In SeleccionDoctoCuadroDeDialogo.FileNames

                filesCount = filesCount + 1
            Next
            ' ReDim gives filesCount + 1 slots. Only the first filesCount are filled and read.
            ReDim files(filesCount)
            filesCount = 0

            For Each filename As String In SeleccionDoctoCuadroDeDialogo.FileNames
                ' The newline goes only between names, never before the first.
                Selectfile = Selectfile & IIf(filesCount = 0, "", vbNewLine)
                Selectfile = Selectfile & filename
                files(filesCount) = filename
                filesCount = filesCount + 1
            Next

        Else
            Selectfile = "" 'Si no se oprime "OK" entonces el valor de la Selección del dialogo es ""
        End If
        Return Selectfile
    End Function

    Private Sub butFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFile.Click
        Dim archseleccdoc As String = Selectfile(Me.Text, txtfile.Text, "")
        ' A cancelled dialog returns "", and Process then treats the empty box as no selection.
        txtfile.Text = archseleccdoc
    End Sub

    Private Sub frmFTP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' An empty SETTINGS table makes Rows(0) throw, which lands in the same message below.
            path = NZ(BD.QueryView("select PHOTOS_UPLOAD_PATH FROM SETTINGS", "").Rows(0)(0), "")
            If path = "" Then MsgBox("please set the default path")
        Catch ex As Exception
            MsgBox("please set the default path")
        End Try


        ' Only one level of GroupBox is searched, and only Label, Button and CheckBox texts are
        ' translated.
        For Each x In Me.Controls
            If TypeName(x) = "GroupBox" Then
                For Each G In x.Controls
                    If TypeName(G) = "Label" Or TypeName(G) = "Button" Or TypeName(G) = "CheckBox" Then
                        Try
                            G.Text = Translated_Str(G.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next
            Else
                If TypeName(x) = "Label" Or TypeName(x) = "Button" Or TypeName(x) = "CheckBox" Then
                    Try
                        x.Text = Translated_Str(x.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        Next
        Me.Text = Translated_Str(Me.Text)

    End Sub
End Class
