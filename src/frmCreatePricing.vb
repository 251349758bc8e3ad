''' <summary>
''' Form that shows two integer thresholds, prefilled from the field defaults on load, and passes
''' them to clsPriceAreas.Run_PriceAreas when Button1 is clicked. It reports the Boolean result in a
''' message box; Button2 closes the form.
''' </summary>
Public Class frmCreatePricing
    Dim Min_N_KC As Integer = 2
    Dim Min_VOL_Change As Integer = 7000

    Private Sub frmCreatePricing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults appear as editable text, so a user can run without typing anything.
        TextBox1.Text = CStr(Min_N_KC)
        TextBox2.Text = CStr(Min_VOL_Change)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim pPricingAreas As New clsPriceAreas

        ' CInt rounds fractions to even, so "2.5" becomes 2; blank or non-numeric text is refused.
        If Not IsNumeric(TextBox1.Text) Or Not IsNumeric(TextBox2.Text) Then
            MsgBox("Please enter a number in both boxes", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' The first box supplies the first argument; text beyond the Integer range passes
        ' IsNumeric but makes CInt throw.
        If pPricingAreas.Run_PriceAreas(CInt(TextBox1.Text), CInt(TextBox2.Text)) Then
            MsgBox("finished creating the Price Areas", MsgBoxStyle.OkOnly)
        Else
            MsgBox("process failed.", MsgBoxStyle.OkOnly)
        End If
    End Sub
End Class
