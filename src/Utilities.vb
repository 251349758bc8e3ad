Imports System.IO
Imports System.Windows.Forms
Imports System.Net
Imports System.Data.OleDb
Module Utilities

    Public Logos_Dir As String = "Images\"

    Public DayMonthYear As Boolean

    Public Version As Int32 = 1
    Public Language As String = "English"
    Public Market_Name As String = ""
    Public MODEL As String = ""
    Public ApplicationName As String = 
        "DORVANEX Analizers"
    Public ApplicationEmpresaUser As String = "None" 

    Public ApplicationUserPassword As String = ""
    ''' <summary>
    ''' When this value begins with HTTP in any letter case, Exist probes paths over the web instead
    ''' of on disk; it must be at least four characters long for that check to run.
    ''' </summary>
    Public Photos_Dir As String
    Public gLat As String
    Public gLong As String
    Public AREAS_ID As Integer
    Public Edit_Poly As Boolean
    Public webBrowser1 As WebBrowser
    Public EntroDORVANEX As Boolean = False
    Public nSubjectNum As Integer = 0
    Public nSubjectOUTL As Integer = 0
    Public LoadQueryID As Integer = 0
    Public gTreeCheckNodeWhere As String = ""
    ''' <summary>
    ''' Holds nine upper-case file names (indices 0 to 8); Key_Num returns positions in this array.
    ''' </summary>
    Public PhotoListName(8) As String
    Public photoList As New ImageList
    ''' <summary>
    ''' Matched exactly, without case folding, against PhotoListName to find the fallback logo
    ''' index.
    ''' </summary>
    Public DefaultLogo As String = "SIN MARCA.BMP"

    ''' <summary>
    ''' The web-or-disk choice comes from Photos_Dir, not from dir, so dir must be a full URL or
    ''' file path of the matching kind.
    ''' </summary>
    Public Function Exist(ByVal dir As String) As Boolean
        If Photos_Dir.Substring(0, 4).ToUpper = "HTTP" Then

            Try
                Dim req As WebRequest = WebRequest.Create(dir)
                req.Method = "HEAD"
                req.Credentials = CredentialCache.DefaultCredentials

                ' A HEAD request fetches only headers, so existence is checked without downloading
                ' the file.
                Using resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                    If resp.StatusCode = HttpStatusCode.OK Then
                        Return True
                    End If
                End Using

            Catch e As WebException

                ' A timeout or a failed name lookup brings no response; one that came is closed.
                Using resp As HttpWebResponse = CType(e.Response(), HttpWebResponse)

                    If resp IsNot Nothing AndAlso resp.StatusCode = HttpStatusCode.NotFound Then


                    Else

                    End If
                End Using

                ' Every WebException, including a 404, counts as the file being absent.
                Return False

            End Try
        Else
            If Not System.IO.File.Exists(dir) Then
                Return False
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Only DBNull is replaced; a Nothing argument is returned unchanged.
    ''' </summary>
    Public Function NZ(ByVal S, ByVal Def)
        If IsDBNull(S) Then
            Return Def
        Else
            Return S
        End If
    End Function

    ''' <summary>
    ''' Uses late-bound equality, so an empty string such as Isnothing("", "x") also yields "x", not
    ''' only Nothing.
    ''' </summary>
    Public Function Isnothing(ByVal S, ByVal Def)
        If S = Nothing Then
            Return Def
        Else
            Return S
        End If
    End Function
    ''' <summary>
    ''' Returns the first index whose name matches the brand; otherwise the last index equal to
    ''' DefaultLogo, or 0 if neither appears.
    ''' </summary>
    Public Function Key_Num(ByVal Marca As String) As Int32
        Dim i As Int32 = 0
        Dim Default_Logo As Int32 = 0
        For i = 0 To PhotoListName.Length - 1
            ' Builds the upper-case file name, e.g. "acme" becomes "ACME.BMP", so PhotoListName
            ' entries must be stored in upper case to match.
            If (NZ(Marca, "DORVANEX").ToString & ".BMP").ToUpper = PhotoListName(i) Then
                Return i
            End If
            If DefaultLogo = PhotoListName(i) Then
                Default_Logo = i
            End If
        Next
        Return Default_Logo
    End Function
    ''' <summary>
    ''' Copies the first two columns of tb, as strings, into a new ID/Display table bound to the
    ''' combo; extra columns are ignored.
    ''' </summary>
    Public Sub FillComboBox(ByVal Combo As ComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim dtTemp As DataTable = New DataTable
        Dim dtColumn As DataColumn = New DataColumn
        dtColumn.DataType = Type.GetType("System.String")
        dtColumn.ColumnName = "ID"
        dtTemp.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = Type.GetType("System.String")
        dtColumn.ColumnName = "Display"
        dtTemp.Columns.Add(dtColumn)
        ' The optional leading row has ID 0 and shows Text, or an empty string when Text is not
        ' given.
        If FirstEmpty Then
            Dim dr = dtTemp.NewRow
            dr(0) = 0
            If Text = "" Then
                dr(1) = ""
            Else
                dr(1) = Text
            End If
            dtTemp.Rows.Add(dr)
            dr = Nothing
        End If
        Dim i As Int32 = 0
        Try
            While i < tb.Rows.Count

                Dim dr = dtTemp.NewRow
                dr(0) = tb.Rows(i)(0)
                dr(1) = tb.Rows(i)(1)
                dtTemp.Rows.Add(dr)
                dr = Nothing

                i += 1
            End While

            Combo.DataSource = dtTemp
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"

        Catch ex As Exception
            MsgBox("Failure to insert ComboBox")
        End Try
    End Sub

    ''' <summary>
    ''' Same as FillComboBox, but both columns are DateTime, so tb's first two columns must hold
    ''' date values.
    ''' </summary>
    Public Sub FillComboBoxDate(ByVal Combo As ComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim dtTemp As DataTable = New DataTable
        Dim dtColumn As DataColumn = New DataColumn
        dtColumn.DataType = Type.GetType("System.DateTime")
        dtColumn.ColumnName = "ID"
        dtTemp.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = Type.GetType("System.DateTime")
        dtColumn.ColumnName = "Display"
        dtTemp.Columns.Add(dtColumn)
        If FirstEmpty Then
            Dim dr = dtTemp.NewRow
            ' Both columns hold dates, so the empty first item has no value in either.
            dr(0) = DBNull.Value
            If Text = "" Then
                dr(1) = DBNull.Value
            Else
                ' Text is stored in a DateTime column, so it has to convert to a date.
                dr(1) = Text
            End If
            dtTemp.Rows.Add(dr)
            dr = Nothing
        End If
        Dim i As Int32 = 0
        Try
            While i < tb.Rows.Count

                Dim dr = dtTemp.NewRow
                dr(0) = tb.Rows(i)(0)
                dr(1) = tb.Rows(i)(1)
                dtTemp.Rows.Add(dr)
                dr = Nothing

                i += 1
            End While

            Combo.DataSource = dtTemp
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"

        Catch ex As Exception
            MsgBox("Failure to insert ComboBox")
        End Try
    End Sub

    ''' <summary>
    ''' Must be loaded before Translated_Str is called; lookups read the TEXT column and return
    ''' column 0.
    ''' </summary>
    Public tbTranslation As DataTable

    Public Function Translated_Str(ByVal str As String) As String
        ' This is the table's shared DefaultView, so the RowFilter set below remains in effect
        ' after the call.
        Dim dv As DataView = tbTranslation.DefaultView.Table.DefaultView
        ' Keys are matched in upper case and single quotes are doubled for the filter syntax, e.g.
        ' "Save" gives [TEXT] = 'SAVE'.
        dv.RowFilter = "[TEXT] = '" + str.ToUpper.Replace("'", "''") + "'"

        If dv.Count > 0 Then
            If NZ(dv(0).Row(0), "") = "" Then
            End If
            ' A blank or null translation falls back to str; otherwise the trimmed text is
            ' returned, e.g. "Guardar " becomes "Guardar".
            Return NZ(If(NZ(dv(0).Row(0), "").ToString.Trim.Length = 0, str, dv(0).Row(0).ToString.Trim), str)
        Else
            Return str
        End If
    End Function
End Module
