' Re-asks for the user's password after inactivity, and checks a stored registration in the
' current user's registry hive. TimeElapsed stops the inactivity timer while it prompts and
' restarts it only on a matching password; otherwise it sets timeElapsedWrongPwd and closes the
' form. verify reads the Username and Key values and shows frmLicense when either is missing or
' fails IsGoodKey. It then calls verify2, which repeats the same check without prompting, so
' versionUnregister ends up set.
Imports System.Drawing.Printing
Imports ZedGraph
Imports DrareDor.MISAVEL
Imports System.Threading.Thread


Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements MISAVEL.WebControlInWinforms.IMapControlInteractable

    Private Sub TimeElapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        ' Disabling first keeps later Elapsed events from stacking more prompts while InputBox
        ' waits.
        inactivityMonitor.Enabled = False

        Dim pwd As String = InputBox("There has been inactivity for a along period of time, Please type in your password.", "Inactivity Period")

        ' InputBox returns an empty string on Cancel as well, so cancelling also closes the
        ' window, with no exit question that could keep it open unlocked.
        If pwd = "" Then
            ' The flag is set before Close, so it is already true while the form closes.
            timeElapsedWrongPwd = True
            Me.Close()
        ElseIf pwd = ApplicationUserPassword Then
            ' The timer restarts only after a correct password.
            inactivityMonitor.Enabled = True
        Else
            timeElapsedWrongPwd = True
            MsgBox("Wrong password, the program will close.")
            Me.Close()
        End If

    End Sub
    Private Sub Reactivated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub verify2()

        Dim username As String
        Dim key As String
        Dim invert As Boolean

        ' Or (not OrElse) performs both registry reads, and invert is true if either value is
        ' missing; for ApplicationName "My App" the key read is HKEY_CURRENT_USER\My_App.
        invert = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing) Is Nothing Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing) Is Nothing

        If invert Then
            versionUnregister = True
        Else
            username = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing)
            key = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing)
            Dim licenseChecker As New License
            ' A True result marks the copy as registered, and False marks it unregistered.
            invert = licenseChecker.IsGoodKey(ApplicationName, username, key, "&&&&&&&&&&&&&&&&", "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ")
            If invert Then
                versionUnregister = False
            Else
                versionUnregister = True
            End If
        End If
    End Sub
    Public Sub verify()

        Dim username As String
        Dim key As String
        Dim invert As Boolean
        invert = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing) Is Nothing Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing) Is Nothing

        If invert Then
            Dim lc As New frmLicense
            lc.ShowDialog()
            ' verify2 re-reads the values after the dialog closes and decides without showing it
            ' again.
            verify2()
        Else
            username = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing)
            key = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing)
            Dim licenseChecker As New License
            invert = licenseChecker.IsGoodKey(ApplicationName, username, key, "&&&&&&&&&&&&&&&&", "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ")
            If invert Then
                versionUnregister = False
            Else
                Dim lc As New frmLicense
                lc.ShowDialog()
                ' A stored key that is present but rejected gets the same single dialog and
                ' recheck.
                verify2()

            End If
        End If
    End Sub
End Class
