<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPricesLoadZones
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboZones = New System.Windows.Forms.ComboBox
        Me.butEdit = New System.Windows.Forms.Button
        Me.ButCancel = New System.Windows.Forms.Button
        Me.butLoad = New System.Windows.Forms.Button
        Me.txtEditName = New System.Windows.Forms.TextBox
        Me.LabelName = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cboZones
        '
        Me.cboZones.FormattingEnabled = True
        Me.cboZones.Location = New System.Drawing.Point(75, 24)
        Me.cboZones.Name = "cboZones"
        Me.cboZones.Size = New System.Drawing.Size(197, 21)
        Me.cboZones.TabIndex = 63
        '
        'butEdit
        '
        Me.butEdit.Location = New System.Drawing.Point(112, 88)
        Me.butEdit.Name = "butEdit"
        Me.butEdit.Size = New System.Drawing.Size(58, 23)
        Me.butEdit.TabIndex = 72
        Me.butEdit.Text = "Edit"
        Me.butEdit.UseVisualStyleBackColor = True
        '
        'ButCancel
        '
        Me.ButCancel.Location = New System.Drawing.Point(181, 88)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(58, 23)
        Me.ButCancel.TabIndex = 70
        Me.ButCancel.Text = "Exit"
        Me.ButCancel.UseVisualStyleBackColor = True
        '
        'butLoad
        '
        Me.butLoad.Location = New System.Drawing.Point(44, 88)
        Me.butLoad.Name = "butLoad"
        Me.butLoad.Size = New System.Drawing.Size(58, 23)
        Me.butLoad.TabIndex = 69
        Me.butLoad.Text = "Load"
        Me.butLoad.UseVisualStyleBackColor = True
        '
        'txtEditName
        '
        Me.txtEditName.Location = New System.Drawing.Point(96, 59)
        Me.txtEditName.Name = "txtEditName"
        Me.txtEditName.Size = New System.Drawing.Size(182, 20)
        Me.txtEditName.TabIndex = 73
        Me.txtEditName.Visible = False
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(11, 61)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(79, 13)
        Me.LabelName.TabIndex = 74
        Me.LabelName.Text = "Updated Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(37, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "Zone"
        '
        'frmLoadZones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(311, 135)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.txtEditName)
        Me.Controls.Add(Me.butEdit)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.butLoad)
        Me.Controls.Add(Me.cboZones)
        Me.Name = "frmLoadZones"
        Me.Text = "Load Price Zones"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboZones As System.Windows.Forms.ComboBox
    Friend WithEvents butEdit As System.Windows.Forms.Button
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents butLoad As System.Windows.Forms.Button
    Friend WithEvents txtEditName As System.Windows.Forms.TextBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
