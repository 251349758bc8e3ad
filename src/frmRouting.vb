''' <summary>
''' Shows a route between two outlets on the map page held in Utilities.webBrowser1 by calling
''' script functions in that page. On load, both combo boxes are filled from the same OUTL query and
''' the page is told to show the routing distance. Closing the form hides that display again.
''' Button1 looks up each outlet's coordinates and passes them to DisplayRouting, and Button3 clears
''' the route.
''' </summary>
Public Class frmRouting
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmRouting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each label is the ID plus " / name" when a name exists, so ID 12 named North shows "12 /
        ' North", and with a null name it shows just "12".
        Dim Dt As DataTable = BD.QueryView("select OUTL_ID, cast( concat(OUTL_ID,  if(OUTL_NAME is null, '', concat(' / ' ,OUTL_NAME))) as char) as name from OUTL order by OUTL_ID", "")
        Utilities.FillComboBox(ComboBox1, Dt, False, "")
        Utilities.FillComboBox(ComboBox2, Dt, False, "")
        ' New Object(1) makes a two-element argument array, here {True, Nothing}.
        Utilities.webBrowser1.Document.InvokeScript("RoutingDistanceVisible", New Object(1) {True, Nothing})
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            If ComboBox1.SelectedValue Is Nothing Or ComboBox2.SelectedValue Is Nothing Then
                MsgBox("you need to select both comboboxes.")
            Else
                If ComboBox1.SelectedValue = ComboBox2.SelectedValue Then
                    MsgBox("the two outlet can't be the same")
                Else
                    ' Five slots are created, but only indexes 0 to 3 are filled, so the last one
                    ' stays Nothing.
                    Dim params(4) As Object
                    Dim out_from_lat_lng As DataTable = BD.QueryView("select laty_num, lonx_num from OUTL where OUTL_ID=" & ComboBox1.SelectedValue, "")
                    Dim out_to_lat_lng As DataTable = BD.QueryView("select laty_num, lonx_num from OUTL where OUTL_ID=" & ComboBox2.SelectedValue, "")
                    ' Order passed is from-latitude, from-longitude, to-latitude, to-longitude.
                    ' Rows(0) throws if an outlet has no row, and the Catch turns that failure
                    ' into the generic retry message.
                    params(0) = out_from_lat_lng.Rows(0).Item(0)
                    params(1) = out_from_lat_lng.Rows(0).Item(1)
                    params(2) = out_to_lat_lng.Rows(0).Item(0)
                    params(3) = out_to_lat_lng.Rows(0).Item(1)
                    Utilities.webBrowser1.Document.InvokeScript("DisplayRouting", params)
                End If
            End If
        Catch ex As Exception
            MsgBox("please try again!")
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Utilities.webBrowser1.Document.InvokeScript("ClearDisplayRouting")
    End Sub

    Private Sub frmRouting_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Utilities.webBrowser1.Document.InvokeScript("RoutingDistanceVisible", New Object(1) {False, Nothing})
    End Sub
End Class
