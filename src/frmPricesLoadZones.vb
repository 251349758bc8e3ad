''' <summary>
''' Shows price zones from the ZONES table on a map in the shared web browser, and lets the user
''' rename a zone and edit its outline. The zone picked in the combo box has its points read from
''' ZONES_COORDINATES and sent one at a time through PriceZonesChargePoints. PriceZonesShow then
''' draws them and zoomToPolyPtsHull fits the view. The caption of butEdit holds the mode: "Edit"
''' means viewing and "Save" means editing, and the closing and selection handlers check it to ask
''' before edits are lost. While editing, txtEditName holds the name and its Tag holds the zone id
''' that Save writes back.
''' </summary>
Public Class frmPricesLoadZones
    ''' <summary>
    ''' Fills the combo with zones ordered by id, then translates the captions of labels, buttons
    ''' and check boxes on the form and one level inside group boxes; deeper nesting is not visited,
    ''' and a failed translation is shown without stopping the loop.
    ''' </summary>
    Private Sub frmLoadZones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Utilities.FillComboBox(cboZones, BD.QueryView("Select Zone_ID, Zone_Name from ZONES order by Zone_ID", ""), False, "")
        For Each ctl As Object In Controls
            If TypeName(ctl) = "GroupBox" Then
                For Each ctl2 As Object In ctl.Controls
                    If TypeName(ctl2) = "Label" Or TypeName(ctl2) = "Button" Or TypeName(ctl2) = "CheckBox" Then
                        Try
                            ctl2.Text = Utilities.Translated_Str(ctl2.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next
            ElseIf TypeName(ctl) = "Label" Or TypeName(ctl) = "Button" Or TypeName(ctl) = "CheckBox" Then
                Try
                    ctl.Text = Utilities.Translated_Str(ctl.Text)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Next
        Me.Text = Utilities.Translated_Str(Me.Text)
    End Sub

    Private Sub butLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLoad.Click
        ' Resetting the caption makes the closing and selection handlers treat the form as not
        ' editing.
        butEdit.Text = "Edit"
        ' The map is cleared first so points from the last zone do not mix with the new ones.
        Utilities.webBrowser1.Document.InvokeScript("PriceZonesClear")
        ' Rows come in ID order so the page gets the outline in stored order, and the loop index
        ' goes with each point, e.g. the third row is sent as index 2.
        Dim Points As System.Data.DataTable = BD.QueryView("Select Lat, Lon from ZONES_COORDINATES where ZONE_ID=" & cboZones.SelectedValue & " Order by ID", "")
        Dim args(2) As Object
        For index = 0 To Points.Rows.Count - 1
            args(0) = Points.Rows(index).Item("Lat")
            args(1) = Points.Rows(index).Item("Lon")
            args(2) = index
            Utilities.webBrowser1.Document.InvokeScript("PriceZonesChargePoints", args)
        Next

        ' New Object(3) has four slots; only the first three are filled and the fourth stays
        ' Nothing.
        args = New Object(3) {}
        ' Mode 1 draws the loaded outline; the edit path sends 4 instead.
        args(0) = 1 'Loaded polygone
        args(1) = cboZones.Text
        args(2) = cboZones.Text
        Utilities.webBrowser1.Document.InvokeScript("PriceZonesShow", args)
        Utilities.webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")
    End Sub

    Private Sub butEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEdit.Click
        'Load edit Polygone
        If butEdit.Text = "Edit" Then
            'load Points, 
            txtEditName.Visible = True
            txtEditName.Text = cboZones.Text
            ' The id is kept in Tag because SelectedValue may already point to another zone when
            ' Save runs.
            txtEditName.Tag = cboZones.SelectedValue
            Dim Points As System.Data.DataTable = BD.QueryView("Select Lat, Lon from ZONES_COORDINATES where ZONE_ID=" & cboZones.SelectedValue & " Order by ID", "")
            Dim args(2) As Object
            For index = 0 To Points.Rows.Count - 1
                args(0) = Points.Rows(index).Item("Lat")
                args(1) = Points.Rows(index).Item("Lon")
                args(2) = index
                Utilities.webBrowser1.Document.InvokeScript("PriceZonesChargePoints", args)
            Next

            args = New Object(3) {}
            args(0) = 4 'load edit polyogne()
            args(1) = cboZones.Text
            args(2) = cboZones.Text
            Utilities.webBrowser1.Document.InvokeScript("PriceZonesShow", args)
            Utilities.webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")
            ' From here on the form is in edit mode until Save or a discard resets the caption.
            butEdit.Text = "Save"
        ElseIf butEdit.Text = "Save" Then
            'Save changes
            Save()
            butEdit.Text = "Edit"
        End If
    End Sub

    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Delete is refused when no AREAS row has this id with Deletable=1, including when the id
        ' has no row at all.
        If BD.QueryView("select count(*) from AREAS  where AREA_ID=" & cboZones.SelectedValue & " and Deletable=1", "").Rows(0)(0) = 0 Then
            MsgBox("you can't delete this area")
        Else
            Dim resultYesNoCancel As DialogResult = MessageBox.Show("You want to delete this area?", "Delete", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If resultYesNoCancel = DialogResult.Yes Then
                ' Outline and coordinate rows are removed before the AREAS row itself.
                BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & cboZones.SelectedValue, "")
                BD.QueryDelete("delete from AREAS_COORDINATES where Area_ID=" & cboZones.SelectedValue, "")
                BD.QueryDelete("delete from AREAS where Area_ID=" & cboZones.SelectedValue, "")
                MsgBox("Deleted")
            End If
        End If

    End Sub

  
    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        ' Closing raises FormClosing, which may keep the form open.
        Me.Close()
    End Sub


    ''' <summary>
    ''' This runs before the form closes: Cancel keeps it open in edit mode, and No discards the
    ''' edit.
    ''' </summary>
    Private Sub frmLoadZones_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only edit mode prompts; otherwise the form closes at once.
        If butEdit.Text = "Save" Then
            Dim resultYesNoCancel As DialogResult = MessageBox.Show("you are in edit mode, you want to save before exit?", "Close", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If resultYesNoCancel = DialogResult.Yes Then
                Save()
            ElseIf resultYesNoCancel = DialogResult.Cancel Then
                e.Cancel = True
            Else
                ' Answering No drops the map edit and the form still closes.
                Utilities.webBrowser1.Document.InvokeScript("CancelEditPolygonePriceZones")
            End If
        End If
    End Sub

    Public Sub Save()
        ' The new name is escaped before it is joined into the SQL, and the zone comes from Tag,
        ' not the combo.
        BD.QueryUpdate("update ZONES set Zone_Name='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtEditName.Text) + "' where ZONE_ID=" & txtEditName.Tag, "")
        ' The stored points are removed here; this method writes no new ones and hands only the
        ' zone id to the page script.
        BD.QueryDelete("delete from ZONES_COORDINATES where ZONE_ID=" & txtEditName.Tag, "")
        Dim args(1) As Object
        args(0) = txtEditName.Tag
        ' Two slots are made but only the id is filled.
        Utilities.webBrowser1.Document.InvokeScript("SaveEditPolygonePriceZones", args)
    End Sub

    ''' <summary>
    ''' SelectedValue has already changed when this runs, so Save relies on the id in Tag. Cancel
    ''' goes back to the zone being edited and stays in edit mode.
    ''' </summary>
    Private Sub cboZones_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboZones.SelectedValueChanged
        ' Outside edit mode a change of selection needs no prompt.
        If butEdit.Text = "Save" Then
            Dim resultYesNoCancel As DialogResult = MessageBox.Show("you are in edit mode, you want to save the changes in the zone", "Close", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If resultYesNoCancel = DialogResult.Yes Then
                Save()
            ElseIf resultYesNoCancel = DialogResult.Cancel Then
                ' Edit mode is left off while the selection goes back, so that this is not asked
                ' again.
                butEdit.Text = "Edit"
                cboZones.SelectedValue = txtEditName.Tag
                ' Edit mode goes back on once the old zone is selected again.
                butEdit.Text = "Save"
                Exit Sub
            Else
                ' No drops the edit on the map and clears the drawing.
                Utilities.webBrowser1.Document.InvokeScript("CancelEditPolygonePriceZones")
                Utilities.webBrowser1.Document.InvokeScript("PriceZonesClear")
            End If
            ' After Yes or No the form leaves edit mode, and the name box and its id are reset,
            ' with Tag set to 0.
            butEdit.Text = "Edit"
            txtEditName.Visible = False
            txtEditName.Text = ""
            txtEditName.Tag = 0
        End If
    End Sub

    Private Sub txtEditName_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditName.VisibleChanged
        ' The label follows the name box, so it hides and shows with edit mode.
        LabelName.Visible = txtEditName.Visible
    End Sub

 
End Class
