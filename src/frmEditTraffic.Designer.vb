<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTraffic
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSite1 = New DrareDor.ComboIcon()
        Me.cboSite2 = New DrareDor.ComboIcon()
        Me.cboSite3 = New DrareDor.ComboIcon()
        Me.cboPrimSec1 = New System.Windows.Forms.ComboBox()
        Me.cboPrimSec2 = New System.Windows.Forms.ComboBox()
        Me.cboPrimSec3 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtGas = New System.Windows.Forms.TextBox()
        Me.txtDSL = New System.Windows.Forms.TextBox()
        Me.txtGNV = New System.Windows.Forms.TextBox()
        Me.butsave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtxStreet = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtOrder = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTerritorio = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Site 1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Site 2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(43, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Site 3"
        '
        'cboSite1
        '
        Me.cboSite1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSite1.FormattingEnabled = True
        Me.cboSite1.Location = New System.Drawing.Point(81, 34)
        Me.cboSite1.Name = "cboSite1"
        Me.cboSite1.Size = New System.Drawing.Size(200, 21)
        Me.cboSite1.TabIndex = 1
        '
        'cboSite2
        '
        Me.cboSite2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSite2.FormattingEnabled = True
        Me.cboSite2.Location = New System.Drawing.Point(81, 185)
        Me.cboSite2.Name = "cboSite2"
        Me.cboSite2.Size = New System.Drawing.Size(200, 21)
        Me.cboSite2.TabIndex = 7
        '
        'cboSite3
        '
        Me.cboSite3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSite3.FormattingEnabled = True
        Me.cboSite3.Location = New System.Drawing.Point(81, 216)
        Me.cboSite3.Name = "cboSite3"
        Me.cboSite3.Size = New System.Drawing.Size(200, 21)
        Me.cboSite3.TabIndex = 9
        '
        'cboPrimSec1
        '
        Me.cboPrimSec1.FormattingEnabled = True
        Me.cboPrimSec1.Items.AddRange(New Object() {"Prim.", "Sec."})
        Me.cboPrimSec1.Location = New System.Drawing.Point(291, 66)
        Me.cboPrimSec1.Name = "cboPrimSec1"
        Me.cboPrimSec1.Size = New System.Drawing.Size(71, 21)
        Me.cboPrimSec1.TabIndex = 2
        '
        'cboPrimSec2
        '
        Me.cboPrimSec2.FormattingEnabled = True
        Me.cboPrimSec2.Items.AddRange(New Object() {"Prim.", "Sec."})
        Me.cboPrimSec2.Location = New System.Drawing.Point(291, 185)
        Me.cboPrimSec2.Name = "cboPrimSec2"
        Me.cboPrimSec2.Size = New System.Drawing.Size(71, 21)
        Me.cboPrimSec2.TabIndex = 8
        '
        'cboPrimSec3
        '
        Me.cboPrimSec3.FormattingEnabled = True
        Me.cboPrimSec3.Items.AddRange(New Object() {"Prim.", "Sec."})
        Me.cboPrimSec3.Location = New System.Drawing.Point(291, 221)
        Me.cboPrimSec3.Name = "cboPrimSec3"
        Me.cboPrimSec3.Size = New System.Drawing.Size(71, 21)
        Me.cboPrimSec3.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(48, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "GAS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(49, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "DSL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(47, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "GNV"
        '
        'txtGas
        '
        Me.txtGas.Location = New System.Drawing.Point(81, 95)
        Me.txtGas.Name = "txtGas"
        Me.txtGas.Size = New System.Drawing.Size(80, 20)
        Me.txtGas.TabIndex = 4
        '
        'txtDSL
        '
        Me.txtDSL.Location = New System.Drawing.Point(81, 125)
        Me.txtDSL.Name = "txtDSL"
        Me.txtDSL.Size = New System.Drawing.Size(80, 20)
        Me.txtDSL.TabIndex = 5
        '
        'txtGNV
        '
        Me.txtGNV.Location = New System.Drawing.Point(80, 155)
        Me.txtGNV.Name = "txtGNV"
        Me.txtGNV.Size = New System.Drawing.Size(80, 20)
        Me.txtGNV.TabIndex = 6
        '
        'butsave
        '
        Me.butsave.Location = New System.Drawing.Point(157, 305)
        Me.butsave.Name = "butsave"
        Me.butsave.Size = New System.Drawing.Size(75, 23)
        Me.butsave.TabIndex = 12
        Me.butsave.Text = "Save"
        Me.butsave.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(238, 305)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtxStreet
        '
        Me.txtxStreet.Location = New System.Drawing.Point(81, 65)
        Me.txtxStreet.Name = "txtxStreet"
        Me.txtxStreet.Size = New System.Drawing.Size(200, 20)
        Me.txtxStreet.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(42, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 67
        Me.Label7.Text = "Street"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(76, 305)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 68
        Me.Button2.Text = "Delete"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtOrder
        '
        Me.txtOrder.Location = New System.Drawing.Point(80, 275)
        Me.txtOrder.Name = "txtOrder"
        Me.txtOrder.Size = New System.Drawing.Size(80, 20)
        Me.txtOrder.TabIndex = 69
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(44, 278)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "Order"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(29, 251)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "Territorio"
        '
        'txtTerritorio
        '
        Me.txtTerritorio.Location = New System.Drawing.Point(79, 248)
        Me.txtTerritorio.Name = "txtTerritorio"
        Me.txtTerritorio.Size = New System.Drawing.Size(80, 20)
        Me.txtTerritorio.TabIndex = 71
        '
        'frmEditTraffic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 345)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTerritorio)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtOrder)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtxStreet)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.butsave)
        Me.Controls.Add(Me.txtGNV)
        Me.Controls.Add(Me.txtDSL)
        Me.Controls.Add(Me.txtGas)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboPrimSec3)
        Me.Controls.Add(Me.cboPrimSec2)
        Me.Controls.Add(Me.cboPrimSec1)
        Me.Controls.Add(Me.cboSite3)
        Me.Controls.Add(Me.cboSite2)
        Me.Controls.Add(Me.cboSite1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmEditTraffic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Traffic"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSite1 As DrareDor.ComboIcon
    Friend WithEvents cboSite2 As DrareDor.ComboIcon
    Friend WithEvents cboSite3 As DrareDor.ComboIcon
    Friend WithEvents cboPrimSec1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPrimSec2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPrimSec3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtGas As System.Windows.Forms.TextBox
    Friend WithEvents txtDSL As System.Windows.Forms.TextBox
    Friend WithEvents txtGNV As System.Windows.Forms.TextBox
    Friend WithEvents butsave As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtxStreet As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtOrder As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTerritorio As System.Windows.Forms.TextBox
End Class
