''' <summary>
''' Lets the user pick a saved query by name and, when Button1 is clicked, stores its ID in shared
''' Utilities state and closes. On load, the combo box is filled from the QUERIES table sorted by
''' name. The captions of labels, buttons and check boxes are then translated, as is the form title.
''' </summary>
Public Class frmQueryLoad

    Private Sub frmQueryLoad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Utilities.FillComboBox(ComboBox1, BD.QueryView("select ID,Name from QUERIES order by Name", ""), False, "")

        ' translator code
        For Each ctrl In Me.Controls
            ' Only one level of nesting is walked, so controls inside a container within a group
            ' box keep their original text.
            If TypeName(ctrl) = "GroupBox" Then
                For Each ctrl1 In ctrl.Controls
                    If TypeName(ctrl1) = "Label" Or TypeName(ctrl1) = "Button" Or TypeName(ctrl1) = "CheckBox" Then
                        ' If a translation fails, a message is shown and that control keeps its
                        ' text, and the loop goes on to the next control.
                        Try
                            ctrl1.Text = Utilities.Translated_Str(ctrl1.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message())
                        End Try
                    End If
                Next
            Else
                If TypeName(ctrl) = "Label" Or TypeName(ctrl) = "Button" Or TypeName(ctrl) = "CheckBox" Then
                    Try
                        ctrl.Text = Utilities.Translated_Str(ctrl.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message())
                    End Try
                End If
            End If
        Next

        Me.Text = Utilities.Translated_Str(Me.Text)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' With nothing selected, SelectedValue is Nothing, and that is what gets stored.
        Utilities.LoadQueryID = ComboBox1.SelectedValue
        Me.Close()

    End Sub
End Class
