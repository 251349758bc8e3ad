''' <summary>
''' Shows a form that creates or edits one row of the FLUJOS table, linking it to up to three sites
''' taken from OUTL. Before the form is shown, the caller picks the mode: setLatLon for a new row at
''' given coordinates, or editFlujo for an existing row. The Load handler fills the three site
''' combos and the parallel arrays OUTL and Outl_name from a single query, in the same row order, so
''' a combo's SelectedIndex can be mapped back to a site ID. butsave_Click checks the inputs and
''' then runs either an UPDATE or an INSERT, depending on the mode. Button2 deletes the row and is
''' visible only in edit mode.
''' </summary>
Public Class frmEditTraffic
    ''' <summary>
    ''' Used only by the INSERT in butsave_Click; an UPDATE leaves the stored coordinates unchanged.
    ''' </summary>
    Private lat, lon As Single
    ''' <summary>
    ''' Set by whichever mode setter was called last, and read both in Load and in butsave_Click.
    ''' </summary>
    Private edit As Boolean
    Private FlujoID As Integer
    ''' <summary>
    ''' Parallel arrays indexed by the OUTL row position, which is also the item index in each site
    ''' combo.
    ''' </summary>
    Private OUTL() As Integer, Outl_name() As String
    ''' <summary>
    ''' Puts the form in create mode; the coordinates are written only when the row is inserted.
    ''' </summary>
    Public Sub setLatLon(ByVal lat1 As Single, ByVal lon1 As Single)
        lat = lat1
        lon = lon1
        edit = False
    End Sub
    ''' <summary>
    ''' Puts the form in edit mode; the row itself is read only later, in the Load handler.
    ''' </summary>
    Public Sub editFlujo(ByVal ID)
        edit = True
        FlujoID = ID
    End Sub
    Private Sub frmEditTraffic_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' One result set feeds all three combos and both arrays, so index i means the same site
        ' everywhere.
        Dim rsOUTL As DataTable = BD.QueryView("select OUTL_ID,OUTL_NAME,P1_BR_Name   from OUTL", "")
        Dim i, i1, ii3 As Integer
        ReDim OUTL(rsOUTL.Rows.Count)
        ReDim Outl_name(rsOUTL.Rows.Count)

        Dim dr As DataRow

        With cboSite1
            .ImageList = photoList
            .Items.Clear()
            For i = 0 To rsOUTL.Rows.Count - 1
                dr = rsOUTL.Rows.Item(i)
                ' Item text has the form "ID / name", with a null name shown as empty, and the
                ' icon index comes from Key_Num applied to P1_BR_Name.
                .Items.Add(New ComboBoxIconItem(dr("OUTL_ID") & " / " & NZ(dr.Item("OUTL_NAME"), ""), Key_Num(NZ(dr.Item("P1_BR_Name"), ""))))
                Outl_name(i) = dr.Item("OUTL_NAME")
                OUTL(i) = dr.Item("OUTL_ID")
            Next
            ' No site is selected at first, and butsave_Click relies on -1 to mean "not chosen".
            .SelectedIndex = -1
            .DropDownWidth = 62
            .DropDownHeight = 200
        End With

        With cboSite2
            .ImageList = photoList
            .Items.Clear()
            For i1 = 0 To rsOUTL.Rows.Count - 1
                dr = rsOUTL.Rows.Item(i1)
                .Items.Add(New ComboBoxIconItem(dr("OUTL_ID") & " / " & NZ(dr.Item("OUTL_NAME"), ""), Key_Num(NZ(dr.Item("P1_BR_Name"), ""))))
            Next
            .SelectedIndex = -1
            .DropDownWidth = 62
            .DropDownHeight = 200
        End With

        With cboSite3
            .ImageList = photoList
            .Items.Clear()
            For ii3 = 0 To rsOUTL.Rows.Count - 1
                dr = rsOUTL.Rows.Item(ii3)
                .Items.Add(New ComboBoxIconItem(dr("OUTL_ID") & " / " & NZ(dr.Item("OUTL_NAME"), ""), Key_Num(NZ(dr.Item("P1_BR_Name"), ""))))
            Next
            .SelectedIndex = -1
            .DropDownWidth = 62
            .DropDownHeight = 200
        End With

        If edit Then
            ' Delete is offered only for a traffic point that exists.
            Button2.Visible = True
            ' The left joins still return the row when site 2 or site 3 is missing, and the next
            ' lines read Rows(0) directly.
            Dim rsFlujo As DataTable = BD.QueryView("select FLUJOS.*, o.OUTL_NAME as SiteName2, o2.OUTL_NAME as SiteName3 from FLUJOS left join OUTL as o on (FLUJOS.SiteID_2=o.OUTL_ID) left join OUTL as o2 on (FLUJOS.SiteID_3=o2.OUTL_ID)  where FLUJOS.ID=" & FlujoID, "")
            ' The text is built in the same "ID / name" form as the item text; site 1's name comes
            ' from the stored Nombre_OUTL, not from a join.
            cboSite1.Text = rsFlujo.Rows(0).Item("SiteID_1") & " / " & NZ(rsFlujo.Rows(0).Item("Nombre_OUTL"), "")
            ' PrimSec is stored 1-based, so a stored 2 selects index 1, and a null becomes 0 - 1 =
            ' -1, leaving nothing selected.
            cboPrimSec1.SelectedIndex = NZ(rsFlujo.Rows(0).Item("PrimSec_1"), 0) - 1
            cboPrimSec2.SelectedIndex = NZ(rsFlujo.Rows(0).Item("PrimSec_2"), 0) - 1
            cboPrimSec3.SelectedIndex = NZ(rsFlujo.Rows(0).Item("PrimSec_3"), 0) - 1
            txtxStreet.Text = rsFlujo.Rows(0).Item("StreetName")
            txtTerritorio.Text = NZ(rsFlujo.Rows(0).Item("TC_TERRITORY"), 0)
            txtOrder.Text = NZ(rsFlujo.Rows(0).Item("TC_ORDER"), 0)

            ' A site 2 or site 3 whose ID is null or 0 leaves its combo unselected, so saving
            ' writes NULL back.
            If NZ(rsFlujo.Rows(0).Item("SiteID_2"), 0) <> 0 Then cboSite2.Text = rsFlujo.Rows(0).Item("SiteID_2") & " / " & NZ(rsFlujo.Rows(0).Item("SiteName2"), "")
            If NZ(rsFlujo.Rows(0).Item("SiteID_3"), 0) <> 0 Then cboSite3.Text = rsFlujo.Rows(0).Item("SiteID_3") & " / " & NZ(rsFlujo.Rows(0).Item("SiteName3"), "")
            txtGas.Text = rsFlujo.Rows(0).Item("GASOLINE_TRAFFIC")
            txtGNV.Text = rsFlujo.Rows(0).Item("GNV_TRAFFIC")
            txtDSL.Text = rsFlujo.Rows(0).Item("DIESEL_TRAFFIC")
        Else
            Button2.Visible = False
        End If

        Dim s
        ' Translates labels, buttons and checkboxes on the form and one level inside group boxes;
        ' a failure on one control shows its message and the loop continues.
        For Each c In Me.Controls
            If TypeName(c) = "GroupBox" Then
                For Each s In c.Controls
                    If TypeName(s) = "Label" Or TypeName(s) = "Button" Or TypeName(s) = "CheckBox" Then
                        Try
                            s.Text = Translated_Str(s.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next

            Else
                If TypeName(c) = "Label" Or TypeName(c) = "Button" Or TypeName(c) = "CheckBox" Then
                    Try
                        c.Text = Translated_Str(c.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        Next
        Me.Text = Translated_Str(Me.Text)

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Closes without saving.
        Me.Close()
    End Sub

    Private Sub butsave_Click(sender As System.Object, e As System.EventArgs) Handles butsave.Click
        Try
            ' Declared as strings because each holds either a number or the literal " NULL ",
            ' which is spliced into the SQL.
            Dim SiteID2, SiteID3, PrimSec2, PrimSec3 As String
            If cboSite1.SelectedIndex = -1 Then
                MsgBox("please select the main site")
                Exit Sub
            End If

            If cboPrimSec1.SelectedIndex = -1 Then
                MsgBox("please select the prim or sec of the main site")
                Exit Sub
            End If

            ' Empty fields become 0 so that SqlNumber accepts them.
            If txtOrder.Text.Length() = 0 Then txtOrder.Text = 0
            If txtGas.Text.Length() = 0 Then txtGas.Text = 0
            If txtDSL.Text.Length() = 0 Then txtDSL.Text = 0
            If txtGNV.Text.Length() = 0 Then txtGNV.Text = 0
            If txtTerritorio.Text.Length() = 0 Then txtTerritorio.Text = 0

            If cboPrimSec2.SelectedIndex = -1 Then
                PrimSec2 = " NULL "
            Else
                ' Converts back to the 1-based stored value: index 0 becomes 1.
                PrimSec2 = cboPrimSec2.SelectedIndex + 1
            End If
            If cboPrimSec3.SelectedIndex = -1 Then
                PrimSec3 = " NULL "
            Else
                PrimSec3 = cboPrimSec3.SelectedIndex + 1
            End If

            If cboSite2.SelectedIndex = -1 Then
                SiteID2 = " NULL "
            Else
                ' Maps the combo position to the site ID through the array filled in Load.
                SiteID2 = OUTL(cboSite2.SelectedIndex)
            End If
            If cboSite3.SelectedIndex = -1 Then
                SiteID3 = " NULL "
            Else
                SiteID3 = OUTL(cboSite3.SelectedIndex)
            End If

            ' A non-numeric entry throws here; the Catch below shows the message and the form
            ' stays open.
            Dim Territorio As String = SqlNumber(txtTerritorio.Text)
            Dim Order As String = SqlNumber(txtOrder.Text)
            Dim Gas As String = SqlNumber(txtGas.Text)
            Dim GNV As String = SqlNumber(txtGNV.Text)
            Dim DSL As String = SqlNumber(txtDSL.Text)

            If edit Then
                ' Single quotes in the text are doubled so the text stays inside its SQL string
                ' literal; LongX and LatiY are left unchanged.
                BD.QueryUpdate("update FLUJOS set Nombre_OUTL='" & Replace(Outl_name(cboSite1.SelectedIndex), "'", "''") & "',StreetName='" & Replace(txtxStreet.Text, "'", "''") & "',SiteID_1=" & OUTL(cboSite1.SelectedIndex) & ", PrimSec_1 = " & cboPrimSec1.SelectedIndex + 1 & ",SiteID_2 = " & SiteID2 & ",PrimSec_2 = " & PrimSec2 & ",SiteID_3 = " & SiteID3 & ",PrimSec_3 = " & PrimSec3 & ",TC_Territory = " & Territorio & ",TC_Order = " & Order & ",GASOLINE_TRAFFIC = " & Gas & ",GNV_TRAFFIC = " & GNV & ",DIESEL_TRAFFIC = " & DSL & " where Id=" & FlujoID, "")
            Else
                ' The new ID is the current maximum plus 1, or 1 when the table is empty because
                ' NZ turns the null max into 0.
                Dim ID As Integer = NZ(BD.QueryView("select max(ID) from FLUJOS", "").Rows(0).Item(0), 0) + 1
                ' LongX receives lon and LatiY receives lat, in the same order as the column list.
                BD.QueryInsert("insert into FLUJOS(ID, Nombre_OUTL,LongX,LatiY,StreetName,SiteID_1,PrimSec_1,SiteID_2,PrimSec_2,SiteID_3,PrimSec_3, GASOLINE_TRAFFIC, GNV_TRAFFIC, DIESEL_TRAFFIC, TC_Territory, TC_Order) values (" & ID & ", '" & Replace(Outl_name(cboSite1.SelectedIndex), "'", "''") & "'," & lon & "," & lat & ",'" & Replace(txtxStreet.Text, "'", "''") & "'," & OUTL(cboSite1.SelectedIndex) & "," & cboPrimSec1.SelectedIndex + 1 & "," & SiteID2 & "," & PrimSec2 & "," & SiteID3 & "," & PrimSec3 & "," & Gas & "," & GNV & "," & DSL & "," & Territorio & "," & Order & ")", "")
            End If
            ' Reached only when the write did not throw.
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and Float style, so "2.50" returns "2.5", while "1,5",
    ''' "NaN" or "Infinity" throw FormatException; the "R" format keeps the parsed value exact in
    ''' the SQL text.
    ''' </summary>
    Private Function SqlNumber(ByVal text As String) As String
        Dim value As Double
        If Not Double.TryParse(text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, value) OrElse Double.IsNaN(value) OrElse Double.IsInfinity(value) Then
            Throw New FormatException("please enter a valid number: " & text)
        End If
        Return value.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Runs without asking for confirmation, then reports and closes.
        BD.QueryDelete("delete from FLUJOS where Id=" & FlujoID, "")
        MsgBox("DELETE IT!")
        Me.Close()
    End Sub
End Class
