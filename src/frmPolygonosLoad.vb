''' <summary>
''' Lets the user pick an area from the AREAS table and then load it, open it for editing, delete it
''' or cancel. The chosen area is handed back through AREAS_ID and Edit_Poly just before the form
''' closes. RadioButton1 switches the combo between two sets of areas, and FillComboBox turns each
''' query result into ID/Display combo items. On load, captions are run through Translated_Str.
''' </summary>
Public Class frmPolygonosLoad

    ''' <summary>
    ''' Only Label, Button and CheckBox controls placed directly on the form or directly inside a
    ''' GroupBox get translated, so controls nested any deeper are skipped. If one control fails, a
    ''' message box appears and the loop carries on.
    ''' </summary>
    Private Sub frmLoadPolygonos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each ctr In Me.Controls

            If TypeName(ctr) = "GroupBox" Then
                For Each ctxx In ctr.Controls
                    If TypeName(ctxx) = "Label" Or TypeName(ctxx) = "Button" Or TypeName(ctxx) = "CheckBox" Then
                        Try
                            ctxx.Text = Translated_Str(ctxx.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next
            ElseIf TypeName(ctr) = "Label" Or TypeName(ctr) = "Button" Or TypeName(ctr) = "CheckBox" Then
                Try
                    ctr.Text = Translated_Str(ctr.Text)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Next
        Me.Text = Translated_Str(Me.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Leaves no area selected: AREAS_ID is 0 and Edit_Poly is False.
        AREAS_ID = 0
        Edit_Poly = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the first two columns of tb into a new String-typed ID/Display table, optionally
    ''' putting a row with ID 0 and Text first, then binds it to Combo. For example, rows
    ''' (5,"North") and (7,"South") with FirstEmpty True and Text "All" produce "All"(0), "North"(5)
    ''' and "South"(7).
    ''' </summary>
    Public Sub FillComboBox(ByVal Combo As ComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim dt As New DataTable
        Dim dc As DataColumn
        Dim dr As DataRow

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "ID"
        dt.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Display"
        dt.Columns.Add(dc)

        If FirstEmpty = True Then
            dr = dt.NewRow
            dr(0) = 0
            If Text = "" Then
                dr(1) = ""
            Else
                dr(1) = Text
            End If
            dt.Rows.Add(dr)
            dr = Nothing
        End If

        Dim i As Integer = 0
        ' If the copy fails, for instance because tb is Nothing, DataSource is never assigned, so
        ' Combo keeps its earlier items.
        Try
            While i < tb.Rows.Count
                dr = dt.NewRow
                dr(0) = tb.Rows(i)(0)
                dr(1) = tb.Rows(i)(1)
                dt.Rows.Add(dr)
                dr = Nothing
                i += 1
            End While
            Combo.DataSource = dt
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"
        Catch ex As Exception
            MsgBox("Failure to insert ComboBox")
        End Try

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        ' This handler also runs when the button is unchecked. Checked lists areas with a non-zero
        ' OUTL_ID, ordered by OUTL_ID. Unchecked lists areas whose OUTL_ID is 0 or null and whose
        ' Submarket is 0, ordered by name.
        If RadioButton1.Checked = True Then
            FillComboBox(cboAreas, BD.QueryView("Select AREA_ID, Area_NAME  from AREAS where OUTL_ID <> 0 order by  OUTL_ID", ""), False)
        Else
            FillComboBox(cboAreas, BD.QueryView("Select AREA_ID, Area_NAME from AREAS where (OUTL_ID = 0 or OUTL_ID is null) and Submarket = 0  order by  Area_NAME", ""), False)
        End If
    End Sub
   
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AREAS_ID = cboAreas.SelectedValue
        Edit_Poly = False
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A count of 0 means the area is either missing or not marked Deletable=1, and in both
        ' cases deletion is refused.
        If BD.QueryView("select count(*) from AREAS  where AREA_ID=" & CInt(cboAreas.SelectedValue) & " and Deletable=1", "").Rows(0)(0) = 0 Then
            MsgBox("you can't delete this area")
            Exit Sub
        End If
        Dim answer As DialogResult = MessageBox.Show("You want to delete this area?", "Delete", _
  MessageBoxButtons.YesNoCancel, _
  MessageBoxIcon.Question)

        If answer = Windows.Forms.DialogResult.Yes Then

            ' Rows in AREAS_OUTL and AREAS_COORDINATES are deleted before the AREAS row itself.
            BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & CInt(cboAreas.SelectedValue), "")
            BD.QueryDelete("delete from AREAS_COORDINATES where Area_ID=" & CInt(cboAreas.SelectedValue), "")
            BD.QueryDelete("delete from AREAS where Area_ID=" & CInt(cboAreas.SelectedValue), "")
            MsgBox("Deleted")
        End If
        ' The combo is reloaded whatever the answer was. Choosing No or Cancel only skips the
        ' delete.
        If RadioButton1.Checked = True Then
            FillComboBox(cboAreas, BD.QueryView("Select AREA_ID, Area_NAME  from AREAS where  OUTL_ID <> 0  order by  OUTL_ID", ""), False)
        Else
            FillComboBox(cboAreas, BD.QueryView("Select AREA_ID, Area_NAME from AREAS where (OUTL_ID = 0 or OUTL_ID is null) and Submarket = 0  order by  Area_NAME", ""), False)
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Works the same as Button1, except that Edit_Poly is set to True.
        AREAS_ID = cboAreas.SelectedValue
        Edit_Poly = True
        Me.Close()
    End Sub

   
End Class
