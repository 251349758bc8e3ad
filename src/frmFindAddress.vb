''' <summary>
''' A find-address dialog that restores the last search text from user settings, translates its
''' captions on load, and saves the text again when it closes. Its buttons call scripts in the
''' embedded browser's page to clear any shown address and, when text is present, look up a new one.
''' </summary>
Public Class frmFindAddress

    Private Sub frmFindAddress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextBox1.Text = My.Settings.Setting_Find_Address

        Dim CTR As Object
        ' Only top-level controls and the direct children of group boxes are translated, so
        ' controls nested deeper keep their original text.
        For Each CTR In Me.Controls
            Select Case TypeName(CTR)
                Case "GroupBox"
                    Dim CTR2 As Object
                    For Each CTR2 In CTR.Controls
                        Select Case TypeName(CTR2)
                            Case "Label", "Button", "CheckBox"
                                ' A failed translation shows a message box, and the loop carries
                                ' on with the next control.
                                Try
                                    CTR2.Text = Translated_Str(CTR2.Text)
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                            Case Else
                                Continue For
                        End Select
                    Next

                Case "Label", "Button", "CheckBox"
                    Try
                        CTR.Text = Translated_Str(CTR.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case Else
                    Continue For
            End Select
        Next

        Me.Text = Translated_Str(Me.Text)

    End Sub

    Private Sub frmFindAddress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Saving on close lets the next load restore this text, even when no search was run.
        My.Settings.Setting_Find_Address = TextBox1.Text
        My.Settings.Save()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Remove Actual Address
        webBrowser1.Document.InvokeScript("ClearFindAddress")

        ' Clearing has already run at this point, so an empty box just removes the previous result
        ' without starting a new search.
        If TextBox1.Text.Length = 0 Then
            Exit Sub
        End If

        ' Set to Find Address
        webBrowser1.Document.InvokeScript("FindAddress", New Object() {TextBox1.Text, Nothing})

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Remove Actual Address
        webBrowser1.Document.InvokeScript("ClearFindAddress")

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Closing raises FormClosed, which stores the current text.
        Me.Close()

    End Sub
End Class
