Imports System.Globalization

''' <summary>
''' The one-pager of one outlet: the row of TableName whose OUTL_ID is Utilities.nSubjectOUTL,
''' shown as a field/value grid. Save writes the changed values back. frmOnePagerOil,
''' frmOnePAGER_JP, OnePAGERHonduras and frmOnePAGERgasLat (frmOnePagerForms.vb) are this form.
''' </summary>
Public Class frmOnePager

    ' The outlet table: OUTL, or BOLICHES for the Chile Boliches market (frmOnePagerOil).
    Protected TableName As String = "OUTL"
    Private outletId As Integer
    Private tbOutlet As DataTable
    Private tbFields As DataTable

    Public Sub New()
        InitializeComponent()
        outletId = nSubjectOUTL
    End Sub

    ''' <summary>
    ''' With isNew, stores a new outlet at lat/lon under the next OUTL_ID; the form then shows it
    ''' to be filled. 0,0 is the New menu's "no point" and leaves the coordinates empty.
    ''' </summary>
    Public Sub INI(ByVal isNew As Boolean, ByVal lat As Single, ByVal lon As Single)
        If Not isNew Then Return
        outletId = CInt(BD.QueryViewWith("select ifnull(max(OUTL_ID), 0) + 1 from " & TableName).Rows(0)(0))
        If lat = 0 And lon = 0 Then
            BD.QueryViewWith("insert into " & TableName & " (OUTL_ID, LATY_NUM, LONX_NUM) values (@p0, @p1, @p2)", outletId, DBNull.Value, DBNull.Value)
        Else
            BD.QueryViewWith("insert into " & TableName & " (OUTL_ID, LATY_NUM, LONX_NUM) values (@p0, @p1, @p2)", outletId, lat, lon)
        End If
    End Sub

    Private Sub frmOnePager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each c As Control In Me.Controls
            If TypeOf c Is Button Then c.Text = Translated_Str(c.Text)
        Next
        Me.Text = Translated_Str(Me.Text) & " - " & outletId

        tbOutlet = BD.QueryViewWith("select * from " & TableName & " where OUTL_ID = @p0", outletId)
        tbFields = New DataTable
        tbFields.Columns.Add("FIELD", GetType(String))
        tbFields.Columns.Add("VALUE", GetType(String))
        ' OUTL_ID is the key of the update and stays out of the grid (it is in the title).
        If tbOutlet.Rows.Count > 0 Then
            For Each col As DataColumn In tbOutlet.Columns
                If col.ColumnName.ToUpper <> "OUTL_ID" Then
                    tbFields.Rows.Add(col.ColumnName, Convert.ToString(tbOutlet.Rows(0)(col), CultureInfo.InvariantCulture))
                End If
            Next
        End If
        tbFields.AcceptChanges()
        tbFields.Columns("FIELD").ReadOnly = True
        dgvData.DataSource = tbFields
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        dgvData.EndEdit()
        Me.BindingContext(tbFields).EndCurrentEdit()
        Try
            For Each r As DataRow In tbFields.Rows
                If r.RowState = DataRowState.Modified Then
                    Dim col As DataColumn = tbOutlet.Columns(CStr(r("FIELD")))
                    Dim text As String = NZ(r("VALUE"), "")
                    ' An empty cell stores NULL; other text is read as the column's own type.
                    Dim value As Object = DBNull.Value
                    If text <> "" Then value = Convert.ChangeType(text, col.DataType, CultureInfo.InvariantCulture)
                    BD.QueryViewWith("update " & TableName & " set `" & col.ColumnName & "` = @p0 where OUTL_ID = @p1", value, outletId)
                End If
            Next
            tbFields.AcceptChanges()
            MsgBox("Data has been saved")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
