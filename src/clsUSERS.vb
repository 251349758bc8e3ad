Imports System.Data.OleDb

''' <summary>
''' Holds a login and password. After a one-row match it also holds the user's details and the
''' connection data of the user's model database, which ctlUsers passes to BD.ChangeBD.
''' </summary>
Public Class clsUSERS
    Private UserID As Integer
    Private Login As String
    Private Contrasena As String
    Private TypeUserID As Integer
    Private Name As String
    ''' <summary>
    ''' The constructor fixes APP_ID at 1, and every credential query is limited to that APP_ID.
    ''' </summary>
    Private APP_ID As Integer
    Private OUTL_ID As Integer
    Public database As String
    Public empresa As String
    Public SOURCE As String
    Public UID As String
    ''' <summary>
    ''' PWD holds the decoded password, since the stored value is run through DesencriptarStr on
    ''' read.
    ''' </summary>
    Public PWD As String
    Public PORT As String
    Public Property _UserID() As Integer
        Get
            Return Me.UserID
        End Get
        Set(ByVal Value As Integer)
            Me.UserID = Value
        End Set
    End Property
    Public Property _Login() As String
        Get
            Return Me.Login
        End Get
        Set(ByVal Value As String)
            Me.Login = Value
        End Set
    End Property
    Public Property _Contrasena() As String
        Get
            Return Me.Contrasena
        End Get
        Set(ByVal Value As String)
            Me.Contrasena = Value
        End Set
    End Property
    Public Property _TypeUserID() As Integer
        Get
            Return Me.TypeUserID
        End Get
        Set(ByVal Value As Integer)
            Me.TypeUserID = Value
        End Set
    End Property


    Public Property _OUTL_ID() As Integer
        Get
            Return Me.OUTL_ID
        End Get
        Set(ByVal Value As Integer)
            Me.OUTL_ID = Value
        End Set
    End Property

    Public Property _Name() As String
        Get
            Return Me.Name
        End Get
        Set(ByVal Value As String)
            Me.Name = Value
        End Set
    End Property

    Public Sub New()
        APP_ID = 1
        UserID = 0
        Login = ""
        Contrasena = ""
        TypeUserID = 0
        Name = ""
    End Sub

    ''' <summary>
    ''' Doubles each backslash and single quote so the value stays inside its quoted literal; for
    ''' example, it's becomes it''s.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    ''' <summary>
    ''' Returns UserID when exactly one row matches, 0 when several match, and -1 when none match or
    ''' any exception occurs. The password is compared in its encoded form, so stored passwords must
    ''' be encoded by EncriptarStr.
    ''' </summary>
    Public Function validate() As Integer
        Try
            Dim dt As New DataTable
            ' Each row is one USERS_MODEL link of the user. Columns are read by position 0 to 9,
            ' so adding or reordering selected columns shifts every assignment below. OUTL_ID is
            ' always selected as 0.
            Dim query As String = "select USERS_id,user_level,user_name,0 as OUTL_ID,empresa,Name, SOURCE, UID,PWD, PORT from USERS " &
                "inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID inner join INFO on USERS_MODEL.MODEL_ID=INFO.ID  " &
                "where APP_ID= " + APP_ID.ToString + " and User_Login = '" + SqlText(Login) + "' and user_password = '" + SqlText(FuncionEncriptacion.EncriptarStr(Contrasena)) + "'"
            dt = BD.QueryView(query, "")
            If (dt.Rows.Count = 1) Then
                UserID = dt.Rows(0)(0)
                TypeUserID = dt.Rows(0)(1)
                Name = dt.Rows(0)(2)
                OUTL_ID = dt.Rows(0)(3)
                empresa = dt.Rows(0)(4)
                ' The database name comes from the sixth column, Name, and not from user_name.
                database = dt.Rows(0)(5)
                SOURCE = dt.Rows(0)(6)
                UID = dt.Rows(0)(7)
                PWD = FuncionEncriptacion.DesencriptarStr(dt.Rows(0)(8))
                PORT = dt.Rows(0)(9)
                Return UserID
            Else
                ' With several models only the first row's name and company are kept, and the
                ' connection fields are left as they were. getModels and validateModel can then
                ' choose among the models.
                If dt.Rows.Count > 1 Then
                    Name = dt.Rows(0)(2)
                    empresa = dt.Rows(0)(4)

                    Return 0
                Else
                    Return -1
                End If
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query narrowed to one INFO.NAME. Unlike validate it returns 0 for no match,
    ''' several matches or an exception, and never returns -1.
    ''' </summary>
    Public Function validateMarketName(ByVal MarketName1 As String) As Integer
        Try
            Dim dt As New DataTable
            Dim query As String = "select USERS_id,user_level,user_name,0 as OUTL_ID,empresa,Name, SOURCE, UID,PWD, PORT from USERS " &
                "inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID inner join INFO on USERS_MODEL.MODEL_ID=INFO.ID  " &
                "where APP_ID= " + APP_ID.ToString + " and User_Login = '" + SqlText(Login) + "' and user_password = '" + SqlText(FuncionEncriptacion.EncriptarStr(Contrasena)) +
                "' and INFO.NAME='" + SqlText(MarketName1) + "'"


            dt = BD.QueryView(query, "")
            If (dt.Rows.Count = 1) Then
                UserID = dt.Rows(0)(0)
                TypeUserID = dt.Rows(0)(1)
                Name = dt.Rows(0)(2)
                OUTL_ID = dt.Rows(0)(3)
                empresa = dt.Rows(0)(4)
                database = dt.Rows(0)(5)
                SOURCE = dt.Rows(0)(6)
                UID = dt.Rows(0)(7)
                PWD = FuncionEncriptacion.DesencriptarStr(dt.Rows(0)(8))
                PORT = dt.Rows(0)(9)
                Return UserID
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Narrows the match to one model. ModelID is an Integer, so it is joined into the query
    ''' without quotes.
    ''' </summary>
    Public Function validateModel(ByVal ModelID As Integer) As Integer
        Try
            Dim dt As New DataTable
            Dim query As String = "select USERS_id,user_level,user_name,0 as OUTL_ID,empresa,Name, SOURCE, UID,PWD, PORT from USERS " &
                "inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID inner join INFO on USERS_MODEL.MODEL_ID=INFO.ID  " &
                "where APP_ID= " + APP_ID.ToString + " and User_Login = '" + SqlText(Login) + "' and user_password = '" + SqlText(FuncionEncriptacion.EncriptarStr(Contrasena)) +
                "' and USERS_MODEL.MODEL_ID=" + ModelID.ToString


            dt = BD.QueryView(query, "")
            If (dt.Rows.Count = 1) Then
                UserID = dt.Rows(0)(0)
                TypeUserID = dt.Rows(0)(1)
                Name = dt.Rows(0)(2)
                OUTL_ID = dt.Rows(0)(3)
                empresa = dt.Rows(0)(4)
                database = dt.Rows(0)(5)
                SOURCE = dt.Rows(0)(6)
                UID = dt.Rows(0)(7)
                PWD = FuncionEncriptacion.DesencriptarStr(dt.Rows(0)(8))
                PORT = dt.Rows(0)(9)
                Return UserID
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Lists MODEL_ID and name for each model linked to the stored login and password. _Login and
    ''' _Contrasena must be set first, and wrong credentials give an empty table.
    ''' </summary>
    Public Function getModels() As DataTable
        Dim query As String = "select MODEL_ID,name from USERS inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID inner join INFO on USERS_MODEL.MODEL_ID=INFO.ID " &
            "where APP_ID= " + APP_ID.ToString + " and User_Login = '" + SqlText(Login) + "' and user_password = '" + SqlText(FuncionEncriptacion.EncriptarStr(Contrasena)) + "'"

        Return BD.QueryView(query, "")

    End Function

    ''' <summary>
    ''' Returns every user ordered by user_name, with no filter on APP_ID or credentials.
    ''' </summary>
    Public Function getLog() As DataTable
        Return BD.QueryView("select user_name,OUTL_ID,user_last_save, user_email from USERS order by user_name", "")
    End Function

End Class
