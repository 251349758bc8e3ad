''' <summary>
''' Lets the user edit, per language, the translated text in three tables (TRANSLATIONS, OUTL_LABEL
''' and LK), shown in three grids that share one language column. Choosing a display name in
''' ComboBox1 sets Lang, the database column name, and reloads all three grids with that column.
''' Each grid has a hidden "changed" flag that CellBeginEdit sets. Button1 writes only flagged rows
''' back, inserting TRANSLATIONS rows that have no ID yet. On load, the combo is set from the saved
''' language setting, and the form's own captions are translated.
''' </summary>
Public Class frmTranslation
    ''' <summary>
    ''' Holds the database column name, not the display name. It is concatenated straight into every
    ''' query, so it must stay one of the fixed names set in ComboBox1_SelectedIndexChanged.
    ''' </summary>
    Private Lang As String = "English"
#Region "var"

    ''' <summary>
    ''' Taken once, when the form instance is built, as the highest ID then in TRANSLATIONS, or 0 if
    ''' the table is empty. Each new row saved by Button1 takes the next number, so with a max of 40
    ''' the next two inserts get 41 and 42.
    ''' </summary>
    Private id As Integer = NZ(BD.QueryView("select max(ID) from TRANSLATIONS", "").Rows(0).Item(0), 0)
#End Region
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' If the combo text matches none of the names below, the header becomes "English" but Lang
        ' keeps its previous value.
        Dim tit As String = "English"
        If ComboBox1.Text = "English" Then
            Lang = "English"
            tit = "English"
        End If
        If ComboBox1.Text = "Español" Then
            Lang = "Spanish"
            tit = "Español"
        End If
        If ComboBox1.Text = "Português" Then
            Lang = "Portuguese"
            tit = "Português"
        End If

        If ComboBox1.Text = "日本" Then
            Lang = "Japanese"
            tit = "日本"
        End If

        If ComboBox1.Text = "Française" Then
            Lang = "French"
            tit = "Française"
        End If


        ' Every row gets changed = 0, so only rows edited afterwards are saved. Column 0 is the
        ' hidden ID that Button1 uses to tell updates from inserts.
        DataGridView1.DataSource = BD.QueryView("select ID, TEXTO as `Base Code`," & Lang & " as `" & tit & "`,0 as changed from TRANSLATIONS order by TEXTO", "")
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns("changed").Visible = False

        DataGridViewLabels.DataSource = BD.QueryView("select NAMEID as `Base Code`," & Lang & " as `" & tit & "`,0 as changed from OUTL_LABEL order by NAMEID", "")
        ' Base Code is the key in the UPDATE's where clause, so it must not be edited.
        DataGridViewLabels.Columns(0).ReadOnly = True
        DataGridViewLabels.Columns("changed").Visible = False

        DataGridViewLK.DataSource = BD.QueryView("select LK_GRP_NAME as `LK`, CODE_NAME as `Code Name`," & Lang & " as `" & tit & "`,0 as changed from LK order by LK_GRP_NAME,CODE_NAME", "")
        ' Both columns together identify the LK row being updated, so neither may be edited.
        DataGridViewLK.Columns(0).ReadOnly = True
        DataGridViewLK.Columns(1).ReadOnly = True
        DataGridViewLK.Columns("changed").Visible = False

    End Sub


    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        ' The flag is set when editing starts, so a row is saved even if its value ends up
        ' unchanged.
        DataGridView1.Rows(e.RowIndex).Cells("changed").Value = "1"

    End Sub
    Private Sub DataGridViewLabels_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridViewLabels.CellBeginEdit
        DataGridViewLabels.Rows(e.RowIndex).Cells("changed").Value = "1"

    End Sub
    Private Sub DataGridViewLK_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridViewLK.CellBeginEdit
        DataGridViewLK.Rows(e.RowIndex).Cells("changed").Value = "1"

    End Sub

    Private Function SqlText(ByVal value As Object) As String
        ' Empty cells and DBNull are stored as an empty string. Quotes are doubled and backslashes
        ' escaped so the value can sit inside a single-quoted SQL literal.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'translations
        For i As Integer = 0 To DataGridView1.RowCount - 2

            'Update
            If DataGridView1.Rows(i).Cells("changed").Value = 1 And NZ(DataGridView1.Rows(i).Cells(0).Value, 0) > 0 Then
                ' The loop stops at RowCount - 2 to skip the grid's blank new-row line. A row with
                ' an ID above 0 already exists, so both its base text and its translation are
                ' updated.
                BD.QueryUpdate("update TRANSLATIONS set TEXTO='" & SqlText(DataGridView1.Rows(i).Cells(1).Value) & "'," & Lang & "='" & SqlText(DataGridView1.Rows(i).Cells(2).Value) & "' where ID=" & DataGridView1.Rows(i).Cells(0).Value, "")
                DataGridView1.Rows(i).Cells("changed").Value = 0
            End If
            If DataGridView1.Rows(i).Cells("changed").Value = 1 And NZ(DataGridView1.Rows(i).Cells(0).Value, 0) = 0 Then
                id += 1

                ' The new ID is written back into the grid, so a later save of the same row takes
                ' the update branch instead of inserting it again.
                DataGridView1.Rows(i).Cells(0).Value = id


                BD.QueryInsert("insert into TRANSLATIONS(ID,TEXTO," & Lang & ") values(" & id & ",'" & SqlText(DataGridView1.Rows(i).Cells(1).Value) & "','" & SqlText(DataGridView1.Rows(i).Cells(2).Value) & "')", "")
                DataGridView1.Rows(i).Cells("changed").Value = 0

            End If
        Next
        'labels
        For i As Integer = 0 To DataGridViewLabels.RowCount - 1

            'Update
            If DataGridViewLabels.Rows(i).Cells("changed").Value = 1 Then
                ' Only the translation column is written, matched by NAMEID.
                BD.QueryUpdate("update OUTL_LABEL set " & Lang & "='" & SqlText(DataGridViewLabels.Rows(i).Cells(1).Value) & "' where NAMEID='" & SqlText(DataGridViewLabels.Rows(i).Cells(0).Value) & "'", "")
                DataGridViewLabels.Rows(i).Cells("changed").Value = 0
            End If

        Next

        'lookups
        For i As Integer = 0 To DataGridViewLK.RowCount - 1

            'Update
            If DataGridViewLK.Rows(i).Cells("changed").Value = 1 Then
                BD.QueryUpdate("update LK set " & Lang & "='" & SqlText(DataGridViewLK.Rows(i).Cells(2).Value) & "' where LK_GRP_NAME='" & SqlText(DataGridViewLK.Rows(i).Cells(0).Value) & "' and CODE_NAME='" & SqlText(DataGridViewLK.Rows(i).Cells(1).Value) & "'", "")
                DataGridViewLK.Rows(i).Cells("changed").Value = 0
            End If

        Next
        MsgBox("saved")

    End Sub

    Private Sub frmTranslation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The stored language name is mapped to the display name used in ComboBox1, the reverse of
        ' the mapping in ComboBox1_SelectedIndexChanged.
        If My.Settings.Setting_Language = "English" Then
            ComboBox1.Text = "English"

        End If
        If My.Settings.Setting_Language = "Spanish" Then
            ComboBox1.Text = "Español"
        End If
        If My.Settings.Setting_Language = "Portuguese" Then
            ComboBox1.Text = "Português"
        End If


        If My.Settings.Setting_Language = "Japanese" Then
            ComboBox1.Text = "日本"
        End If

        If My.Settings.Setting_Language = "French" Then
            ComboBox1.Text = "Française"
        End If



        ' Only labels, buttons and check boxes are translated: those placed directly on the form
        ' and those one level inside a GroupBox. Any exception from Translated_Str is swallowed,
        ' so that control keeps its original text.
        For Each c As Object In Me.Controls
            If TypeName(c) = "GroupBox" Then

                For Each c2 As Control In c.Controls

                    If TypeName(c2) = "Label" Or TypeName(c2) = "Button" Or TypeName(c2) = "CheckBox" Then
                        Try
                            c2.Text = Translated_Str(c2.Text)
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Else
                If TypeName(c) = "Label" Or TypeName(c) = "Button" Or TypeName(c) = "CheckBox" Then
                    Try
                        c.Text = Translated_Str(c.Text)
                    Catch ex As Exception

                    End Try
                End If
            End If

        Next

        ' The form caption is translated last, through the same lookup.
        Text = Translated_Str(Text)
    End Sub

End Class
