Partial Class form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form1))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboLabel = New System.Windows.Forms.ComboBox()
        Me.chTraffic = New System.Windows.Forms.CheckBox()
        Me.chbLabelsBoth = New System.Windows.Forms.CheckBox()
        Me.Labels = New System.Windows.Forms.CheckBox()
        Me.OUTL = New System.Windows.Forms.CheckBox()
        Me.MapView = New System.Windows.Forms.ComboBox()
        Me.chbDistanceCalculator = New System.Windows.Forms.CheckBox()
        Me.chbPTA = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboLabelSize = New System.Windows.Forms.ComboBox()
        Me.chbThematichMarker = New System.Windows.Forms.CheckBox()
        Me.butOpen = New System.Windows.Forms.Button()
        Me.chbIsocrome = New System.Windows.Forms.CheckBox()
        Me.cbPlotPoly = New System.Windows.Forms.CheckBox()
        Me.butOpenOldXLS = New System.Windows.Forms.Button()
        Me.txtOpenOldXLSfile = New System.Windows.Forms.TextBox()
        Me.butChileBoliche = New System.Windows.Forms.Button()
        Me.TimerADDRESS = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboActions = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsLabelProduct = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DDLPRODUCT = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalisysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveRegionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSavePlotPoly = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpdateOUTL = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateFlujosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalisysToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIsochrone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSetPerimeter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearTAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SQLQueryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncomeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HHDensityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OUTLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPricing = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowZonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadZonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CleanZonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TranslationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZIPFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FTPUploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckPhotosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IEPatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RoutingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OthersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveWindowAsImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveWindowOnClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDORVANEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRICINGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateZonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunCRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MigrarFromOUTLbkpToOUTlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DistancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarTacticasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyTacticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadBoundariesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertBoundariesFromKmlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanamaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckLatLonFromAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConcaxHullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TAautomatizationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartPowerPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IsochroneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarketQualityControlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatePicForTrafficToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopulateFitFromAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoomMas = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom21 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom20 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom19 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom18 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom17 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom16 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom15 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom14 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom13 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom12 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom11 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom10 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom9 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom8 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom7 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom6 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom5 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom4 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom3 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom2 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom1 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoomMenos = New System.Windows.Forms.ToolStripButton()
        Me.chbDragTraffic = New System.Windows.Forms.CheckBox()
        Me.chbNewTraffic = New System.Windows.Forms.CheckBox()
        Me.chbNewOUTL = New System.Windows.Forms.CheckBox()
        Me.chbDragOUTL = New System.Windows.Forms.CheckBox()
        Me.chbOrderTraffic = New System.Windows.Forms.CheckBox()
        Me.ListBox1 = New ListBoxIcon(Me.components)
        Me.ComboIconOUTL = New ComboIcon()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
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
        'cboLabel
        '
        Me.cboLabel.FormattingEnabled = True
        Me.cboLabel.Location = New System.Drawing.Point(166, 10)
        Me.cboLabel.Name = "cboLabel"
        Me.cboLabel.Size = New System.Drawing.Size(169, 21)
        Me.cboLabel.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.cboLabel, "Labels")
        '
        'chTraffic
        '
        Me.chTraffic.AutoSize = True
        Me.chTraffic.Location = New System.Drawing.Point(865, 3)
        Me.chTraffic.Name = "chTraffic"
        Me.chTraffic.Size = New System.Drawing.Size(56, 17)
        Me.chTraffic.TabIndex = 65
        Me.chTraffic.Text = "Traffic"
        Me.chTraffic.UseVisualStyleBackColor = True
        Me.chTraffic.Visible = False
        '
        'chbLabelsBoth
        '
        Me.chbLabelsBoth.AutoSize = True
        Me.chbLabelsBoth.Location = New System.Drawing.Point(4, 12)
        Me.chbLabelsBoth.Name = "chbLabelsBoth"
        Me.chbLabelsBoth.Size = New System.Drawing.Size(48, 17)
        Me.chbLabelsBoth.TabIndex = 61
        Me.chbLabelsBoth.Text = "Both"
        Me.chbLabelsBoth.UseVisualStyleBackColor = True
        '
        'Labels
        '
        Me.Labels.AutoSize = True
        Me.Labels.Location = New System.Drawing.Point(112, 12)
        Me.Labels.Name = "Labels"
        Me.Labels.Size = New System.Drawing.Size(57, 17)
        Me.Labels.TabIndex = 60
        Me.Labels.Text = "Labels"
        Me.Labels.UseVisualStyleBackColor = True
        '
        'OUTL
        '
        Me.OUTL.AutoSize = True
        Me.OUTL.Location = New System.Drawing.Point(57, 12)
        Me.OUTL.Name = "OUTL"
        Me.OUTL.Size = New System.Drawing.Size(55, 17)
        Me.OUTL.TabIndex = 59
        Me.OUTL.Text = "Logos"
        Me.OUTL.UseVisualStyleBackColor = True
        '
        'MapView
        '
        Me.MapView.FormattingEnabled = True
        Me.MapView.Location = New System.Drawing.Point(866, 25)
        Me.MapView.Name = "MapView"
        Me.MapView.Size = New System.Drawing.Size(77, 21)
        Me.MapView.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.MapView, "Maps")
        '
        'chbDistanceCalculator
        '
        Me.chbDistanceCalculator.AutoSize = True
        Me.chbDistanceCalculator.Location = New System.Drawing.Point(597, 3)
        Me.chbDistanceCalculator.Name = "chbDistanceCalculator"
        Me.chbDistanceCalculator.Size = New System.Drawing.Size(118, 17)
        Me.chbDistanceCalculator.TabIndex = 61
        Me.chbDistanceCalculator.Text = "Distance Calculator"
        Me.chbDistanceCalculator.UseVisualStyleBackColor = True
        '
        'chbPTA
        '
        Me.chbPTA.AutoSize = True
        Me.chbPTA.Location = New System.Drawing.Point(1185, 27)
        Me.chbPTA.Name = "chbPTA"
        Me.chbPTA.Size = New System.Drawing.Size(52, 17)
        Me.chbPTA.TabIndex = 64
        Me.chbPTA.Text = "PTAs"
        Me.chbPTA.UseVisualStyleBackColor = True
        Me.chbPTA.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboLabelSize)
        Me.GroupBox1.Controls.Add(Me.chbThematichMarker)
        Me.GroupBox1.Controls.Add(Me.cboLabel)
        Me.GroupBox1.Controls.Add(Me.OUTL)
        Me.GroupBox1.Controls.Add(Me.chbLabelsBoth)
        Me.GroupBox1.Controls.Add(Me.Labels)
        Me.GroupBox1.Location = New System.Drawing.Point(352, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(497, 34)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        '
        'cboLabelSize
        '
        Me.cboLabelSize.FormattingEnabled = True
        Me.cboLabelSize.Items.AddRange(New Object() {"9", "10", "11", "12", "13", "14", "15", "16", "17"})
        Me.cboLabelSize.Location = New System.Drawing.Point(430, 10)
        Me.cboLabelSize.Name = "cboLabelSize"
        Me.cboLabelSize.Size = New System.Drawing.Size(52, 21)
        Me.cboLabelSize.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.cboLabelSize, "Label Size")
        '
        'chbThematichMarker
        '
        Me.chbThematichMarker.AutoSize = True
        Me.chbThematichMarker.Location = New System.Drawing.Point(341, 12)
        Me.chbThematichMarker.Name = "chbThematichMarker"
        Me.chbThematichMarker.Size = New System.Drawing.Size(88, 17)
        Me.chbThematichMarker.TabIndex = 66
        Me.chbThematichMarker.Text = "Label Theme"
        Me.chbThematichMarker.UseVisualStyleBackColor = True
        '
        'butOpen
        '
        Me.butOpen.Location = New System.Drawing.Point(219, 23)
        Me.butOpen.Name = "butOpen"
        Me.butOpen.Size = New System.Drawing.Size(30, 23)
        Me.butOpen.TabIndex = 70
        Me.butOpen.Text = "..."
        Me.ToolTip1.SetToolTip(Me.butOpen, "Ejecutar ")
        Me.butOpen.UseVisualStyleBackColor = True
        '
        'chbIsocrome
        '
        Me.chbIsocrome.AutoSize = True
        Me.chbIsocrome.Location = New System.Drawing.Point(790, 3)
        Me.chbIsocrome.Name = "chbIsocrome"
        Me.chbIsocrome.Size = New System.Drawing.Size(73, 17)
        Me.chbIsocrome.TabIndex = 73
        Me.chbIsocrome.Text = "Isochrone"
        Me.chbIsocrome.UseVisualStyleBackColor = True
        '
        'cbPlotPoly
        '
        Me.cbPlotPoly.AutoSize = True
        Me.cbPlotPoly.Location = New System.Drawing.Point(521, 3)
        Me.cbPlotPoly.Name = "cbPlotPoly"
        Me.cbPlotPoly.Size = New System.Drawing.Size(74, 17)
        Me.cbPlotPoly.TabIndex = 74
        Me.cbPlotPoly.Text = "Create TA"
        Me.cbPlotPoly.UseVisualStyleBackColor = True
        '
        'butOpenOldXLS
        '
        Me.butOpenOldXLS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.butOpenOldXLS.Location = New System.Drawing.Point(1158, 24)
        Me.butOpenOldXLS.Name = "butOpenOldXLS"
        Me.butOpenOldXLS.Size = New System.Drawing.Size(21, 23)
        Me.butOpenOldXLS.TabIndex = 77
        Me.butOpenOldXLS.Text = "..."
        Me.ToolTip1.SetToolTip(Me.butOpenOldXLS, "Seleccione Archivo a Cargar")
        Me.butOpenOldXLS.UseVisualStyleBackColor = True
        '
        'txtOpenOldXLSfile
        '
        Me.txtOpenOldXLSfile.Location = New System.Drawing.Point(949, 25)
        Me.txtOpenOldXLSfile.Name = "txtOpenOldXLSfile"
        Me.txtOpenOldXLSfile.Size = New System.Drawing.Size(207, 20)
        Me.txtOpenOldXLSfile.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.txtOpenOldXLSfile, "Cargar Precios (Hoja de Excel)")
        '
        'butChileBoliche
        '
        Me.butChileBoliche.Location = New System.Drawing.Point(1147, 1)
        Me.butChileBoliche.Name = "butChileBoliche"
        Me.butChileBoliche.Size = New System.Drawing.Size(98, 23)
        Me.butChileBoliche.TabIndex = 78
        Me.butChileBoliche.Text = "Switch Boliches"
        Me.butChileBoliche.UseVisualStyleBackColor = True
        Me.butChileBoliche.Visible = False
        '
        'TimerADDRESS
        '
        Me.TimerADDRESS.Interval = 5000
        '
        'cboActions
        '
        Me.cboActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActions.FormattingEnabled = True
        Me.cboActions.Items.AddRange(New Object() {"Data", "Photo", "T.A.", "Vol Chart", "Relocate"})
        Me.cboActions.Location = New System.Drawing.Point(259, 24)
        Me.cboActions.Name = "cboActions"
        Me.cboActions.Size = New System.Drawing.Size(78, 21)
        Me.cboActions.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.cboActions, "Action")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel4, Me.tsLabelProduct, Me.DDLPRODUCT, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel5})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 631)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1247, 22)
        Me.StatusStrip1.TabIndex = 80
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(12, 17)
        Me.ToolStripStatusLabel2.Text = "-"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(127, 17)
        Me.ToolStripStatusLabel4.Text = "                                        "
        '
        'tsLabelProduct
        '
        Me.tsLabelProduct.Name = "tsLabelProduct"
        Me.tsLabelProduct.Size = New System.Drawing.Size(96, 17)
        Me.tsLabelProduct.Text = "Active Product: -"
        '
        'DDLPRODUCT
        '
        Me.DDLPRODUCT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DDLPRODUCT.Image = My.Resources.Resources.DORVANEX1
        Me.DDLPRODUCT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DDLPRODUCT.Name = "DDLPRODUCT"
        Me.DDLPRODUCT.Size = New System.Drawing.Size(29, 20)
        Me.DDLPRODUCT.Text = "ToolStripDropDownButton1"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(100, 17)
        Me.ToolStripStatusLabel3.Text = "                               "
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(52, 17)
        Me.ToolStripStatusLabel5.Text = "Previous"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.TAToolStripMenuItem, Me.QueryToolStripMenuItem, Me.ThemeToolStripMenuItem, Me.tsmPricing, Me.SupportToolStripMenuItem, Me.OthersToolStripMenuItem, Me.tsmDORVANEX})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1247, 24)
        Me.MenuStrip1.TabIndex = 89
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNew, Me.tsmPrint, Me.AnalisysToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ActiveRegionsToolStripMenuItem1, Me.TreeToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'tsmNew
        '
        Me.tsmNew.Name = "tsmNew"
        Me.tsmNew.Size = New System.Drawing.Size(147, 22)
        Me.tsmNew.Text = "New Oulet"
        '
        'tsmPrint
        '
        Me.tsmPrint.Name = "tsmPrint"
        Me.tsmPrint.Size = New System.Drawing.Size(147, 22)
        Me.tsmPrint.Text = "Print"
        Me.tsmPrint.Visible = False
        '
        'AnalisysToolStripMenuItem
        '
        Me.AnalisysToolStripMenuItem.Name = "AnalisysToolStripMenuItem"
        Me.AnalisysToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.AnalisysToolStripMenuItem.Text = "Analysis"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'ActiveRegionsToolStripMenuItem1
        '
        Me.ActiveRegionsToolStripMenuItem1.Name = "ActiveRegionsToolStripMenuItem1"
        Me.ActiveRegionsToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.ActiveRegionsToolStripMenuItem1.Text = "Active Region"
        '
        'TreeToolStripMenuItem
        '
        Me.TreeToolStripMenuItem.Name = "TreeToolStripMenuItem"
        Me.TreeToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.TreeToolStripMenuItem.Text = "Tree Region"
        '
        'TAToolStripMenuItem
        '
        Me.TAToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSavePlotPoly, Me.LoadToolStripMenuItem, Me.tsmUpdateOUTL, Me.UpdateFlujosToolStripMenuItem, Me.AnalisysToolStripMenuItem1, Me.tsmIsochrone, Me.tsmSetPerimeter, Me.ClearTAToolStripMenuItem})
        Me.TAToolStripMenuItem.Name = "TAToolStripMenuItem"
        Me.TAToolStripMenuItem.Size = New System.Drawing.Size(34, 20)
        Me.TAToolStripMenuItem.Text = "TA"
        '
        'tsmSavePlotPoly
        '
        Me.tsmSavePlotPoly.Name = "tsmSavePlotPoly"
        Me.tsmSavePlotPoly.Size = New System.Drawing.Size(148, 22)
        Me.tsmSavePlotPoly.Text = "Save"
        Me.tsmSavePlotPoly.Visible = False
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'tsmUpdateOUTL
        '
        Me.tsmUpdateOUTL.Name = "tsmUpdateOUTL"
        Me.tsmUpdateOUTL.Size = New System.Drawing.Size(148, 22)
        Me.tsmUpdateOUTL.Text = "Update Outlet"
        '
        'UpdateFlujosToolStripMenuItem
        '
        Me.UpdateFlujosToolStripMenuItem.Name = "UpdateFlujosToolStripMenuItem"
        Me.UpdateFlujosToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.UpdateFlujosToolStripMenuItem.Text = "Update Flujos"
        Me.UpdateFlujosToolStripMenuItem.Visible = False
        '
        'AnalisysToolStripMenuItem1
        '
        Me.AnalisysToolStripMenuItem1.Name = "AnalisysToolStripMenuItem1"
        Me.AnalisysToolStripMenuItem1.Size = New System.Drawing.Size(148, 22)
        Me.AnalisysToolStripMenuItem1.Text = "Analisys"
        '
        'tsmIsochrone
        '
        Me.tsmIsochrone.Name = "tsmIsochrone"
        Me.tsmIsochrone.Size = New System.Drawing.Size(148, 22)
        Me.tsmIsochrone.Text = "Isochrone"
        '
        'tsmSetPerimeter
        '
        Me.tsmSetPerimeter.Name = "tsmSetPerimeter"
        Me.tsmSetPerimeter.Size = New System.Drawing.Size(148, 22)
        Me.tsmSetPerimeter.Text = "Settings"
        '
        'ClearTAToolStripMenuItem
        '
        Me.ClearTAToolStripMenuItem.Name = "ClearTAToolStripMenuItem"
        Me.ClearTAToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ClearTAToolStripMenuItem.Text = "Clear"
        '
        'QueryToolStripMenuItem
        '
        Me.QueryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SQLQueryToolStripMenuItem})
        Me.QueryToolStripMenuItem.Name = "QueryToolStripMenuItem"
        Me.QueryToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.QueryToolStripMenuItem.Text = "Query"
        '
        'SQLQueryToolStripMenuItem
        '
        Me.SQLQueryToolStripMenuItem.Name = "SQLQueryToolStripMenuItem"
        Me.SQLQueryToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SQLQueryToolStripMenuItem.Text = "Query Builder"
        '
        'ThemeToolStripMenuItem
        '
        Me.ThemeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ThemeToolStripMenuItem1, Me.RegionToolStripMenuItem, Me.OUTLToolStripMenuItem, Me.ClearToolStripMenuItem, Me.MarkerToolStripMenuItem})
        Me.ThemeToolStripMenuItem.Name = "ThemeToolStripMenuItem"
        Me.ThemeToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.ThemeToolStripMenuItem.Text = "Theme"
        '
        'ThemeToolStripMenuItem1
        '
        Me.ThemeToolStripMenuItem1.Name = "ThemeToolStripMenuItem1"
        Me.ThemeToolStripMenuItem1.Size = New System.Drawing.Size(189, 22)
        Me.ThemeToolStripMenuItem1.Text = "Income & HH Density"
        '
        'RegionToolStripMenuItem
        '
        Me.RegionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IncomeToolStripMenuItem1, Me.HHDensityToolStripMenuItem})
        Me.RegionToolStripMenuItem.Name = "RegionToolStripMenuItem"
        Me.RegionToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.RegionToolStripMenuItem.Text = "Region"
        Me.RegionToolStripMenuItem.Visible = False
        '
        'IncomeToolStripMenuItem1
        '
        Me.IncomeToolStripMenuItem1.Name = "IncomeToolStripMenuItem1"
        Me.IncomeToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.IncomeToolStripMenuItem1.Text = "Income"
        '
        'HHDensityToolStripMenuItem
        '
        Me.HHDensityToolStripMenuItem.Name = "HHDensityToolStripMenuItem"
        Me.HHDensityToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.HHDensityToolStripMenuItem.Text = "HH Density"
        '
        'OUTLToolStripMenuItem
        '
        Me.OUTLToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualToolStripMenuItem, Me.LocationToolStripMenuItem})
        Me.OUTLToolStripMenuItem.Name = "OUTLToolStripMenuItem"
        Me.OUTLToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.OUTLToolStripMenuItem.Text = "OUTL"
        Me.OUTLToolStripMenuItem.Visible = False
        '
        'ActualToolStripMenuItem
        '
        Me.ActualToolStripMenuItem.Name = "ActualToolStripMenuItem"
        Me.ActualToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.ActualToolStripMenuItem.Text = "Actual"
        '
        'LocationToolStripMenuItem
        '
        Me.LocationToolStripMenuItem.Name = "LocationToolStripMenuItem"
        Me.LocationToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.LocationToolStripMenuItem.Text = "Location"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'MarkerToolStripMenuItem
        '
        Me.MarkerToolStripMenuItem.Name = "MarkerToolStripMenuItem"
        Me.MarkerToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MarkerToolStripMenuItem.Text = "Market Hokkaido2009"
        '
        'tsmPricing
        '
        Me.tsmPricing.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarketToolStripMenuItem, Me.ShowZonesToolStripMenuItem, Me.LoadZonesToolStripMenuItem, Me.CleanZonesToolStripMenuItem})
        Me.tsmPricing.Name = "tsmPricing"
        Me.tsmPricing.Size = New System.Drawing.Size(77, 20)
        Me.tsmPricing.Text = "Price Areas"
        '
        'MarketToolStripMenuItem
        '
        Me.MarketToolStripMenuItem.Name = "MarketToolStripMenuItem"
        Me.MarketToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.MarketToolStripMenuItem.Text = "Price Chart"
        '
        'ShowZonesToolStripMenuItem
        '
        Me.ShowZonesToolStripMenuItem.Name = "ShowZonesToolStripMenuItem"
        Me.ShowZonesToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ShowZonesToolStripMenuItem.Text = "Show"
        '
        'LoadZonesToolStripMenuItem
        '
        Me.LoadZonesToolStripMenuItem.Name = "LoadZonesToolStripMenuItem"
        Me.LoadZonesToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.LoadZonesToolStripMenuItem.Text = "Load"
        '
        'CleanZonesToolStripMenuItem
        '
        Me.CleanZonesToolStripMenuItem.Name = "CleanZonesToolStripMenuItem"
        Me.CleanZonesToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.CleanZonesToolStripMenuItem.Text = "Clear"
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TranslationsToolStripMenuItem, Me.RemoteContactToolStripMenuItem, Me.ZIPFilesToolStripMenuItem, Me.FTPUploadToolStripMenuItem, Me.CheckPhotosToolStripMenuItem, Me.IEPatchToolStripMenuItem, Me.FindAddressToolStripMenuItem, Me.RoutingToolStripMenuItem, Me.ChangePasswordToolStripMenuItem})
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        Me.SupportToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SupportToolStripMenuItem.Text = "Support"
        '
        'TranslationsToolStripMenuItem
        '
        Me.TranslationsToolStripMenuItem.Name = "TranslationsToolStripMenuItem"
        Me.TranslationsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.TranslationsToolStripMenuItem.Text = "Translations"
        '
        'RemoteContactToolStripMenuItem
        '
        Me.RemoteContactToolStripMenuItem.Name = "RemoteContactToolStripMenuItem"
        Me.RemoteContactToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.RemoteContactToolStripMenuItem.Text = "Remote Contact"
        '
        'ZIPFilesToolStripMenuItem
        '
        Me.ZIPFilesToolStripMenuItem.Name = "ZIPFilesToolStripMenuItem"
        Me.ZIPFilesToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ZIPFilesToolStripMenuItem.Text = "ZIP files"
        '
        'FTPUploadToolStripMenuItem
        '
        Me.FTPUploadToolStripMenuItem.Name = "FTPUploadToolStripMenuItem"
        Me.FTPUploadToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.FTPUploadToolStripMenuItem.Text = "File Transfer"
        '
        'CheckPhotosToolStripMenuItem
        '
        Me.CheckPhotosToolStripMenuItem.Name = "CheckPhotosToolStripMenuItem"
        Me.CheckPhotosToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.CheckPhotosToolStripMenuItem.Text = "Check Photos"
        Me.CheckPhotosToolStripMenuItem.Visible = False
        '
        'IEPatchToolStripMenuItem
        '
        Me.IEPatchToolStripMenuItem.Name = "IEPatchToolStripMenuItem"
        Me.IEPatchToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.IEPatchToolStripMenuItem.Text = "IE Patch"
        '
        'FindAddressToolStripMenuItem
        '
        Me.FindAddressToolStripMenuItem.Name = "FindAddressToolStripMenuItem"
        Me.FindAddressToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.FindAddressToolStripMenuItem.Text = "Find Address"
        '
        'RoutingToolStripMenuItem
        '
        Me.RoutingToolStripMenuItem.Name = "RoutingToolStripMenuItem"
        Me.RoutingToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.RoutingToolStripMenuItem.Text = "Routing"
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "Change Password"
        '
        'OthersToolStripMenuItem
        '
        Me.OthersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.HelpToolStripMenuItem, Me.SaveWindowAsImageToolStripMenuItem, Me.SaveWindowOnClipboardToolStripMenuItem})
        Me.OthersToolStripMenuItem.Name = "OthersToolStripMenuItem"
        Me.OthersToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.OthersToolStripMenuItem.Text = "Window "
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'SaveWindowAsImageToolStripMenuItem
        '
        Me.SaveWindowAsImageToolStripMenuItem.Name = "SaveWindowAsImageToolStripMenuItem"
        Me.SaveWindowAsImageToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.SaveWindowAsImageToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.SaveWindowAsImageToolStripMenuItem.Text = "Save Window as Image"
        '
        'SaveWindowOnClipboardToolStripMenuItem
        '
        Me.SaveWindowOnClipboardToolStripMenuItem.Name = "SaveWindowOnClipboardToolStripMenuItem"
        Me.SaveWindowOnClipboardToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.SaveWindowOnClipboardToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.SaveWindowOnClipboardToolStripMenuItem.Text = "Copy Window to Clipboard"
        Me.SaveWindowOnClipboardToolStripMenuItem.ToolTipText = "Save window to clipboard"
        '
        'tsmDORVANEX
        '
        Me.tsmDORVANEX.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PRICINGToolStripMenuItem, Me.RunCRToolStripMenuItem, Me.MigrarFromOUTLbkpToOUTlToolStripMenuItem, Me.DistancesToolStripMenuItem, Me.CargarTacticasToolStripMenuItem, Me.CopyTacticToolStripMenuItem, Me.LoadBoundariesToolStripMenuItem, Me.InsertBoundariesFromKmlToolStripMenuItem, Me.PanamaToolStripMenuItem, Me.CheckLatLonFromAddressToolStripMenuItem, Me.ConcaxHullToolStripMenuItem, Me.TAautomatizationToolStripMenuItem, Me.StartPowerPointToolStripMenuItem, Me.IsochroneToolStripMenuItem, Me.StartExcelToolStripMenuItem, Me.MarketQualityControlToolStripMenuItem, Me.CreatePicForTrafficToolStripMenuItem, Me.PopulateFitFromAccessToolStripMenuItem})
        Me.tsmDORVANEX.Name = "tsmDORVANEX"
        Me.tsmDORVANEX.Size = New System.Drawing.Size(42, 20)
        Me.tsmDORVANEX.Text = "DORVANEX"
        '
        'PRICINGToolStripMenuItem
        '
        Me.PRICINGToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateZonesToolStripMenuItem})
        Me.PRICINGToolStripMenuItem.Name = "PRICINGToolStripMenuItem"
        Me.PRICINGToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.PRICINGToolStripMenuItem.Text = "PRICING"
        '
        'CreateZonesToolStripMenuItem
        '
        Me.CreateZonesToolStripMenuItem.Name = "CreateZonesToolStripMenuItem"
        Me.CreateZonesToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CreateZonesToolStripMenuItem.Text = "Create Zones"
        '
        'RunCRToolStripMenuItem
        '
        Me.RunCRToolStripMenuItem.Name = "RunCRToolStripMenuItem"
        Me.RunCRToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.RunCRToolStripMenuItem.Text = "Run CR"
        '
        'MigrarFromOUTLbkpToOUTlToolStripMenuItem
        '
        Me.MigrarFromOUTLbkpToOUTlToolStripMenuItem.Name = "MigrarFromOUTLbkpToOUTlToolStripMenuItem"
        Me.MigrarFromOUTLbkpToOUTlToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.MigrarFromOUTLbkpToOUTlToolStripMenuItem.Text = "Migrar from OUTL_bkp to OUTL"
        '
        'DistancesToolStripMenuItem
        '
        Me.DistancesToolStripMenuItem.Name = "DistancesToolStripMenuItem"
        Me.DistancesToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.DistancesToolStripMenuItem.Text = "Distances"
        '
        'CargarTacticasToolStripMenuItem
        '
        Me.CargarTacticasToolStripMenuItem.Name = "CargarTacticasToolStripMenuItem"
        Me.CargarTacticasToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.CargarTacticasToolStripMenuItem.Text = "cargar tacticas"
        '
        'CopyTacticToolStripMenuItem
        '
        Me.CopyTacticToolStripMenuItem.Name = "CopyTacticToolStripMenuItem"
        Me.CopyTacticToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.CopyTacticToolStripMenuItem.Text = "copy tactic"
        '
        'LoadBoundariesToolStripMenuItem
        '
        Me.LoadBoundariesToolStripMenuItem.Name = "LoadBoundariesToolStripMenuItem"
        Me.LoadBoundariesToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.LoadBoundariesToolStripMenuItem.Text = "load boundaries"
        '
        'InsertBoundariesFromKmlToolStripMenuItem
        '
        Me.InsertBoundariesFromKmlToolStripMenuItem.Name = "InsertBoundariesFromKmlToolStripMenuItem"
        Me.InsertBoundariesFromKmlToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.InsertBoundariesFromKmlToolStripMenuItem.Text = "insert boundaries from kml"
        '
        'PanamaToolStripMenuItem
        '
        Me.PanamaToolStripMenuItem.Name = "PanamaToolStripMenuItem"
        Me.PanamaToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.PanamaToolStripMenuItem.Text = "Panama"
        '
        'CheckLatLonFromAddressToolStripMenuItem
        '
        Me.CheckLatLonFromAddressToolStripMenuItem.Name = "CheckLatLonFromAddressToolStripMenuItem"
        Me.CheckLatLonFromAddressToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.CheckLatLonFromAddressToolStripMenuItem.Text = "Check Lat Lon from Address"
        '
        'ConcaxHullToolStripMenuItem
        '
        Me.ConcaxHullToolStripMenuItem.Name = "ConcaxHullToolStripMenuItem"
        Me.ConcaxHullToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ConcaxHullToolStripMenuItem.Text = "Concax hull"
        '
        'TAautomatizationToolStripMenuItem
        '
        Me.TAautomatizationToolStripMenuItem.Name = "TAautomatizationToolStripMenuItem"
        Me.TAautomatizationToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.TAautomatizationToolStripMenuItem.Text = "TA Automatization"
        '
        'StartPowerPointToolStripMenuItem
        '
        Me.StartPowerPointToolStripMenuItem.Name = "StartPowerPointToolStripMenuItem"
        Me.StartPowerPointToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.StartPowerPointToolStripMenuItem.Text = "Start Power Point"
        '
        'IsochroneToolStripMenuItem
        '
        Me.IsochroneToolStripMenuItem.Name = "IsochroneToolStripMenuItem"
        Me.IsochroneToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.IsochroneToolStripMenuItem.Text = "Isochrone"
        '
        'StartExcelToolStripMenuItem
        '
        Me.StartExcelToolStripMenuItem.Name = "StartExcelToolStripMenuItem"
        Me.StartExcelToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.StartExcelToolStripMenuItem.Text = "Start Excel"
        '
        'MarketQualityControlToolStripMenuItem
        '
        Me.MarketQualityControlToolStripMenuItem.Name = "MarketQualityControlToolStripMenuItem"
        Me.MarketQualityControlToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.MarketQualityControlToolStripMenuItem.Text = "Market Quality Control"
        '
        'CreatePicForTrafficToolStripMenuItem
        '
        Me.CreatePicForTrafficToolStripMenuItem.Name = "CreatePicForTrafficToolStripMenuItem"
        Me.CreatePicForTrafficToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.CreatePicForTrafficToolStripMenuItem.Text = "Create Pic for Traffic"
        '
        'PopulateFitFromAccessToolStripMenuItem
        '
        Me.PopulateFitFromAccessToolStripMenuItem.Name = "PopulateFitFromAccessToolStripMenuItem"
        Me.PopulateFitFromAccessToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.PopulateFitFromAccessToolStripMenuItem.Text = "Populate Fit from Access"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1247, 25)
        Me.ToolStrip1.TabIndex = 90
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton2, Me.ToolStripButton1, Me.tsZoomMas, Me.tsZoom21, Me.tsZoom20, Me.tsZoom19, Me.tsZoom18, Me.tsZoom17, Me.tsZoom16, Me.tsZoom15, Me.tsZoom14, Me.tsZoom13, Me.tsZoom12, Me.tsZoom11, Me.tsZoom10, Me.tsZoom9, Me.tsZoom8, Me.tsZoom7, Me.tsZoom6, Me.tsZoom5, Me.tsZoom4, Me.tsZoom3, Me.tsZoom2, Me.tsZoom1, Me.tsZoomMenos})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 49)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(24, 582)
        Me.ToolStrip2.TabIndex = 91
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Enabled = False
        Me.ToolStripButton2.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(21, 19)
        Me.ToolStripButton2.Tag = ""
        Me.ToolStripButton2.Text = " "
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton1.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(21, 19)
        Me.ToolStripButton1.Tag = ""
        Me.ToolStripButton1.Text = " "
        '
        'tsZoomMas
        '
        Me.tsZoomMas.BackColor = System.Drawing.SystemColors.Control
        Me.tsZoomMas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsZoomMas.ForeColor = System.Drawing.Color.White
        Me.tsZoomMas.Image = CType(resources.GetObject("tsZoomMas.Image"), System.Drawing.Image)
        Me.tsZoomMas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoomMas.Name = "tsZoomMas"
        Me.tsZoomMas.Size = New System.Drawing.Size(21, 20)
        Me.tsZoomMas.Tag = "+"
        Me.tsZoomMas.Text = "+"
        Me.tsZoomMas.ToolTipText = "Zoom 21"
        '
        'tsZoom21
        '
        Me.tsZoom21.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom21.ForeColor = System.Drawing.Color.White
        Me.tsZoom21.Image = CType(resources.GetObject("tsZoom21.Image"), System.Drawing.Image)
        Me.tsZoom21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom21.Name = "tsZoom21"
        Me.tsZoom21.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom21.Tag = "21"
        Me.tsZoom21.Text = "21"
        Me.tsZoom21.ToolTipText = "Zoom 21"
        '
        'tsZoom20
        '
        Me.tsZoom20.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom20.ForeColor = System.Drawing.Color.White
        Me.tsZoom20.Image = CType(resources.GetObject("tsZoom20.Image"), System.Drawing.Image)
        Me.tsZoom20.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom20.Name = "tsZoom20"
        Me.tsZoom20.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom20.Tag = "20"
        Me.tsZoom20.Text = "20"
        Me.tsZoom20.ToolTipText = "Zoom 20"
        '
        'tsZoom19
        '
        Me.tsZoom19.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom19.ForeColor = System.Drawing.Color.White
        Me.tsZoom19.Image = CType(resources.GetObject("tsZoom19.Image"), System.Drawing.Image)
        Me.tsZoom19.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom19.Name = "tsZoom19"
        Me.tsZoom19.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom19.Tag = "19"
        Me.tsZoom19.Text = "19"
        Me.tsZoom19.ToolTipText = "Zoom 19"
        '
        'tsZoom18
        '
        Me.tsZoom18.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom18.ForeColor = System.Drawing.Color.White
        Me.tsZoom18.Image = CType(resources.GetObject("tsZoom18.Image"), System.Drawing.Image)
        Me.tsZoom18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom18.Name = "tsZoom18"
        Me.tsZoom18.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom18.Tag = "18"
        Me.tsZoom18.Text = "18"
        Me.tsZoom18.ToolTipText = "Zoom 18"
        '
        'tsZoom17
        '
        Me.tsZoom17.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom17.ForeColor = System.Drawing.Color.White
        Me.tsZoom17.Image = CType(resources.GetObject("tsZoom17.Image"), System.Drawing.Image)
        Me.tsZoom17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom17.Name = "tsZoom17"
        Me.tsZoom17.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom17.Tag = "17"
        Me.tsZoom17.Text = "17"
        Me.tsZoom17.ToolTipText = "Zoom 17"
        '
        'tsZoom16
        '
        Me.tsZoom16.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom16.ForeColor = System.Drawing.Color.White
        Me.tsZoom16.Image = CType(resources.GetObject("tsZoom16.Image"), System.Drawing.Image)
        Me.tsZoom16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom16.Name = "tsZoom16"
        Me.tsZoom16.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom16.Tag = "16"
        Me.tsZoom16.Text = "16"
        Me.tsZoom16.ToolTipText = "Zoom 16"
        '
        'tsZoom15
        '
        Me.tsZoom15.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom15.ForeColor = System.Drawing.Color.White
        Me.tsZoom15.Image = CType(resources.GetObject("tsZoom15.Image"), System.Drawing.Image)
        Me.tsZoom15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom15.Name = "tsZoom15"
        Me.tsZoom15.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom15.Tag = "15"
        Me.tsZoom15.Text = "15"
        Me.tsZoom15.ToolTipText = "Zoom 15"
        '
        'tsZoom14
        '
        Me.tsZoom14.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom14.ForeColor = System.Drawing.Color.White
        Me.tsZoom14.Image = CType(resources.GetObject("tsZoom14.Image"), System.Drawing.Image)
        Me.tsZoom14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom14.Name = "tsZoom14"
        Me.tsZoom14.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom14.Text = "14"
        Me.tsZoom14.ToolTipText = "Zoom 14"
        '
        'tsZoom13
        '
        Me.tsZoom13.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom13.ForeColor = System.Drawing.Color.White
        Me.tsZoom13.Image = CType(resources.GetObject("tsZoom13.Image"), System.Drawing.Image)
        Me.tsZoom13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom13.Name = "tsZoom13"
        Me.tsZoom13.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom13.Text = "13"
        Me.tsZoom13.ToolTipText = "Zoom 13"
        '
        'tsZoom12
        '
        Me.tsZoom12.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom12.ForeColor = System.Drawing.Color.White
        Me.tsZoom12.Image = CType(resources.GetObject("tsZoom12.Image"), System.Drawing.Image)
        Me.tsZoom12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom12.Name = "tsZoom12"
        Me.tsZoom12.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom12.Text = "12"
        Me.tsZoom12.ToolTipText = "Zoom 12"
        '
        'tsZoom11
        '
        Me.tsZoom11.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom11.ForeColor = System.Drawing.Color.White
        Me.tsZoom11.Image = CType(resources.GetObject("tsZoom11.Image"), System.Drawing.Image)
        Me.tsZoom11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom11.Name = "tsZoom11"
        Me.tsZoom11.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom11.Text = "11"
        Me.tsZoom11.ToolTipText = "Zoom 11"
        '
        'tsZoom10
        '
        Me.tsZoom10.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom10.ForeColor = System.Drawing.Color.White
        Me.tsZoom10.Image = CType(resources.GetObject("tsZoom10.Image"), System.Drawing.Image)
        Me.tsZoom10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom10.Name = "tsZoom10"
        Me.tsZoom10.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom10.Text = "10"
        Me.tsZoom10.ToolTipText = "Zoom 10"
        '
        'tsZoom9
        '
        Me.tsZoom9.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom9.ForeColor = System.Drawing.Color.White
        Me.tsZoom9.Image = CType(resources.GetObject("tsZoom9.Image"), System.Drawing.Image)
        Me.tsZoom9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom9.Name = "tsZoom9"
        Me.tsZoom9.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom9.Text = "9"
        Me.tsZoom9.ToolTipText = "Zoom 9"
        '
        'tsZoom8
        '
        Me.tsZoom8.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom8.ForeColor = System.Drawing.Color.White
        Me.tsZoom8.Image = CType(resources.GetObject("tsZoom8.Image"), System.Drawing.Image)
        Me.tsZoom8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom8.Name = "tsZoom8"
        Me.tsZoom8.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom8.Text = "8"
        Me.tsZoom8.ToolTipText = "Zoom 8"
        '
        'tsZoom7
        '
        Me.tsZoom7.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom7.ForeColor = System.Drawing.Color.White
        Me.tsZoom7.Image = CType(resources.GetObject("tsZoom7.Image"), System.Drawing.Image)
        Me.tsZoom7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom7.Name = "tsZoom7"
        Me.tsZoom7.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom7.Text = "7"
        Me.tsZoom7.ToolTipText = "Zoom 7"
        '
        'tsZoom6
        '
        Me.tsZoom6.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom6.ForeColor = System.Drawing.Color.White
        Me.tsZoom6.Image = CType(resources.GetObject("tsZoom6.Image"), System.Drawing.Image)
        Me.tsZoom6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom6.Name = "tsZoom6"
        Me.tsZoom6.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom6.Text = "6"
        Me.tsZoom6.ToolTipText = "Zoom 6"
        '
        'tsZoom5
        '
        Me.tsZoom5.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom5.ForeColor = System.Drawing.Color.White
        Me.tsZoom5.Image = CType(resources.GetObject("tsZoom5.Image"), System.Drawing.Image)
        Me.tsZoom5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom5.Name = "tsZoom5"
        Me.tsZoom5.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom5.Tag = "5"
        Me.tsZoom5.Text = "5"
        Me.tsZoom5.ToolTipText = "Zoom 5"
        '
        'tsZoom4
        '
        Me.tsZoom4.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom4.ForeColor = System.Drawing.Color.White
        Me.tsZoom4.Image = CType(resources.GetObject("tsZoom4.Image"), System.Drawing.Image)
        Me.tsZoom4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom4.Name = "tsZoom4"
        Me.tsZoom4.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom4.Tag = "4"
        Me.tsZoom4.Text = "4"
        Me.tsZoom4.ToolTipText = "Zoom 4"
        '
        'tsZoom3
        '
        Me.tsZoom3.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom3.ForeColor = System.Drawing.Color.White
        Me.tsZoom3.Image = CType(resources.GetObject("tsZoom3.Image"), System.Drawing.Image)
        Me.tsZoom3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom3.Name = "tsZoom3"
        Me.tsZoom3.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom3.Tag = "3"
        Me.tsZoom3.Text = "3"
        Me.tsZoom3.ToolTipText = "Zoom 3"
        '
        'tsZoom2
        '
        Me.tsZoom2.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom2.ForeColor = System.Drawing.Color.White
        Me.tsZoom2.Image = CType(resources.GetObject("tsZoom2.Image"), System.Drawing.Image)
        Me.tsZoom2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom2.Name = "tsZoom2"
        Me.tsZoom2.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom2.Tag = "2"
        Me.tsZoom2.Text = "2"
        Me.tsZoom2.ToolTipText = "Zoom 2"
        '
        'tsZoom1
        '
        Me.tsZoom1.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom1.ForeColor = System.Drawing.Color.White
        Me.tsZoom1.Image = CType(resources.GetObject("tsZoom1.Image"), System.Drawing.Image)
        Me.tsZoom1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom1.Name = "tsZoom1"
        Me.tsZoom1.Size = New System.Drawing.Size(21, 19)
        Me.tsZoom1.Tag = "1"
        Me.tsZoom1.Text = "1"
        Me.tsZoom1.ToolTipText = "Zoom 1"
        '
        'tsZoomMenos
        '
        Me.tsZoomMenos.BackColor = System.Drawing.SystemColors.Control
        Me.tsZoomMenos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsZoomMenos.ForeColor = System.Drawing.Color.White
        Me.tsZoomMenos.Image = CType(resources.GetObject("tsZoomMenos.Image"), System.Drawing.Image)
        Me.tsZoomMenos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoomMenos.Name = "tsZoomMenos"
        Me.tsZoomMenos.Size = New System.Drawing.Size(21, 20)
        Me.tsZoomMenos.Tag = "-"
        Me.tsZoomMenos.Text = "-"
        Me.tsZoomMenos.ToolTipText = "Zoom -"
        '
        'chbDragTraffic
        '
        Me.chbDragTraffic.AutoSize = True
        Me.chbDragTraffic.Location = New System.Drawing.Point(1000, 3)
        Me.chbDragTraffic.Name = "chbDragTraffic"
        Me.chbDragTraffic.Size = New System.Drawing.Size(77, 17)
        Me.chbDragTraffic.TabIndex = 93
        Me.chbDragTraffic.Text = "Edit Traffic"
        Me.chbDragTraffic.UseVisualStyleBackColor = True
        Me.chbDragTraffic.Visible = False
        '
        'chbNewTraffic
        '
        Me.chbNewTraffic.AutoSize = True
        Me.chbNewTraffic.Location = New System.Drawing.Point(918, 3)
        Me.chbNewTraffic.Name = "chbNewTraffic"
        Me.chbNewTraffic.Size = New System.Drawing.Size(81, 17)
        Me.chbNewTraffic.TabIndex = 98
        Me.chbNewTraffic.Text = "New Traffic"
        Me.chbNewTraffic.UseVisualStyleBackColor = True
        '
        'chbNewOUTL
        '
        Me.chbNewOUTL.AutoSize = True
        Me.chbNewOUTL.Location = New System.Drawing.Point(445, 3)
        Me.chbNewOUTL.Name = "chbNewOUTL"
        Me.chbNewOUTL.Size = New System.Drawing.Size(79, 17)
        Me.chbNewOUTL.TabIndex = 100
        Me.chbNewOUTL.Text = "New Outlet"
        Me.chbNewOUTL.UseVisualStyleBackColor = True
        '
        'chbDragOUTL
        '
        Me.chbDragOUTL.AutoSize = True
        Me.chbDragOUTL.Location = New System.Drawing.Point(713, 3)
        Me.chbDragOUTL.Name = "chbDragOUTL"
        Me.chbDragOUTL.Size = New System.Drawing.Size(80, 17)
        Me.chbDragOUTL.TabIndex = 101
        Me.chbDragOUTL.Text = "Drag Outlet"
        Me.chbDragOUTL.UseVisualStyleBackColor = True
        '
        'chbOrderTraffic
        '
        Me.chbOrderTraffic.AutoSize = True
        Me.chbOrderTraffic.Location = New System.Drawing.Point(1073, 3)
        Me.chbOrderTraffic.Name = "chbOrderTraffic"
        Me.chbOrderTraffic.Size = New System.Drawing.Size(85, 17)
        Me.chbOrderTraffic.TabIndex = 106
        Me.chbOrderTraffic.Text = "Order Traffic"
        Me.chbOrderTraffic.UseVisualStyleBackColor = True
        Me.chbOrderTraffic.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(18, 47)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(200, 19)
        Me.ListBox1.TabIndex = 105
        Me.ListBox1.Visible = False
        '
        'ComboIconOUTL
        '
        Me.ComboIconOUTL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboIconOUTL.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboIconOUTL.FormattingEnabled = True
        Me.ComboIconOUTL.Location = New System.Drawing.Point(18, 24)
        Me.ComboIconOUTL.Name = "ComboIconOUTL"
        Me.ComboIconOUTL.Size = New System.Drawing.Size(200, 21)
        Me.ComboIconOUTL.TabIndex = 52
        '
        'form1
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1247, 653)
        Me.Controls.Add(Me.chbOrderTraffic)
        Me.Controls.Add(Me.chbDragOUTL)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.chbNewOUTL)
        Me.Controls.Add(Me.chbNewTraffic)
        Me.Controls.Add(Me.chbDragTraffic)
        Me.Controls.Add(Me.chTraffic)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.chbIsocrome)
        Me.Controls.Add(Me.chbDistanceCalculator)
        Me.Controls.Add(Me.cbPlotPoly)
        Me.Controls.Add(Me.chbPTA)
        Me.Controls.Add(Me.cboActions)
        Me.Controls.Add(Me.butChileBoliche)
        Me.Controls.Add(Me.butOpenOldXLS)
        Me.Controls.Add(Me.txtOpenOldXLSfile)
        Me.Controls.Add(Me.butOpen)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MapView)
        Me.Controls.Add(Me.ComboIconOUTL)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DORVANEX Analizer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
