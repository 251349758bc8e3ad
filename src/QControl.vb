' Market Quality Control (form1.ExcelReport): each call checks one OUTL row and lists its faults as
' (column, message) in rows 0 .. index-1, columns 1 and 2. The list is reset on every call.

Module clsQControl_JP
    Public Error_Index_JP As Integer
    Public Errorlist_JP As String(,)

    Public Sub LogicChecks_Japan(ByVal row As DataRow)
        CheckOutletRow(row, "P1_BR_NAME", Errorlist_JP, Error_Index_JP)
    End Sub
End Module

Module QControlHonduras
    Public Error_IndexHonduras As Integer
    Public ErrorListHonduras As String(,)

    ' The Honduras map shows TYPE_BUSINESS_LK as the outlet's brand (form1.LoadOUTL).
    Public Sub LogicChecks_Honduras(ByVal row As DataRow)
        CheckOutletRow(row, "TYPE_BUSINESS_LK", ErrorListHonduras, Error_IndexHonduras)
    End Sub
End Module

Friend Module QControlChecks
    ' The market limits of SETTINGS, read once per run: a run hands rows of one new table.
    Private limitsTable As DataTable
    Private maxLat, minLat, maxLon, minLon As Single

    Public Sub CheckOutletRow(ByVal row As DataRow, ByVal brandColumn As String, ByRef errorList As String(,), ByRef errorIndex As Integer)
        If row.Table IsNot limitsTable Then
            Dim tb As DataTable = BD.QueryView("select MAX_LAT, MIN_LAT, MAX_LON, MIN_LON from SETTINGS", "")
            maxLat = tb.Rows(0)("MAX_LAT")
            minLat = tb.Rows(0)("MIN_LAT")
            maxLon = tb.Rows(0)("MAX_LON")
            minLon = tb.Rows(0)("MIN_LON")
            limitsTable = row.Table
        End If

        ReDim errorList(row.Table.Columns.Count + 4, 2)
        errorIndex = 0

        If NZ(row("OUTL_NAME"), "").ToString.Trim = "" Then AddError(errorList, errorIndex, "OUTL_NAME", "Outlet has no name")
        If NZ(row(brandColumn), "").ToString.Trim = "" Then AddError(errorList, errorIndex, brandColumn, "Outlet has no brand")

        If IsDBNull(row("LATY_NUM")) Or IsDBNull(row("LONX_NUM")) Then
            AddError(errorList, errorIndex, "LATY_NUM", "Outlet has no coordinates")
        Else
            If row("LATY_NUM") > maxLat Or row("LATY_NUM") < minLat Then AddError(errorList, errorIndex, "LATY_NUM", "Latitude outside the market limits")
            If row("LONX_NUM") > maxLon Or row("LONX_NUM") < minLon Then AddError(errorList, errorIndex, "LONX_NUM", "Longitude outside the market limits")
        End If

        ' The volume columns P1_Vol .. P6_Vol.
        For Each col As DataColumn In row.Table.Columns
            If col.ColumnName.ToUpper Like "P#_VOL" AndAlso Not IsDBNull(row(col)) AndAlso row(col) < 0 Then
                AddError(errorList, errorIndex, col.ColumnName, "Negative volume")
            End If
        Next
    End Sub

    Private Sub AddError(ByVal errorList As String(,), ByRef errorIndex As Integer, ByVal column As String, ByVal message As String)
        errorList(errorIndex, 1) = column
        errorList(errorIndex, 2) = message
        errorIndex += 1
    End Sub
End Module
