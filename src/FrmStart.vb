' Startup login form that checks for a registration key under the current user's registry hive,
' closes itself if no accepted key is found, and otherwise authenticates the user. On load, verify
' reads the stored username and key and validates them with License.IsGoodKey. If either value is
' missing or rejected, it shows frmLicense modally and checks again through verify2. Login then
' runs in two stages that share the ctrSes controller: credentials first, then a model picker when
' the credentials return an id of zero. The Ok button and the Enter key both go through one
' attempt-counting handler, and a positive id opens form1 modally before this form closes.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient


Public Class FrmStart

    Dim ctrSes As New ctlUsers
    ''' <summary>
    ''' Starts True, so the load handler closes the form unless a key check explicitly sets it to
    ''' False.
    ''' </summary>
    Dim versionUnregister As Boolean = True
    Dim cntl As Object
    ''' <summary>
    ''' Counts Ok presses across both login stages, including those triggered by Enter; it is never
    ''' reset.
    ''' </summary>
    Dim count As Integer = 0

    ''' <summary>
    ''' Re-checks the registry after the license dialog without showing the dialog again, so a
    ''' second failure leaves versionUnregister True.
    ''' </summary>
    Public Sub verify2()
        Dim user, myRegKeyString2 As String
        Dim myReg2 As License

        ' Or evaluates both registry reads; the result is True when either the username or the key
        ' is absent.
        Dim reg1 = (My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing) Is Nothing Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing) Is Nothing)  'comprueba si ya esta llave para el usuario actual
        If reg1 Then
            Me.versionUnregister = True
        Else
            user = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing), String)
            myRegKeyString2 = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing), String)
            myReg2 = New License()

            ' Passes the same arguments as verify, so both methods accept or reject the same
            ' stored pair.
            reg1 = myReg2.IsGoodKey(ApplicationName, user, myRegKeyString2, "&&&&&&&&&&&&&&&&", "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ")

            If reg1 Then
                Me.versionUnregister = False
            Else
                Me.versionUnregister = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called from the load handler. Both failing cases (missing values or a rejected key) show the
    ''' license dialog, and the final outcome is whatever verify2 records afterwards.
    ''' </summary>
    Public Sub verify()
        Dim user, myRegKeyString As String
        Dim myReg As License

        Dim reg1 = (My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing) Is Nothing Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing) Is Nothing)  'comprueba si ya esta llave para el usuario actual
        If reg1 Then
            Dim form2nd As frmLicense = New frmLicense()

            form2nd.ShowDialog()
            verify2()

        Else
            user = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Username", Nothing), String)
            myRegKeyString = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & ApplicationName.Replace(" ", "_"), "Key", Nothing), String)
            myReg = New License()

            reg1 = myReg.IsGoodKey(ApplicationName, user, myRegKeyString, "&&&&&&&&&&&&&&&&", "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ")

            If reg1 Then
                Me.versionUnregister = False
            Else
                Dim form2nd As frmLicense = New frmLicense()

                form2nd.ShowDialog()
                verify2()
            End If
        End If
    End Sub

    Private Sub FrmInicio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " " & String.Format("Version {0}", My.Application.Info.Version.ToString)
        verify()

        ' Closing inside Load ends the form before the login fields are ever used.
        If Me.versionUnregister = True Then
            Me.Close()
            Exit Sub
        Else
            ' Language is only assigned after a key has been accepted.
            Language = My.Settings.Setting_Language
        End If
    End Sub

    Public Sub ini_Login()
        ' And evaluates both tests; each field must be non-empty.
        If txtLogin.Text <> "" And txtPassword.Text <> "" Then
            Dim idUser As Integer
            ' A positive id logs the user in, zero switches to the model stage, and any other
            ' value shows an error.
            idUser = ctrSes.autentificar(txtLogin.Text, txtPassword.Text)
            If idUser > 0 Then
                EntroDORVANEX = True
                ' The form is hidden rather than closed while form1 runs modally, and is closed
                ' only once form1 returns.
                Me.Hide()
                Dim fo As New form1
                fo.setUserID(idUser)
                fo.ShowDialog()
                Me.Close()

            ElseIf idUser = 0 Then
                ' ButtonIngresar_Click chooses the model path by cboModels.Visible, so this switch
                ' changes what the next Ok press does.
                Me.lblLogin.Visible = False
                Me.lblPassword.Visible = False
                Me.txtLogin.Visible = False
                Me.txtPassword.Visible = False
                Me.cboModels.Visible = True
                Me.lblModel.Visible = True
                ' The combo's SelectedValue is later converted with CInt and passed as the model
                ' id by ini_Model.
                FillComboBox(cboModels, ctrSes.getModels, False, "")
                Me.Text = "Select Model"
            Else
                MsgBox("Error at login")
            End If
        Else
            MsgBox("Must enter all fields")
        End If

    End Sub

    Public Sub ini_Model()
        If Me.cboModels.Text <> "" Then
            Dim idUser As Integer

            idUser = ctrSes.autentificarModel(CInt(cboModels.SelectedValue))
            If idUser > 0 Then
                EntroDORVANEX = True
                Me.Hide()
                Dim fo As New form1
                fo.setUserID(idUser)
                fo.ShowDialog()
                Me.Close()
            Else
                MsgBox("Error at login")
            End If
        Else
            MsgBox("Must enter all fields")
        End If
    End Sub

    Private Sub ButtonIngresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonIngresar.Click

        ' The count is incremented before the check, so presses one to three attempt a login and
        ' the fourth press closes the form.
        count += 1
        If count > 3 Then
            MsgBox("You have exceded the amounts of valid attempts...")
            Me.Close()
            Exit Sub
        End If

        If Not Me.cboModels.Visible Then
            ini_Login()
        Else
            ini_Model()
        End If
    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        Me.Close()
        ' The flag is cleared after Close so it reads False for this cancelled start.
        EntroDORVANEX = False
    End Sub

    Private Sub txtLogin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLogin.KeyPress

        Dim KeyAsci As Short
        ' Character code 13 is carriage return, so pressing Enter in either text box acts like
        ' pressing Ok and counts as an attempt.
        KeyAsci = CShort(Asc(e.KeyChar))

        Select Case KeyAsci
            Case 13
                ButtonIngresar_Click(ButtonIngresar, EventArgs.Empty)
        End Select
    End Sub

    Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        Dim KeyAsci As Short
        KeyAsci = CShort(Asc(e.KeyChar))

        Select Case KeyAsci
            Case 13
                ButtonIngresar_Click(ButtonIngresar, EventArgs.Empty)
        End Select
    End Sub

    Private Sub Login_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Login.Enter

    End Sub


End Class
