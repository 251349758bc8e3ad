''' <summary>
''' Edits the PZ rows of one company in a grid and writes changes back through BD. Ini_ must run
''' before the form loads, because Load uses cia_id and description for the query and the caption.
''' CellEndEdit tags edited rows. Button1 then updates tagged rows that have an ID and inserts those
''' that do not. Deleting a grid row deletes its record at once, and Button3 moves the current
''' record to a new zone number.
''' </summary>
Public Class frmPricesAdjust
    Dim description As String = ""
    Dim cia_id As Integer = 0


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Gives "" for Nothing or DBNull; otherwise it escapes the text with MySqlHelper.EscapeString
    ''' so it can sit between the single quotes of the SQL built in Button1_Click.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(value.ToString())
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stops one row short so the grid's blank new row at the end is left out.
        For i As Integer = 0 To DataGridView1.RowCount - 2
            ' A tagged row with a positive ID is an existing record. Only vol_SO_EFFECT, Active,
            ' KC and COMMENTS are written back, with Active as 1 or 0 from the ACTIVE1 checkbox.
            If DataGridView1.Rows(i).Cells(0).Tag = "Change" And NZ(DataGridView1.Rows(i).Cells(0).Value, 0) > 0 Then
                BD.QueryUpdate("update PZ set vol_SO_EFFECT='" & SqlText(DataGridView1.Rows(i).Cells("vol_SO_EFFECT").Value) & "', Active='" & If(CBool(DataGridView1.Rows(i).Cells("ACTIVE1").Value), 1, 0) & "', KC='" & SqlText(DataGridView1.Rows(i).Cells("KC").Value) & "', COMMENTS='" & SqlText(DataGridView1.Rows(i).Cells("COMMENTS").Value) & "' where ID=" & DataGridView1.Rows(i).Cells("ID").Value, "")
                DataGridView1.Rows(i).Cells(0).Tag = ""
            ElseIf DataGridView1.Rows(i).Cells(0).Tag = "Change" And NZ(DataGridView1.Rows(i).Cells(0).Value, 0) = 0 Then
                ' Starting at 1 skips the hidden ID column. The first empty cell ends the whole
                ' save, so rows before it stay saved and rows after it are not written.
                For j As Integer = 1 To DataGridView1.Columns.Count - 1
                    If CStr(NZ(DataGridView1.Rows(i).Cells(j).Value, "-1")) = "-1" Then
                        MsgBox("you can't leave an empty cell in the new row number " & i + 1)
                        Exit Sub
                    End If

                Next
                ' The insert copies CIA_ID and ZONE_ID from one existing PZ row of the same
                ' company, so nothing is inserted when that company has no rows yet.
                BD.QueryInsert("insert into PZ(CIA_ID, ZONE_ID, SO, Competitor_id, type_comp, ref_prod, vol_SO_EFFECT, active, KC,COMMENTS) select CIA_ID, ZONE_ID, '" & SqlText(DataGridView1.Rows(i).Cells("SO").Value) & "','" & SqlText(DataGridView1.Rows(i).Cells("Competitor_id").Value) & "','" & SqlText(DataGridView1.Rows(i).Cells("type_comp").Value) & "','" & SqlText(DataGridView1.Rows(i).Cells("ref_prod").Value) & "','" & SqlText(DataGridView1.Rows(i).Cells("vol_SO_EFFECT").Value) & "','" & If(CBool(DataGridView1.Rows(i).Cells("ACTIVE1").Value), 1, 0) & "','" & SqlText(DataGridView1.Rows(i).Cells("KC").Value) & "','" & SqlText(DataGridView1.Rows(i).Cells("COMMENTS").Value) & "' from PZ where CIA_ID=" & cia_id & " limit 1", "")
                ' The row takes the ID of the record just inserted, so a later save updates that
                ' record instead of inserting it again.
                DataGridView1.Rows(i).Cells(0).Value = BD.QueryViewWith("select max(ID) from PZ where CIA_ID=@p0", cia_id).Rows(0)(0)
                DataGridView1.Rows(i).Cells(0).Tag = ""

            End If
        Next
        MsgBox("Data has been saved.")
    End Sub

    ''' <summary>
    ''' Stores the company id used by every query and the text appended to the caption.
    ''' </summary>
    Sub Ini_(ByVal ID As Integer, ByVal desc As String)
        cia_id = ID
        description = desc
    End Sub

    Private Sub frmPricesAdjust_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Me.Text = Me.Text + " - " + description
            DataGridView1.DataSource = BD.QueryView("select ID, SO, Competitor_id , type_comp , ref_prod,  vol_SO_EFFECT , ACTIVE, KC,COMMENTS from PZ where CIA_ID=" & cia_id & " order by ref_prod,type_comp,Competitor_id", "")
            DataGridView1.Columns(0).Visible = False
            With DataGridView1
                .Columns("Competitor_id").HeaderText = "Comp Id"
                .Columns("type_comp").HeaderText = "Type Comp"
                .Columns("ref_prod").HeaderText = "Prod"
                .Columns("vol_SO_EFFECT").HeaderText = "SO Vol Impact"
            End With
            ' The bound ACTIVE column is swapped for the checkbox column ACTIVE1, which
            ' Button1_Click reads. Index 8 places it between KC and COMMENTS. Once ACTIVE at index
            ' 6 is removed, it sits at index 7, right after KC.
            Dim CMBX_1 As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            CMBX_1.HeaderText = "Active"
            CMBX_1.Name = "ACTIVE1"


            DataGridView1.Columns.Insert(8, CMBX_1)
            For k As Integer = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(k).Cells("ACTIVE1").Value = DataGridView1.Rows(k).Cells("ACTIVE").Value
            Next
            DataGridView1.Columns.Remove("ACTIVE")

        Catch ex As Exception
            ' A failure partway leaves the grid as far as it was built.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' The tag is kept on cell 0 for the whole row, whichever cell was edited.
        DataGridView1.Rows(e.RowIndex).Cells(0).Tag = "Change"
    End Sub

    Private Sub DataGridView1_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ' The blank new row has no record, so it is removed without asking.
        If Not e.Row.IsNewRow Then
            Dim dr As DialogResult = MessageBox.Show( _
            "Are you sure you want to delete this row?", _
            "Delete row?", _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button2)
            If dr = DialogResult.No Then
                e.Cancel = True
            Else
                ' The record is deleted at once, before the grid removes the row, and does not
                ' wait for Button1.
                BD.QueryDelete("delete from PZ where ID=" & e.Row.Cells("ID").Value, "")
            End If
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim dr As DialogResult = MessageBox.Show( _
            "Are you sure you want to exclude the row?", _
            "Delete row?", _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button2)
        ' With no row, or the blank new row, chosen there is no record to exclude.
        If dr = DialogResult.Yes AndAlso DataGridView1.CurrentRow IsNot Nothing AndAlso Not DataGridView1.CurrentRow.IsNewRow Then
            ' The maximum is taken over all of PZ, not only this company. If the highest ZONE_ID
            ' is 7, the row moves to zone 8, which no other row uses. The grid is not reloaded
            ' afterwards.
            Dim maxZone As Integer = BD.QueryView("select max(ZONE_ID) from PZ", "").Rows(0)(0) + 1
            BD.QueryUpdate("update PZ set ZONE_ID=" & maxZone & " where ID=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value, "")

        End If
    End Sub
End Class
