Partial Class frmPartProperties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPartProperties))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpPartInfo = New System.Windows.Forms.TabPage()
        Me.vsbFillerQty = New System.Windows.Forms.VScrollBar()
        Me.txtFillerQty = New System.Windows.Forms.TextBox()
        Me.lblFillerQty = New System.Windows.Forms.Label()
        Me.lblChangeQty = New System.Windows.Forms.Label()
        Me.chkMaxQty = New System.Windows.Forms.CheckBox()
        Me.gbMacros = New System.Windows.Forms.GroupBox()
        Me.btnXDim = New System.Windows.Forms.Button()
        Me.btnZDim = New System.Windows.Forms.Button()
        Me.btnYDim = New System.Windows.Forms.Button()
        Me.lblZDim = New System.Windows.Forms.Label()
        Me.lblYDim = New System.Windows.Forms.Label()
        Me.txtGenRecZDim = New System.Windows.Forms.TextBox()
        Me.txtGenRecYDim = New System.Windows.Forms.TextBox()
        Me.txtGenRecXDim = New System.Windows.Forms.TextBox()
        Me.lblXDim = New System.Windows.Forms.Label()
        Me.gbPartOrientation = New System.Windows.Forms.GroupBox()
        Me.cboMirrorAxis = New System.Windows.Forms.ComboBox()
        Me.lblMirrorAxis = New System.Windows.Forms.Label()
        Me.chkMirror = New System.Windows.Forms.CheckBox()
        Me.cboNestRotations = New System.Windows.Forms.ComboBox()
        Me.lblNestRotation = New System.Windows.Forms.Label()
        Me.txtRotateAngle = New System.Windows.Forms.TextBox()
        Me.lblRotateAngle = New System.Windows.Forms.Label()
        Me.chkRotatePart = New System.Windows.Forms.CheckBox()
        Me.gbLabelInfo = New System.Windows.Forms.GroupBox()
        Me.chkInheritLabelData = New System.Windows.Forms.CheckBox()
        Me.txtGenLabel8 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo8 = New System.Windows.Forms.Label()
        Me.txtGenLabel7 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo7 = New System.Windows.Forms.Label()
        Me.txtGenLabel6 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo6 = New System.Windows.Forms.Label()
        Me.txtGenLabel5 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo5 = New System.Windows.Forms.Label()
        Me.txtGenLabel4 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo4 = New System.Windows.Forms.Label()
        Me.txtGenLabel3 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo3 = New System.Windows.Forms.Label()
        Me.txtGenLabel2 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo2 = New System.Windows.Forms.Label()
        Me.txtGenLabel1 = New System.Windows.Forms.TextBox()
        Me.lblJobInfo1 = New System.Windows.Forms.Label()
        Me.gbPartOptions = New System.Windows.Forms.GroupBox()
        Me.optIrregularStock = New System.Windows.Forms.RadioButton()
        Me.optBoth = New System.Windows.Forms.RadioButton()
        Me.optNestPart = New System.Windows.Forms.RadioButton()
        Me.optCodeAsSinglePart = New System.Windows.Forms.RadioButton()
        Me.chkUseShapeDonePart = New System.Windows.Forms.CheckBox()
        Me.optHasBacksideMacro = New System.Windows.Forms.RadioButton()
        Me.chkStartLongSide = New System.Windows.Forms.CheckBox()
        Me.chkManualOriginPart = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreLayerPanel = New System.Windows.Forms.CheckBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.vsbQty = New System.Windows.Forms.VScrollBar()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.cboMaterials = New System.Windows.Forms.ComboBox()
        Me.txtPartDesc = New System.Windows.Forms.TextBox()
        Me.txtPartPath = New System.Windows.Forms.TextBox()
        Me.lblPartQty = New System.Windows.Forms.Label()
        Me.lblPartMaterial = New System.Windows.Forms.Label()
        Me.lblPartDesc = New System.Windows.Forms.Label()
        Me.lblPartName = New System.Windows.Forms.Label()
        Me.tpKnowledgeInfo = New System.Windows.Forms.TabPage()
        Me.gbSecondary = New System.Windows.Forms.GroupBox()
        Me.btnRestore_sec = New System.Windows.Forms.Button()
        Me.chkInherit_Post_sec = New System.Windows.Forms.CheckBox()
        Me.chkInherit_Doit_sec = New System.Windows.Forms.CheckBox()
        Me.chkInherit_Know_sec = New System.Windows.Forms.CheckBox()
        Me.cboPosts_sec = New System.Windows.Forms.ComboBox()
        Me.cboDoitFiles_sec = New System.Windows.Forms.ComboBox()
        Me.cboKnowledges_sec = New System.Windows.Forms.ComboBox()
        Me.lblPostSecondary = New System.Windows.Forms.Label()
        Me.lblDOITSecondary = New System.Windows.Forms.Label()
        Me.lblKnowledgeSecondary = New System.Windows.Forms.Label()
        Me.gbPrimary = New System.Windows.Forms.GroupBox()
        Me.btnRestore_prim = New System.Windows.Forms.Button()
        Me.chkInherit_Post_prim = New System.Windows.Forms.CheckBox()
        Me.chkInherit_Doit_prim = New System.Windows.Forms.CheckBox()
        Me.chkInherit_Know_prim = New System.Windows.Forms.CheckBox()
        Me.cboPosts_prim = New System.Windows.Forms.ComboBox()
        Me.cboDoitFiles_prim = New System.Windows.Forms.ComboBox()
        Me.cboKnowledges_prim = New System.Windows.Forms.ComboBox()
        Me.lblPostPrimary = New System.Windows.Forms.Label()
        Me.lblDOITPrimary = New System.Windows.Forms.Label()
        Me.lblKnowledgePrimary = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tcMain.SuspendLayout()
        Me.tpPartInfo.SuspendLayout()
        Me.gbMacros.SuspendLayout()
        Me.gbPartOrientation.SuspendLayout()
        Me.gbLabelInfo.SuspendLayout()
        Me.gbPartOptions.SuspendLayout()
        Me.tpKnowledgeInfo.SuspendLayout()
        Me.gbSecondary.SuspendLayout()
        Me.gbPrimary.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(624, 481)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 14
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(705, 481)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tcMain
        '
        Me.tcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcMain.Controls.Add(Me.tpPartInfo)
        Me.tcMain.Controls.Add(Me.tpKnowledgeInfo)
        Me.tcMain.Location = New System.Drawing.Point(12, 10)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(768, 465)
        Me.tcMain.TabIndex = 16
        '
        'tpPartInfo
        '
        Me.tpPartInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tpPartInfo.Controls.Add(Me.vsbFillerQty)
        Me.tpPartInfo.Controls.Add(Me.txtFillerQty)
        Me.tpPartInfo.Controls.Add(Me.lblFillerQty)
        Me.tpPartInfo.Controls.Add(Me.lblChangeQty)
        Me.tpPartInfo.Controls.Add(Me.chkMaxQty)
        Me.tpPartInfo.Controls.Add(Me.gbMacros)
        Me.tpPartInfo.Controls.Add(Me.gbPartOrientation)
        Me.tpPartInfo.Controls.Add(Me.gbLabelInfo)
        Me.tpPartInfo.Controls.Add(Me.gbPartOptions)
        Me.tpPartInfo.Controls.Add(Me.btnBrowse)
        Me.tpPartInfo.Controls.Add(Me.vsbQty)
        Me.tpPartInfo.Controls.Add(Me.txtQty)
        Me.tpPartInfo.Controls.Add(Me.cboMaterials)
        Me.tpPartInfo.Controls.Add(Me.txtPartDesc)
        Me.tpPartInfo.Controls.Add(Me.txtPartPath)
        Me.tpPartInfo.Controls.Add(Me.lblPartQty)
        Me.tpPartInfo.Controls.Add(Me.lblPartMaterial)
        Me.tpPartInfo.Controls.Add(Me.lblPartDesc)
        Me.tpPartInfo.Controls.Add(Me.lblPartName)
        Me.tpPartInfo.Location = New System.Drawing.Point(4, 22)
        Me.tpPartInfo.Name = "tpPartInfo"
        Me.tpPartInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPartInfo.Size = New System.Drawing.Size(760, 439)
        Me.tpPartInfo.TabIndex = 0
        Me.tpPartInfo.Text = "Part Information"
        '
        'vsbFillerQty
        '
        Me.vsbFillerQty.Location = New System.Drawing.Point(153, 117)
        Me.vsbFillerQty.Maximum = 32000
        Me.vsbFillerQty.Minimum = -32000
        Me.vsbFillerQty.Name = "vsbFillerQty"
        Me.vsbFillerQty.Size = New System.Drawing.Size(18, 20)
        Me.vsbFillerQty.TabIndex = 12
        '
        'txtFillerQty
        '
        Me.txtFillerQty.Location = New System.Drawing.Point(103, 117)
        Me.txtFillerQty.Name = "txtFillerQty"
        Me.txtFillerQty.Size = New System.Drawing.Size(47, 20)
        Me.txtFillerQty.TabIndex = 11
        '
        'lblFillerQty
        '
        Me.lblFillerQty.AutoSize = True
        Me.lblFillerQty.Location = New System.Drawing.Point(3, 120)
        Me.lblFillerQty.Name = "lblFillerQty"
        Me.lblFillerQty.Size = New System.Drawing.Size(47, 13)
        Me.lblFillerQty.TabIndex = 13
        Me.lblFillerQty.Text = "Filler Qty"
        '
        'lblChangeQty
        '
        Me.lblChangeQty.AutoSize = True
        Me.lblChangeQty.Location = New System.Drawing.Point(292, 106)
        Me.lblChangeQty.Name = "lblChangeQty"
        Me.lblChangeQty.Size = New System.Drawing.Size(173, 13)
        Me.lblChangeQty.TabIndex = 10
        Me.lblChangeQty.Text = "**This will change the quantity to -1"
        '
        'chkMaxQty
        '
        Me.chkMaxQty.AutoSize = True
        Me.chkMaxQty.Location = New System.Drawing.Point(265, 93)
        Me.chkMaxQty.Name = "chkMaxQty"
        Me.chkMaxQty.Size = New System.Drawing.Size(190, 17)
        Me.chkMaxQty.TabIndex = 9
        Me.chkMaxQty.Text = "Maximize parts on sheet of material"
        Me.chkMaxQty.UseVisualStyleBackColor = True
        '
        'gbMacros
        '
        Me.gbMacros.Controls.Add(Me.btnXDim)
        Me.gbMacros.Controls.Add(Me.btnZDim)
        Me.gbMacros.Controls.Add(Me.btnYDim)
        Me.gbMacros.Controls.Add(Me.lblZDim)
        Me.gbMacros.Controls.Add(Me.lblYDim)
        Me.gbMacros.Controls.Add(Me.txtGenRecZDim)
        Me.gbMacros.Controls.Add(Me.txtGenRecYDim)
        Me.gbMacros.Controls.Add(Me.txtGenRecXDim)
        Me.gbMacros.Controls.Add(Me.lblXDim)
        Me.gbMacros.Location = New System.Drawing.Point(491, 236)
        Me.gbMacros.Name = "gbMacros"
        Me.gbMacros.Size = New System.Drawing.Size(266, 93)
        Me.gbMacros.TabIndex = 17
        Me.gbMacros.TabStop = False
        Me.gbMacros.Text = "Macro Dimensions"
        '
        'btnXDim
        '
        Me.btnXDim.Image = CType(resources.GetObject("btnXDim.Image"), System.Drawing.Image)
        Me.btnXDim.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnXDim.Location = New System.Drawing.Point(228, 15)
        Me.btnXDim.Name = "btnXDim"
        Me.btnXDim.Size = New System.Drawing.Size(24, 23)
        Me.btnXDim.TabIndex = 2
        Me.btnXDim.UseVisualStyleBackColor = True
        '
        'btnZDim
        '
        Me.btnZDim.Image = CType(resources.GetObject("btnZDim.Image"), System.Drawing.Image)
        Me.btnZDim.Location = New System.Drawing.Point(228, 61)
        Me.btnZDim.Name = "btnZDim"
        Me.btnZDim.Size = New System.Drawing.Size(24, 23)
        Me.btnZDim.TabIndex = 8
        Me.btnZDim.UseVisualStyleBackColor = True
        '
        'btnYDim
        '
        Me.btnYDim.Image = CType(resources.GetObject("btnYDim.Image"), System.Drawing.Image)
        Me.btnYDim.Location = New System.Drawing.Point(228, 38)
        Me.btnYDim.Name = "btnYDim"
        Me.btnYDim.Size = New System.Drawing.Size(24, 23)
        Me.btnYDim.TabIndex = 5
        Me.btnYDim.UseVisualStyleBackColor = True
        '
        'lblZDim
        '
        Me.lblZDim.AutoSize = True
        Me.lblZDim.Location = New System.Drawing.Point(6, 66)
        Me.lblZDim.Name = "lblZDim"
        Me.lblZDim.Size = New System.Drawing.Size(110, 13)
        Me.lblZDim.TabIndex = 6
        Me.lblZDim.Text = "Generic Record ZDim"
        '
        'lblYDim
        '
        Me.lblYDim.AutoSize = True
        Me.lblYDim.Location = New System.Drawing.Point(6, 43)
        Me.lblYDim.Name = "lblYDim"
        Me.lblYDim.Size = New System.Drawing.Size(110, 13)
        Me.lblYDim.TabIndex = 3
        Me.lblYDim.Text = "Generic Record YDim"
        '
        'txtGenRecZDim
        '
        Me.txtGenRecZDim.Location = New System.Drawing.Point(122, 63)
        Me.txtGenRecZDim.Name = "txtGenRecZDim"
        Me.txtGenRecZDim.Size = New System.Drawing.Size(100, 20)
        Me.txtGenRecZDim.TabIndex = 7
        Me.txtGenRecZDim.Text = "txtGenRecZDim"
        '
        'txtGenRecYDim
        '
        Me.txtGenRecYDim.Location = New System.Drawing.Point(122, 40)
        Me.txtGenRecYDim.Name = "txtGenRecYDim"
        Me.txtGenRecYDim.Size = New System.Drawing.Size(100, 20)
        Me.txtGenRecYDim.TabIndex = 4
        Me.txtGenRecYDim.Text = "txtGenRecYDim"
        '
        'txtGenRecXDim
        '
        Me.txtGenRecXDim.Location = New System.Drawing.Point(122, 17)
        Me.txtGenRecXDim.Name = "txtGenRecXDim"
        Me.txtGenRecXDim.Size = New System.Drawing.Size(100, 20)
        Me.txtGenRecXDim.TabIndex = 1
        Me.txtGenRecXDim.Text = "txtGenRecXDim"
        '
        'lblXDim
        '
        Me.lblXDim.AutoSize = True
        Me.lblXDim.Location = New System.Drawing.Point(6, 20)
        Me.lblXDim.Name = "lblXDim"
        Me.lblXDim.Size = New System.Drawing.Size(110, 13)
        Me.lblXDim.TabIndex = 0
        Me.lblXDim.Text = "Generic Record XDim"
        '
        'gbPartOrientation
        '
        Me.gbPartOrientation.Controls.Add(Me.cboMirrorAxis)
        Me.gbPartOrientation.Controls.Add(Me.lblMirrorAxis)
        Me.gbPartOrientation.Controls.Add(Me.chkMirror)
        Me.gbPartOrientation.Controls.Add(Me.cboNestRotations)
        Me.gbPartOrientation.Controls.Add(Me.lblNestRotation)
        Me.gbPartOrientation.Controls.Add(Me.txtRotateAngle)
        Me.gbPartOrientation.Controls.Add(Me.lblRotateAngle)
        Me.gbPartOrientation.Controls.Add(Me.chkRotatePart)
        Me.gbPartOrientation.Location = New System.Drawing.Point(6, 341)
        Me.gbPartOrientation.Name = "gbPartOrientation"
        Me.gbPartOrientation.Size = New System.Drawing.Size(276, 92)
        Me.gbPartOrientation.TabIndex = 15
        Me.gbPartOrientation.TabStop = False
        Me.gbPartOrientation.Text = "Part Orientation"
        '
        'cboMirrorAxis
        '
        Me.cboMirrorAxis.FormattingEnabled = True
        Me.cboMirrorAxis.Location = New System.Drawing.Point(184, 39)
        Me.cboMirrorAxis.Name = "cboMirrorAxis"
        Me.cboMirrorAxis.Size = New System.Drawing.Size(78, 21)
        Me.cboMirrorAxis.TabIndex = 5
        '
        'lblMirrorAxis
        '
        Me.lblMirrorAxis.AutoSize = True
        Me.lblMirrorAxis.Location = New System.Drawing.Point(109, 42)
        Me.lblMirrorAxis.Name = "lblMirrorAxis"
        Me.lblMirrorAxis.Size = New System.Drawing.Size(55, 13)
        Me.lblMirrorAxis.TabIndex = 4
        Me.lblMirrorAxis.Text = "Mirror Axis"
        '
        'chkMirror
        '
        Me.chkMirror.AutoSize = True
        Me.chkMirror.Location = New System.Drawing.Point(9, 41)
        Me.chkMirror.Name = "chkMirror"
        Me.chkMirror.Size = New System.Drawing.Size(74, 17)
        Me.chkMirror.TabIndex = 3
        Me.chkMirror.Text = "Mirror Part"
        Me.chkMirror.UseVisualStyleBackColor = True
        '
        'cboNestRotations
        '
        Me.cboNestRotations.FormattingEnabled = True
        Me.cboNestRotations.Location = New System.Drawing.Point(94, 63)
        Me.cboNestRotations.Name = "cboNestRotations"
        Me.cboNestRotations.Size = New System.Drawing.Size(168, 21)
        Me.cboNestRotations.TabIndex = 7
        '
        'lblNestRotation
        '
        Me.lblNestRotation.AutoSize = True
        Me.lblNestRotation.Location = New System.Drawing.Point(6, 66)
        Me.lblNestRotation.Name = "lblNestRotation"
        Me.lblNestRotation.Size = New System.Drawing.Size(72, 13)
        Me.lblNestRotation.TabIndex = 6
        Me.lblNestRotation.Text = "Nest Rotation"
        '
        'txtRotateAngle
        '
        Me.txtRotateAngle.Location = New System.Drawing.Point(184, 17)
        Me.txtRotateAngle.Name = "txtRotateAngle"
        Me.txtRotateAngle.Size = New System.Drawing.Size(78, 20)
        Me.txtRotateAngle.TabIndex = 2
        '
        'lblRotateAngle
        '
        Me.lblRotateAngle.AutoSize = True
        Me.lblRotateAngle.Location = New System.Drawing.Point(109, 20)
        Me.lblRotateAngle.Name = "lblRotateAngle"
        Me.lblRotateAngle.Size = New System.Drawing.Size(69, 13)
        Me.lblRotateAngle.TabIndex = 1
        Me.lblRotateAngle.Text = "Rotate Angle"
        '
        'chkRotatePart
        '
        Me.chkRotatePart.AutoSize = True
        Me.chkRotatePart.Location = New System.Drawing.Point(9, 19)
        Me.chkRotatePart.Name = "chkRotatePart"
        Me.chkRotatePart.Size = New System.Drawing.Size(80, 17)
        Me.chkRotatePart.TabIndex = 0
        Me.chkRotatePart.Text = "Rotate Part"
        Me.chkRotatePart.UseVisualStyleBackColor = True
        '
        'gbLabelInfo
        '
        Me.gbLabelInfo.Controls.Add(Me.chkInheritLabelData)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel8)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo8)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel7)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo7)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel6)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo6)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel5)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo5)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel4)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo4)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel3)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo3)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel2)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo2)
        Me.gbLabelInfo.Controls.Add(Me.txtGenLabel1)
        Me.gbLabelInfo.Controls.Add(Me.lblJobInfo1)
        Me.gbLabelInfo.Location = New System.Drawing.Point(6, 139)
        Me.gbLabelInfo.Name = "gbLabelInfo"
        Me.gbLabelInfo.Size = New System.Drawing.Size(420, 196)
        Me.gbLabelInfo.TabIndex = 14
        Me.gbLabelInfo.TabStop = False
        Me.gbLabelInfo.Text = "Label Information"
        '
        'chkInheritLabelData
        '
        Me.chkInheritLabelData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkInheritLabelData.AutoSize = True
        Me.chkInheritLabelData.Location = New System.Drawing.Point(9, 131)
        Me.chkInheritLabelData.Name = "chkInheritLabelData"
        Me.chkInheritLabelData.Size = New System.Drawing.Size(153, 17)
        Me.chkInheritLabelData.TabIndex = 16
        Me.chkInheritLabelData.Text = "Inherit Label Data from Job"
        Me.chkInheritLabelData.UseVisualStyleBackColor = True
        '
        'txtGenLabel8
        '
        Me.txtGenLabel8.Location = New System.Drawing.Point(307, 95)
        Me.txtGenLabel8.Name = "txtGenLabel8"
        Me.txtGenLabel8.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel8.TabIndex = 15
        Me.txtGenLabel8.Text = "txtGenLabel8"
        '
        'lblJobInfo8
        '
        Me.lblJobInfo8.AutoSize = True
        Me.lblJobInfo8.Location = New System.Drawing.Point(219, 98)
        Me.lblJobInfo8.Name = "lblJobInfo8"
        Me.lblJobInfo8.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo8.TabIndex = 14
        Me.lblJobInfo8.Text = "Generic Label 8"
        '
        'txtGenLabel7
        '
        Me.txtGenLabel7.Location = New System.Drawing.Point(94, 95)
        Me.txtGenLabel7.Name = "txtGenLabel7"
        Me.txtGenLabel7.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel7.TabIndex = 13
        Me.txtGenLabel7.Text = "txtGenLabel7"
        '
        'lblJobInfo7
        '
        Me.lblJobInfo7.AutoSize = True
        Me.lblJobInfo7.Location = New System.Drawing.Point(6, 98)
        Me.lblJobInfo7.Name = "lblJobInfo7"
        Me.lblJobInfo7.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo7.TabIndex = 12
        Me.lblJobInfo7.Text = "Generic Label 7"
        '
        'txtGenLabel6
        '
        Me.txtGenLabel6.Location = New System.Drawing.Point(307, 69)
        Me.txtGenLabel6.Name = "txtGenLabel6"
        Me.txtGenLabel6.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel6.TabIndex = 11
        Me.txtGenLabel6.Text = "txtGenLabel6"
        '
        'lblJobInfo6
        '
        Me.lblJobInfo6.AutoSize = True
        Me.lblJobInfo6.Location = New System.Drawing.Point(219, 72)
        Me.lblJobInfo6.Name = "lblJobInfo6"
        Me.lblJobInfo6.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo6.TabIndex = 10
        Me.lblJobInfo6.Text = "Generic Label 6"
        '
        'txtGenLabel5
        '
        Me.txtGenLabel5.Location = New System.Drawing.Point(94, 69)
        Me.txtGenLabel5.Name = "txtGenLabel5"
        Me.txtGenLabel5.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel5.TabIndex = 9
        Me.txtGenLabel5.Text = "txtGenLabel5"
        '
        'lblJobInfo5
        '
        Me.lblJobInfo5.AutoSize = True
        Me.lblJobInfo5.Location = New System.Drawing.Point(6, 72)
        Me.lblJobInfo5.Name = "lblJobInfo5"
        Me.lblJobInfo5.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo5.TabIndex = 8
        Me.lblJobInfo5.Text = "Generic Label 5"
        '
        'txtGenLabel4
        '
        Me.txtGenLabel4.Location = New System.Drawing.Point(307, 42)
        Me.txtGenLabel4.MaxLength = 24
        Me.txtGenLabel4.Name = "txtGenLabel4"
        Me.txtGenLabel4.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel4.TabIndex = 7
        Me.txtGenLabel4.Text = "txtGenLabel4"
        '
        'lblJobInfo4
        '
        Me.lblJobInfo4.AutoSize = True
        Me.lblJobInfo4.Location = New System.Drawing.Point(219, 46)
        Me.lblJobInfo4.Name = "lblJobInfo4"
        Me.lblJobInfo4.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo4.TabIndex = 6
        Me.lblJobInfo4.Text = "Generic Label 4"
        '
        'txtGenLabel3
        '
        Me.txtGenLabel3.Location = New System.Drawing.Point(94, 43)
        Me.txtGenLabel3.MaxLength = 24
        Me.txtGenLabel3.Name = "txtGenLabel3"
        Me.txtGenLabel3.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel3.TabIndex = 5
        Me.txtGenLabel3.Text = "txtGenLabel3"
        '
        'lblJobInfo3
        '
        Me.lblJobInfo3.AutoSize = True
        Me.lblJobInfo3.Location = New System.Drawing.Point(6, 46)
        Me.lblJobInfo3.Name = "lblJobInfo3"
        Me.lblJobInfo3.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo3.TabIndex = 4
        Me.lblJobInfo3.Text = "Generic Label 3"
        '
        'txtGenLabel2
        '
        Me.txtGenLabel2.Location = New System.Drawing.Point(307, 17)
        Me.txtGenLabel2.MaxLength = 24
        Me.txtGenLabel2.Name = "txtGenLabel2"
        Me.txtGenLabel2.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel2.TabIndex = 3
        Me.txtGenLabel2.Text = "txtGenLabel2"
        '
        'lblJobInfo2
        '
        Me.lblJobInfo2.AutoSize = True
        Me.lblJobInfo2.Location = New System.Drawing.Point(219, 20)
        Me.lblJobInfo2.Name = "lblJobInfo2"
        Me.lblJobInfo2.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo2.TabIndex = 2
        Me.lblJobInfo2.Text = "Generic Label 2"
        '
        'txtGenLabel1
        '
        Me.txtGenLabel1.Location = New System.Drawing.Point(94, 17)
        Me.txtGenLabel1.MaxLength = 24
        Me.txtGenLabel1.Name = "txtGenLabel1"
        Me.txtGenLabel1.Size = New System.Drawing.Size(107, 20)
        Me.txtGenLabel1.TabIndex = 1
        Me.txtGenLabel1.Text = "txtGenLabel1"
        '
        'lblJobInfo1
        '
        Me.lblJobInfo1.AutoSize = True
        Me.lblJobInfo1.Location = New System.Drawing.Point(6, 20)
        Me.lblJobInfo1.Name = "lblJobInfo1"
        Me.lblJobInfo1.Size = New System.Drawing.Size(82, 13)
        Me.lblJobInfo1.TabIndex = 0
        Me.lblJobInfo1.Text = "Generic Label 1"
        '
        'gbPartOptions
        '
        Me.gbPartOptions.Controls.Add(Me.optIrregularStock)
        Me.gbPartOptions.Controls.Add(Me.optBoth)
        Me.gbPartOptions.Controls.Add(Me.optNestPart)
        Me.gbPartOptions.Controls.Add(Me.optCodeAsSinglePart)
        Me.gbPartOptions.Controls.Add(Me.chkUseShapeDonePart)
        Me.gbPartOptions.Controls.Add(Me.optHasBacksideMacro)
        Me.gbPartOptions.Controls.Add(Me.chkStartLongSide)
        Me.gbPartOptions.Controls.Add(Me.chkManualOriginPart)
        Me.gbPartOptions.Controls.Add(Me.chkIgnoreLayerPanel)
        Me.gbPartOptions.Location = New System.Drawing.Point(491, 11)
        Me.gbPartOptions.Name = "gbPartOptions"
        Me.gbPartOptions.Size = New System.Drawing.Size(266, 219)
        Me.gbPartOptions.TabIndex = 16
        Me.gbPartOptions.TabStop = False
        Me.gbPartOptions.Text = "Part Options"
        '
        'optIrregularStock
        '
        Me.optIrregularStock.AutoSize = True
        Me.optIrregularStock.Location = New System.Drawing.Point(6, 168)
        Me.optIrregularStock.Name = "optIrregularStock"
        Me.optIrregularStock.Size = New System.Drawing.Size(154, 17)
        Me.optIrregularStock.TabIndex = 7
        Me.optIrregularStock.TabStop = True
        Me.optIrregularStock.Text = "Is an Irregular Stock Shape"
        Me.optIrregularStock.UseVisualStyleBackColor = True
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Location = New System.Drawing.Point(6, 88)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(165, 17)
        Me.optBoth.TabIndex = 3
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Nest and Code As Single Part"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'optNestPart
        '
        Me.optNestPart.AutoSize = True
        Me.optNestPart.Location = New System.Drawing.Point(6, 108)
        Me.optNestPart.Name = "optNestPart"
        Me.optNestPart.Size = New System.Drawing.Size(69, 17)
        Me.optNestPart.TabIndex = 4
        Me.optNestPart.TabStop = True
        Me.optNestPart.Text = "Nest Part"
        Me.optNestPart.UseVisualStyleBackColor = True
        '
        'optCodeAsSinglePart
        '
        Me.optCodeAsSinglePart.AutoSize = True
        Me.optCodeAsSinglePart.Location = New System.Drawing.Point(6, 128)
        Me.optCodeAsSinglePart.Name = "optCodeAsSinglePart"
        Me.optCodeAsSinglePart.Size = New System.Drawing.Size(119, 17)
        Me.optCodeAsSinglePart.TabIndex = 5
        Me.optCodeAsSinglePart.TabStop = True
        Me.optCodeAsSinglePart.Text = "Code As Single Part"
        Me.optCodeAsSinglePart.UseVisualStyleBackColor = True
        '
        'chkUseShapeDonePart
        '
        Me.chkUseShapeDonePart.AutoSize = True
        Me.chkUseShapeDonePart.Location = New System.Drawing.Point(6, 195)
        Me.chkUseShapeDonePart.Name = "chkUseShapeDonePart"
        Me.chkUseShapeDonePart.Size = New System.Drawing.Size(197, 17)
        Me.chkUseShapeDonePart.TabIndex = 8
        Me.chkUseShapeDonePart.Text = "Use ShapeDone Part when possible"
        Me.chkUseShapeDonePart.UseVisualStyleBackColor = True
        '
        'optHasBacksideMacro
        '
        Me.optHasBacksideMacro.AutoSize = True
        Me.optHasBacksideMacro.Location = New System.Drawing.Point(6, 148)
        Me.optHasBacksideMacro.Name = "optHasBacksideMacro"
        Me.optHasBacksideMacro.Size = New System.Drawing.Size(194, 17)
        Me.optHasBacksideMacro.TabIndex = 6
        Me.optHasBacksideMacro.TabStop = True
        Me.optHasBacksideMacro.Text = "Has an Associated Backside Macro"
        Me.optHasBacksideMacro.UseVisualStyleBackColor = True
        '
        'chkStartLongSide
        '
        Me.chkStartLongSide.AutoSize = True
        Me.chkStartLongSide.Location = New System.Drawing.Point(6, 42)
        Me.chkStartLongSide.Name = "chkStartLongSide"
        Me.chkStartLongSide.Size = New System.Drawing.Size(182, 17)
        Me.chkStartLongSide.TabIndex = 1
        Me.chkStartLongSide.Text = "Start Point on longest side of part"
        Me.chkStartLongSide.UseVisualStyleBackColor = True
        '
        'chkManualOriginPart
        '
        Me.chkManualOriginPart.AutoSize = True
        Me.chkManualOriginPart.Location = New System.Drawing.Point(6, 65)
        Me.chkManualOriginPart.Name = "chkManualOriginPart"
        Me.chkManualOriginPart.Size = New System.Drawing.Size(113, 17)
        Me.chkManualOriginPart.TabIndex = 2
        Me.chkManualOriginPart.Text = "Manual Origin Part"
        Me.chkManualOriginPart.UseVisualStyleBackColor = True
        '
        'chkIgnoreLayerPanel
        '
        Me.chkIgnoreLayerPanel.AutoSize = True
        Me.chkIgnoreLayerPanel.Location = New System.Drawing.Point(6, 19)
        Me.chkIgnoreLayerPanel.Name = "chkIgnoreLayerPanel"
        Me.chkIgnoreLayerPanel.Size = New System.Drawing.Size(115, 17)
        Me.chkIgnoreLayerPanel.TabIndex = 0
        Me.chkIgnoreLayerPanel.Text = "Ignore Layer Panel"
        Me.chkIgnoreLayerPanel.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(417, 11)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(25, 23)
        Me.btnBrowse.TabIndex = 16
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'vsbQty
        '
        Me.vsbQty.Location = New System.Drawing.Point(236, 90)
        Me.vsbQty.Maximum = 32000
        Me.vsbQty.Minimum = -32000
        Me.vsbQty.Name = "vsbQty"
        Me.vsbQty.Size = New System.Drawing.Size(18, 20)
        Me.vsbQty.TabIndex = 8
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(103, 91)
        Me.txtQty.MaxLength = 20
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(129, 20)
        Me.txtQty.TabIndex = 7
        Me.txtQty.Text = "txtQty"
        '
        'cboMaterials
        '
        Me.cboMaterials.FormattingEnabled = True
        Me.cboMaterials.Location = New System.Drawing.Point(103, 64)
        Me.cboMaterials.Name = "cboMaterials"
        Me.cboMaterials.Size = New System.Drawing.Size(323, 21)
        Me.cboMaterials.TabIndex = 5
        Me.cboMaterials.Text = "cboMaterials"
        '
        'txtPartDesc
        '
        Me.txtPartDesc.Location = New System.Drawing.Point(103, 39)
        Me.txtPartDesc.Name = "txtPartDesc"
        Me.txtPartDesc.Size = New System.Drawing.Size(308, 20)
        Me.txtPartDesc.TabIndex = 3
        Me.txtPartDesc.Text = "txtPartDesc"
        '
        'txtPartPath
        '
        Me.txtPartPath.Location = New System.Drawing.Point(103, 13)
        Me.txtPartPath.Name = "txtPartPath"
        Me.txtPartPath.Size = New System.Drawing.Size(308, 20)
        Me.txtPartPath.TabIndex = 1
        Me.txtPartPath.Text = "txtPartPath"
        '
        'lblPartQty
        '
        Me.lblPartQty.AutoSize = True
        Me.lblPartQty.Location = New System.Drawing.Point(3, 94)
        Me.lblPartQty.Name = "lblPartQty"
        Me.lblPartQty.Size = New System.Drawing.Size(46, 13)
        Me.lblPartQty.TabIndex = 6
        Me.lblPartQty.Text = "Quantity"
        '
        'lblPartMaterial
        '
        Me.lblPartMaterial.AutoSize = True
        Me.lblPartMaterial.Location = New System.Drawing.Point(3, 67)
        Me.lblPartMaterial.Name = "lblPartMaterial"
        Me.lblPartMaterial.Size = New System.Drawing.Size(66, 13)
        Me.lblPartMaterial.TabIndex = 4
        Me.lblPartMaterial.Text = "Part Material"
        '
        'lblPartDesc
        '
        Me.lblPartDesc.AutoSize = True
        Me.lblPartDesc.Location = New System.Drawing.Point(3, 41)
        Me.lblPartDesc.Name = "lblPartDesc"
        Me.lblPartDesc.Size = New System.Drawing.Size(82, 13)
        Me.lblPartDesc.TabIndex = 2
        Me.lblPartDesc.Text = "Part Description"
        '
        'lblPartName
        '
        Me.lblPartName.AutoSize = True
        Me.lblPartName.Location = New System.Drawing.Point(3, 16)
        Me.lblPartName.Name = "lblPartName"
        Me.lblPartName.Size = New System.Drawing.Size(63, 13)
        Me.lblPartName.TabIndex = 0
        Me.lblPartName.Text = "Path to Part"
        '
        'tpKnowledgeInfo
        '
        Me.tpKnowledgeInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tpKnowledgeInfo.Controls.Add(Me.gbSecondary)
        Me.tpKnowledgeInfo.Controls.Add(Me.gbPrimary)
        Me.tpKnowledgeInfo.Location = New System.Drawing.Point(4, 22)
        Me.tpKnowledgeInfo.Name = "tpKnowledgeInfo"
        Me.tpKnowledgeInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpKnowledgeInfo.Size = New System.Drawing.Size(760, 439)
        Me.tpKnowledgeInfo.TabIndex = 1
        Me.tpKnowledgeInfo.Text = "Knowledge Information"
        '
        'gbSecondary
        '
        Me.gbSecondary.Controls.Add(Me.btnRestore_sec)
        Me.gbSecondary.Controls.Add(Me.chkInherit_Post_sec)
        Me.gbSecondary.Controls.Add(Me.chkInherit_Doit_sec)
        Me.gbSecondary.Controls.Add(Me.chkInherit_Know_sec)
        Me.gbSecondary.Controls.Add(Me.cboPosts_sec)
        Me.gbSecondary.Controls.Add(Me.cboDoitFiles_sec)
        Me.gbSecondary.Controls.Add(Me.cboKnowledges_sec)
        Me.gbSecondary.Controls.Add(Me.lblPostSecondary)
        Me.gbSecondary.Controls.Add(Me.lblDOITSecondary)
        Me.gbSecondary.Controls.Add(Me.lblKnowledgeSecondary)
        Me.gbSecondary.Enabled = False
        Me.gbSecondary.Location = New System.Drawing.Point(300, 6)
        Me.gbSecondary.Name = "gbSecondary"
        Me.gbSecondary.Size = New System.Drawing.Size(271, 216)
        Me.gbSecondary.TabIndex = 0
        Me.gbSecondary.TabStop = False
        Me.gbSecondary.Text = "Secondary (Back Side) Knowledge Configuration"
        '
        'btnRestore_sec
        '
        Me.btnRestore_sec.Location = New System.Drawing.Point(64, 187)
        Me.btnRestore_sec.Name = "btnRestore_sec"
        Me.btnRestore_sec.Size = New System.Drawing.Size(142, 23)
        Me.btnRestore_sec.TabIndex = 19
        Me.btnRestore_sec.Text = "Restore Inherited Values"
        Me.btnRestore_sec.UseVisualStyleBackColor = True
        '
        'chkInherit_Post_sec
        '
        Me.chkInherit_Post_sec.AutoSize = True
        Me.chkInherit_Post_sec.Location = New System.Drawing.Point(175, 134)
        Me.chkInherit_Post_sec.Name = "chkInherit_Post_sec"
        Me.chkInherit_Post_sec.Size = New System.Drawing.Size(67, 17)
        Me.chkInherit_Post_sec.TabIndex = 18
        Me.chkInherit_Post_sec.Text = "Inherited"
        Me.chkInherit_Post_sec.UseVisualStyleBackColor = True
        '
        'chkInherit_Doit_sec
        '
        Me.chkInherit_Doit_sec.AutoSize = True
        Me.chkInherit_Doit_sec.Location = New System.Drawing.Point(175, 84)
        Me.chkInherit_Doit_sec.Name = "chkInherit_Doit_sec"
        Me.chkInherit_Doit_sec.Size = New System.Drawing.Size(67, 17)
        Me.chkInherit_Doit_sec.TabIndex = 17
        Me.chkInherit_Doit_sec.Text = "Inherited"
        Me.chkInherit_Doit_sec.UseVisualStyleBackColor = True
        '
        'chkInherit_Know_sec
        '
        Me.chkInherit_Know_sec.AutoSize = True
        Me.chkInherit_Know_sec.Location = New System.Drawing.Point(175, 34)
        Me.chkInherit_Know_sec.Name = "chkInherit_Know_sec"
        Me.chkInherit_Know_sec.Size = New System.Drawing.Size(67, 17)
        Me.chkInherit_Know_sec.TabIndex = 16
        Me.chkInherit_Know_sec.Text = "Inherited"
        Me.chkInherit_Know_sec.UseVisualStyleBackColor = True
        '
        'cboPosts_sec
        '
        Me.cboPosts_sec.FormattingEnabled = True
        Me.cboPosts_sec.Location = New System.Drawing.Point(6, 132)
        Me.cboPosts_sec.Name = "cboPosts_sec"
        Me.cboPosts_sec.Size = New System.Drawing.Size(150, 21)
        Me.cboPosts_sec.TabIndex = 15
        '
        'cboDoitFiles_sec
        '
        Me.cboDoitFiles_sec.FormattingEnabled = True
        Me.cboDoitFiles_sec.Location = New System.Drawing.Point(6, 82)
        Me.cboDoitFiles_sec.Name = "cboDoitFiles_sec"
        Me.cboDoitFiles_sec.Size = New System.Drawing.Size(150, 21)
        Me.cboDoitFiles_sec.TabIndex = 14
        '
        'cboKnowledges_sec
        '
        Me.cboKnowledges_sec.FormattingEnabled = True
        Me.cboKnowledges_sec.Location = New System.Drawing.Point(6, 32)
        Me.cboKnowledges_sec.Name = "cboKnowledges_sec"
        Me.cboKnowledges_sec.Size = New System.Drawing.Size(150, 21)
        Me.cboKnowledges_sec.TabIndex = 13
        '
        'lblPostSecondary
        '
        Me.lblPostSecondary.AutoSize = True
        Me.lblPostSecondary.Location = New System.Drawing.Point(6, 116)
        Me.lblPostSecondary.Name = "lblPostSecondary"
        Me.lblPostSecondary.Size = New System.Drawing.Size(72, 13)
        Me.lblPostSecondary.TabIndex = 12
        Me.lblPostSecondary.Text = "Machine Post"
        '
        'lblDOITSecondary
        '
        Me.lblDOITSecondary.AutoSize = True
        Me.lblDOITSecondary.Location = New System.Drawing.Point(6, 66)
        Me.lblDOITSecondary.Name = "lblDOITSecondary"
        Me.lblDOITSecondary.Size = New System.Drawing.Size(52, 13)
        Me.lblDOITSecondary.TabIndex = 11
        Me.lblDOITSecondary.Text = "DOIT File"
        '
        'lblKnowledgeSecondary
        '
        Me.lblKnowledgeSecondary.AutoSize = True
        Me.lblKnowledgeSecondary.Location = New System.Drawing.Point(6, 16)
        Me.lblKnowledgeSecondary.Name = "lblKnowledgeSecondary"
        Me.lblKnowledgeSecondary.Size = New System.Drawing.Size(60, 13)
        Me.lblKnowledgeSecondary.TabIndex = 10
        Me.lblKnowledgeSecondary.Text = "Knowledge"
        '
        'gbPrimary
        '
        Me.gbPrimary.Controls.Add(Me.btnRestore_prim)
        Me.gbPrimary.Controls.Add(Me.chkInherit_Post_prim)
        Me.gbPrimary.Controls.Add(Me.chkInherit_Doit_prim)
        Me.gbPrimary.Controls.Add(Me.chkInherit_Know_prim)
        Me.gbPrimary.Controls.Add(Me.cboPosts_prim)
        Me.gbPrimary.Controls.Add(Me.cboDoitFiles_prim)
        Me.gbPrimary.Controls.Add(Me.cboKnowledges_prim)
        Me.gbPrimary.Controls.Add(Me.lblPostPrimary)
        Me.gbPrimary.Controls.Add(Me.lblDOITPrimary)
        Me.gbPrimary.Controls.Add(Me.lblKnowledgePrimary)
        Me.gbPrimary.Enabled = False
        Me.gbPrimary.Location = New System.Drawing.Point(6, 6)
        Me.gbPrimary.Name = "gbPrimary"
        Me.gbPrimary.Size = New System.Drawing.Size(271, 216)
        Me.gbPrimary.TabIndex = 0
        Me.gbPrimary.TabStop = False
        Me.gbPrimary.Text = "Primary (Front Side) Knowledge Configuration"
        '
        'btnRestore_prim
        '
        Me.btnRestore_prim.Location = New System.Drawing.Point(64, 187)
        Me.btnRestore_prim.Name = "btnRestore_prim"
        Me.btnRestore_prim.Size = New System.Drawing.Size(142, 23)
        Me.btnRestore_prim.TabIndex = 9
        Me.btnRestore_prim.Text = "Restore Inherited Values"
        Me.btnRestore_prim.UseVisualStyleBackColor = True
        '
        'chkInherit_Post_prim
        '
        Me.chkInherit_Post_prim.AutoSize = True
        Me.chkInherit_Post_prim.Location = New System.Drawing.Point(175, 134)
        Me.chkInherit_Post_prim.Name = "chkInherit_Post_prim"
        Me.chkInherit_Post_prim.Size = New System.Drawing.Size(67, 17)
        Me.chkInherit_Post_prim.TabIndex = 8
        Me.chkInherit_Post_prim.Text = "Inherited"
        Me.chkInherit_Post_prim.UseVisualStyleBackColor = True
        '
        'chkInherit_Doit_prim
        '
        Me.chkInherit_Doit_prim.AutoSize = True
        Me.chkInherit_Doit_prim.Location = New System.Drawing.Point(175, 84)
        Me.chkInherit_Doit_prim.Name = "chkInherit_Doit_prim"
        Me.chkInherit_Doit_prim.Size = New System.Drawing.Size(67, 17)
        Me.chkInherit_Doit_prim.TabIndex = 7
        Me.chkInherit_Doit_prim.Text = "Inherited"
        Me.chkInherit_Doit_prim.UseVisualStyleBackColor = True
        '
        'chkInherit_Know_prim
        '
        Me.chkInherit_Know_prim.AutoSize = True
        Me.chkInherit_Know_prim.Location = New System.Drawing.Point(175, 34)
        Me.chkInherit_Know_prim.Name = "chkInherit_Know_prim"
        Me.chkInherit_Know_prim.Size = New System.Drawing.Size(67, 17)
        Me.chkInherit_Know_prim.TabIndex = 6
        Me.chkInherit_Know_prim.Text = "Inherited"
        Me.chkInherit_Know_prim.UseVisualStyleBackColor = True
        '
        'cboPosts_prim
        '
        Me.cboPosts_prim.FormattingEnabled = True
        Me.cboPosts_prim.Location = New System.Drawing.Point(6, 132)
        Me.cboPosts_prim.Name = "cboPosts_prim"
        Me.cboPosts_prim.Size = New System.Drawing.Size(150, 21)
        Me.cboPosts_prim.TabIndex = 5
        '
        'cboDoitFiles_prim
        '
        Me.cboDoitFiles_prim.FormattingEnabled = True
        Me.cboDoitFiles_prim.Location = New System.Drawing.Point(6, 82)
        Me.cboDoitFiles_prim.Name = "cboDoitFiles_prim"
        Me.cboDoitFiles_prim.Size = New System.Drawing.Size(150, 21)
        Me.cboDoitFiles_prim.TabIndex = 4
        '
        'cboKnowledges_prim
        '
        Me.cboKnowledges_prim.FormattingEnabled = True
        Me.cboKnowledges_prim.Location = New System.Drawing.Point(6, 32)
        Me.cboKnowledges_prim.Name = "cboKnowledges_prim"
        Me.cboKnowledges_prim.Size = New System.Drawing.Size(150, 21)
        Me.cboKnowledges_prim.TabIndex = 3
        '
        'lblPostPrimary
        '
        Me.lblPostPrimary.AutoSize = True
        Me.lblPostPrimary.Location = New System.Drawing.Point(6, 116)
        Me.lblPostPrimary.Name = "lblPostPrimary"
        Me.lblPostPrimary.Size = New System.Drawing.Size(72, 13)
        Me.lblPostPrimary.TabIndex = 2
        Me.lblPostPrimary.Text = "Machine Post"
        '
        'lblDOITPrimary
        '
        Me.lblDOITPrimary.AutoSize = True
        Me.lblDOITPrimary.Location = New System.Drawing.Point(6, 66)
        Me.lblDOITPrimary.Name = "lblDOITPrimary"
        Me.lblDOITPrimary.Size = New System.Drawing.Size(52, 13)
        Me.lblDOITPrimary.TabIndex = 1
        Me.lblDOITPrimary.Text = "DOIT File"
        '
        'lblKnowledgePrimary
        '
        Me.lblKnowledgePrimary.AutoSize = True
        Me.lblKnowledgePrimary.Location = New System.Drawing.Point(6, 16)
        Me.lblKnowledgePrimary.Name = "lblKnowledgePrimary"
        Me.lblKnowledgePrimary.Size = New System.Drawing.Size(60, 13)
        Me.lblKnowledgePrimary.TabIndex = 0
        Me.lblKnowledgePrimary.Text = "Knowledge"
        '
        'frmPartProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(770, 358)
        Me.ClientSize = New System.Drawing.Size(792, 516)
        Me.Controls.Add(Me.tcMain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = MODULE_NAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Part Properties"
        Me.tcMain.ResumeLayout(False)
        Me.tpPartInfo.ResumeLayout(False)
        Me.tpPartInfo.PerformLayout()
        Me.gbMacros.ResumeLayout(False)
        Me.gbMacros.PerformLayout()
        Me.gbPartOrientation.ResumeLayout(False)
        Me.gbPartOrientation.PerformLayout()
        Me.gbLabelInfo.ResumeLayout(False)
        Me.gbLabelInfo.PerformLayout()
        Me.gbPartOptions.ResumeLayout(False)
        Me.gbPartOptions.PerformLayout()
        Me.tpKnowledgeInfo.ResumeLayout(False)
        Me.gbSecondary.ResumeLayout(False)
        Me.gbSecondary.PerformLayout()
        Me.gbPrimary.ResumeLayout(False)
        Me.gbPrimary.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
