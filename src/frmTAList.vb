''' <summary>
''' Shows OUTL rows in a grid, grouped and ordered by P1_br_name, with a row count and the summed
''' P1_vol, P2_vol and combined volume, filtered by a condition set through ini_.
''' </summary>
Public Class frmTAList
    Dim where As String = ""
    ''' <summary>
    ''' Must be called before the form loads, because Load splices where1 into the query text.
    ''' </summary>
    Public Sub ini_(ByVal where1 As String)

        Me.where = where1
    End Sub

    Private Sub frmTAList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.DataSource = BD.QueryView("select P1_br_name as 'Marca' , count(*)  as '# E/S' , sum(P1_vol) as 'Volumen GAS', sum(P2_vol) as 'Volumen DSL', sum(P1_vol+P2_VOL) as 'Volumen Tot' from OUTL where " & where & " group by P1_br_name order by P1_br_name", "")
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSteelBlue
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    End Sub



End Class
