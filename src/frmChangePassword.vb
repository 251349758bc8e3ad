''' <summary>
''' Changes the password of one user in the catalogue's USERS table, stored in the form
''' FuncionEncriptacion.EncriptarStr gives, as clsUSERS compares it at login.
''' </summary>
Public Class frmChangePassword
    Private userId As Integer

    Public Sub setUserId(ByVal id As Integer)
        userId = id
    End Sub

    Private Sub frmChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' translator code
        For Each ctrl In Me.Controls
            If TypeName(ctrl) = "Label" Or TypeName(ctrl) = "Button" Or TypeName(ctrl) = "CheckBox" Then
                Try
                    ctrl.Text = Utilities.Translated_Str(ctrl.Text)
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            End If
        Next

        Me.Text = Utilities.Translated_Str(Me.Text)

    End Sub

    ''' <summary>
    ''' BD.workWithTheNewConnecionString takes SQL text only, so the stored value is escaped for
    ''' MySQL here, as clsUSERS does.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The login asks for both fields, so an empty password would lock the user out.
        If TextBox2.Text = "" Then
            MsgBox("Must enter all fields")
            Exit Sub
        End If

        If TextBox2.Text <> TextBox3.Text Then
            MsgBox("The new password and its confirmation do not match")
            Exit Sub
        End If

        ' The old password is compared here, so only the integer id goes into this statement.
        Dim tb As DataTable = Nothing
        BD.workWithTheNewConnecionString("SELECT user_password FROM USERS WHERE USERS_ID = " & userId, tb)
        If tb Is Nothing OrElse tb.Rows.Count <> 1 OrElse NZ(tb.Rows(0)(0), "") <> FuncionEncriptacion.EncriptarStr(TextBox1.Text) Then
            MsgBox("The old password is not correct")
            Exit Sub
        End If

        BD.workWithTheNewConnecionString("UPDATE USERS SET user_password = '" & SqlText(FuncionEncriptacion.EncriptarStr(TextBox2.Text)) & "' WHERE USERS_ID = " & userId)
        ' The inactivity lock (form1.TimeElapsed) asks for the password kept at login.
        Utilities.ApplicationUserPassword = TextBox2.Text
        MsgBox("The password has been changed")
        Me.Close()

    End Sub

End Class
