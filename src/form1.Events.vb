' Hosts a map page in a WebBrowser control and drives it from the form by calling named script
' functions through InvokeScript, passing Object arrays as arguments. Store data lives in parallel
' arrays indexed by store position, which createMarkers, the store combo handler and the action
' handler all read. During loading, the first store selection change builds all markers once
' through createMarkers. Later selection changes only center the map or switch it into
' point-adding mode. Checkbox handlers send layer flags to the page, and OUTL_Run_Action, called
' back from the page, opens a detail form or draws trade-area points from a database query.
Imports DrareDor.MISAVEL.WebControlInWinforms
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports Power = Microsoft.Office.Interop.PowerPoint
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements IMapControlInteractable

#Region "Events"


#Region "BASIC_EVENTS"

''' <summary>
''' Places aux 5 pixels to the right of the previous control, at row lastY. Only a visible control
''' moves lastX and lastWidth forward through ByRef, so a hidden control gets positioned but leaves
''' no gap. Example: lastX 10 and lastWidth 80 put aux at X 95; if it is visible and 60 wide, the
''' next control lands at 160.
''' </summary>
Public Sub workWithCheckBoxes(ByRef aux As Control, ByRef lastX As Integer, ByRef lastWidth As Integer, ByVal lastY As Integer)
        With aux
            .Location = New Point(lastX + lastWidth + 5, lastY)
            If .Visible Then lastX = .Location.X : lastWidth = .Size.Width
        End With
    End Sub
      ''' <summary>
      ''' Replaces each caption with Translated_Str of its current text, so running this a second
      ''' time would feed already translated text back in. It covers top-level labels, buttons and
      ''' checkboxes, the same types one level inside group boxes, and two levels of MenuStrip1
      ''' items. A failure on one caption shows a message box and the loop moves on.
      ''' </summary>
      Public Sub translation()
        '----- Translate SECONDARY MENUS AND CONTROLS----
        '----CONTROLS
        'Special form contorls
        For Each C As Control In Me.Controls

            ' TypeName returns the exact runtime class name, so controls derived from these
            ' classes are not matched.
            If TypeName(C) = "GroupBox" Then
                For Each Ctrl In C.Controls
                    If TypeName(Ctrl) = "Label" Or TypeName(Ctrl) = "Button" Or TypeName(Ctrl) = "CheckBox" Then
                        Try
                            Ctrl.Text = Translated_Str(Ctrl.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If
                Next
            ElseIf TypeName(C) = "Label" Or TypeName(C) = "Button" Or TypeName(C) = "CheckBox" Then
                Try
                    C.Text = Translated_Str(C.Text)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            ' Any MenuStrip found here triggers a walk of MenuStrip1's items, whichever strip C
            ' actually is.
            If TypeName(C) = "MenuStrip" Then
                For Each MenuItem As ToolStripMenuItem In MenuStrip1.Items
                    Try
                        MenuItem.Text = Translated_Str(MenuItem.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    For Each InnerMenu As ToolStripMenuItem In MenuItem.DropDownItems
                        Try
                            InnerMenu.Text = Translated_Str(InnerMenu.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Next
                Next
            End If
        Next
    End Sub
    Public Sub ToogleTA()

        ' Sends the trade-area settings to the page: 1 or 0 for whether the T.A. action is
        ' selected, the distance, color, format, transparency and source, and 1 or 0 for the
        ' isochrone box. A KM distance is divided by 1.609344, so a 5 KM setting is passed as
        ' about 3.107.
        webBrowser1.Document.InvokeScript("Push_Add_Perimeter", _
                                          New Object() {IIf(cboActions.Text = "T.A.", 1, 0), IIf(My.Settings.TA_Unit = "KM", _
                                                               My.Settings.TA_Distancia / 1.609344, My.Settings.TA_Distancia), _
                                                               My.Settings.TA_Color, My.Settings.TA_Format, My.Settings.TA_Transparency, My.Settings.TA_Source, IIf(chbIsocrome.Checked, 1, 0)})
    End Sub

    ''' <summary>
    ''' Copies the first two columns of tb into a new table with string columns ID and Display, then
    ''' binds that table to Combo. Any extra columns in tb are ignored.
    ''' </summary>
    Public Sub FillComboBox(ByVal Combo As ComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim demotb As New DataTable
        Dim col As DataColumn = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "ID"
        demotb.Columns.Add(col)
        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Display"
        demotb.Columns.Add(col)
        ' The optional leading row has ID 0, stored as "0" because the column is string-typed, and
        ' shows Text, or an empty entry when Text is omitted.
        If FirstEmpty Then
            Dim row As DataRow = demotb.NewRow
            row.Item(0) = 0
            If Text = "" Then row.Item(1) = "" Else : row.Item(1) = Text
            demotb.Rows.Add(row)
            row = Nothing
        End If
        Dim i As Int32 = 0
        ' If tb is Nothing or has fewer than two columns, the error lands in the Catch, which
        ' shows a message and leaves the combo's previous binding in place.
        Try
            While i < tb.Rows.Count
                Dim row As DataRow = demotb.NewRow
                row.Item(0) = tb.Rows(i).Item(0)
                row.Item(1) = tb.Rows(i).Item(1)
                demotb.Rows.Add(row)
                row = Nothing
                i += 1
            End While
            Combo.DataSource = demotb
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"
        Catch ex As Exception
            MsgBox("Failure to insert ComboBox")
        End Try
    End Sub

#End Region

#Region "Web_Browser_Functions"

    Private Sub InitializeWebBrowser()
        ' Loads DORVANEX2.HTML from the folder in path1. ObjectForScripting = Me lets script on
        ' the page reach the form's public members, which is how OUTL_Run_Action is reached.
        Dim address = System.IO.Path.Combine(path1, "DORVANEX2.HTML")

        webBrowser1.Url = New Uri((address))
        webBrowser1.ObjectForScripting = Me

        webBrowser1.AllowWebBrowserDrop = False
        webBrowser1.WebBrowserShortcutsEnabled = False
        ' Suppressing script errors keeps page errors from raising dialogs over the map.
        webBrowser1.ScriptErrorsSuppressed = True
    End Sub

    Public Sub ActivateControls(ByVal address As String)
    End Sub

    Public Sub createMarkers()
        ' One 18-slot array is reused for every call, and each slot is reassigned before each
        ' push, so no store's values carry over to the next.
        Dim markers(17) As Object
        ' Only stores with a nonzero latitude are pushed. When store 0 has none, the page gets
        ' InitializeAll instead of a marker.
        For i As Integer = 0 To Num_Outl - 1
            If Latitudes(i) <> Nothing And Latitudes(i) <> 0 Then
                markers(0) = Latitudes(i)
                markers(1) = Longitudes(i)
                markers(2) = Label(i)
                markers(3) = HTML_LABEL(i)
                markers(4) = Brand(i)
                markers(5) = "C:\\test\\101A.jpg"
                markers(6) = i
                markers(7) = OUTL_ID(i)
                markers(8) = TYPE_OF_BUSINESS(i)
                markers(9) = Label2(i)
                markers(10) = 1

                markers(11) = P1_Vol(i)
                markers(12) = P2_Vol(i)
                markers(13) = P3_Vol(i)
                markers(14) = P4_Vol(i)
                markers(15) = P5_Vol(i)
                markers(16) = P6_Vol(i)
                markers(17) = 0
                webBrowser1.Document.InvokeScript("Push_Markers", markers)
            Else
                If i = 0 Then webBrowser1.Document.InvokeScript("InitializeAll")
            End If
        Next
        ' After all markers are sent, the page receives the chart labels and then the cluster zoom
        ' setting for its marker manager.
        webBrowser1.Document.InvokeScript("ChartLabels", New Object() {ChartLabelsCount, P1_Vol_Label, P2_Vol_Label, P3_Vol_Label, P4_Vol_Label, P5_Vol_Label, P6_Vol_Label})
        webBrowser1.Document.InvokeScript("Add_Markers_mgr", New Object() {My.Settings.Setting_cluster_Zoom})
        ' entro is raised by the combo handler before it calls here, so this block checks the
        ' currently selected store once the markers exist.
        If entro >= 1 Then
            markers(0) = Latitudes(ComboIconOUTL.SelectedIndex)
            markers(1) = Longitudes(ComboIconOUTL.SelectedIndex)
            Dim newPoint(1) As Object

            ' Point-adding mode (flag 1) turns on when the selected store has coordinates 0,0, or
            ' when all_STORES is False even if the store has coordinates.
            If ((markers(0) = 0 And markers(1) = 0) Or Not all_STORES) Then

                If (markers(0) = 0 And markers(1) = 0) Then MsgBox("This Store doesn't have lat and Long, please plot it in the map.")
                newPoint(0) = 1
                webBrowser1.Document.InvokeScript("Push_Add_New_Point", newPoint)

            End If
        End If

    End Sub
    Private Sub ComboIconOUTL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboIconOUTL.SelectedIndexChanged
        ' Every exception in this handler is swallowed, including a store query that returns no
        ' rows, and it ends the loading.
        Try
            ListBox1.Visible = False
            ' While notCenterOUTL is set, a selection change does nothing, including the address
            ' copy below.
            If notCenterOUTL Then
                Exit Sub
            End If

            Dim markers(2) As Object

            ' While loading, only the first change builds the markers, and any later change exits
            ' until the flag clears. If createMarkers throws, the Catch clears the flag.
            If Is_It_Loading Then
                entro += 1
                If entro > 1 Then
                    Exit Sub
                End If
                createMarkers()

                Is_It_Loading = False
            Else
                ' Outside loading, a store at 0,0 switches the page into point-adding mode (1).
                ' Any other store is centered at CenterZoom, and point-adding mode is switched off
                ' (0).
                If ComboIconOUTL.SelectedIndex = -1 Then Exit Sub
                markers(0) = Latitudes(ComboIconOUTL.SelectedIndex)
                markers(1) = Longitudes(ComboIconOUTL.SelectedIndex)

                If markers(0) = 0 And markers(1) = 0 Then
                    If (markers(0) = 0 And markers(1) = 0) Then MsgBox("This Store doesn't have lat and Long, to plot it please select Relocate and click on the map .")
                    Dim newPoint(1) As Object
                    newPoint(0) = 1
                    webBrowser1.Document.InvokeScript("Push_Add_New_Point", newPoint)
                Else

                    markers(2) = CenterZoom
                    webBrowser1.Document.InvokeScript("CenterMap", markers)
                    Dim newPoint(1) As Object
                    newPoint(0) = 0
                    webBrowser1.Document.InvokeScript("Push_Add_New_Point", newPoint)

                End If

            End If

            ' For the JPCST model, the selected store's address is read by its OUTL_ID, with
            ' DBNull mapped to "" by NZ. It is then placed on the clipboard and, when the
            ' find-address form exists, into its text box.
            If MODEL = "JPCST" Then
                Clipboard.Clear()
                Dim ADRESS As String = NZ(BD.QueryView("select address from OUTL where outl_id=" & OUTL_ID(ComboIconOUTL.SelectedIndex), "").Rows(0).Item(0), "")
                Clipboard.SetText(ADRESS)
                If Not Me.frmFindAddress Is Nothing Then
                    frmFindAddress.TextBox1.Text = ADRESS

                End If
            End If

        Catch ex As Exception
            Is_It_Loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns Def only for DBNull. Nothing and every other value come back unchanged, all typed as
    ''' Object.
    ''' </summary>
    Public Function NZ(ByVal S, ByVal Def)
        If IsDBNull(S) Then Return Def Else Return S
    End Function

    Private Sub OUTL_CheckedChanged(sender As System.Object, e As EventArgs) Handles Labels.CheckedChanged, OUTL.CheckedChanged, chTraffic.CheckedChanged
        ' labelFlag is cleared while chbLabelsBoth is being set, so any re-entry into this handler
        ' during that update does nothing.
        If labelFlag Then
            If chTraffic.Checked Then
                'Init values

                If (Not FirstTraffic) Then
                    Dim markers(5) As Object
                    For i As Integer = 0 To Num_Flujos - 1
                        markers(0) = FlujosLatitudes(i)
                        markers(1) = FlujosLongitudes(i)
                        markers(2) = Flujos(i)
                        markers(3) = i
                        markers(4) = FlujosID(i)
                        webBrowser1.Document.InvokeScript("Push_Flujos_Markers", markers)

                    Next
                    FirstTraffic = True
                End If
            End If
            toogle()
            labelFlag = False
            ' chbLabelsBoth mirrors whether both the store and label boxes are checked.
            If OUTL.Checked And Labels.Checked Then chbLabelsBoth.Checked = True Else chbLabelsBoth.Checked = False
            labelFlag = True
        End If
    End Sub

    ''' <summary>
    ''' Sends three 0/1 flags to the page, for stores, labels and traffic, in that order; the fourth
    ''' slot stays empty. Along the way it enables the label combo only with labels and shows the
    ''' traffic update menu only with traffic.
    ''' </summary>
    Public Sub toogle()
        Dim marker(3) As Object
        If OUTL.Checked Then marker(0) = 1 Else marker(0) = 0
        If Labels.Checked Then marker(1) = 1 : cboLabel.Enabled = True Else marker(1) = 0 : cboLabel.Enabled = False
        If chTraffic.Checked Then
            UpdateFlujosToolStripMenuItem.Visible = True
            marker(2) = 1
        Else
            UpdateFlujosToolStripMenuItem.Visible = False
            marker(2) = 0
        End If
        webBrowser1.Document.InvokeScript("ToggleOUTL", marker)
    End Sub
    ''' <summary>
    ''' Runs on the first tick of the one-second timer: it drops the opened form out of topmost and
    ''' disables the timer, so it fires only once.
    ''' </summary>
    Private Sub TimerOpenForm(sender As System.Object, e As System.EventArgs)
        frmOpenForm.topMost = False
        sender.Enabled = False
    End Sub
    ''' <summary>
    ''' Called from the page for a clicked store. It records the id in nSubjectOUTL, then branches
    ''' on the action combo's text.
    ''' </summary>
    Public Sub OUTL_Run_Action(ByVal OUTL_ID As Integer, ByVal name1 As String) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.OUTL_Run_Action
        nSubjectOUTL = OUTL_ID
        If cboActions.Text = "Photo" Then
            Dim F_Fotos As New MyPhotos

            F_Fotos.Show()
        ElseIf cboActions.Text = "Data" Then
            ' The timer is created in components, so it is disposed with the form. It lets the new
            ' form sit on top for one second and then releases it through TimerOpenForm.
            Dim Tim As Timer
            Tim = New Timer(components)
            Tim.Interval = 1000
            Tim.Enabled = True
            AddHandler Tim.Tick, AddressOf TimerOpenForm

            ' Market_Name is tested first, so that market gets its own form whatever MODEL is;
            ' otherwise MODEL picks the form.
            If Market_Name.ToUpper = "CHILE BOLICHES" Then

                Me.frmOpenForm = New frmOnePagerOil
                frmOpenForm.topMost = True
                frmOpenForm.Show()
            ElseIf MODEL = "JPCST" Then
                Me.frmOpenForm = New frmOnePAGER_JP
                frmOpenForm.topMost = True
                frmOpenForm.Show()
            ElseIf MODEL = "HOCST" Then
                Me.frmOpenForm = New OnePAGERHonduras
                frmOpenForm.topMost = True
                frmOpenForm.Show()
            ElseIf MODEL = "LAGAS" Then
                Me.frmOpenForm = New frmOnePAGERgasLat
                frmOpenForm.topMost = True
                frmOpenForm.Show()
            Else
                ' No form opened, so the timer has none to drop from the front.
                Tim.Enabled = False
                MsgBox("No form for study:" & Market_Name)
            End If


        ElseIf cboActions.Text = "T.A." And My.Settings.TA_Source = 1 Then
            ' Fetches up to 10 CR rows for this store, sorted by CONV_RATE ascending. Each row
            ' carries the store's coordinates (lat1/lon1) and a target store's coordinates
            ' (lat2/lon2).
            Dim sql As String = "Select CR.TO_OUTL_ID,OUTL.lATY_NUM as lat1,OUTL.LONX_NUM as lon1, o1.lATY_NUM as lat2, o1.LONX_NUM as lon2 From OUTL Inner Join CR on OUTL.OUTL_ID=CR.FR_OUTL_ID inner join OUTL as o1 on (CR.TO_OUTL_ID=o1.OUTL_ID)  Where(OUTL.OUTL_ID = " & CStr(OUTL_ID) & ")  Order by CR.`CONV_RATE` limit 10"
            Dim dt1 As DataTable = BD.QueryView(sql, "")
            If dt1.Rows.Count > 0 Then
                Dim markers(2) As Object
                For i As Integer = 0 To dt1.Rows.Count - 1
                    ' Each location is sent as four corner points offset by 0.0005 degrees. For
                    ' example, lat 10.0 and lon -70.0 give 9.9995/-70.0005, 10.0005/-69.9995,
                    ' 9.9995/-69.9995 and 10.0005/-70.0005. The first row adds the source store's
                    ' square plus its target's square; later rows add only their target's square.
                    If i = 0 Then
                        markers(0) = dt1.Rows(i).Item("lat1") - 0.0005
                        markers(1) = dt1.Rows(i).Item("lon1") - 0.0005
                        markers(2) = i
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat1") + 0.0005
                        markers(1) = dt1.Rows(i).Item("lon1") + 0.0005
                        markers(2) = i + 1
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat1") - 0.0005
                        markers(1) = dt1.Rows(i).Item("lon1") + 0.0005
                        markers(2) = i + 2
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat1") + 0.0005
                        markers(1) = dt1.Rows(i).Item("lon1") - 0.0005
                        markers(2) = i + 3
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)

                        markers(0) = dt1.Rows(i).Item("lat2") - 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") - 0.0005
                        markers(2) = i + 1
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat2") + 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") + 0.0005
                        markers(2) = i + 1
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat2") - 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") + 0.0005
                        markers(2) = i + 2
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat2") + 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") - 0.0005
                        markers(2) = i + 3
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                    Else


                        markers(0) = dt1.Rows(i).Item("lat2") - 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") - 0.0005
                        markers(2) = i + 0
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat2") + 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") + 0.0005
                        markers(2) = i + 1
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat2") - 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") + 0.0005
                        markers(2) = i + 2
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                        markers(0) = dt1.Rows(i).Item("lat2") + 0.0005
                        markers(1) = dt1.Rows(i).Item("lon2") - 0.0005
                        markers(2) = i + 3
                        webBrowser1.Document.InvokeScript("PriceZonesChargePoints", markers)
                    End If

                Next
                ' After the points are sent, TA_CR_Show draws the area for this store in the
                ' configured color, and the page zooms to the hull of the points.
                markers = New Object() {3, OUTL_ID, "My OUTL " & OUTL_ID, My.Settings.TA_Color, False, Nothing}
                webBrowser1.Document.InvokeScript("TA_CR_Show", markers)
                webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")
            Else
                ' With no CR rows, the store's own coordinates go to TAwithoutCR. A store id with
                ' no OUTL row throws at Rows(0) here.
                Dim markers2(2) As Object
                Dim dt2 As DataTable = BD.QueryView("select Laty_num, lonx_num from OUTL where OUTL_ID=" & CStr(OUTL_ID), "")

                markers2(0) = dt2.Rows(0).Item(0)
                markers2(1) = dt2.Rows(0).Item(1)
                webBrowser1.Document.InvokeScript("TAwithoutCR", markers2)

            End If


        End If
    End Sub
#End Region

#End Region
End Class
