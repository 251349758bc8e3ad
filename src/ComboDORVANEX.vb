''' <summary>
''' Combo box whose Enter key is sent on as a Tab keystroke, so focus moves to the next control. It
''' also carries a LookUp string that the designer shows under the "DORVANEX" category.
''' </summary>
Public Class ComboDORVANEX
    Inherits ComboBox
    ' constructor
    Sub New()
        MyBase.New()
    End Sub
    Private Local_Look As String = ""
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
            End If
        Catch err As Exception
            MsgBox("Error OnKeyPress")
        End Try
        ' The base handler still runs after an Enter press, so KeyPress handlers on the control
        ' see that key too.
        MyBase.OnKeyPress(e)
    End Sub
    <System.ComponentModel.Description("Indicate the name of the look up field"), System.ComponentModel.Category("DORVANEX")> Public Property LookUp() As String
        Get
            Return Local_Look
        End Get
        Set(ByVal value As String)
            Local_Look = value
        End Set
    End Property
End Class
