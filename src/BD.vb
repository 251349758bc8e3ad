' Wraps a MySQL database in module-level helpers. Each helper opens a new connection, runs one
' statement and closes it again. Connection settings are kept in shared fields, set by initialize
' or ChangeBD and read by Connect. Connect also stores the string it builds in s, which
' getConnecionString and UpdateDatasetToMysqlTable use. Read helpers return a DataTable or
' DataSet, write helpers return 1 or 0, and most errors are shown in a message box instead of
' reaching the caller.
Imports MySql.Data.MySqlClient
Module BD
    Dim Cnx As MySqlConnection
    Dim s As String
    Dim bdName As String
    Dim SOURCE As String
    Dim UID As String
    Dim PWD As String
    Dim PORT As Integer
    Dim Line As String
    Dim delete As Boolean = False

    ''' <summary>
    ''' Resets the settings to the default catalogue, taking the host from application settings and
    ''' using port 3306. Nothing connects here; the values apply from the next Connect.
    ''' </summary>
    Public Sub initialize()
        bdName = "DORVANEX_USERS"
        SOURCE = My.Settings.Catalogue_Host
        UID = "<DB_USER>"
        PWD = "<DB_PASSWORD>"
        PORT = 3306
    End Sub

    ''' <summary>
    ''' In a module, Sub New acts as a shared constructor, so the defaults are loaded before the
    ''' module is first used.
    ''' </summary>
    Sub New()
        initialize()
    End Sub

    ''' <summary>
    ''' Runs a query against the default settings while keeping the caller's current ones. It saves
    ''' the five fields, resets them with initialize, runs the query and restores the saved values
    ''' with ChangeBD. It returns True unless an exception occurs, even when QueryUpdate reports
    ''' failure with 0.
    ''' </summary>
    Public Function workWithTheNewConnecionString(query As String, Optional ByRef tb As DataTable = Nothing) As Boolean
        Try
            Dim obd = bdName
            Dim oso = SOURCE
            Dim ou = UID
            Dim ops = PWD
            Dim opo = PORT

            initialize()
            ' The first three letters choose the action, ignoring case: "update ..." goes to
            ' QueryUpdate and "select ..." fills tb. Any other text runs nothing and still returns
            ' True, and text shorter than three characters makes Substring throw, which gives
            ' False.
            If query.Substring(0, 3).ToUpper = "UPD" Then

                QueryUpdate(query)
            ElseIf query.Substring(0, 3).ToUpper = "SEL" Then
                tb = QueryView(query)
            End If


            ChangeBD(obd, oso, ou, ops, opo)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the string built by the last Connect, or Nothing if there has been no Connect yet.
    ''' </summary>
    Public Function getConnecionString() As String
        Return s
    End Function

    Public Function getBDname() As String
        Return bdName
    End Function
    ''' <summary>
    ''' Only stores the values; the next Connect builds its string from them.
    ''' </summary>
    Public Sub ChangeBD(ByVal name As String, ByVal SOURCE1 As String, ByVal UID1 As String, PWD1 As String, PORT1 As Integer)
        bdName = name
        SOURCE = SOURCE1
        UID = UID1
        PWD = PWD1
        PORT = PORT1
    End Sub
    ''' <summary>
    ''' Builds a string with a 320-second command timeout and a 5-second connect timeout, then opens
    ''' a new connection. It returns False on any error; ExecuteQuerytAlter checks this result and
    ''' the read helpers do not.
    ''' </summary>
    Private Function Connect()
        Try
            Cnx = New MySqlConnection
            s = "Data Source=" & SOURCE & ";uid=" & UID & ";Password=" & PWD & ";Database=" & bdName & ";default command timeout=320;Port=" & PORT & ";character set=utf8;Connection Timeout=5;"
            Cnx.ConnectionString = s
            Cnx.Open()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Private Sub Close()
        Try
            Cnx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Cnx.Dispose()
    End Sub
    Public Function queryDataSet(ByVal Cadena As String, ByVal db As String) As DataSet
        Dim dts As New DataSet
        Connect()

        dts = ExecuteQueryDataSet(Cadena)
        Close()
        Return dts
    End Function

    Public Function queryDataTable(ByVal Cadena As String, ByVal db As String) As DataTable
        Dim tb As New DataTable
        Connect()

        tb = ExecuteQueryDataTable(Cadena)
        Close()
        Return tb
    End Function
    Public Function queryDataTable(ByVal Cadena As String) As DataTable
        Dim tb As New DataTable
        Connect()

        tb = ExecuteQueryDataTable(Cadena)
        Close()
        Return tb
    End Function

    ''' <summary>
    ''' Fills a table named "NuevaTabla" and returns it. It closes the connection itself, so the
    ''' caller's later Close acts on an already closed connection.
    ''' </summary>
    Private Function ExecuteQueryDataTable(ByVal strRealizarConsult As String) As DataTable
        Try
            Dim dts As New DataSet
            Dim cmd As New MySqlCommand(strRealizarConsult, Cnx)

            Dim da As New MySqlDataAdapter(cmd)
            da.Fill(dts, "NuevaTabla")
            cmd.Dispose()
            Close()
            Return dts.Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return New DataTable
        End Try
    End Function

    Private Function ExecuteQueryDataSet(ByVal strRealizarConsult As String) As DataSet
        Try
            Dim dts As New DataSet
            Dim cmd As New MySqlCommand(strRealizarConsult, Cnx)

            Dim da As New MySqlDataAdapter(cmd)
            ' Fill adds one table per result set, named Table, Table1 and so on, so a batch of
            ' selects returns several tables.
            da.Fill(dts)
            cmd.Dispose()
            Return dts
        Catch ex As Exception
            MsgBox(ex.Message)
            Return New DataSet
        End Try
    End Function

    Private Sub ExecuteQueryDataSet2(ByRef dts As DataSet, ByVal strRealizarConsult As String, ByVal db As String)

        Connect()
        Dim cmd As New MySqlCommand(strRealizarConsult, Cnx)
        Dim da As New MySqlDataAdapter(cmd)
        da.Fill(dts)
        cmd.Dispose()

    End Sub
    ''' <summary>
    ''' Returns 1 when the statement runs, whatever the number of affected rows, and 0 when
    ''' connecting or executing fails. Errors are not shown.
    ''' </summary>
    Function ExecuteQuerytAlter(ByVal strrealizarConsult As String) As Integer
        If Not (Connect()) Then Return 0
        Dim cmd As New MySqlCommand(strrealizarConsult, Cnx)
        Dim result As Integer
        Try
            cmd.ExecuteNonQuery()
            result = 1
        Catch ex As Exception
            result = 0
        End Try
        cmd.Dispose()
        Close()
        Return result
    End Function

    ''' <summary>
    ''' Gives the same results as ExecuteQuerytAlter without checking Connect; a failed connection
    ''' makes ExecuteNonQuery throw, which also gives 0.
    ''' </summary>
    Public Function ConsultWithOutAlerts(ByVal strrealizarConsult As String, Optional ByVal db As String = "") As Integer
        Connect()
        Dim cmd As New MySqlCommand(strrealizarConsult, Cnx)
        Dim result As Integer
        Try
            cmd.ExecuteNonQuery()
            result = 1
        Catch ex As Exception
            result = 0
        End Try
        cmd.Dispose()
        Close()
        Return result
    End Function


    ''' <summary>
    ''' Uses s, the string from the most recent Connect, so some other call must have connected
    ''' first. The command builder derives INSERT, UPDATE and DELETE statements from "Select * from
    ''' TableName", which needs a primary key in the result. Errors are shown in a message box.
    ''' </summary>
    Public Sub UpdateDatasetToMysqlTable(ByVal myds As DataSet, ByVal TableName As String)
        Dim myConnection As New MySql.Data.MySqlClient.MySqlConnection(s)
        Dim SelectString As String = "Select * from " & TableName & ";"
        Try
            Dim myDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter()
            myDataAdapter.SelectCommand = New MySql.Data.MySqlClient.MySqlCommand(SelectString, myConnection)
            Dim myCommandBuilder As New MySql.Data.MySqlClient.MySqlCommandBuilder(myDataAdapter)
            myCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges
            myDataAdapter.Update(myds)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            myConnection.Close()
        End Try
    End Sub

    Public Function QueryInsert(ByVal Query As String, Optional ByVal db As String = "") As Integer

        Line = Query
        Return ExecuteQuerytAlter(Line)
    End Function

    Public Function QueryUpdate(ByVal query As String, Optional ByVal db As String = "") As Integer

        Line = query
        Return ExecuteQuerytAlter(Line)
    End Function
    Public Function QueryUpdate(ByVal Table As String, ByVal valor1 As String, ByVal Restriction As String, Optional ByVal db As String = "") As Integer

        ' Joins the parts as text, so the values must already be quoted; for example, "users",
        ' "name='a'" and "id=1" give "update  users set name='a' where id=1".
        Line = "update  " & Table & " set " & valor1 & " where " & Restriction
        Return ExecuteQuerytAlter(Line)
    End Function
    Public Function QueryDelete(ByVal query As String, Optional ByVal db As String = "") As Integer

        delete = True
        Line = query
        Return ExecuteQuerytAlter(Line)
    End Function

    Public Function QueryView(ByVal query As String, Optional ByVal db As String = "") As DataTable
        Return queryDataTable(query, db)
    End Function

    ''' <summary>
    ''' Like QueryView, with the values bound to @p0, @p1, ... instead of joined into the text; a
    ''' select returns its rows. Errors reach the caller.
    ''' </summary>
    Public Function QueryViewWith(ByVal query As String, ByVal ParamArray values() As Object) As DataTable
        Dim tb As New DataTable
        ' The Connect result is not checked, so a failed connection surfaces as an exception from
        ' Fill, and Finally still closes.
        Connect()
        Try
            Dim cmd As New MySqlCommand(query, Cnx)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Call New MySqlDataAdapter(cmd).Fill(tb)
            cmd.Dispose()
        Finally
            Close()
        End Try
        Return tb
    End Function

    Public Function QueryViewDataSet(ByVal query As String, Optional ByVal db As String = "") As DataSet
        Return queryDataSet(query, db)
    End Function

    Public Function QueryProcedure(ByVal query As String, Optional ByVal db As String = "") As DataTable
        Line = query
        Return queryDataTable(Line, db)
    End Function
End Module
