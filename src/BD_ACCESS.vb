' Runs queries against a Microsoft Access file through the Jet OLE DB provider. Each call opens a
' new connection to the named file and closes it afterwards. An empty db argument selects the
' default file BD.mdb. Reads return a DataTable or DataSet, writes return 1 or 0, and most errors
' are shown in a message box.
Imports System.Data.OleDb
Module BD_ACCESS
    Dim Cnx As OleDbConnection
    Dim s As String
    Dim Name As String
    Dim bdName As String
    Dim Line As String
    Dim delete As Boolean = False
    ''' <summary>
    ''' The path is placed in the string unchanged, so a relative name such as BD.mdb is resolved
    ''' against the current working directory.
    ''' </summary>
    Private Sub Connect(Optional ByVal db As String = "BD.mdb")
        s = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db
        Cnx = New OleDbConnection(s)
        Open()
    End Sub
    ''' <summary>
    ''' A failed open is only reported in a message box and Cnx stays closed, so the command that
    ''' follows fails and the calling method handles that failure.
    ''' </summary>
    Private Sub Open()
        Try
            Cnx.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function GetConexion() As OleDbConnection
        Return Cnx
    End Function

    Private Sub Close()
        Try
            Cnx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox(ex.ToString)
        End Try
        Cnx.Dispose()
    End Sub

    Public Function queryDataSet(ByVal Cadena As String, ByVal db As String) As DataSet
        Dim dts As New DataSet
        If db = "" Then
            Connect()
        Else
            Connect(db)
        End If
        Try
            dts = ExecuteQueryDataSet(Cadena)
        Finally
            Close()
        End Try
        Return dts
    End Function
    Public Function queryDataTable(ByVal Cadena As String, ByVal db As String) As DataTable
        Dim tb As New DataTable
        If db = "" Then
            Connect()
        Else
            Connect(db)
        End If
        tb = ExecuteQueryDataTable(Cadena)
        Close()
        Return tb
    End Function
    ''' <summary>
    ''' Closes the connection itself before returning, so queryDataTable's Close runs a second time.
    ''' On error it shows the message and returns an empty table.
    ''' </summary>
    Private Function ExecuteQueryDataTable(ByVal strRealizarConsult As String) As DataTable
        Try
            Dim dts As New DataSet
            Dim cmd As New OleDbCommand(strRealizarConsult, Cnx)

            Dim da As New OleDbDataAdapter(cmd)
            da.Fill(dts, "NuevaTabla")
            cmd.Dispose()
            Close()
            Return dts.Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return New DataTable
        End Try
    End Function
    ''' <summary>
    ''' This has no Try, so errors reach the caller; queryDataSet still closes the connection.
    ''' </summary>
    Private Function ExecuteQueryDataSet(ByVal strRealizarConsult As String) As DataSet

        Dim dts As New DataSet
        Dim cmd As New OleDbCommand(strRealizarConsult, Cnx)

        Dim da As New OleDbDataAdapter(cmd)
        da.Fill(dts)
        cmd.Dispose()
        Return dts


    End Function

    ''' <summary>
    ''' Fill writes into the caller's DataSet, so a table of the same name already in it receives
    ''' the new rows alongside its existing ones.
    ''' </summary>
    Private Sub ExecuteQueryDataSet2(ByRef dts As DataSet, ByVal strRealizarConsult As String, ByVal db As String)
        If db = "" Then
            Connect()
        Else
            Connect(db)
        End If
        Dim cmd As New OleDbCommand(strRealizarConsult, Cnx)
        Dim da As New OleDbDataAdapter(cmd)
        da.Fill(dts)
        cmd.Dispose()
        Close()
    End Sub

    ''' <summary>
    ''' Unlike ConsultWithOutAlerts, a failing statement is shown in a message box before 0 is
    ''' returned. Success gives 1 whatever the number of affected rows.
    ''' </summary>
    Function ExecuteQuerytAlter(ByVal strrealizarConsult As String, ByVal db As String) As Integer
        If db = "" Then
            Connect()
        Else
            Connect(db)
        End If
        Dim cmd As New OleDbCommand(strrealizarConsult, Cnx)
        Dim result As Integer
        Try
            cmd.ExecuteNonQuery()
            result = 1
        Catch ex As Exception
            MsgBox(ex.Message)
            result = 0
        End Try
        cmd.Dispose()
        Close()
        Return result
    End Function

    ''' <summary>
    ''' Shows no errors; any failure, including a failed open, just returns 0.
    ''' </summary>
    Public Function ConsultWithOutAlerts(ByVal strrealizarConsult As String, Optional ByVal db As String = "") As Integer
        If db = "" Then
            Connect()
        Else
            Connect(db)
        End If
        Dim cmd As New OleDbCommand(strrealizarConsult, Cnx)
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

    Public Function QueryInsert(ByVal Query As String, Optional ByVal db As String = "") As Integer

        Line = Query
        Return ExecuteQuerytAlter(Line, db)
    End Function

    Public Function QueryUpdate(ByVal query As String, Optional ByVal db As String = "") As Integer


        Line = query
        Return ExecuteQuerytAlter(Line, db)
    End Function

    Public Function QueryDelete(ByVal query As String, Optional ByVal db As String = "") As Integer

        delete = True
        Line = query
        Return ExecuteQuerytAlter(Line, db)
    End Function

    Public Function QueryView(ByVal query As String, Optional ByVal db As String = "") As DataTable
        Return queryDataTable(query, db)
    End Function
    Public Function QueryViewDataSet(ByVal query As String, Optional ByVal db As String = "") As DataSet
        Return queryDataSet(query, db)
    End Function
    Public Sub QueryDataSet2(ByRef dts As DataSet, ByVal query As String, Optional ByVal db As String = "")
        ExecuteQueryDataSet2(dts, query, db)
    End Sub

    Public Function QueryProcedure(ByVal query As String, Optional ByVal db As String = "") As DataTable
        Line = query
        Return queryDataTable(Line, db)
    End Function


End Module
