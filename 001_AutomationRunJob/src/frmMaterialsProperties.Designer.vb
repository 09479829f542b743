Partial Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaterialsProperties))
        Me.lblMaterialDesc = New System.Windows.Forms.Label()
        Me.lblMaterialCode = New System.Windows.Forms.Label()
        Me.lblMaterialHandlingCode = New System.Windows.Forms.Label()
        Me.lblXDim = New System.Windows.Forms.Label()
        Me.lblYDim = New System.Windows.Forms.Label()
        Me.txtMatDesc = New System.Windows.Forms.TextBox()
        Me.txtMatCode = New System.Windows.Forms.TextBox()
        Me.txtMatHandlingCode = New System.Windows.Forms.TextBox()
        Me.txtXDim = New System.Windows.Forms.TextBox()
        Me.txtYDim = New System.Windows.Forms.TextBox()
        Me.txtZDim = New System.Windows.Forms.TextBox()
        Me.lblZDim = New System.Windows.Forms.Label()
        Me.gbMaterialRotation = New System.Windows.Forms.GroupBox()
        Me.optRotationGrain = New System.Windows.Forms.RadioButton()
        Me.optRotationNo = New System.Windows.Forms.RadioButton()
        Me.optRotationAllow = New System.Windows.Forms.RadioButton()
        Me.txtBEdgeAllowance = New System.Windows.Forms.TextBox()
        Me.lblBEdgeAllowance = New System.Windows.Forms.Label()
        Me.lblTEdgeAllowance = New System.Windows.Forms.Label()
        Me.txtTEdgeAllowance = New System.Windows.Forms.TextBox()
        Me.lblREdgeAllowance = New System.Windows.Forms.Label()
        Me.txtREdgeAllowance = New System.Windows.Forms.TextBox()
        Me.lblLEdgeAllowance = New System.Windows.Forms.Label()
        Me.lblBridgeWidth = New System.Windows.Forms.Label()
        Me.txtLEdgeAllowance = New System.Windows.Forms.TextBox()
        Me.txtBridgeWidth = New System.Windows.Forms.TextBox()
        Me.gbMaterialAttributes = New System.Windows.Forms.GroupBox()
        Me.txtAttribute5 = New System.Windows.Forms.TextBox()
        Me.txtAttribute4 = New System.Windows.Forms.TextBox()
        Me.txtAttribute3 = New System.Windows.Forms.TextBox()
        Me.txtAttribute2 = New System.Windows.Forms.TextBox()
        Me.txtAttribute1 = New System.Windows.Forms.TextBox()
        Me.lblAttribute5 = New System.Windows.Forms.Label()
        Me.lblAttribute4 = New System.Windows.Forms.Label()
        Me.lblAttribute3 = New System.Windows.Forms.Label()
        Me.lblAttribute2 = New System.Windows.Forms.Label()
        Me.lblAttribute1 = New System.Windows.Forms.Label()
        Me.txtMinDropOff = New System.Windows.Forms.TextBox()
        Me.lblMinScrapDropOff = New System.Windows.Forms.Label()
        Me.chkCutScrap = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpScrapManager = New System.Windows.Forms.TabPage()
        Me.dgScraps = New System.Windows.Forms.DataGridView()
        Me.cmnuScrap = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ScrapMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuScrap_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuScrap_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbAddScrap = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteScrap = New System.Windows.Forms.ToolStripButton()
        Me.tpMatKnowRelation = New System.Windows.Forms.TabPage()
        Me.dgCrossRefs = New System.Windows.Forms.DataGridView()
        Me.cmnuCrossRef = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuCrossRef_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCrossRef_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbDeleteMatCrossRef = New System.Windows.Forms.ToolStrip()
        Me.tsbAddCrossRef = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteCrossRef = New System.Windows.Forms.ToolStripButton()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblJobsPerCart = New System.Windows.Forms.Label()
        Me.lblOpenCartThreshold = New System.Windows.Forms.Label()
        Me.lblQty = New System.Windows.Forms.Label()
        Me.lblPriority = New System.Windows.Forms.Label()
        Me.gbScrapManagement = New System.Windows.Forms.GroupBox()
        Me.txtScrapCutDistanceFromPart = New System.Windows.Forms.TextBox()
        Me.lblScrapCutDistFromPart = New System.Windows.Forms.Label()
        Me.chkInventoryScrap = New System.Windows.Forms.CheckBox()
        Me.chkUseScrap = New System.Windows.Forms.CheckBox()
        Me.chkZ0IsTop = New System.Windows.Forms.CheckBox()
        Me.lblIrregularEdgeAllowance = New System.Windows.Forms.Label()
        Me.txtIrEdgeAllowance = New System.Windows.Forms.TextBox()
        Me.tcAdvancedNesting = New System.Windows.Forms.TabControl()
        Me.tpAlternateMaterials = New System.Windows.Forms.TabPage()
        Me.dgvAlternateStock = New System.Windows.Forms.DataGridView()
        Me.cmnuAltSizes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuAltSizes_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAltSizes_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsbAddAltSize = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteAltSize = New System.Windows.Forms.ToolStripButton()
        Me.gbMSC = New System.Windows.Forms.GroupBox()
        Me.chkAltMats_DecreaseQty = New System.Windows.Forms.CheckBox()
        Me.optMSC_BestPrice = New System.Windows.Forms.RadioButton()
        Me.optMSC_BestYield = New System.Windows.Forms.RadioButton()
        Me.optMSC_Priority = New System.Windows.Forms.RadioButton()
        Me.gbStockDimensions = New System.Windows.Forms.GroupBox()
        Me.txtPriority = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtCost = New System.Windows.Forms.TextBox()
        Me.lblCost = New System.Windows.Forms.Label()
        Me.txtOpenCartThreshold = New System.Windows.Forms.TextBox()
        Me.txtJobsPerCart = New System.Windows.Forms.TextBox()
        Me.gbEdgeAllowances = New System.Windows.Forms.GroupBox()
        Me.gbMaterialRotation.SuspendLayout()
        Me.gbMaterialAttributes.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpScrapManager.SuspendLayout()
        CType(Me.dgScraps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuScrap.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tpMatKnowRelation.SuspendLayout()
        CType(Me.dgCrossRefs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuCrossRef.SuspendLayout()
        Me.tsbDeleteMatCrossRef.SuspendLayout()
        Me.gbScrapManagement.SuspendLayout()
        Me.tcAdvancedNesting.SuspendLayout()
        Me.tpAlternateMaterials.SuspendLayout()
        CType(Me.dgvAlternateStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAltSizes.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.gbMSC.SuspendLayout()
        Me.gbStockDimensions.SuspendLayout()
        Me.gbEdgeAllowances.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMaterialDesc
        '
        Me.lblMaterialDesc.Location = New System.Drawing.Point(3, 15)
        Me.lblMaterialDesc.Name = "lblMaterialDesc"
        Me.lblMaterialDesc.Size = New System.Drawing.Size(117, 13)
        Me.lblMaterialDesc.TabIndex = 0
        Me.lblMaterialDesc.Text = "Material Description"
        '
        'lblMaterialCode
        '
        Me.lblMaterialCode.Location = New System.Drawing.Point(3, 45)
        Me.lblMaterialCode.Name = "lblMaterialCode"
        Me.lblMaterialCode.Size = New System.Drawing.Size(81, 13)
        Me.lblMaterialCode.TabIndex = 2
        Me.lblMaterialCode.Text = "Material Code"
        '
        'lblMaterialHandlingCode
        '
        Me.lblMaterialHandlingCode.Location = New System.Drawing.Point(206, 45)
        Me.lblMaterialHandlingCode.Name = "lblMaterialHandlingCode"
        Me.lblMaterialHandlingCode.Size = New System.Drawing.Size(137, 20)
        Me.lblMaterialHandlingCode.TabIndex = 4
        Me.lblMaterialHandlingCode.Text = "Material Handling Code"
        '
        'lblXDim
        '
        Me.lblXDim.Location = New System.Drawing.Point(7, 38)
        Me.lblXDim.Name = "lblXDim"
        Me.lblXDim.Size = New System.Drawing.Size(116, 13)
        Me.lblXDim.TabIndex = 2
        Me.lblXDim.Text = "Sheet Stock X Dim"
        '
        'lblYDim
        '
        Me.lblYDim.Location = New System.Drawing.Point(6, 16)
        Me.lblYDim.Name = "lblYDim"
        Me.lblYDim.Size = New System.Drawing.Size(116, 13)
        Me.lblYDim.TabIndex = 0
        Me.lblYDim.Text = "Sheet Stock Y Dim"
        '
        'txtMatDesc
        '
        Me.txtMatDesc.Location = New System.Drawing.Point(127, 12)
        Me.txtMatDesc.MaxLength = 254
        Me.txtMatDesc.Name = "txtMatDesc"
        Me.txtMatDesc.Size = New System.Drawing.Size(854, 20)
        Me.txtMatDesc.TabIndex = 1
        '
        'txtMatCode
        '
        Me.txtMatCode.Location = New System.Drawing.Point(90, 42)
        Me.txtMatCode.MaxLength = 8
        Me.txtMatCode.Name = "txtMatCode"
        Me.txtMatCode.Size = New System.Drawing.Size(85, 20)
        Me.txtMatCode.TabIndex = 3
        '
        'txtMatHandlingCode
        '
        Me.txtMatHandlingCode.Location = New System.Drawing.Point(340, 42)
        Me.txtMatHandlingCode.MaxLength = 4
        Me.txtMatHandlingCode.Name = "txtMatHandlingCode"
        Me.txtMatHandlingCode.Size = New System.Drawing.Size(47, 20)
        Me.txtMatHandlingCode.TabIndex = 5
        '
        'txtXDim
        '
        Me.txtXDim.Location = New System.Drawing.Point(137, 35)
        Me.txtXDim.Name = "txtXDim"
        Me.txtXDim.Size = New System.Drawing.Size(45, 20)
        Me.txtXDim.TabIndex = 3
        '
        'txtYDim
        '
        Me.txtYDim.Location = New System.Drawing.Point(137, 13)
        Me.txtYDim.Name = "txtYDim"
        Me.txtYDim.Size = New System.Drawing.Size(45, 20)
        Me.txtYDim.TabIndex = 1
        '
        'txtZDim
        '
        Me.txtZDim.Location = New System.Drawing.Point(137, 57)
        Me.txtZDim.Name = "txtZDim"
        Me.txtZDim.Size = New System.Drawing.Size(45, 20)
        Me.txtZDim.TabIndex = 5
        '
        'lblZDim
        '
        Me.lblZDim.Location = New System.Drawing.Point(6, 60)
        Me.lblZDim.Name = "lblZDim"
        Me.lblZDim.Size = New System.Drawing.Size(117, 13)
        Me.lblZDim.TabIndex = 4
        Me.lblZDim.Text = "Thickness"
        '
        'gbMaterialRotation
        '
        Me.gbMaterialRotation.Controls.Add(Me.optRotationGrain)
        Me.gbMaterialRotation.Controls.Add(Me.optRotationNo)
        Me.gbMaterialRotation.Controls.Add(Me.optRotationAllow)
        Me.gbMaterialRotation.Location = New System.Drawing.Point(663, 87)
        Me.gbMaterialRotation.Name = "gbMaterialRotation"
        Me.gbMaterialRotation.Size = New System.Drawing.Size(151, 131)
        Me.gbMaterialRotation.TabIndex = 8
        Me.gbMaterialRotation.TabStop = False
        Me.gbMaterialRotation.Text = "Material Rotation"
        '
        'optRotationGrain
        '
        Me.optRotationGrain.AutoSize = True
        Me.optRotationGrain.Location = New System.Drawing.Point(6, 61)
        Me.optRotationGrain.Name = "optRotationGrain"
        Me.optRotationGrain.Size = New System.Drawing.Size(129, 17)
        Me.optRotationGrain.TabIndex = 2
        Me.optRotationGrain.TabStop = True
        Me.optRotationGrain.Text = "Grain Rotation (0 180)"
        Me.optRotationGrain.UseVisualStyleBackColor = True
        '
        'optRotationNo
        '
        Me.optRotationNo.AutoSize = True
        Me.optRotationNo.Location = New System.Drawing.Point(6, 40)
        Me.optRotationNo.Name = "optRotationNo"
        Me.optRotationNo.Size = New System.Drawing.Size(119, 17)
        Me.optRotationNo.TabIndex = 1
        Me.optRotationNo.TabStop = True
        Me.optRotationNo.Text = "No Part Rotation (0)"
        Me.optRotationNo.UseVisualStyleBackColor = True
        '
        'optRotationAllow
        '
        Me.optRotationAllow.AutoSize = True
        Me.optRotationAllow.Location = New System.Drawing.Point(6, 19)
        Me.optRotationAllow.Name = "optRotationAllow"
        Me.optRotationAllow.Size = New System.Drawing.Size(135, 17)
        Me.optRotationAllow.TabIndex = 0
        Me.optRotationAllow.TabStop = True
        Me.optRotationAllow.Text = "Allow Part Rotation (All)"
        Me.optRotationAllow.UseVisualStyleBackColor = True
        '
        'txtBEdgeAllowance
        '
        Me.txtBEdgeAllowance.Location = New System.Drawing.Point(185, 79)
        Me.txtBEdgeAllowance.Name = "txtBEdgeAllowance"
        Me.txtBEdgeAllowance.Size = New System.Drawing.Size(45, 20)
        Me.txtBEdgeAllowance.TabIndex = 7
        '
        'lblBEdgeAllowance
        '
        Me.lblBEdgeAllowance.Location = New System.Drawing.Point(6, 82)
        Me.lblBEdgeAllowance.Name = "lblBEdgeAllowance"
        Me.lblBEdgeAllowance.Size = New System.Drawing.Size(139, 13)
        Me.lblBEdgeAllowance.TabIndex = 6
        Me.lblBEdgeAllowance.Text = "Bottom Edge Allowance"
        '
        'lblTEdgeAllowance
        '
        Me.lblTEdgeAllowance.Location = New System.Drawing.Point(6, 60)
        Me.lblTEdgeAllowance.Name = "lblTEdgeAllowance"
        Me.lblTEdgeAllowance.Size = New System.Drawing.Size(128, 13)
        Me.lblTEdgeAllowance.TabIndex = 4
        Me.lblTEdgeAllowance.Text = "Top Edge Allowance"
        '
        'txtTEdgeAllowance
        '
        Me.txtTEdgeAllowance.Location = New System.Drawing.Point(185, 57)
        Me.txtTEdgeAllowance.Name = "txtTEdgeAllowance"
        Me.txtTEdgeAllowance.Size = New System.Drawing.Size(45, 20)
        Me.txtTEdgeAllowance.TabIndex = 5
        '
        'lblREdgeAllowance
        '
        Me.lblREdgeAllowance.Location = New System.Drawing.Point(6, 38)
        Me.lblREdgeAllowance.Name = "lblREdgeAllowance"
        Me.lblREdgeAllowance.Size = New System.Drawing.Size(128, 13)
        Me.lblREdgeAllowance.TabIndex = 2
        Me.lblREdgeAllowance.Text = "Right Edge Allowance"
        '
        'txtREdgeAllowance
        '
        Me.txtREdgeAllowance.Location = New System.Drawing.Point(185, 35)
        Me.txtREdgeAllowance.Name = "txtREdgeAllowance"
        Me.txtREdgeAllowance.Size = New System.Drawing.Size(45, 20)
        Me.txtREdgeAllowance.TabIndex = 3
        '
        'lblLEdgeAllowance
        '
        Me.lblLEdgeAllowance.Location = New System.Drawing.Point(6, 16)
        Me.lblLEdgeAllowance.Name = "lblLEdgeAllowance"
        Me.lblLEdgeAllowance.Size = New System.Drawing.Size(173, 17)
        Me.lblLEdgeAllowance.TabIndex = 0
        Me.lblLEdgeAllowance.Text = "Left Stock Edge Allowance"
        '
        'lblBridgeWidth
        '
        Me.lblBridgeWidth.Location = New System.Drawing.Point(8, 82)
        Me.lblBridgeWidth.Name = "lblBridgeWidth"
        Me.lblBridgeWidth.Size = New System.Drawing.Size(116, 13)
        Me.lblBridgeWidth.TabIndex = 6
        Me.lblBridgeWidth.Text = "Bridge Width"
        '
        'txtLEdgeAllowance
        '
        Me.txtLEdgeAllowance.Location = New System.Drawing.Point(185, 13)
        Me.txtLEdgeAllowance.Name = "txtLEdgeAllowance"
        Me.txtLEdgeAllowance.Size = New System.Drawing.Size(45, 20)
        Me.txtLEdgeAllowance.TabIndex = 1
        '
        'txtBridgeWidth
        '
        Me.txtBridgeWidth.Location = New System.Drawing.Point(137, 79)
        Me.txtBridgeWidth.Name = "txtBridgeWidth"
        Me.txtBridgeWidth.Size = New System.Drawing.Size(45, 20)
        Me.txtBridgeWidth.TabIndex = 7
        '
        'gbMaterialAttributes
        '
        Me.gbMaterialAttributes.Controls.Add(Me.txtAttribute5)
        Me.gbMaterialAttributes.Controls.Add(Me.txtAttribute4)
        Me.gbMaterialAttributes.Controls.Add(Me.txtAttribute3)
        Me.gbMaterialAttributes.Controls.Add(Me.txtAttribute2)
        Me.gbMaterialAttributes.Controls.Add(Me.txtAttribute1)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute5)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute4)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute3)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute2)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute1)
        Me.gbMaterialAttributes.Location = New System.Drawing.Point(816, 87)
        Me.gbMaterialAttributes.Name = "gbMaterialAttributes"
        Me.gbMaterialAttributes.Size = New System.Drawing.Size(173, 131)
        Me.gbMaterialAttributes.TabIndex = 9
        Me.gbMaterialAttributes.TabStop = False
        Me.gbMaterialAttributes.Text = "Material Attributes"
        '
        'txtAttribute5
        '
        Me.txtAttribute5.Location = New System.Drawing.Point(92, 101)
        Me.txtAttribute5.MaxLength = 50
        Me.txtAttribute5.Name = "txtAttribute5"
        Me.txtAttribute5.Size = New System.Drawing.Size(73, 20)
        Me.txtAttribute5.TabIndex = 9
        '
        'txtAttribute4
        '
        Me.txtAttribute4.Location = New System.Drawing.Point(92, 79)
        Me.txtAttribute4.MaxLength = 50
        Me.txtAttribute4.Name = "txtAttribute4"
        Me.txtAttribute4.Size = New System.Drawing.Size(73, 20)
        Me.txtAttribute4.TabIndex = 7
        '
        'txtAttribute3
        '
        Me.txtAttribute3.Location = New System.Drawing.Point(92, 56)
        Me.txtAttribute3.MaxLength = 50
        Me.txtAttribute3.Name = "txtAttribute3"
        Me.txtAttribute3.Size = New System.Drawing.Size(73, 20)
        Me.txtAttribute3.TabIndex = 5
        '
        'txtAttribute2
        '
        Me.txtAttribute2.Location = New System.Drawing.Point(92, 35)
        Me.txtAttribute2.MaxLength = 50
        Me.txtAttribute2.Name = "txtAttribute2"
        Me.txtAttribute2.Size = New System.Drawing.Size(73, 20)
        Me.txtAttribute2.TabIndex = 3
        '
        'txtAttribute1
        '
        Me.txtAttribute1.Location = New System.Drawing.Point(92, 13)
        Me.txtAttribute1.MaxLength = 50
        Me.txtAttribute1.Name = "txtAttribute1"
        Me.txtAttribute1.Size = New System.Drawing.Size(73, 20)
        Me.txtAttribute1.TabIndex = 1
        '
        'lblAttribute5
        '
        Me.lblAttribute5.AutoSize = True
        Me.lblAttribute5.Location = New System.Drawing.Point(6, 104)
        Me.lblAttribute5.Name = "lblAttribute5"
        Me.lblAttribute5.Size = New System.Drawing.Size(55, 13)
        Me.lblAttribute5.TabIndex = 8
        Me.lblAttribute5.Text = "Attribute 5"
        '
        'lblAttribute4
        '
        Me.lblAttribute4.AutoSize = True
        Me.lblAttribute4.Location = New System.Drawing.Point(6, 82)
        Me.lblAttribute4.Name = "lblAttribute4"
        Me.lblAttribute4.Size = New System.Drawing.Size(55, 13)
        Me.lblAttribute4.TabIndex = 6
        Me.lblAttribute4.Text = "Attribute 4"
        '
        'lblAttribute3
        '
        Me.lblAttribute3.AutoSize = True
        Me.lblAttribute3.Location = New System.Drawing.Point(6, 60)
        Me.lblAttribute3.Name = "lblAttribute3"
        Me.lblAttribute3.Size = New System.Drawing.Size(55, 13)
        Me.lblAttribute3.TabIndex = 4
        Me.lblAttribute3.Text = "Attribute 3"
        '
        'lblAttribute2
        '
        Me.lblAttribute2.AutoSize = True
        Me.lblAttribute2.Location = New System.Drawing.Point(6, 38)
        Me.lblAttribute2.Name = "lblAttribute2"
        Me.lblAttribute2.Size = New System.Drawing.Size(55, 13)
        Me.lblAttribute2.TabIndex = 2
        Me.lblAttribute2.Text = "Attribute 2"
        '
        'lblAttribute1
        '
        Me.lblAttribute1.AutoSize = True
        Me.lblAttribute1.Location = New System.Drawing.Point(6, 16)
        Me.lblAttribute1.Name = "lblAttribute1"
        Me.lblAttribute1.Size = New System.Drawing.Size(55, 13)
        Me.lblAttribute1.TabIndex = 0
        Me.lblAttribute1.Text = "Attribute 1"
        '
        'txtMinDropOff
        '
        Me.txtMinDropOff.Location = New System.Drawing.Point(108, 35)
        Me.txtMinDropOff.Name = "txtMinDropOff"
        Me.txtMinDropOff.Size = New System.Drawing.Size(34, 20)
        Me.txtMinDropOff.TabIndex = 2
        '
        'lblMinScrapDropOff
        '
        Me.lblMinScrapDropOff.Location = New System.Drawing.Point(8, 40)
        Me.lblMinScrapDropOff.Name = "lblMinScrapDropOff"
        Me.lblMinScrapDropOff.Size = New System.Drawing.Size(94, 13)
        Me.lblMinScrapDropOff.TabIndex = 1
        Me.lblMinScrapDropOff.Text = "Min Scrap Size"
        '
        'chkCutScrap
        '
        Me.chkCutScrap.AutoSize = True
        Me.chkCutScrap.Location = New System.Drawing.Point(6, 20)
        Me.chkCutScrap.Name = "chkCutScrap"
        Me.chkCutScrap.Size = New System.Drawing.Size(112, 17)
        Me.chkCutScrap.TabIndex = 0
        Me.chkCutScrap.Text = "Make a Scrap Cut"
        Me.chkCutScrap.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpScrapManager)
        Me.TabControl1.Controls.Add(Me.tpMatKnowRelation)
        Me.TabControl1.Location = New System.Drawing.Point(148, 42)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(320, 198)
        Me.TabControl1.TabIndex = 26
        '
        'tpScrapManager
        '
        Me.tpScrapManager.Controls.Add(Me.dgScraps)
        Me.tpScrapManager.Controls.Add(Me.ToolStrip1)
        Me.tpScrapManager.Location = New System.Drawing.Point(4, 22)
        Me.tpScrapManager.Name = "tpScrapManager"
        Me.tpScrapManager.Padding = New System.Windows.Forms.Padding(3)
        Me.tpScrapManager.Size = New System.Drawing.Size(312, 172)
        Me.tpScrapManager.TabIndex = 0
        Me.tpScrapManager.Text = "Scrap"
        Me.tpScrapManager.UseVisualStyleBackColor = True
        '
        'dgScraps
        '
        Me.dgScraps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgScraps.ContextMenuStrip = Me.cmnuScrap
        Me.dgScraps.Location = New System.Drawing.Point(7, 27)
        Me.dgScraps.Name = "dgScraps"
        Me.dgScraps.Size = New System.Drawing.Size(301, 139)
        Me.dgScraps.TabIndex = 1
        '
        'cmnuScrap
        '
        Me.cmnuScrap.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScrapMenuToolStripMenuItem, Me.ToolStripSeparator1, Me.cmnuScrap_Add, Me.cmnuScrap_Delete})
        Me.cmnuScrap.Name = "cmnuScrap"
        Me.cmnuScrap.Size = New System.Drawing.Size(138, 76)
        '
        'ScrapMenuToolStripMenuItem
        '
        Me.ScrapMenuToolStripMenuItem.Name = "ScrapMenuToolStripMenuItem"
        Me.ScrapMenuToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.ScrapMenuToolStripMenuItem.Text = "Scrap Menu"
        Me.ScrapMenuToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(134, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'cmnuScrap_Add
        '
        Me.cmnuScrap_Add.Name = "cmnuScrap_Add"
        Me.cmnuScrap_Add.Size = New System.Drawing.Size(137, 22)
        Me.cmnuScrap_Add.Text = "&Add"
        '
        'cmnuScrap_Delete
        '
        Me.cmnuScrap_Delete.Name = "cmnuScrap_Delete"
        Me.cmnuScrap_Delete.Size = New System.Drawing.Size(137, 22)
        Me.cmnuScrap_Delete.Text = "&Delete"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddScrap, Me.tsbDeleteScrap})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(306, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbAddScrap
        '
        Me.tsbAddScrap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddScrap.Image = CType(resources.GetObject("tsbAddScrap.Image"), System.Drawing.Image)
        Me.tsbAddScrap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddScrap.Name = "tsbAddScrap"
        Me.tsbAddScrap.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddScrap.Text = "Add Scrap"
        '
        'tsbDeleteScrap
        '
        Me.tsbDeleteScrap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteScrap.Image = CType(resources.GetObject("tsbDeleteScrap.Image"), System.Drawing.Image)
        Me.tsbDeleteScrap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteScrap.Name = "tsbDeleteScrap"
        Me.tsbDeleteScrap.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteScrap.Text = "Delete"
        '
        'tpMatKnowRelation
        '
        Me.tpMatKnowRelation.Controls.Add(Me.dgCrossRefs)
        Me.tpMatKnowRelation.Controls.Add(Me.tsbDeleteMatCrossRef)
        Me.tpMatKnowRelation.Location = New System.Drawing.Point(4, 22)
        Me.tpMatKnowRelation.Name = "tpMatKnowRelation"
        Me.tpMatKnowRelation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMatKnowRelation.Size = New System.Drawing.Size(312, 172)
        Me.tpMatKnowRelation.TabIndex = 1
        Me.tpMatKnowRelation.Text = "Material/Knowledge Drawing Cross Reference Table"
        Me.tpMatKnowRelation.UseVisualStyleBackColor = True
        '
        'dgCrossRefs
        '
        Me.dgCrossRefs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCrossRefs.ContextMenuStrip = Me.cmnuCrossRef
        Me.dgCrossRefs.Location = New System.Drawing.Point(7, 27)
        Me.dgCrossRefs.Name = "dgCrossRefs"
        Me.dgCrossRefs.Size = New System.Drawing.Size(371, 139)
        Me.dgCrossRefs.TabIndex = 0
        '
        'cmnuCrossRef
        '
        Me.cmnuCrossRef.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator2, Me.cmnuCrossRef_Add, Me.cmnuCrossRef_Delete})
        Me.cmnuCrossRef.Name = "cmnuScrap"
        Me.cmnuCrossRef.Size = New System.Drawing.Size(193, 76)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem1.Text = "Cross Reference Menu"
        Me.ToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(189, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'cmnuCrossRef_Add
        '
        Me.cmnuCrossRef_Add.Name = "cmnuCrossRef_Add"
        Me.cmnuCrossRef_Add.Size = New System.Drawing.Size(192, 22)
        Me.cmnuCrossRef_Add.Text = "&Add"
        '
        'cmnuCrossRef_Delete
        '
        Me.cmnuCrossRef_Delete.Name = "cmnuCrossRef_Delete"
        Me.cmnuCrossRef_Delete.Size = New System.Drawing.Size(192, 22)
        Me.cmnuCrossRef_Delete.Text = "&Delete"
        '
        'tsbDeleteMatCrossRef
        '
        Me.tsbDeleteMatCrossRef.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsbDeleteMatCrossRef.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddCrossRef, Me.tsbDeleteCrossRef})
        Me.tsbDeleteMatCrossRef.Location = New System.Drawing.Point(3, 3)
        Me.tsbDeleteMatCrossRef.Name = "tsbDeleteMatCrossRef"
        Me.tsbDeleteMatCrossRef.Size = New System.Drawing.Size(306, 25)
        Me.tsbDeleteMatCrossRef.TabIndex = 1
        Me.tsbDeleteMatCrossRef.Text = "ToolStrip2"
        '
        'tsbAddCrossRef
        '
        Me.tsbAddCrossRef.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddCrossRef.Image = CType(resources.GetObject("tsbAddCrossRef.Image"), System.Drawing.Image)
        Me.tsbAddCrossRef.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddCrossRef.Name = "tsbAddCrossRef"
        Me.tsbAddCrossRef.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddCrossRef.Text = "Add Cross Reference"
        '
        'tsbDeleteCrossRef
        '
        Me.tsbDeleteCrossRef.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteCrossRef.Image = CType(resources.GetObject("tsbDeleteCrossRef.Image"), System.Drawing.Image)
        Me.tsbDeleteCrossRef.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteCrossRef.Name = "tsbDeleteCrossRef"
        Me.tsbDeleteCrossRef.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteCrossRef.Text = "Delete Cross Reference"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(836, 509)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(917, 509)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'lblJobsPerCart
        '
        Me.lblJobsPerCart.AutoSize = True
        Me.lblJobsPerCart.Location = New System.Drawing.Point(228, 60)
        Me.lblJobsPerCart.Name = "lblJobsPerCart"
        Me.lblJobsPerCart.Size = New System.Drawing.Size(69, 13)
        Me.lblJobsPerCart.TabIndex = 14
        Me.lblJobsPerCart.Text = "Jobs per Cart"
        Me.ToolTip1.SetToolTip(Me.lblJobsPerCart, "Number of Jobs allowed on this material based on the Open Cart Control Key of the" & _
                " job")
        '
        'lblOpenCartThreshold
        '
        Me.lblOpenCartThreshold.AutoSize = True
        Me.lblOpenCartThreshold.Location = New System.Drawing.Point(228, 82)
        Me.lblOpenCartThreshold.Name = "lblOpenCartThreshold"
        Me.lblOpenCartThreshold.Size = New System.Drawing.Size(105, 13)
        Me.lblOpenCartThreshold.TabIndex = 16
        Me.lblOpenCartThreshold.Text = "Open Cart Threshold"
        Me.ToolTip1.SetToolTip(Me.lblOpenCartThreshold, "Percent of unused space on stock that will allow parts to be included from the ne" & _
                "xt cart.")
        '
        'lblQty
        '
        Me.lblQty.AutoSize = True
        Me.lblQty.Location = New System.Drawing.Point(228, 16)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(46, 13)
        Me.lblQty.TabIndex = 10
        Me.lblQty.Text = "Quantity"
        Me.ToolTip1.SetToolTip(Me.lblQty, "Quantity")
        '
        'lblPriority
        '
        Me.lblPriority.AutoSize = True
        Me.lblPriority.Location = New System.Drawing.Point(228, 38)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(38, 13)
        Me.lblPriority.TabIndex = 12
        Me.lblPriority.Text = "Priority"
        Me.ToolTip1.SetToolTip(Me.lblPriority, "Priority")
        '
        'gbScrapManagement
        '
        Me.gbScrapManagement.Controls.Add(Me.txtMinDropOff)
        Me.gbScrapManagement.Controls.Add(Me.txtScrapCutDistanceFromPart)
        Me.gbScrapManagement.Controls.Add(Me.lblScrapCutDistFromPart)
        Me.gbScrapManagement.Controls.Add(Me.chkInventoryScrap)
        Me.gbScrapManagement.Controls.Add(Me.chkUseScrap)
        Me.gbScrapManagement.Controls.Add(Me.chkCutScrap)
        Me.gbScrapManagement.Controls.Add(Me.lblMinScrapDropOff)
        Me.gbScrapManagement.Controls.Add(Me.TabControl1)
        Me.gbScrapManagement.Location = New System.Drawing.Point(6, 253)
        Me.gbScrapManagement.Name = "gbScrapManagement"
        Me.gbScrapManagement.Size = New System.Drawing.Size(471, 245)
        Me.gbScrapManagement.TabIndex = 10
        Me.gbScrapManagement.TabStop = False
        Me.gbScrapManagement.Text = "Scrap Management"
        '
        'txtScrapCutDistanceFromPart
        '
        Me.txtScrapCutDistanceFromPart.Location = New System.Drawing.Point(108, 56)
        Me.txtScrapCutDistanceFromPart.Name = "txtScrapCutDistanceFromPart"
        Me.txtScrapCutDistanceFromPart.Size = New System.Drawing.Size(34, 20)
        Me.txtScrapCutDistanceFromPart.TabIndex = 4
        '
        'lblScrapCutDistFromPart
        '
        Me.lblScrapCutDistFromPart.AutoSize = True
        Me.lblScrapCutDistFromPart.Location = New System.Drawing.Point(8, 59)
        Me.lblScrapCutDistFromPart.Name = "lblScrapCutDistFromPart"
        Me.lblScrapCutDistFromPart.Size = New System.Drawing.Size(94, 13)
        Me.lblScrapCutDistFromPart.TabIndex = 3
        Me.lblScrapCutDistFromPart.Text = "Distance from Part"
        '
        'chkInventoryScrap
        '
        Me.chkInventoryScrap.AutoSize = True
        Me.chkInventoryScrap.Location = New System.Drawing.Point(6, 78)
        Me.chkInventoryScrap.Name = "chkInventoryScrap"
        Me.chkInventoryScrap.Size = New System.Drawing.Size(101, 17)
        Me.chkInventoryScrap.TabIndex = 5
        Me.chkInventoryScrap.Text = "Inventory Scrap"
        Me.chkInventoryScrap.UseVisualStyleBackColor = True
        '
        'chkUseScrap
        '
        Me.chkUseScrap.AutoSize = True
        Me.chkUseScrap.Location = New System.Drawing.Point(6, 101)
        Me.chkUseScrap.Name = "chkUseScrap"
        Me.chkUseScrap.Size = New System.Drawing.Size(76, 17)
        Me.chkUseScrap.TabIndex = 6
        Me.chkUseScrap.Text = "Use Scrap"
        Me.chkUseScrap.UseVisualStyleBackColor = True
        '
        'chkZ0IsTop
        '
        Me.chkZ0IsTop.AutoSize = True
        Me.chkZ0IsTop.Location = New System.Drawing.Point(231, 104)
        Me.chkZ0IsTop.Name = "chkZ0IsTop"
        Me.chkZ0IsTop.Size = New System.Drawing.Size(119, 17)
        Me.chkZ0IsTop.TabIndex = 18
        Me.chkZ0IsTop.Text = "Z0 is top of Material"
        Me.chkZ0IsTop.UseVisualStyleBackColor = True
        '
        'lblIrregularEdgeAllowance
        '
        Me.lblIrregularEdgeAllowance.Location = New System.Drawing.Point(6, 104)
        Me.lblIrregularEdgeAllowance.Name = "lblIrregularEdgeAllowance"
        Me.lblIrregularEdgeAllowance.Size = New System.Drawing.Size(173, 17)
        Me.lblIrregularEdgeAllowance.TabIndex = 8
        Me.lblIrregularEdgeAllowance.Text = "Irregular Stock Edge Allowance"
        '
        'txtIrEdgeAllowance
        '
        Me.txtIrEdgeAllowance.Location = New System.Drawing.Point(185, 101)
        Me.txtIrEdgeAllowance.Name = "txtIrEdgeAllowance"
        Me.txtIrEdgeAllowance.Size = New System.Drawing.Size(45, 20)
        Me.txtIrEdgeAllowance.TabIndex = 9
        '
        'tcAdvancedNesting
        '
        Me.tcAdvancedNesting.Controls.Add(Me.tpAlternateMaterials)
        Me.tcAdvancedNesting.Location = New System.Drawing.Point(136, 42)
        Me.tcAdvancedNesting.Name = "tcAdvancedNesting"
        Me.tcAdvancedNesting.SelectedIndex = 0
        Me.tcAdvancedNesting.Size = New System.Drawing.Size(370, 198)
        Me.tcAdvancedNesting.TabIndex = 31
        '
        'tpAlternateMaterials
        '
        Me.tpAlternateMaterials.Controls.Add(Me.dgvAlternateStock)
        Me.tpAlternateMaterials.Controls.Add(Me.ToolStrip2)
        Me.tpAlternateMaterials.Location = New System.Drawing.Point(4, 22)
        Me.tpAlternateMaterials.Name = "tpAlternateMaterials"
        Me.tpAlternateMaterials.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAlternateMaterials.Size = New System.Drawing.Size(362, 172)
        Me.tpAlternateMaterials.TabIndex = 0
        Me.tpAlternateMaterials.Text = "Alternate Sizes"
        Me.tpAlternateMaterials.UseVisualStyleBackColor = True
        '
        'dgvAlternateStock
        '
        Me.dgvAlternateStock.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlternateStock.ContextMenuStrip = Me.cmnuAltSizes
        Me.dgvAlternateStock.Location = New System.Drawing.Point(7, 27)
        Me.dgvAlternateStock.Name = "dgvAlternateStock"
        Me.dgvAlternateStock.Size = New System.Drawing.Size(349, 139)
        Me.dgvAlternateStock.TabIndex = 1
        '
        'cmnuAltSizes
        '
        Me.cmnuAltSizes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripSeparator3, Me.cmnuAltSizes_Add, Me.cmnuAltSizes_Delete})
        Me.cmnuAltSizes.Name = "cmnuScrap"
        Me.cmnuAltSizes.Size = New System.Drawing.Size(152, 76)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(151, 22)
        Me.ToolStripMenuItem2.Text = "Alt Sizes Menu"
        Me.ToolStripMenuItem2.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripSeparator3.Visible = False
        '
        'cmnuAltSizes_Add
        '
        Me.cmnuAltSizes_Add.Name = "cmnuAltSizes_Add"
        Me.cmnuAltSizes_Add.Size = New System.Drawing.Size(151, 22)
        Me.cmnuAltSizes_Add.Text = "&Add"
        '
        'cmnuAltSizes_Delete
        '
        Me.cmnuAltSizes_Delete.Name = "cmnuAltSizes_Delete"
        Me.cmnuAltSizes_Delete.Size = New System.Drawing.Size(151, 22)
        Me.cmnuAltSizes_Delete.Text = "&Delete"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddAltSize, Me.tsbDeleteAltSize})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(356, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbAddAltSize
        '
        Me.tsbAddAltSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddAltSize.Image = CType(resources.GetObject("tsbAddAltSize.Image"), System.Drawing.Image)
        Me.tsbAddAltSize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddAltSize.Name = "tsbAddAltSize"
        Me.tsbAddAltSize.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddAltSize.Text = "Add Alternate Size"
        '
        'tsbDeleteAltSize
        '
        Me.tsbDeleteAltSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteAltSize.Image = CType(resources.GetObject("tsbDeleteAltSize.Image"), System.Drawing.Image)
        Me.tsbDeleteAltSize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteAltSize.Name = "tsbDeleteAltSize"
        Me.tsbDeleteAltSize.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteAltSize.Text = "Delete"
        '
        'gbMSC
        '
        Me.gbMSC.Controls.Add(Me.chkAltMats_DecreaseQty)
        Me.gbMSC.Controls.Add(Me.optMSC_BestPrice)
        Me.gbMSC.Controls.Add(Me.optMSC_BestYield)
        Me.gbMSC.Controls.Add(Me.optMSC_Priority)
        Me.gbMSC.Controls.Add(Me.tcAdvancedNesting)
        Me.gbMSC.Location = New System.Drawing.Point(483, 253)
        Me.gbMSC.Name = "gbMSC"
        Me.gbMSC.Size = New System.Drawing.Size(512, 249)
        Me.gbMSC.TabIndex = 11
        Me.gbMSC.TabStop = False
        Me.gbMSC.Text = "Multi-Stock Nesting (Advanced Nesting Users Only)"
        '
        'chkAltMats_DecreaseQty
        '
        Me.chkAltMats_DecreaseQty.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAltMats_DecreaseQty.Location = New System.Drawing.Point(6, 42)
        Me.chkAltMats_DecreaseQty.Name = "chkAltMats_DecreaseQty"
        Me.chkAltMats_DecreaseQty.Size = New System.Drawing.Size(124, 34)
        Me.chkAltMats_DecreaseQty.TabIndex = 35
        Me.chkAltMats_DecreaseQty.Text = "Automatically Decrease Qty"
        Me.chkAltMats_DecreaseQty.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAltMats_DecreaseQty.UseVisualStyleBackColor = True
        '
        'optMSC_BestPrice
        '
        Me.optMSC_BestPrice.AutoSize = True
        Me.optMSC_BestPrice.Location = New System.Drawing.Point(147, 19)
        Me.optMSC_BestPrice.Name = "optMSC_BestPrice"
        Me.optMSC_BestPrice.Size = New System.Drawing.Size(73, 17)
        Me.optMSC_BestPrice.TabIndex = 34
        Me.optMSC_BestPrice.TabStop = True
        Me.optMSC_BestPrice.Text = "Best Price"
        Me.optMSC_BestPrice.UseVisualStyleBackColor = True
        '
        'optMSC_BestYield
        '
        Me.optMSC_BestYield.AutoSize = True
        Me.optMSC_BestYield.Location = New System.Drawing.Point(69, 19)
        Me.optMSC_BestYield.Name = "optMSC_BestYield"
        Me.optMSC_BestYield.Size = New System.Drawing.Size(72, 17)
        Me.optMSC_BestYield.TabIndex = 33
        Me.optMSC_BestYield.TabStop = True
        Me.optMSC_BestYield.Text = "Best Yield"
        Me.optMSC_BestYield.UseVisualStyleBackColor = True
        '
        'optMSC_Priority
        '
        Me.optMSC_Priority.AutoSize = True
        Me.optMSC_Priority.Location = New System.Drawing.Point(6, 19)
        Me.optMSC_Priority.Name = "optMSC_Priority"
        Me.optMSC_Priority.Size = New System.Drawing.Size(56, 17)
        Me.optMSC_Priority.TabIndex = 32
        Me.optMSC_Priority.TabStop = True
        Me.optMSC_Priority.Text = "Priority"
        Me.optMSC_Priority.UseVisualStyleBackColor = True
        '
        'gbStockDimensions
        '
        Me.gbStockDimensions.Controls.Add(Me.txtPriority)
        Me.gbStockDimensions.Controls.Add(Me.lblPriority)
        Me.gbStockDimensions.Controls.Add(Me.txtQty)
        Me.gbStockDimensions.Controls.Add(Me.lblQty)
        Me.gbStockDimensions.Controls.Add(Me.txtCost)
        Me.gbStockDimensions.Controls.Add(Me.lblCost)
        Me.gbStockDimensions.Controls.Add(Me.lblOpenCartThreshold)
        Me.gbStockDimensions.Controls.Add(Me.txtOpenCartThreshold)
        Me.gbStockDimensions.Controls.Add(Me.lblYDim)
        Me.gbStockDimensions.Controls.Add(Me.txtZDim)
        Me.gbStockDimensions.Controls.Add(Me.txtJobsPerCart)
        Me.gbStockDimensions.Controls.Add(Me.txtYDim)
        Me.gbStockDimensions.Controls.Add(Me.lblXDim)
        Me.gbStockDimensions.Controls.Add(Me.lblJobsPerCart)
        Me.gbStockDimensions.Controls.Add(Me.txtXDim)
        Me.gbStockDimensions.Controls.Add(Me.txtBridgeWidth)
        Me.gbStockDimensions.Controls.Add(Me.lblZDim)
        Me.gbStockDimensions.Controls.Add(Me.chkZ0IsTop)
        Me.gbStockDimensions.Controls.Add(Me.lblBridgeWidth)
        Me.gbStockDimensions.Location = New System.Drawing.Point(6, 87)
        Me.gbStockDimensions.Name = "gbStockDimensions"
        Me.gbStockDimensions.Size = New System.Drawing.Size(406, 131)
        Me.gbStockDimensions.TabIndex = 6
        Me.gbStockDimensions.TabStop = False
        Me.gbStockDimensions.Text = "Stock Settings"
        '
        'txtPriority
        '
        Me.txtPriority.Location = New System.Drawing.Point(339, 35)
        Me.txtPriority.Name = "txtPriority"
        Me.txtPriority.Size = New System.Drawing.Size(47, 20)
        Me.txtPriority.TabIndex = 13
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(339, 13)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(47, 20)
        Me.txtQty.TabIndex = 11
        '
        'txtCost
        '
        Me.txtCost.Location = New System.Drawing.Point(137, 101)
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(45, 20)
        Me.txtCost.TabIndex = 9
        '
        'lblCost
        '
        Me.lblCost.AutoSize = True
        Me.lblCost.Location = New System.Drawing.Point(8, 104)
        Me.lblCost.Name = "lblCost"
        Me.lblCost.Size = New System.Drawing.Size(28, 13)
        Me.lblCost.TabIndex = 8
        Me.lblCost.Text = "Cost"
        '
        'txtOpenCartThreshold
        '
        Me.txtOpenCartThreshold.Location = New System.Drawing.Point(339, 79)
        Me.txtOpenCartThreshold.Name = "txtOpenCartThreshold"
        Me.txtOpenCartThreshold.Size = New System.Drawing.Size(47, 20)
        Me.txtOpenCartThreshold.TabIndex = 17
        '
        'txtJobsPerCart
        '
        Me.txtJobsPerCart.Location = New System.Drawing.Point(339, 57)
        Me.txtJobsPerCart.Name = "txtJobsPerCart"
        Me.txtJobsPerCart.Size = New System.Drawing.Size(47, 20)
        Me.txtJobsPerCart.TabIndex = 15
        '
        'gbEdgeAllowances
        '
        Me.gbEdgeAllowances.Controls.Add(Me.lblLEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.txtLEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.txtREdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.txtIrEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.txtTEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.lblIrregularEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.lblTEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.lblREdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.txtBEdgeAllowance)
        Me.gbEdgeAllowances.Controls.Add(Me.lblBEdgeAllowance)
        Me.gbEdgeAllowances.Location = New System.Drawing.Point(419, 87)
        Me.gbEdgeAllowances.Name = "gbEdgeAllowances"
        Me.gbEdgeAllowances.Size = New System.Drawing.Size(238, 131)
        Me.gbEdgeAllowances.TabIndex = 7
        Me.gbEdgeAllowances.TabStop = False
        Me.gbEdgeAllowances.Text = "Edge Allowances"
        '
        'frmMaterialsProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(950, 450)
        Me.ClientSize = New System.Drawing.Size(998, 544)
        Me.ContextMenuStrip = Me.cmnuScrap
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.gbEdgeAllowances)
        Me.Controls.Add(Me.txtMatHandlingCode)
        Me.Controls.Add(Me.gbStockDimensions)
        Me.Controls.Add(Me.gbMaterialRotation)
        Me.Controls.Add(Me.gbMSC)
        Me.Controls.Add(Me.gbScrapManagement)
        Me.Controls.Add(Me.txtMatDesc)
        Me.Controls.Add(Me.lblMaterialDesc)
        Me.Controls.Add(Me.gbMaterialAttributes)
        Me.Controls.Add(Me.txtMatCode)
        Me.Controls.Add(Me.lblMaterialCode)
        Me.Controls.Add(Me.lblMaterialHandlingCode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 100)
        Me.Name = "frmMaterialsProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Material Properties"
        Me.gbMaterialRotation.ResumeLayout(False)
        Me.gbMaterialRotation.PerformLayout()
        Me.gbMaterialAttributes.ResumeLayout(False)
        Me.gbMaterialAttributes.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpScrapManager.ResumeLayout(False)
        Me.tpScrapManager.PerformLayout()
        CType(Me.dgScraps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuScrap.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tpMatKnowRelation.ResumeLayout(False)
        Me.tpMatKnowRelation.PerformLayout()
        CType(Me.dgCrossRefs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuCrossRef.ResumeLayout(False)
        Me.tsbDeleteMatCrossRef.ResumeLayout(False)
        Me.tsbDeleteMatCrossRef.PerformLayout()
        Me.gbScrapManagement.ResumeLayout(False)
        Me.gbScrapManagement.PerformLayout()
        Me.tcAdvancedNesting.ResumeLayout(False)
        Me.tpAlternateMaterials.ResumeLayout(False)
        Me.tpAlternateMaterials.PerformLayout()
        CType(Me.dgvAlternateStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAltSizes.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.gbMSC.ResumeLayout(False)
        Me.gbMSC.PerformLayout()
        Me.gbStockDimensions.ResumeLayout(False)
        Me.gbStockDimensions.PerformLayout()
        Me.gbEdgeAllowances.ResumeLayout(False)
        Me.gbEdgeAllowances.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
