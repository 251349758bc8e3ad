' Hosts a WinForms CheckBox as a ToolStrip item, with Checked reading and writing the hosted box
' directly. CheckedChanged is raised only when OnCheckedChanged is called, so code that needs the
' event must route the box's own CheckedChanged into it.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.ToolStrip)> _
Public Class ToolStripCheckBox
    Inherits ToolStripControlHost
   
    Public Sub New()
        MyBase.New(New CheckBox())

    End Sub
    Public ReadOnly Property CheckBoxControl() As CheckBox
        Get
            Return TryCast(Control, CheckBox)
        End Get
    End Property

    Public Property Checked() As Boolean
        Get
            Return Me.CheckBoxControl.Checked
        End Get

        Set(ByVal value As Boolean)
            Me.CheckBoxControl.Checked = value
        End Set
    End Property
    Public Event CheckedChanged As EventHandler

    Public Sub OnCheckedChanged(sender As Object, e As EventArgs)
        RaiseEvent CheckedChanged(sender, e)
    End Sub

End Class
