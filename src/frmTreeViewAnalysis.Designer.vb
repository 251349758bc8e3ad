<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTreeViewAnalysis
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTreeViewAnalysis))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.VerticalSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.MyMenu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerticalSplitContainer.Panel1.SuspendLayout()
        Me.VerticalSplitContainer.Panel2.SuspendLayout()
        Me.VerticalSplitContainer.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MyMenu2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "cerrado.png")
        Me.ImageList1.Images.SetKeyName(1, "ECOS.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ESSO.bmp")
        Me.ImageList1.Images.SetKeyName(3, "gazel.bmp")
        Me.ImageList1.Images.SetKeyName(4, "MOBIL.BMP")
        Me.ImageList1.Images.SetKeyName(5, "PETROMIL.bmp")
        Me.ImageList1.Images.SetKeyName(6, "PUNTO GAS.bmp")
        Me.ImageList1.Images.SetKeyName(7, "SAVE.bmp")
        Me.ImageList1.Images.SetKeyName(8, "SHELL.bmp")
        Me.ImageList1.Images.SetKeyName(9, "TERPEL.BMP")
        Me.ImageList1.Images.SetKeyName(10, "TEXACO.bmp")
        Me.ImageList1.Images.SetKeyName(11, "PETROBRAS.bmp")
        Me.ImageList1.Images.SetKeyName(12, "BIOMAX.BMP")
        Me.ImageList1.Images.SetKeyName(13, "BRIO.BMP")
        Me.ImageList1.Images.SetKeyName(14, "CARREFOUR.BMP")
        Me.ImageList1.Images.SetKeyName(15, "GASV.bmp")
        Me.ImageList1.Images.SetKeyName(16, "INDEPENDIENTES.gif")
        Me.ImageList1.Images.SetKeyName(17, "SIN MARCA.gif")
        Me.ImageList1.Images.SetKeyName(18, "The-World.ico")
        Me.ImageList1.Images.SetKeyName(19, "EXITO.bmp")
        Me.ImageList1.Images.SetKeyName(20, "ECOSPetroleo.bmp")
        Me.ImageList1.Images.SetKeyName(21, "DORVANEX 1.jpg")
        '
        'VerticalSplitContainer
        '
        Me.VerticalSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VerticalSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.VerticalSplitContainer.Name = "VerticalSplitContainer"
        '
        'VerticalSplitContainer.Panel1
        '
        Me.VerticalSplitContainer.Panel1.Controls.Add(Me.TreeView1)
        Me.VerticalSplitContainer.Panel1MinSize = 20
        '
        'VerticalSplitContainer.Panel2
        '
        Me.VerticalSplitContainer.Panel2.AutoScroll = True
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.DataGridView1)
        Me.VerticalSplitContainer.Size = New System.Drawing.Size(1114, 537)
        Me.VerticalSplitContainer.SplitterDistance = 270
        Me.VerticalSplitContainer.TabIndex = 2
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ImageKey = "DORVANEX 1.jpg"
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(270, 537)
        Me.TreeView1.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView1.Size = New System.Drawing.Size(840, 537)
        Me.DataGridView1.TabIndex = 0
        '
        'MyMenu2
        '
        Me.MyMenu2.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.MyMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ViewSelectionToolStripMenuItem})
        Me.MyMenu2.Name = "MiMenu"
        Me.MyMenu2.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MyMenu2.Size = New System.Drawing.Size(158, 136)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(157, 22)
        Me.ToolStripMenuItem2.Text = "Checkboxes Off"
        Me.ToolStripMenuItem2.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.ToolStripMenuItem1.Text = "Checkboxes On"
        Me.ToolStripMenuItem1.Visible = False
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(157, 22)
        Me.ToolStripMenuItem3.Text = "Mapa"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(157, 22)
        Me.ToolStripMenuItem4.Text = "Foto"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(157, 22)
        Me.ToolStripMenuItem5.Text = "Datos"
        '
        'ViewSelectionToolStripMenuItem
        '
        Me.ViewSelectionToolStripMenuItem.Name = "ViewSelectionToolStripMenuItem"
        Me.ViewSelectionToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.ViewSelectionToolStripMenuItem.Text = "View Selection"
        '
        'frmTreeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1114, 537)
        Me.Controls.Add(Me.VerticalSplitContainer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTreeView"
        Me.Text = "TreeView"
        Me.VerticalSplitContainer.Panel1.ResumeLayout(False)
        Me.VerticalSplitContainer.Panel2.ResumeLayout(False)
        Me.VerticalSplitContainer.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MyMenu2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents VerticalSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents MyMenu2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
