''' <summary>
''' Saves a polygon drawn in the embedded browser page as a stored area, either linked to an outlet
''' picked from a list or under a typed name. Callers must call ini_ before the form loads, because
''' Load appends fromwhere to the outlet query. In edit mode (Edit_Poly set), Load clears the
''' current area's coordinate and outlet rows, calls the page's SavePoly script with AREAS_ID and
''' closes at once. Otherwise Load fills the outlet combo and translates the captions, and Button1
''' finds or creates the area row before calling SavePoly and storing the start coordinates.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class frmPolygonosSave
    ''' <summary>
    ''' Holds outlet ids in the same order as the combo items, so a combo index looks up its id
    ''' here.
    ''' </summary>
    Public OUTL_ID() As String
    ''' <summary>
    ''' Holds the text that follows the select list in the outlet query. It is empty until ini_ sets
    ''' it.
    ''' </summary>
    Dim fromwhere As String = ""
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub ini_(ByVal fromwher As String)
        fromwhere = fromwher

    End Sub
    Private Sub frmPolygonos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In edit mode the area's old rows are removed and the flag is cleared before SavePoly is
        ' called with the same id. The flag is cleared so the next load shows the normal save
        ' dialog.
        If Edit_Poly Then
            BD.QueryDelete("delete from AREAS_COORDINATES where Area_ID=" & AREAS_ID, "")
            BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & AREAS_ID, "")
            Edit_Poly = False
            webBrowser1.Document.InvokeScript("SavePoly", New Object() {AREAS_ID, Nothing})
            Close()
            Return
        End If

        Dim Select_ As String = "Select OUTL.OUTL_ID, OUTL.OUTL_NAME, OUTL.P1_BR_NAME " & fromwhere
        Dim dt As DataTable = BD.QueryView(Select_, "")
        ' ReDim takes an upper bound, so a count of 3 gives slots 0 to 3, and the last slot stays
        ' empty.
        ReDim OUTL_ID(dt.Rows.Count)
         With ComboIcon1
                .ImageList = photoList
                .Items.Clear()
                Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                ' Each item shows "id / name", with nulls turned into "", and its icon comes from
                ' Key_Num of the branch name.
                .Items.Add(New ComboBoxIconItem(dt.Rows(i)("OUTL_ID") & " / " & NZ(dt.Rows(i)("OUTL_NAME"), ""), Key_Num(NZ(dt.Rows(i)("P1_BR_Name"), ""))))
                OUTL_ID(i) = Dt.Rows(i)("OUTL_ID")
            Next

            If .Items.Count > 0 Then .SelectedIndex = 0
            .DropDownWidth = 62
            .DropDownHeight = 200
            End With
        ' Only top-level controls and controls one level inside a GroupBox are translated. A
        ' failed translation shows its message, and the loop goes on.
        For Each cnt In Me.Controls
            If TypeName(cnt) = "GroupBox" Then
                For Each cnt1 In cnt.Controls
                    If TypeName(cnt1) = "Label" Or TypeName(cnt1) = "Button" Or TypeName(cnt1) = "CheckBox" Then
                        Try
                            cnt1.Text = Translated_Str(cnt1.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If

                Next
            ElseIf TypeName(cnt) = "Label" Or TypeName(cnt) = "Button" Or TypeName(cnt) = "CheckBox" Then
                Try
                    cnt.Text = Translated_Str(cnt.Text)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Next
        Me.Text = Translated_Str(Me.Text)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            Dim Area_ID As Integer
            ' The new id is the current maximum plus one, for example 41 becomes 42. With no rows,
            ' NZ gives 0, so the first id is 1. This id is only kept when a new row is inserted.
            Dim dt As DataTable = BD.QueryView("select max(AREA_ID) from AREAS", "")
            Area_ID = NZ(dt.Rows(0)(0), 0)
            Area_ID += 1
            If RadioButton1.Checked Then
                If ComboIcon1.SelectedIndex = -1 Then
                    MsgBox("please select and area")
                    Return
                End If

                ' If the outlet already has an area, its id is reused and its old rows are
                ' deleted, so the save replaces them.
                If BD.QueryView("select count(*) from AREAS where OUTL_ID=" & OUTL_ID(ComboIcon1.SelectedIndex), "").Rows(0)(0) > 0 Then
                    Area_ID = BD.QueryView("select AREA_ID from AREAS where OUTL_ID=" & OUTL_ID(ComboIcon1.SelectedIndex), "").Rows(0)(0)
                    BD.QueryDelete("delete from AREAS_COORDINATES where Area_ID=" & Area_ID, "")
                    BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & Area_ID, "")
                Else

                    BD.QueryInsert("insert into AREAS(AREA_ID, OUTL_ID,Deletable, Area_Name) values (" & Area_ID & "," & OUTL_ID(ComboIcon1.SelectedIndex) & ",1,'" & ComboIcon1.Text.Replace("'", "''") & "')", "")

                End If
            Else
                ' A typed name that already exists reuses that area in the same way. Single quotes
                ' are doubled in every query that uses the name.
                If BD.QueryView("select count(*) from AREAS where Area_Name='" & TextBox1.Text.Replace("'", "''") & "'", "").Rows(0)(0) > 0 Then
                    Area_ID = BD.QueryView("select AREA_ID from AREAS where Area_Name='" & TextBox1.Text.Replace("'", "''") & "'", "").Rows(0)(0)
                    BD.QueryDelete("delete from AREAS_COORDINATES where Area_ID=" & Area_ID, "")
                    BD.QueryDelete("delete from AREAS_OUTL where Area_ID=" & Area_ID, "")
                Else
                    BD.QueryInsert("insert into AREAS(AREA_ID, Area_Name,Deletable) values (" & Area_ID & ",'" & TextBox1.Text.Replace("'", "''") & "',1)", "")

                End If

            End If

            ' The global AREAS_ID is set before SavePoly runs, so it holds the id being saved.
            AREAS_ID = Area_ID
            webBrowser1.Document.InvokeScript("SavePoly", New Object() {Area_ID, Nothing})
            BD.QueryUpdate("Update AREAS set Lat_Ini=" & gLat & " , Lon_INI=" & gLong & " where AREA_ID=" & Area_ID, "")
            Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Only one input is shown at a time, which matches the branch Button1 takes.
        If RadioButton1.Checked Then
            ComboIcon1.Visible = True
            TextBox1.Visible = False
        Else
            ComboIcon1.Visible = False
            TextBox1.Visible = True

        End If
    End Sub
End Class
