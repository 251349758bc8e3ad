<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPricesShowZones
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPricesShowZones))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.chbEnableGraph2 = New System.Windows.Forms.CheckBox()
        Me.chbEnableGraph1 = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chb7dayRollingAVG = New System.Windows.Forms.CheckBox()
        Me.chbGoal = New System.Windows.Forms.CheckBox()
        Me.chbTarget = New System.Windows.Forms.CheckBox()
        Me.chbVolume = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chbSO = New System.Windows.Forms.CheckBox()
        Me.KC9 = New System.Windows.Forms.CheckBox()
        Me.KC8 = New System.Windows.Forms.CheckBox()
        Me.KC7 = New System.Windows.Forms.CheckBox()
        Me.KC6 = New System.Windows.Forms.CheckBox()
        Me.KC5 = New System.Windows.Forms.CheckBox()
        Me.KC4 = New System.Windows.Forms.CheckBox()
        Me.KC3 = New System.Windows.Forms.CheckBox()
        Me.KC2 = New System.Windows.Forms.CheckBox()
        Me.KC1 = New System.Windows.Forms.CheckBox()
        Me.Refresh_Graph = New System.Windows.Forms.Button()
        Me.zg1 = New ZedGraph.ZedGraphControl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbCollapse = New System.Windows.Forms.ToolStripButton()
        Me.tsbCheckBox = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirstNode = New System.Windows.Forms.ToolStripButton()
        Me.tsbPreviousNode = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextNode = New System.Windows.Forms.ToolStripButton()
        Me.tsbLastNode = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsAreas = New System.Windows.Forms.ToolStripDropDownButton()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboFrom = New System.Windows.Forms.ComboBox()
        Me.cboTO = New System.Windows.Forms.ComboBox()
        Me.cboProduct = New System.Windows.Forms.ComboBox()
        Me.Menu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCIAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Menu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 28)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.chbEnableGraph2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chbEnableGraph1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Refresh_Graph)
        Me.SplitContainer1.Panel2.Controls.Add(Me.zg1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1116, 495)
        Me.SplitContainer1.SplitterDistance = 226
        Me.SplitContainer1.TabIndex = 0
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(226, 495)
        Me.TreeView1.TabIndex = 0
        '
        'chbEnableGraph2
        '
        Me.chbEnableGraph2.AutoSize = True
        Me.chbEnableGraph2.Location = New System.Drawing.Point(62, 10)
        Me.chbEnableGraph2.Name = "chbEnableGraph2"
        Me.chbEnableGraph2.Size = New System.Drawing.Size(15, 14)
        Me.chbEnableGraph2.TabIndex = 31
        Me.chbEnableGraph2.UseVisualStyleBackColor = True
        '
        'chbEnableGraph1
        '
        Me.chbEnableGraph1.AutoSize = True
        Me.chbEnableGraph1.Location = New System.Drawing.Point(612, 10)
        Me.chbEnableGraph1.Name = "chbEnableGraph1"
        Me.chbEnableGraph1.Size = New System.Drawing.Size(15, 14)
        Me.chbEnableGraph1.TabIndex = 27
        Me.chbEnableGraph1.UseVisualStyleBackColor = True
        Me.chbEnableGraph1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel2.Controls.Add(Me.chb7dayRollingAVG)
        Me.Panel2.Controls.Add(Me.chbGoal)
        Me.Panel2.Controls.Add(Me.chbTarget)
        Me.Panel2.Controls.Add(Me.chbVolume)
        Me.Panel2.Location = New System.Drawing.Point(637, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(242, 23)
        Me.Panel2.TabIndex = 30
        Me.Panel2.Visible = False
        '
        'chb7dayRollingAVG
        '
        Me.chb7dayRollingAVG.AutoSize = True
        Me.chb7dayRollingAVG.Checked = True
        Me.chb7dayRollingAVG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb7dayRollingAVG.Location = New System.Drawing.Point(3, 3)
        Me.chb7dayRollingAVG.Name = "chb7dayRollingAVG"
        Me.chb7dayRollingAVG.Size = New System.Drawing.Size(58, 17)
        Me.chb7dayRollingAVG.TabIndex = 14
        Me.chb7dayRollingAVG.Text = "7 DRA"
        Me.chb7dayRollingAVG.UseVisualStyleBackColor = True
        '
        'chbGoal
        '
        Me.chbGoal.AutoSize = True
        Me.chbGoal.Checked = True
        Me.chbGoal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbGoal.Location = New System.Drawing.Point(188, 3)
        Me.chbGoal.Name = "chbGoal"
        Me.chbGoal.Size = New System.Drawing.Size(48, 17)
        Me.chbGoal.TabIndex = 13
        Me.chbGoal.Text = "Goal"
        Me.chbGoal.UseVisualStyleBackColor = True
        '
        'chbTarget
        '
        Me.chbTarget.AutoSize = True
        Me.chbTarget.Location = New System.Drawing.Point(122, 3)
        Me.chbTarget.Name = "chbTarget"
        Me.chbTarget.Size = New System.Drawing.Size(57, 17)
        Me.chbTarget.TabIndex = 12
        Me.chbTarget.Text = "Target"
        Me.chbTarget.UseVisualStyleBackColor = True
        '
        'chbVolume
        '
        Me.chbVolume.AutoSize = True
        Me.chbVolume.Location = New System.Drawing.Point(63, 3)
        Me.chbVolume.Name = "chbVolume"
        Me.chbVolume.Size = New System.Drawing.Size(56, 17)
        Me.chbVolume.TabIndex = 11
        Me.chbVolume.Text = "Actual"
        Me.chbVolume.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.chbSO)
        Me.Panel1.Controls.Add(Me.KC9)
        Me.Panel1.Controls.Add(Me.KC8)
        Me.Panel1.Controls.Add(Me.KC7)
        Me.Panel1.Controls.Add(Me.KC6)
        Me.Panel1.Controls.Add(Me.KC5)
        Me.Panel1.Controls.Add(Me.KC4)
        Me.Panel1.Controls.Add(Me.KC3)
        Me.Panel1.Controls.Add(Me.KC2)
        Me.Panel1.Controls.Add(Me.KC1)
        Me.Panel1.Location = New System.Drawing.Point(83, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 23)
        Me.Panel1.TabIndex = 29
        '
        'chbSO
        '
        Me.chbSO.AutoSize = True
        Me.chbSO.Checked = True
        Me.chbSO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbSO.Location = New System.Drawing.Point(5, 4)
        Me.chbSO.Name = "chbSO"
        Me.chbSO.Size = New System.Drawing.Size(41, 17)
        Me.chbSO.TabIndex = 27
        Me.chbSO.Text = "SO"
        Me.chbSO.UseVisualStyleBackColor = True
        '
        'KC9
        '
        Me.KC9.AutoSize = True
        Me.KC9.Checked = True
        Me.KC9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC9.Location = New System.Drawing.Point(472, 4)
        Me.KC9.Name = "KC9"
        Me.KC9.Size = New System.Drawing.Size(46, 17)
        Me.KC9.TabIndex = 26
        Me.KC9.Text = "KC9"
        Me.KC9.UseVisualStyleBackColor = True
        '
        'KC8
        '
        Me.KC8.AutoSize = True
        Me.KC8.Checked = True
        Me.KC8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC8.Location = New System.Drawing.Point(420, 4)
        Me.KC8.Name = "KC8"
        Me.KC8.Size = New System.Drawing.Size(46, 17)
        Me.KC8.TabIndex = 25
        Me.KC8.Text = "KC8"
        Me.KC8.UseVisualStyleBackColor = True
        '
        'KC7
        '
        Me.KC7.AutoSize = True
        Me.KC7.Checked = True
        Me.KC7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC7.Location = New System.Drawing.Point(368, 4)
        Me.KC7.Name = "KC7"
        Me.KC7.Size = New System.Drawing.Size(46, 17)
        Me.KC7.TabIndex = 24
        Me.KC7.Text = "KC7"
        Me.KC7.UseVisualStyleBackColor = True
        '
        'KC6
        '
        Me.KC6.AutoSize = True
        Me.KC6.Checked = True
        Me.KC6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC6.Location = New System.Drawing.Point(316, 4)
        Me.KC6.Name = "KC6"
        Me.KC6.Size = New System.Drawing.Size(46, 17)
        Me.KC6.TabIndex = 23
        Me.KC6.Text = "KC6"
        Me.KC6.UseVisualStyleBackColor = True
        '
        'KC5
        '
        Me.KC5.AutoSize = True
        Me.KC5.Checked = True
        Me.KC5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC5.Location = New System.Drawing.Point(264, 4)
        Me.KC5.Name = "KC5"
        Me.KC5.Size = New System.Drawing.Size(46, 17)
        Me.KC5.TabIndex = 20
        Me.KC5.Text = "KC5"
        Me.KC5.UseVisualStyleBackColor = True
        '
        'KC4
        '
        Me.KC4.AutoSize = True
        Me.KC4.Checked = True
        Me.KC4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC4.Location = New System.Drawing.Point(212, 4)
        Me.KC4.Name = "KC4"
        Me.KC4.Size = New System.Drawing.Size(46, 17)
        Me.KC4.TabIndex = 19
        Me.KC4.Text = "KC4"
        Me.KC4.UseVisualStyleBackColor = True
        '
        'KC3
        '
        Me.KC3.AutoSize = True
        Me.KC3.Checked = True
        Me.KC3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC3.Location = New System.Drawing.Point(160, 4)
        Me.KC3.Name = "KC3"
        Me.KC3.Size = New System.Drawing.Size(46, 17)
        Me.KC3.TabIndex = 18
        Me.KC3.Text = "KC3"
        Me.KC3.UseVisualStyleBackColor = True
        '
        'KC2
        '
        Me.KC2.AutoSize = True
        Me.KC2.Checked = True
        Me.KC2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC2.Location = New System.Drawing.Point(108, 4)
        Me.KC2.Name = "KC2"
        Me.KC2.Size = New System.Drawing.Size(46, 17)
        Me.KC2.TabIndex = 17
        Me.KC2.Text = "KC2"
        Me.KC2.UseVisualStyleBackColor = True
        '
        'KC1
        '
        Me.KC1.AutoSize = True
        Me.KC1.Checked = True
        Me.KC1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC1.Location = New System.Drawing.Point(56, 4)
        Me.KC1.Name = "KC1"
        Me.KC1.Size = New System.Drawing.Size(46, 17)
        Me.KC1.TabIndex = 16
        Me.KC1.Text = "KC1"
        Me.KC1.UseVisualStyleBackColor = True
        '
        'Refresh_Graph
        '
        Me.Refresh_Graph.BackgroundImage = My.Resources.Resources.DORVANEX1
        Me.Refresh_Graph.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Refresh_Graph.Location = New System.Drawing.Point(3, 3)
        Me.Refresh_Graph.Name = "Refresh_Graph"
        Me.Refresh_Graph.Size = New System.Drawing.Size(53, 27)
        Me.Refresh_Graph.TabIndex = 28
        Me.Refresh_Graph.UseVisualStyleBackColor = True
        '
        'zg1
        '
        Me.zg1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.zg1.EditButtons = System.Windows.Forms.MouseButtons.Left
        Me.zg1.Location = New System.Drawing.Point(2, 30)
        Me.zg1.Name = "zg1"
        Me.zg1.PanModifierKeys = System.Windows.Forms.Keys.Shift
        Me.zg1.ScrollGrace = 0R
        Me.zg1.ScrollMaxX = 0R
        Me.zg1.ScrollMaxY = 0R
        Me.zg1.ScrollMaxY2 = 0R
        Me.zg1.ScrollMinX = 0R
        Me.zg1.ScrollMinY = 0R
        Me.zg1.ScrollMinY2 = 0R
        Me.zg1.Size = New System.Drawing.Size(884, 465)
        Me.zg1.TabIndex = 3
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCollapse, Me.tsbCheckBox, Me.ToolStripSeparator1, Me.tsbFirstNode, Me.tsbPreviousNode, Me.tsbNextNode, Me.tsbLastNode, Me.ToolStripSeparator2, Me.tsAreas})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1116, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbCollapse
        '
        Me.tsbCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCollapse.Image = My.Resources.Resources.collapse
        Me.tsbCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCollapse.Name = "tsbCollapse"
        Me.tsbCollapse.Size = New System.Drawing.Size(23, 22)
        Me.tsbCollapse.Tag = "1"
        Me.tsbCollapse.Text = "tsbCollapse"
        Me.tsbCollapse.ToolTipText = "Hide"
        '
        'tsbCheckBox
        '
        Me.tsbCheckBox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCheckBox.Image = My.Resources.Resources.Check
        Me.tsbCheckBox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCheckBox.Name = "tsbCheckBox"
        Me.tsbCheckBox.Size = New System.Drawing.Size(23, 22)
        Me.tsbCheckBox.Tag = "1"
        Me.tsbCheckBox.Text = "Include Selection"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFirstNode
        '
        Me.tsbFirstNode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsbFirstNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirstNode.Image = My.Resources.Resources.arrow_icon12
        Me.tsbFirstNode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirstNode.Name = "tsbFirstNode"
        Me.tsbFirstNode.Size = New System.Drawing.Size(23, 22)
        Me.tsbFirstNode.Text = "First"
        '
        'tsbPreviousNode
        '
        Me.tsbPreviousNode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsbPreviousNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPreviousNode.Image = My.Resources.Resources.Back212
        Me.tsbPreviousNode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPreviousNode.Name = "tsbPreviousNode"
        Me.tsbPreviousNode.Size = New System.Drawing.Size(23, 22)
        Me.tsbPreviousNode.Text = "Previous"
        '
        'tsbNextNode
        '
        Me.tsbNextNode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsbNextNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextNode.Image = My.Resources.Resources.FORWARD212
        Me.tsbNextNode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNextNode.Name = "tsbNextNode"
        Me.tsbNextNode.Size = New System.Drawing.Size(23, 22)
        Me.tsbNextNode.Text = "Next"
        '
        'tsbLastNode
        '
        Me.tsbLastNode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsbLastNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLastNode.Image = My.Resources.Resources.arrow_icon12b
        Me.tsbLastNode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLastNode.Name = "tsbLastNode"
        Me.tsbLastNode.Size = New System.Drawing.Size(23, 22)
        Me.tsbLastNode.Text = "Last"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsAreas
        '
        Me.tsAreas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsAreas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.ClearToolStripMenuItem})
        Me.tsAreas.Image = CType(resources.GetObject("tsAreas.Image"), System.Drawing.Image)
        Me.tsAreas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAreas.Name = "tsAreas"
        Me.tsAreas.Size = New System.Drawing.Size(49, 22)
        Me.tsAreas.Text = "Areas"
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'cboFrom
        '
        Me.cboFrom.FormattingEnabled = True
        Me.cboFrom.Location = New System.Drawing.Point(366, 2)
        Me.cboFrom.Name = "cboFrom"
        Me.cboFrom.Size = New System.Drawing.Size(121, 21)
        Me.cboFrom.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.cboFrom, "From")
        '
        'cboTO
        '
        Me.cboTO.FormattingEnabled = True
        Me.cboTO.Location = New System.Drawing.Point(495, 2)
        Me.cboTO.Name = "cboTO"
        Me.cboTO.Size = New System.Drawing.Size(121, 21)
        Me.cboTO.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.cboTO, "To")
        '
        'cboProduct
        '
        Me.cboProduct.FormattingEnabled = True
        Me.cboProduct.Location = New System.Drawing.Point(227, 2)
        Me.cboProduct.Name = "cboProduct"
        Me.cboProduct.Size = New System.Drawing.Size(121, 21)
        Me.cboProduct.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.cboProduct, "Product")
        '
        'Menu1
        '
        Me.Menu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.AdjustToolStripMenuItem, Me.ShowCIAsToolStripMenuItem})
        Me.Menu1.Name = "Menu1"
        Me.Menu1.Size = New System.Drawing.Size(134, 70)
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ShowToolStripMenuItem.Text = "Show"
        '
        'AdjustToolStripMenuItem
        '
        Me.AdjustToolStripMenuItem.Name = "AdjustToolStripMenuItem"
        Me.AdjustToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.AdjustToolStripMenuItem.Text = "Adjust"
        '
        'ShowCIAsToolStripMenuItem
        '
        Me.ShowCIAsToolStripMenuItem.Name = "ShowCIAsToolStripMenuItem"
        Me.ShowCIAsToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ShowCIAsToolStripMenuItem.Text = "Show CIA's"
        '
        'frmPricesShowZones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1116, 523)
        Me.Controls.Add(Me.cboProduct)
        Me.Controls.Add(Me.cboTO)
        Me.Controls.Add(Me.cboFrom)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPricesShowZones"
        Me.Text = "Price Areas"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Menu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents zg1 As ZedGraph.ZedGraphControl
    Friend WithEvents chbEnableGraph2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbEnableGraph1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chb7dayRollingAVG As System.Windows.Forms.CheckBox
    Friend WithEvents chbGoal As System.Windows.Forms.CheckBox
    Friend WithEvents chbTarget As System.Windows.Forms.CheckBox
    Friend WithEvents chbVolume As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chbSO As System.Windows.Forms.CheckBox
    Friend WithEvents KC9 As System.Windows.Forms.CheckBox
    Friend WithEvents KC8 As System.Windows.Forms.CheckBox
    Friend WithEvents KC7 As System.Windows.Forms.CheckBox
    Friend WithEvents KC6 As System.Windows.Forms.CheckBox
    Friend WithEvents KC5 As System.Windows.Forms.CheckBox
    Friend WithEvents KC4 As System.Windows.Forms.CheckBox
    Friend WithEvents KC3 As System.Windows.Forms.CheckBox
    Friend WithEvents KC2 As System.Windows.Forms.CheckBox
    Friend WithEvents KC1 As System.Windows.Forms.CheckBox
    Friend WithEvents Refresh_Graph As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCheckBox As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirstNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPreviousNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNextNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLastNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cboTO As System.Windows.Forms.ComboBox
    Friend WithEvents cboProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Menu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCIAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAreas As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents LoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
