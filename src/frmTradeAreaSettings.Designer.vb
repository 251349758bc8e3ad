<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTradeAreaSettings
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudDistancia = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboColor = New System.Windows.Forms.ComboBox()
        Me.cboFormat = New System.Windows.Forms.ComboBox()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTransparencia = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.rbMilles = New System.Windows.Forms.RadioButton()
        Me.rbKM = New System.Windows.Forms.RadioButton()
        Me.cboSource = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.nudDistancia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Distance"
        '
        'nudDistancia
        '
        Me.nudDistancia.DecimalPlaces = 1
        Me.nudDistancia.Location = New System.Drawing.Point(109, 20)
        Me.nudDistancia.Name = "nudDistancia"
        Me.nudDistancia.Size = New System.Drawing.Size(123, 20)
        Me.nudDistancia.TabIndex = 1
        Me.nudDistancia.ThousandsSeparator = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(69, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Color"
        '
        'cboColor
        '
        Me.cboColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColor.FormattingEnabled = True
        Me.cboColor.Items.AddRange(New Object() {"Blue", "Red", "Black", "Yellow", "Green"})
        Me.cboColor.Location = New System.Drawing.Point(109, 50)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(125, 21)
        Me.cboColor.TabIndex = 4
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Location = New System.Drawing.Point(107, 134)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(125, 21)
        Me.cboFormat.TabIndex = 6
        Me.cboFormat.Visible = False
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Location = New System.Drawing.Point(61, 137)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(39, 13)
        Me.lblFormat.TabIndex = 5
        Me.lblFormat.Text = "Format"
        Me.lblFormat.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Transparency"
        '
        'cboTransparencia
        '
        Me.cboTransparencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTransparencia.FormattingEnabled = True
        Me.cboTransparencia.Location = New System.Drawing.Point(109, 78)
        Me.cboTransparencia.Name = "cboTransparencia"
        Me.cboTransparencia.Size = New System.Drawing.Size(125, 21)
        Me.cboTransparencia.TabIndex = 8
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(172, 170)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(71, 25)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(95, 170)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(71, 25)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "Reset"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'rbMilles
        '
        Me.rbMilles.AutoSize = True
        Me.rbMilles.Checked = True
        Me.rbMilles.Location = New System.Drawing.Point(243, 12)
        Me.rbMilles.Name = "rbMilles"
        Me.rbMilles.Size = New System.Drawing.Size(51, 17)
        Me.rbMilles.TabIndex = 12
        Me.rbMilles.TabStop = True
        Me.rbMilles.Text = "Milles"
        Me.rbMilles.UseVisualStyleBackColor = True
        '
        'rbKM
        '
        Me.rbKM.AutoSize = True
        Me.rbKM.Location = New System.Drawing.Point(243, 31)
        Me.rbKM.Name = "rbKM"
        Me.rbKM.Size = New System.Drawing.Size(41, 17)
        Me.rbKM.TabIndex = 13
        Me.rbKM.Text = "KM"
        Me.rbKM.UseVisualStyleBackColor = True
        '
        'cboSource
        '
        Me.cboSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSource.FormattingEnabled = True
        Me.cboSource.Location = New System.Drawing.Point(107, 107)
        Me.cboSource.Name = "cboSource"
        Me.cboSource.Size = New System.Drawing.Size(125, 21)
        Me.cboSource.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(59, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Method"
        '
        'frmTradeAreaSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 218)
        Me.Controls.Add(Me.cboSource)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbKM)
        Me.Controls.Add(Me.rbMilles)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cboTransparencia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboFormat)
        Me.Controls.Add(Me.lblFormat)
        Me.Controls.Add(Me.cboColor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudDistancia)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmTradeAreaSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Trade Area Settings"
        CType(Me.nudDistancia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudDistancia As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboColor As System.Windows.Forms.ComboBox
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboTransparencia As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents rbMilles As System.Windows.Forms.RadioButton
    Friend WithEvents rbKM As System.Windows.Forms.RadioButton
    Friend WithEvents cboSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
