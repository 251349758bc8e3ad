' Stands in for the Utility.FTP.FTPclient library, which can't be had here: uploads one file over FTP.
Namespace Utility.FTP

    Public Class FTPclient
        Private host As String
        Private user As String
        Private password As String

        Public Sub New(ByVal hostUri As String, ByVal user As String, ByVal password As String)
            Me.host = hostUri
            Me.user = user
            Me.password = password
        End Sub

        ' remotePath is joined directly to hostUri.
        Public Function Upload(ByVal localFile As String, ByVal remotePath As String) As Boolean
            Dim request As System.Net.FtpWebRequest = System.Net.WebRequest.Create(host & remotePath)
            request.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            request.Credentials = New System.Net.NetworkCredential(user, password)
            Dim data As Byte() = System.IO.File.ReadAllBytes(localFile)
            request.ContentLength = data.Length
            Using s As System.IO.Stream = request.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using
            request.GetResponse().Close()
            Return True
        End Function
    End Class

End Namespace
