''' <summary>
''' Wraps one clsUSERS that keeps the login, password and connection data between calls.
''' autentificar or autentificarWithMarket must run first to store the credentials, and
''' autentificarModel, getModels and getNombreUser reuse them. On a positive result each
''' authenticate method stores the company in upper case and switches BD to the user's model
''' database. A 0 from autentificar means the login matches several models; getModels lists them and
''' autentificarModel finishes the login.
''' </summary>
Public Class ctlUsers
    Dim clsUsu As New clsUSERS

    Public Function autentificar(ByVal login As String, ByVal pass As String) As Integer
        clsUsu._Login = login
        clsUsu._Contrasena = pass
        ' The password is stored in Utilities before validation, so it stays set even when the
        ' login fails.
        Utilities.ApplicationUserPassword = pass
        Dim res As Integer = clsUsu.validate
        If res > 0 Then
            Utilities.ApplicationEmpresaUser = clsUsu.empresa.ToUpper
            ' A PORT that is not numeric makes CInt throw out of this method, because no Catch
            ' surrounds it.
            BD.ChangeBD(clsUsu.database, clsUsu.SOURCE, clsUsu.UID, clsUsu.PWD, CInt(clsUsu.PORT))
            Return clsUsu._UserID
        Else
            If res = 0 Then
                Return 0
            Else
                Return -1
            End If
        End If

    End Function

    Public Function autentificarWithMarket(ByVal login As String, ByVal pass As String, ByVal MarketName As String) As Integer
        clsUsu._Login = login
        clsUsu._Contrasena = pass
        Utilities.ApplicationUserPassword = pass
        Dim res As Integer = clsUsu.validateMarketName(MarketName)
        If res > 0 Then
            Utilities.ApplicationEmpresaUser = clsUsu.empresa.ToUpper
            BD.ChangeBD(clsUsu.database, clsUsu.SOURCE, clsUsu.UID, clsUsu.PWD, CInt(clsUsu.PORT))
            Return clsUsu._UserID
        Else
            If res = 0 Then
                Return 0
            Else
                Return -1
            End If
        End If
    End Function

    Public Function autentificarModel(ByVal ModelID As Integer) As Integer
        Dim res As Integer = clsUsu.validateModel(ModelID)
        If res > 0 Then
            Utilities.ApplicationEmpresaUser = clsUsu.empresa.ToUpper
            BD.ChangeBD(clsUsu.database, clsUsu.SOURCE, clsUsu.UID, clsUsu.PWD, CInt(clsUsu.PORT))
            Return clsUsu._UserID
        Else
            Return 0
        End If
    End Function


    Public Function getModels() As DataTable
        Return clsUsu.getModels()


    End Function

    ''' <summary>
    ''' Returns the name through the ByRef argument and returns OUTL_ID, which the queries shown
    ''' always fill with 0.
    ''' </summary>
    Public Function getNombreUser(ByRef nombre As String) As Integer
        nombre = clsUsu._Name
        Return clsUsu._OUTL_ID
    End Function

    Public Function getLog() As DataTable
        Return clsUsu.getLog
    End Function
End Class
