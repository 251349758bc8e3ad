''' <summary>
''' A dialog that copies trade-area display options from My.Settings into its controls, lets the
''' user edit them, and writes them back. On load it fills three combo boxes with fixed ID/Display
''' tables, then load_ sets the controls from the stored settings, then visible captions are passed
''' through Translated_Str. Button1 stores every value, saves and closes. Button3 resets settings to
''' defaults and reloads the controls. Changing the source shows the format picker only for source
''' "0".
''' </summary>
Public Class frmTradeAreaSettings

    ''' <summary>
    ''' Combo values stored here are the "ID" strings from the fill methods, not the shown text. For
    ''' example, picking "Medio" stores "0.5" in TA_Transparency.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Settings.TA_Format = cboFormat.SelectedValue
        My.Settings.TA_Color = cboColor.Text
        My.Settings.TA_Source = cboSource.SelectedValue
        Dim dist As Single
        ' Both branches take the same number and only the unit text differs, so the distance is
        ' stored exactly as entered with no km/miles conversion.
        If rbKM.Checked Then
            dist = nudDistancia.Value
            My.Settings.TA_Unit = "KM"
        Else
            dist = nudDistancia.Value
            My.Settings.TA_Unit = "MILLAS"
        End If
        My.Settings.TA_Distancia = dist
        My.Settings.TA_Transparency = cboTransparencia.SelectedValue
        My.Settings.Save()
        Me.Close()

    End Sub
    Private Sub frmTradeAreaSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The fills must come before load_, because SelectedValue can only match an ID once
        ' DataSource and ValueMember are set.
        FillComboBoxformat()
        FillComboBoxTransparency()
        FillComboBoxSource()
        load_()
        'traduccion
        For Each element In Me.Controls
            If TypeName(element) = "GroupBox" Then
                For Each elementC In element.Controls
                    If TypeName(elementC) = "Label" Or TypeName(elementC) = "Button" Or TypeName(elementC) = "CheckBox" Then
                        Try
                            elementC.Text = Translated_Str(elementC.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If
                Next
            Else
                If TypeName(element) = "Label" Or TypeName(element) = "Button" Or TypeName(element) = "CheckBox" Then
                    Try
                        element.Text = Translated_Str(element.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                End If
            End If

        Next
        ' The form caption is translated after the controls.
        Me.Text = Translated_Str(Me.Text)
    End Sub
    ''' <summary>
    ''' Setting cboSource.SelectedValue here raises SelectedValueChanged, which updates the format
    ''' picker's visibility. Any TA_Unit other than "KM" selects miles.
    ''' </summary>
    Sub load_()
        cboFormat.SelectedValue = My.Settings.TA_Format
        cboColor.Text = My.Settings.TA_Color
        nudDistancia.Value = My.Settings.TA_Distancia
        cboTransparencia.SelectedValue = My.Settings.TA_Transparency
        cboSource.SelectedValue = My.Settings.TA_Source
        If My.Settings.TA_Unit = "KM" Then
            rbKM.Checked = True
        Else
            rbMilles.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' The IDs run from "0" to "1" in steps of 0.25, and that ID string is what gets stored in
    ''' TA_Transparency.
    ''' </summary>
    Sub FillComboBoxTransparency()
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

        dr = dt.NewRow()
        dr(0) = "0"
        dr(1) = "Totalmente"
        dt.Rows.Add(dr)


        dr = dt.NewRow()
        dr(0) = "0.25"
        dr(1) = "1/4"
        dt.Rows.Add(dr)
        dr = Nothing
        dr = Nothing

        dr = dt.NewRow()
        dr(0) = "0.5"
        dr(1) = "Medio"
        dt.Rows.Add(dr)
        dr = Nothing

        dr = dt.NewRow()
        dr(0) = "0.75"
        dr(1) = "3/4"
        dt.Rows.Add(dr)
        dr = Nothing


        dr = dt.NewRow()
        dr(0) = "1"
        dr(1) = "Solido"
        dt.Rows.Add(dr)
        dr = Nothing

        cboTransparencia.DataSource = dt
        cboTransparencia.ValueMember = "ID"
        cboTransparencia.DisplayMember = "Display"


    End Sub
    ''' <summary>
    ''' The IDs are 0, 3, 4 and 5, not list positions, so a stored TA_Format selects by ID and not
    ''' by index.
    ''' </summary>
    Sub FillComboBoxformat()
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

        dr = dt.NewRow()
        dr(0) = "0"
        dr(1) = "Circulo"
        dt.Rows.Add(dr)
        dr = Nothing


        dr = dt.NewRow()
        dr(0) = "3"
        dr(1) = "Triangulo"
        dt.Rows.Add(dr)
        dr = Nothing

        dr = dt.NewRow()
        dr(0) = "4"
        dr(1) = "Cuadrado"
        dt.Rows.Add(dr)
        dr = Nothing

        dr = dt.NewRow()
        dr(0) = "5"
        dr(1) = "Pentahedro"
        dt.Rows.Add(dr)
        dr = Nothing

        cboFormat.DataSource = dt
        cboFormat.ValueMember = "ID"
        cboFormat.DisplayMember = "Display"


    End Sub
    ''' <summary>
    ''' ID "0" is the only value that keeps cboFormat visible; see the SelectedValueChanged handler.
    ''' </summary>
    Sub FillComboBoxSource()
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

        dr = dt.NewRow()
        dr(0) = "0"
        dr(1) = "Radial"
        dt.Rows.Add(dr)
        dr = Nothing


        dr = dt.NewRow()
        dr(0) = "1"
        dr(1) = "Routing"
        dt.Rows.Add(dr)
        dr = Nothing


        cboSource.DataSource = dt
        cboSource.ValueMember = "ID"
        cboSource.DisplayMember = "Display"


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reset affects every setting in My.Settings, not only the TA_ ones; load_ then pushes the
    ''' defaults into the controls.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        My.Settings.Reset()
        load_()
    End Sub

    Private Sub cbosource_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSource.SelectedValueChanged
        ' While DataSource is being bound and before ValueMember is set, SelectedValue can be the
        ' whole DataRowView, so that case is ignored.
        If TypeOf cboSource.SelectedValue Is System.Data.DataRowView Then

        Else
            ' SelectedValue is an ID string, so "0" (Radial) compares equal to 0 through VB
            ' conversion and shows the format controls, while "1" hides them.
            If cboSource.SelectedValue = 0 Then
                lblFormat.Visible = True
                cboFormat.Visible = True

            Else
                lblFormat.Visible = False
                cboFormat.Visible = False

            End If

        End If
    End Sub
End Class
