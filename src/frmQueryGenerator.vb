''' <summary>
''' Lets the user build a SQL statement from five clause boxes (select, from, where, group by, order
''' by), run it into a grid, check it, and save or load it as a row of the QUERIES table. Picking a
''' table in Selectable appends it to the FROM box and refills SelectItems, and picking from
''' SelectItems appends to whichever clause box focus last left, as tracked in focusIn by the Leave
''' handlers. Build_Query joins the boxes into one string, which the run, syntax-check and save
''' handlers all use. LoadQueryID is positive after a saved query is loaded; the save handler then
''' offers to overwrite that row, and New sets it back to zero.
''' </summary>
Public Class frmQueryGenerator
    ''' <summary>
    ''' Name of the clause box the user last left, set only by the five Leave handlers. It starts as
    ''' "select" so that items picked before any box has had focus go to the SELECT clause.
    ''' </summary>
    Private focusIn As String = "select"
    Private Sub QueryGenerator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The list is cleared before adding, so reloading the form does not repeat "OUTL"; it
            ' is the only table offered.
            With Selectable
                .Items.Clear()
                .Items.Add("OUTL")
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Passes the text of every label, button and check box on the form, and those one level
        ' inside a group box, through Translated_Str. Controls nested deeper, or inside other
        ' containers, keep their text. Each control has its own Try, so one failure shows a
        ' message and the loop goes on.
        Dim ctl As Object
        For Each ctl In Me.Controls
            If TypeName(ctl) = "GroupBox" Then
                Dim subctl As Object
                For Each subctl In ctl.Controls
                    If TypeName(subctl) = "Label" Or TypeName(subctl) = "Button" Or TypeName(subctl) = "CheckBox" Then
                        Try
                            subctl.Text = Translated_Str(subctl.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next

            Else
                If TypeName(ctl) = "Label" Or TypeName(ctl) = "Button" Or TypeName(ctl) = "CheckBox" Then
                    Try
                        ctl.Text = Translated_Str(ctl.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If

        Next
        Me.Text = Translated_Str(Me.Text)

    End Sub
    Private Sub Selectable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Selectable.SelectedIndexChanged
        ' Each pick appends the table to FROM, comma separated; picking the same table twice gives
        ' "OUTL, OUTL".
        If From_str.Text = String.Empty Then
            From_str.Text = From_str.Text & Selectable.Text
        Else
            From_str.Text = From_str.Text & ", " & Selectable.Text
        End If
        ' For OUTL the list is filled from OUTL_LABEL with NAMEID and a label taken from the
        ' column named by Language, falling back to the english column when that one is empty. Any
        ' other table lists its column names instead.
        If Selectable.Text = "OUTL" Then
            If Select_str.Text.Length = 0 Then 'se il campo select text è vuoto, non ho bisogno di alcune stringhe necessarie per LBL_NAMEID
                FillComboBox(SelectItems, BD.queryDataTable("Select NAMEID, if(" & Language & " = '',english," & _
                                                          Language & ") as Language from OUTL_LABEL " & _
                                                         "order by Language;", "x"), False, "")
                ' Both branches send the same query; this one also empties Select_str, which is
                ' already empty here.
                Select_str.Text = ""
            Else
                FillComboBox(SelectItems, BD.queryDataTable("Select NAMEID, if(" & Language & " = '',english," & _
                                                          Language & ") as Language  from OUTL_LABEL " & _
                                                         "order by Language;", "x"), False, "")
            End If
        Else
            With SelectItems
                .Items.Clear()
                ' "limit 1" keeps the fetch small, since only the column names of the result are
                ' read.
                Dim S As DataSet = BD.queryDataSet("Select * from " & Selectable.Text & " limit 1;", "x")
                Dim c As DataColumn
                For Each c In S.Tables.Item(0).Columns
                    .Items.Add(c.ColumnName)
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so no event runs it.
    ''' </summary>
    Private Sub SelectItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' Any failure while running the query is shown as a message and leaves the grid as it
            ' was.
            Dim MySQL As String = Build_Query()
            DGVSource(MySQL)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Function Build_Query() As String
        ' SELECT and FROM are always written, even when empty, and the other clauses only when
        ' their box has text, in group by then order by order. Example: select "a", from "OUTL",
        ' where empty, order by "a" gives "Select a From OUTL Order by a".
        Dim MySQL As String = "Select " & Select_str.Text & " From " & From_str.Text
        If Where_str.Text <> String.Empty Then MySQL = MySQL & " Where " & Where_str.Text
        If Groupby_str.Text <> String.Empty Then MySQL = MySQL & " group by " & Groupby_str.Text
        If Orderby_str.Text <> String.Empty Then MySQL = MySQL & " Order by " & Orderby_str.Text
        Return MySQL
    End Function
    Private Sub DGVSource(ByVal mysql As String)
        ' Binds the first table of the result, shades alternate rows, and makes clipboard copies
        ' include the header row.
        Dim S As DataSet = BD.queryDataSet(mysql, "X")
        With DataGridView1
            .DataSource = S.Tables.Item(0)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End With
    End Sub
    Private Sub Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear.Click
        ' Empties the boxes and unbinds the grid but leaves LoadQueryID, so a later save still
        ' offers to overwrite the loaded query; butNew also zeroes it.
        Where_str.Text = String.Empty
        Orderby_str.Text = String.Empty
        Groupby_str.Text = String.Empty
        Select_str.Text = String.Empty
        From_str.Text = String.Empty
        Where_str.Text = String.Empty
        Groupby_str.Text = String.Empty
        DataGridView1.DataSource = Nothing
    End Sub
    Private Sub Syntax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Syntax.Click
        Dim MySQL As String = Build_Query()
        Try
            ' The whole query is run and its rows thrown away; the syntax counts as valid only if
            ' no exception is raised.
            Dim S As DataSet = BD.queryDataSet(MySQL, "X")
            MsgBox("Syntax is okay")
            S.Dispose()
        Catch ex As Exception
            MsgBox("Syntax errorr: " & ex.Message)
        End Try
    End Sub
    Private Sub Select_str_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_str.Leave
        ' Clicking the SelectItems list takes focus from the box being edited, so these handlers
        ' leave focusIn naming that box when the pick arrives.
        focusIn = "select"
    End Sub
    Private Sub From_str_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles From_str.Leave
        focusIn = "from"
    End Sub
    Private Sub Where_str_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Where_str.Leave
        focusIn = "where"
    End Sub
    Private Sub Groupby_str_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Groupby_str.Leave
        focusIn = "groupby"
    End Sub
    Private Sub Orderby_str_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Orderby_str.Leave
        focusIn = "orderby"
    End Sub
    ''' <summary>
    ''' With a query loaded, Yes overwrites that row under its stored name and ID. No, or having no
    ''' loaded query, first runs the query, so a query that fails is reported before any name is
    ''' asked for, and then saves under a typed name.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If (LoadQueryID > 0) Then
                Dim result As DialogResult
                result = MessageBox.Show("you want to override the loaded query?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If result = Windows.Forms.DialogResult.Yes Then
                    Dim Name As String = BD.QueryView("select Name from QUERIES where ID =" & LoadQueryID, "").Rows(0)(0)
                    ' Double quotes in the clause texts become single quotes because each value is
                    ' written inside double quotes in this statement.
                    BD.QueryInsert("replace into QUERIES values(" & LoadQueryID & ",""" & Name & """,""" & Select_str.Text.Replace("""", "'") & """,""" & From_str.Text.Replace("""", "'") & """,""" & Where_str.Text.Replace("""", "'") & """,""" & Orderby_str.Text.Replace("""", "'") & """,""" & Groupby_str.Text.Replace("""", "'") & """)", "")
                Else
                    Dim MySQL As String = Build_Query()
                    Dim S As DataSet = BD.queryDataSet(MySQL, "X")
                    Dim Name As String = InputBox("Please enter the name of the query", "Name:")
                    ' If the typed name is already stored, the user may replace that row, keeping
                    ' its ID; No saves nothing.
                    If BD.QueryViewWith("select count(*) from QUERIES where Name = @p0", Name).Rows(0)(0) > 0 Then
                        'se la query già esiste
                        Dim replaceResult As DialogResult
                        replaceResult = MessageBox.Show("This name already exists, you want to replace it?", "Query Name Exist", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        If replaceResult = Windows.Forms.DialogResult.Yes Then
                            Dim ID As Integer = BD.QueryViewWith("select ID from QUERIES where Name = @p0", Name).Rows(0)(0)
                            BD.QueryInsert("replace into QUERIES values(" & ID & ",""" & Name & """,""" & Select_str.Text.Replace("""", "'") & """,""" & From_str.Text.Replace("""", "'") & """,""" & Where_str.Text.Replace("""", "'") & """,""" & Orderby_str.Text.Replace("""", "'") & """,""" & Groupby_str.Text.Replace("""", "'") & """)", "")
                        End If
                    Else
                        ' An empty name, which InputBox also returns on Cancel, saves nothing and
                        ' shows a message.
                        If Name <> "" Then
                            ' The new ID is one above the largest stored ID; stored IDs 1, 2 and 5
                            ' give 6.
                            Dim ID As Integer = NZ(BD.QueryView("select max(ID) from QUERIES", "").Rows(0)(0), 0) + 1
                            BD.QueryInsert("insert into QUERIES values(" & ID & ",""" & Name & """,""" & Select_str.Text.Replace("""", "'") & """,""" & From_str.Text.Replace("""", "'") & """,""" & Where_str.Text.Replace("""", "'") & """,""" & Orderby_str.Text.Replace("""", "'") & """,""" & Groupby_str.Text.Replace("""", "'") & """)", "")
                        Else
                            MsgBox("Do not leave this field empty")
                        End If
                    End If
                    ' The result set served only to check the query runs and is released after
                    ' saving.
                    S.Dispose()
                End If
            Else
                ' Same flow as the No branch above, used when no saved query is loaded.
                Dim MySQL As String = Build_Query()
                Dim S As DataSet = BD.queryDataSet(MySQL, "X")
                Dim Name As String = InputBox("Please enter the name of the query", "Name:")
                If BD.QueryViewWith("select count(*) from QUERIES where Name = @p0", Name).Rows(0)(0) > 0 Then
                    'se la query già esiste
                    Dim result As DialogResult
                    result = MessageBox.Show("This name already exists, you want to replace it?", "Query Name Exist", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If result = Windows.Forms.DialogResult.Yes Then
                        Dim ID As Integer = BD.QueryViewWith("select ID from QUERIES where Name = @p0", Name).Rows(0)(0)
                        BD.QueryInsert("replace into QUERIES values(" & ID & ",""" & Name & """,""" & Select_str.Text.Replace("""", "'") & """,""" & From_str.Text.Replace("""", "'") & """,""" & Where_str.Text.Replace("""", "'") & """,""" & Orderby_str.Text.Replace("""", "'") & """,""" & Groupby_str.Text.Replace("""", "'") & """)", "")
                    End If
                Else
                    If Name <> "" Then
                        Dim ID As Integer = NZ(BD.QueryView("select max(ID) from QUERIES", "").Rows(0)(0), 0) + 1
                        BD.QueryInsert("insert into QUERIES values(" & ID & ",""" & Name & """,""" & Select_str.Text.Replace("""", "'") & """,""" & From_str.Text.Replace("""", "'") & """,""" & Where_str.Text.Replace("""", "'") & """,""" & Orderby_str.Text.Replace("""", "'") & """,""" & Groupby_str.Text.Replace("""", "'") & """)", "")
                    Else
                        MsgBox("Do not leave this field empty")
                    End If
                End If
                S.Dispose()
            End If

        Catch ex As Exception
            ' Every failure in this handler, database write errors included, is shown with the
            ' "Syntax error" prefix.
            MsgBox("Syntax error: " & ex.Message)
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The dialog is modal, so LoadQueryID is read only after it closes. If it is positive,
        ' that row fills the five boxes, even when it was already set before the dialog; the query
        ' is not run and the grid is not changed.
        Dim frmQLoad As New frmQueryLoad
        frmQLoad.ShowDialog()
        If LoadQueryID > 0 Then 'dopo aver cercato e caricato la query cerchiamo
            Dim dr_res As DataTable = BD.QueryView("select * from QUERIES where ID=" & LoadQueryID.ToString, "")
            Select_str.Text = dr_res.Rows(0).Item("select")
            From_str.Text = dr_res.Rows(0).Item("from")
            Where_str.Text = dr_res.Rows(0).Item("where")
            Groupby_str.Text = dr_res.Rows(0).Item("Group_by")
            Orderby_str.Text = dr_res.Rows(0).Item("order_by")
        End If
    End Sub
    Private Sub SelectItems_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectItems.SelectedValueChanged
        Try
            ' Stops when there is no selected value, or when reading it throws, so an empty
            ' selection appends nothing.
            If NZ(SelectItems.SelectedValue, Nothing) = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        ' When focus last left the FROM box, no branch matches and nothing is appended.
        If focusIn = "select" Then
            With Select_str
                If .Text = String.Empty Then
                    ' The SELECT clause gets the selected value with the shown text as a quoted
                    ' alias, so value X shown as "Name" gives "X as 'Name'".
                    .Text = .Text & SelectItems.SelectedValue.ToString & " as '" & SelectItems.Text.ToString & "'"
                Else
                    .Text = .Text & ", " & SelectItems.SelectedValue.ToString & " as '" & SelectItems.Text.ToString & "'"
                End If
                ' Focus returns to the box with the caret at its end so the user can keep typing
                ' after the inserted text.
                .Focus()
                .SelectionStart = .TextLength
            End With
        ElseIf focusIn = "where" Then
            With Where_str
                If .Text = String.Empty Then
                    ' WHERE, ORDER BY and GROUP BY get only the selected value, joined to earlier
                    ' text with ", ".
                    .Text = .Text & SelectItems.SelectedValue.ToString
                Else
                    .Text = .Text & ", " & SelectItems.SelectedValue.ToString
                End If
                .Focus()
                .SelectionStart = .TextLength
            End With

            'oppure se l'ultimo focus è stato sulle order by
        ElseIf focusIn = "orderby" Then
            With Orderby_str
                If .Text = String.Empty Then
                    .Text = .Text & SelectItems.SelectedValue.ToString
                Else
                    .Text = .Text & ", " & SelectItems.SelectedValue.ToString
                End If
                .Focus()
                .SelectionStart = .TextLength
            End With
        ElseIf focusIn = "groupby" Then
            With Groupby_str
                If .Text = String.Empty Then
                    .Text = .Text & SelectItems.SelectedValue.ToString
                Else
                    .Text = .Text & ", " & SelectItems.SelectedValue.ToString
                End If
                .Focus()
                .SelectionStart = .TextLength
            End With
        End If
    End Sub
    Private Sub butNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNew.Click
        ' Zeroing LoadQueryID makes the next save ask for a name instead of offering to overwrite
        ' the loaded query.
        LoadQueryID = 0
        Where_str.Text = String.Empty
        Orderby_str.Text = String.Empty
        Groupby_str.Text = String.Empty
        Select_str.Text = String.Empty
        From_str.Text = String.Empty
        Where_str.Text = String.Empty
        Groupby_str.Text = String.Empty
        DataGridView1.DataSource = Nothing
    End Sub
End Class
