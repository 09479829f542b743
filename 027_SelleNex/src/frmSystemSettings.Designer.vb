Partial Class frmSystemSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSystemSettings))
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tcRouterSELTEVIASettings = New System.Windows.Forms.TabControl
        Me.tpGeneral = New System.Windows.Forms.TabPage
        Me.chkPreviewOff = New System.Windows.Forms.CheckBox
        Me.btnBrowseTNPLabel = New System.Windows.Forms.Button
        Me.txtTNPLabel = New System.Windows.Forms.TextBox
        Me.lblTouchNPrintLabel = New System.Windows.Forms.Label
        Me.chkShowPartProperties = New System.Windows.Forms.CheckBox
        Me.chkContinuousJobId = New System.Windows.Forms.CheckBox
        Me.gbMaterialAttributes = New System.Windows.Forms.GroupBox
        Me.txtMatAtt5 = New System.Windows.Forms.TextBox
        Me.txtMatAtt4 = New System.Windows.Forms.TextBox
        Me.txtMatAtt3 = New System.Windows.Forms.TextBox
        Me.txtMatAtt2 = New System.Windows.Forms.TextBox
        Me.txtMatAtt1 = New System.Windows.Forms.TextBox
        Me.lblAttribute5 = New System.Windows.Forms.Label
        Me.lblAttribute4 = New System.Windows.Forms.Label
        Me.lblAttribute3 = New System.Windows.Forms.Label
        Me.lblAttribute2 = New System.Windows.Forms.Label
        Me.lblAttribute1 = New System.Windows.Forms.Label
        Me.cboLanguages = New System.Windows.Forms.ComboBox
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.gbMaterialDisplay = New System.Windows.Forms.GroupBox
        Me.optMatCode = New System.Windows.Forms.RadioButton
        Me.optMatDesc = New System.Windows.Forms.RadioButton
        Me.gbPAGMaterials = New System.Windows.Forms.GroupBox
        Me.optPAGMaterials_Job = New System.Windows.Forms.RadioButton
        Me.optPAGMaterials_All = New System.Windows.Forms.RadioButton
        Me.chkIncludeDynamicVars = New System.Windows.Forms.CheckBox
        Me.chkNetworkLock = New System.Windows.Forms.CheckBox
        Me.gbLabelInfo = New System.Windows.Forms.GroupBox
        Me.chkPreviewOnLabels = New System.Windows.Forms.CheckBox
        Me.optCommaDelimitedLabels = New System.Windows.Forms.RadioButton
        Me.optNoLabels = New System.Windows.Forms.RadioButton
        Me.lblAutoCADVersion = New System.Windows.Forms.Label
        Me.cboAcadVersions = New System.Windows.Forms.ComboBox
        Me.chkEnableScrapManagement = New System.Windows.Forms.CheckBox
        Me.chkEnableSecondShift = New System.Windows.Forms.CheckBox
        Me.chkEnableMaterialHandling = New System.Windows.Forms.CheckBox
        Me.chkViewTraceWindow = New System.Windows.Forms.CheckBox
        Me.chkAutomaticBackups = New System.Windows.Forms.CheckBox
        Me.chkMaximizeAcad = New System.Windows.Forms.CheckBox
        Me.tpShapeDone = New System.Windows.Forms.TabPage
        Me.lvShapeDoneFiles = New System.Windows.Forms.ListView
        Me.cmnuShapeDoneFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShapeDoneFileMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuShapeDoneFolder_DeleteAllFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.lvShapeDoneFolders = New System.Windows.Forms.ListView
        Me.btnShapeDoneBrowse = New System.Windows.Forms.Button
        Me.txtShapeDoneFolder = New System.Windows.Forms.TextBox
        Me.lblShapeDoneFolder = New System.Windows.Forms.Label
        Me.chkEnableShapeDone = New System.Windows.Forms.CheckBox
        Me.tpLayerLists = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lvExcludeLayers = New System.Windows.Forms.ListView
        Me.cmnuExclude = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuExclude_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuExclude_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuExclude_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.tsbExcludeLayer_Add = New System.Windows.Forms.ToolStripButton
        Me.tsbExcludeLayer_Delete = New System.Windows.Forms.ToolStripButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lvOutSideLayers = New System.Windows.Forms.ListView
        Me.cmnuOutside = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OutsideLayerMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuOutside_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuOutside_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuOutside_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbOutsideLayer_Add = New System.Windows.Forms.ToolStripButton
        Me.tsbOutsideLayer_Delete = New System.Windows.Forms.ToolStripButton
        Me.lblPriority = New System.Windows.Forms.Label
        Me.chkLayerNameIsPrefix = New System.Windows.Forms.CheckBox
        Me.chkRenameOutsideLayers = New System.Windows.Forms.CheckBox
        Me.lblAreaTolerance = New System.Windows.Forms.Label
        Me.txtAreaTolerance = New System.Windows.Forms.TextBox
        Me.lblExcludeLayers = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblOutsideLayers = New System.Windows.Forms.Label
        Me.btnOutsideLayers_PriorityLower = New System.Windows.Forms.Button
        Me.btnOutsideLayers_PriorityHigher = New System.Windows.Forms.Button
        Me.tpPaths = New System.Windows.Forms.TabPage
        Me.gbImportFolders = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.cmdDropDown = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboDefaultImpWizards = New System.Windows.Forms.ComboBox
        Me.lblDefaultImpWizard = New System.Windows.Forms.Label
        Me.btnDXFFolder = New System.Windows.Forms.Button
        Me.btnDWGFolder = New System.Windows.Forms.Button
        Me.btnSCNFolder = New System.Windows.Forms.Button
        Me.cboDefaultFileTypes = New System.Windows.Forms.ComboBox
        Me.txtDXFDir = New System.Windows.Forms.TextBox
        Me.txtDWGDir = New System.Windows.Forms.TextBox
        Me.txtSCNDir = New System.Windows.Forms.TextBox
        Me.lblDefaultFileType = New System.Windows.Forms.Label
        Me.lblDXFFolder = New System.Windows.Forms.Label
        Me.lblDWGFolder = New System.Windows.Forms.Label
        Me.lblSCNFolder = New System.Windows.Forms.Label
        Me.gbSystemFolders = New System.Windows.Forms.GroupBox
        Me.gbSubfolders = New System.Windows.Forms.GroupBox
        Me.chkSubfolderCodeSingleDWGs = New System.Windows.Forms.CheckBox
        Me.chkSubfolderNestedDWGs = New System.Windows.Forms.CheckBox
        Me.chkSubfolderReports = New System.Windows.Forms.CheckBox
        Me.chkSubfolderLabels = New System.Windows.Forms.CheckBox
        Me.btnOutputFolder = New System.Windows.Forms.Button
        Me.btnDoitFolder = New System.Windows.Forms.Button
        Me.btnKnowledgeFolder = New System.Windows.Forms.Button
        Me.txtDataOutputDir = New System.Windows.Forms.TextBox
        Me.txtDOITFileDir = New System.Windows.Forms.TextBox
        Me.txtKnowledgeDrawingDir = New System.Windows.Forms.TextBox
        Me.lblDataOutputFolder = New System.Windows.Forms.Label
        Me.lblDOITFileFolder = New System.Windows.Forms.Label
        Me.lblKnowledgeDrawingFolder = New System.Windows.Forms.Label
        Me.tpFieldCaptions = New System.Windows.Forms.TabPage
        Me.txtLabelField8 = New System.Windows.Forms.TextBox
        Me.txtLabelField7 = New System.Windows.Forms.TextBox
        Me.txtLabelField6 = New System.Windows.Forms.TextBox
        Me.txtLabelField5 = New System.Windows.Forms.TextBox
        Me.lblLabelField8 = New System.Windows.Forms.Label
        Me.lblLabelField7 = New System.Windows.Forms.Label
        Me.lblLabelField6 = New System.Windows.Forms.Label
        Me.lblLabelField5 = New System.Windows.Forms.Label
        Me.lblFCTop = New System.Windows.Forms.Label
        Me.txtLabelField4 = New System.Windows.Forms.TextBox
        Me.txtLabelField3 = New System.Windows.Forms.TextBox
        Me.txtLabelField2 = New System.Windows.Forms.TextBox
        Me.txtLabelField1 = New System.Windows.Forms.TextBox
        Me.txtRecordDesc = New System.Windows.Forms.TextBox
        Me.txtRecordZDim = New System.Windows.Forms.TextBox
        Me.txtRecordYDim = New System.Windows.Forms.TextBox
        Me.txtRecordXDim = New System.Windows.Forms.TextBox
        Me.txtRecordQty = New System.Windows.Forms.TextBox
        Me.txtRecordMaterial = New System.Windows.Forms.TextBox
        Me.txtRecordEntry = New System.Windows.Forms.TextBox
        Me.lblLabelField4 = New System.Windows.Forms.Label
        Me.lblLabelField3 = New System.Windows.Forms.Label
        Me.lblLabelField2 = New System.Windows.Forms.Label
        Me.lblLabelField1 = New System.Windows.Forms.Label
        Me.lblRecDesc = New System.Windows.Forms.Label
        Me.lblRecZDim = New System.Windows.Forms.Label
        Me.lblRecYDim = New System.Windows.Forms.Label
        Me.lblRecXDim = New System.Windows.Forms.Label
        Me.lblRecQty = New System.Windows.Forms.Label
        Me.lblRecMaterial = New System.Windows.Forms.Label
        Me.lblRecEntry = New System.Windows.Forms.Label
        Me.tpDynamicVariables = New System.Windows.Forms.TabPage
        Me.dgDynamicVars = New System.Windows.Forms.DataGridView
        Me.cmnuDynVars = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DefaultDynamicVariablesMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDynVars_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDynVars_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.tpNCVars = New System.Windows.Forms.TabPage
        Me.tcNCVars = New System.Windows.Forms.TabControl
        Me.tpNCSystem = New System.Windows.Forms.TabPage
        Me.dgvSystem = New System.Windows.Forms.DataGridView
        Me.tpNCGeometric = New System.Windows.Forms.TabPage
        Me.dgvGeometric = New System.Windows.Forms.DataGridView
        Me.tpNCLayer = New System.Windows.Forms.TabPage
        Me.dgvLayer = New System.Windows.Forms.DataGridView
        Me.tpNCOther = New System.Windows.Forms.TabPage
        Me.dgvOther = New System.Windows.Forms.DataGridView
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tcRouterSELTEVIASettings.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.gbMaterialAttributes.SuspendLayout()
        Me.gbMaterialDisplay.SuspendLayout()
        Me.gbPAGMaterials.SuspendLayout()
        Me.gbLabelInfo.SuspendLayout()
        Me.tpShapeDone.SuspendLayout()
        Me.cmnuShapeDoneFiles.SuspendLayout()
        Me.tpLayerLists.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.cmnuExclude.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.cmnuOutside.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tpPaths.SuspendLayout()
        Me.gbImportFolders.SuspendLayout()
        Me.gbSystemFolders.SuspendLayout()
        Me.gbSubfolders.SuspendLayout()
        Me.tpFieldCaptions.SuspendLayout()
        Me.tpDynamicVariables.SuspendLayout()
        CType(Me.dgDynamicVars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDynVars.SuspendLayout()
        Me.tpNCVars.SuspendLayout()
        Me.tcNCVars.SuspendLayout()
        Me.tpNCSystem.SuspendLayout()
        CType(Me.dgvSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpNCGeometric.SuspendLayout()
        CType(Me.dgvGeometric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpNCLayer.SuspendLayout()
        CType(Me.dgvLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpNCOther.SuspendLayout()
        CType(Me.dgvOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcRouterSELTEVIASettings
        '
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpGeneral)
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpShapeDone)
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpLayerLists)
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpPaths)
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpFieldCaptions)
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpDynamicVariables)
        Me.tcRouterSELTEVIASettings.Controls.Add(Me.tpNCVars)
        Me.tcRouterSELTEVIASettings.Location = New System.Drawing.Point(12, 12)
        Me.tcRouterSELTEVIASettings.Name = "tcRouterSELTEVIASettings"
        Me.tcRouterSELTEVIASettings.SelectedIndex = 0
        Me.tcRouterSELTEVIASettings.Size = New System.Drawing.Size(793, 415)
        Me.tcRouterSELTEVIASettings.TabIndex = 1
        '
        'tpGeneral
        '
        Me.tpGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.tpGeneral.Controls.Add(Me.chkPreviewOff)
        Me.tpGeneral.Controls.Add(Me.btnBrowseTNPLabel)
        Me.tpGeneral.Controls.Add(Me.txtTNPLabel)
        Me.tpGeneral.Controls.Add(Me.lblTouchNPrintLabel)
        Me.tpGeneral.Controls.Add(Me.chkShowPartProperties)
        Me.tpGeneral.Controls.Add(Me.chkContinuousJobId)
        Me.tpGeneral.Controls.Add(Me.gbMaterialAttributes)
        Me.tpGeneral.Controls.Add(Me.cboLanguages)
        Me.tpGeneral.Controls.Add(Me.lblLanguage)
        Me.tpGeneral.Controls.Add(Me.gbMaterialDisplay)
        Me.tpGeneral.Controls.Add(Me.gbPAGMaterials)
        Me.tpGeneral.Controls.Add(Me.chkIncludeDynamicVars)
        Me.tpGeneral.Controls.Add(Me.chkNetworkLock)
        Me.tpGeneral.Controls.Add(Me.gbLabelInfo)
        Me.tpGeneral.Controls.Add(Me.lblAutoCADVersion)
        Me.tpGeneral.Controls.Add(Me.cboAcadVersions)
        Me.tpGeneral.Controls.Add(Me.chkEnableScrapManagement)
        Me.tpGeneral.Controls.Add(Me.chkEnableSecondShift)
        Me.tpGeneral.Controls.Add(Me.chkEnableMaterialHandling)
        Me.tpGeneral.Controls.Add(Me.chkViewTraceWindow)
        Me.tpGeneral.Controls.Add(Me.chkAutomaticBackups)
        Me.tpGeneral.Controls.Add(Me.chkMaximizeAcad)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(785, 389)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "General Settings"
        '
        'chkPreviewOff
        '
        Me.chkPreviewOff.Location = New System.Drawing.Point(8, 324)
        Me.chkPreviewOff.Name = "chkPreviewOff"
        Me.chkPreviewOff.Size = New System.Drawing.Size(264, 24)
        Me.chkPreviewOff.TabIndex = 28
        Me.chkPreviewOff.Text = "Turn Off Part Preview"
        '
        'btnBrowseTNPLabel
        '
        Me.btnBrowseTNPLabel.Location = New System.Drawing.Point(695, 263)
        Me.btnBrowseTNPLabel.Name = "btnBrowseTNPLabel"
        Me.btnBrowseTNPLabel.Size = New System.Drawing.Size(25, 23)
        Me.btnBrowseTNPLabel.TabIndex = 27
        Me.btnBrowseTNPLabel.Text = "..."
        Me.btnBrowseTNPLabel.UseVisualStyleBackColor = True
        '
        'txtTNPLabel
        '
        Me.txtTNPLabel.Location = New System.Drawing.Point(399, 265)
        Me.txtTNPLabel.Name = "txtTNPLabel"
        Me.txtTNPLabel.Size = New System.Drawing.Size(290, 20)
        Me.txtTNPLabel.TabIndex = 26
        '
        'lblTouchNPrintLabel
        '
        Me.lblTouchNPrintLabel.AutoSize = True
        Me.lblTouchNPrintLabel.Location = New System.Drawing.Point(293, 268)
        Me.lblTouchNPrintLabel.Name = "lblTouchNPrintLabel"
        Me.lblTouchNPrintLabel.Size = New System.Drawing.Size(100, 13)
        Me.lblTouchNPrintLabel.TabIndex = 25
        Me.lblTouchNPrintLabel.Text = "Touch-n-Print Label"
        '
        'chkShowPartProperties
        '
        Me.chkShowPartProperties.AutoSize = True
        Me.chkShowPartProperties.Location = New System.Drawing.Point(5, 209)
        Me.chkShowPartProperties.Name = "chkShowPartProperties"
        Me.chkShowPartProperties.Size = New System.Drawing.Size(167, 17)
        Me.chkShowPartProperties.TabIndex = 24
        Me.chkShowPartProperties.Text = "Show Part Properties Window"
        Me.chkShowPartProperties.UseVisualStyleBackColor = True
        '
        'chkContinuousJobId
        '
        Me.chkContinuousJobId.AutoSize = True
        Me.chkContinuousJobId.Location = New System.Drawing.Point(5, 186)
        Me.chkContinuousJobId.Name = "chkContinuousJobId"
        Me.chkContinuousJobId.Size = New System.Drawing.Size(111, 17)
        Me.chkContinuousJobId.TabIndex = 23
        Me.chkContinuousJobId.Text = "Continuous Job Id"
        Me.chkContinuousJobId.UseVisualStyleBackColor = True
        '
        'gbMaterialAttributes
        '
        Me.gbMaterialAttributes.Controls.Add(Me.txtMatAtt5)
        Me.gbMaterialAttributes.Controls.Add(Me.txtMatAtt4)
        Me.gbMaterialAttributes.Controls.Add(Me.txtMatAtt3)
        Me.gbMaterialAttributes.Controls.Add(Me.txtMatAtt2)
        Me.gbMaterialAttributes.Controls.Add(Me.txtMatAtt1)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute5)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute4)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute3)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute2)
        Me.gbMaterialAttributes.Controls.Add(Me.lblAttribute1)
        Me.gbMaterialAttributes.Location = New System.Drawing.Point(296, 16)
        Me.gbMaterialAttributes.Name = "gbMaterialAttributes"
        Me.gbMaterialAttributes.Size = New System.Drawing.Size(200, 152)
        Me.gbMaterialAttributes.TabIndex = 11
        Me.gbMaterialAttributes.TabStop = False
        Me.gbMaterialAttributes.Text = "Material Attributes"
        '
        'txtMatAtt5
        '
        Me.txtMatAtt5.Location = New System.Drawing.Point(88, 117)
        Me.txtMatAtt5.Name = "txtMatAtt5"
        Me.txtMatAtt5.Size = New System.Drawing.Size(100, 20)
        Me.txtMatAtt5.TabIndex = 4
        Me.txtMatAtt5.Text = "txtMatAtt5"
        '
        'txtMatAtt4
        '
        Me.txtMatAtt4.Location = New System.Drawing.Point(88, 93)
        Me.txtMatAtt4.Name = "txtMatAtt4"
        Me.txtMatAtt4.Size = New System.Drawing.Size(100, 20)
        Me.txtMatAtt4.TabIndex = 3
        Me.txtMatAtt4.Text = "txtMatAtt4"
        '
        'txtMatAtt3
        '
        Me.txtMatAtt3.Location = New System.Drawing.Point(88, 69)
        Me.txtMatAtt3.Name = "txtMatAtt3"
        Me.txtMatAtt3.Size = New System.Drawing.Size(100, 20)
        Me.txtMatAtt3.TabIndex = 2
        Me.txtMatAtt3.Text = "txtMatAtt3"
        '
        'txtMatAtt2
        '
        Me.txtMatAtt2.Location = New System.Drawing.Point(88, 45)
        Me.txtMatAtt2.Name = "txtMatAtt2"
        Me.txtMatAtt2.Size = New System.Drawing.Size(100, 20)
        Me.txtMatAtt2.TabIndex = 1
        Me.txtMatAtt2.Text = "txtMatAtt2"
        '
        'txtMatAtt1
        '
        Me.txtMatAtt1.Location = New System.Drawing.Point(88, 21)
        Me.txtMatAtt1.Name = "txtMatAtt1"
        Me.txtMatAtt1.Size = New System.Drawing.Size(100, 20)
        Me.txtMatAtt1.TabIndex = 0
        Me.txtMatAtt1.Text = "txtMatAtt1"
        '
        'lblAttribute5
        '
        Me.lblAttribute5.Location = New System.Drawing.Point(16, 120)
        Me.lblAttribute5.Name = "lblAttribute5"
        Me.lblAttribute5.Size = New System.Drawing.Size(72, 23)
        Me.lblAttribute5.TabIndex = 4
        Me.lblAttribute5.Text = "Attribute 5"
        '
        'lblAttribute4
        '
        Me.lblAttribute4.Location = New System.Drawing.Point(16, 96)
        Me.lblAttribute4.Name = "lblAttribute4"
        Me.lblAttribute4.Size = New System.Drawing.Size(72, 23)
        Me.lblAttribute4.TabIndex = 3
        Me.lblAttribute4.Text = "Attribute 4"
        '
        'lblAttribute3
        '
        Me.lblAttribute3.Location = New System.Drawing.Point(16, 72)
        Me.lblAttribute3.Name = "lblAttribute3"
        Me.lblAttribute3.Size = New System.Drawing.Size(72, 23)
        Me.lblAttribute3.TabIndex = 2
        Me.lblAttribute3.Text = "Attribute 3"
        '
        'lblAttribute2
        '
        Me.lblAttribute2.Location = New System.Drawing.Point(16, 48)
        Me.lblAttribute2.Name = "lblAttribute2"
        Me.lblAttribute2.Size = New System.Drawing.Size(72, 23)
        Me.lblAttribute2.TabIndex = 1
        Me.lblAttribute2.Text = "Attribute 2"
        '
        'lblAttribute1
        '
        Me.lblAttribute1.Location = New System.Drawing.Point(16, 24)
        Me.lblAttribute1.Name = "lblAttribute1"
        Me.lblAttribute1.Size = New System.Drawing.Size(72, 23)
        Me.lblAttribute1.TabIndex = 0
        Me.lblAttribute1.Text = "Attribute 1"
        '
        'cboLanguages
        '
        Me.cboLanguages.FormattingEnabled = True
        Me.cboLanguages.Location = New System.Drawing.Point(112, 265)
        Me.cboLanguages.Name = "cboLanguages"
        Me.cboLanguages.Size = New System.Drawing.Size(160, 21)
        Me.cboLanguages.TabIndex = 21
        Me.cboLanguages.Text = "cboLanguages"
        '
        'lblLanguage
        '
        Me.lblLanguage.Location = New System.Drawing.Point(8, 268)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(100, 23)
        Me.lblLanguage.TabIndex = 20
        Me.lblLanguage.Text = "Language"
        '
        'gbMaterialDisplay
        '
        Me.gbMaterialDisplay.Controls.Add(Me.optMatCode)
        Me.gbMaterialDisplay.Controls.Add(Me.optMatDesc)
        Me.gbMaterialDisplay.Location = New System.Drawing.Point(296, 174)
        Me.gbMaterialDisplay.Name = "gbMaterialDisplay"
        Me.gbMaterialDisplay.Size = New System.Drawing.Size(200, 66)
        Me.gbMaterialDisplay.TabIndex = 13
        Me.gbMaterialDisplay.TabStop = False
        Me.gbMaterialDisplay.Text = "Material Display"
        '
        'optMatCode
        '
        Me.optMatCode.AutoSize = True
        Me.optMatCode.Location = New System.Drawing.Point(6, 39)
        Me.optMatCode.Name = "optMatCode"
        Me.optMatCode.Size = New System.Drawing.Size(90, 17)
        Me.optMatCode.TabIndex = 1
        Me.optMatCode.TabStop = True
        Me.optMatCode.Text = "Material Code"
        Me.optMatCode.UseVisualStyleBackColor = True
        '
        'optMatDesc
        '
        Me.optMatDesc.AutoSize = True
        Me.optMatDesc.Location = New System.Drawing.Point(6, 16)
        Me.optMatDesc.Name = "optMatDesc"
        Me.optMatDesc.Size = New System.Drawing.Size(118, 17)
        Me.optMatDesc.TabIndex = 0
        Me.optMatDesc.TabStop = True
        Me.optMatDesc.Text = "Material Description"
        Me.optMatDesc.UseVisualStyleBackColor = True
        '
        'gbPAGMaterials
        '
        Me.gbPAGMaterials.Controls.Add(Me.optPAGMaterials_Job)
        Me.gbPAGMaterials.Controls.Add(Me.optPAGMaterials_All)
        Me.gbPAGMaterials.Location = New System.Drawing.Point(520, 174)
        Me.gbPAGMaterials.Name = "gbPAGMaterials"
        Me.gbPAGMaterials.Size = New System.Drawing.Size(200, 66)
        Me.gbPAGMaterials.TabIndex = 19
        Me.gbPAGMaterials.TabStop = False
        Me.gbPAGMaterials.Text = "Pack And Go Materials"
        '
        'optPAGMaterials_Job
        '
        Me.optPAGMaterials_Job.AutoSize = True
        Me.optPAGMaterials_Job.Location = New System.Drawing.Point(6, 39)
        Me.optPAGMaterials_Job.Name = "optPAGMaterials_Job"
        Me.optPAGMaterials_Job.Size = New System.Drawing.Size(122, 17)
        Me.optPAGMaterials_Job.TabIndex = 1
        Me.optPAGMaterials_Job.TabStop = True
        Me.optPAGMaterials_Job.Text = "Only Materials in Job"
        Me.optPAGMaterials_Job.UseVisualStyleBackColor = True
        '
        'optPAGMaterials_All
        '
        Me.optPAGMaterials_All.AutoSize = True
        Me.optPAGMaterials_All.Location = New System.Drawing.Point(6, 16)
        Me.optPAGMaterials_All.Name = "optPAGMaterials_All"
        Me.optPAGMaterials_All.Size = New System.Drawing.Size(141, 17)
        Me.optPAGMaterials_All.TabIndex = 0
        Me.optPAGMaterials_All.TabStop = True
        Me.optPAGMaterials_All.Text = "All Materials in Database"
        Me.optPAGMaterials_All.UseVisualStyleBackColor = True
        '
        'chkIncludeDynamicVars
        '
        Me.chkIncludeDynamicVars.AutoSize = True
        Me.chkIncludeDynamicVars.Location = New System.Drawing.Point(5, 162)
        Me.chkIncludeDynamicVars.Name = "chkIncludeDynamicVars"
        Me.chkIncludeDynamicVars.Size = New System.Drawing.Size(272, 17)
        Me.chkIncludeDynamicVars.TabIndex = 15
        Me.chkIncludeDynamicVars.Text = "Include Dynamic Variables Generated from Materials"
        '
        'chkNetworkLock
        '
        Me.chkNetworkLock.AutoSize = True
        Me.chkNetworkLock.Location = New System.Drawing.Point(5, 138)
        Me.chkNetworkLock.Name = "chkNetworkLock"
        Me.chkNetworkLock.Size = New System.Drawing.Size(226, 17)
        Me.chkNetworkLock.TabIndex = 14
        Me.chkNetworkLock.Text = "Turn off Network Locks (No floating locks)"
        '
        'gbLabelInfo
        '
        Me.gbLabelInfo.Controls.Add(Me.chkPreviewOnLabels)
        Me.gbLabelInfo.Controls.Add(Me.optCommaDelimitedLabels)
        Me.gbLabelInfo.Controls.Add(Me.optNoLabels)
        Me.gbLabelInfo.Location = New System.Drawing.Point(520, 16)
        Me.gbLabelInfo.Name = "gbLabelInfo"
        Me.gbLabelInfo.Size = New System.Drawing.Size(200, 152)
        Me.gbLabelInfo.TabIndex = 12
        Me.gbLabelInfo.TabStop = False
        Me.gbLabelInfo.Text = "Label Information"
        '
        'chkPreviewOnLabels
        '
        Me.chkPreviewOnLabels.Location = New System.Drawing.Point(16, 72)
        Me.chkPreviewOnLabels.Name = "chkPreviewOnLabels"
        Me.chkPreviewOnLabels.Size = New System.Drawing.Size(160, 24)
        Me.chkPreviewOnLabels.TabIndex = 2
        Me.chkPreviewOnLabels.Text = "Place Preview on Labels"
        '
        'optCommaDelimitedLabels
        '
        Me.optCommaDelimitedLabels.Location = New System.Drawing.Point(16, 48)
        Me.optCommaDelimitedLabels.Name = "optCommaDelimitedLabels"
        Me.optCommaDelimitedLabels.Size = New System.Drawing.Size(160, 24)
        Me.optCommaDelimitedLabels.TabIndex = 1
        Me.optCommaDelimitedLabels.Text = "Comma Delimited Labels"
        '
        'optNoLabels
        '
        Me.optNoLabels.Location = New System.Drawing.Point(16, 24)
        Me.optNoLabels.Name = "optNoLabels"
        Me.optNoLabels.Size = New System.Drawing.Size(160, 24)
        Me.optNoLabels.TabIndex = 0
        Me.optNoLabels.Text = "No Labels"
        '
        'lblAutoCADVersion
        '
        Me.lblAutoCADVersion.Location = New System.Drawing.Point(8, 241)
        Me.lblAutoCADVersion.Name = "lblAutoCADVersion"
        Me.lblAutoCADVersion.Size = New System.Drawing.Size(100, 23)
        Me.lblAutoCADVersion.TabIndex = 10
        Me.lblAutoCADVersion.Text = "AutoCAD Version"
        '
        'cboAcadVersions
        '
        Me.cboAcadVersions.Location = New System.Drawing.Point(112, 238)
        Me.cboAcadVersions.Name = "cboAcadVersions"
        Me.cboAcadVersions.Size = New System.Drawing.Size(160, 21)
        Me.cboAcadVersions.TabIndex = 0
        Me.cboAcadVersions.Text = "cboAcadVersions"
        '
        'chkEnableScrapManagement
        '
        Me.chkEnableScrapManagement.Location = New System.Drawing.Point(8, 303)
        Me.chkEnableScrapManagement.Name = "chkEnableScrapManagement"
        Me.chkEnableScrapManagement.Size = New System.Drawing.Size(264, 24)
        Me.chkEnableScrapManagement.TabIndex = 4
        Me.chkEnableScrapManagement.Text = "Enable Scrap Management"
        Me.chkEnableScrapManagement.Visible = False
        '
        'chkEnableSecondShift
        '
        Me.chkEnableSecondShift.AutoSize = True
        Me.chkEnableSecondShift.Location = New System.Drawing.Point(5, 114)
        Me.chkEnableSecondShift.Name = "chkEnableSecondShift"
        Me.chkEnableSecondShift.Size = New System.Drawing.Size(221, 17)
        Me.chkEnableSecondShift.TabIndex = 7
        Me.chkEnableSecondShift.Text = "Enable Second Shift Features for All Jobs"
        '
        'chkEnableMaterialHandling
        '
        Me.chkEnableMaterialHandling.AutoSize = True
        Me.chkEnableMaterialHandling.Location = New System.Drawing.Point(5, 90)
        Me.chkEnableMaterialHandling.Name = "chkEnableMaterialHandling"
        Me.chkEnableMaterialHandling.Size = New System.Drawing.Size(144, 17)
        Me.chkEnableMaterialHandling.TabIndex = 6
        Me.chkEnableMaterialHandling.Text = "Enable Material Handling"
        '
        'chkViewTraceWindow
        '
        Me.chkViewTraceWindow.AutoSize = True
        Me.chkViewTraceWindow.Location = New System.Drawing.Point(5, 66)
        Me.chkViewTraceWindow.Name = "chkViewTraceWindow"
        Me.chkViewTraceWindow.Size = New System.Drawing.Size(122, 17)
        Me.chkViewTraceWindow.TabIndex = 5
        Me.chkViewTraceWindow.Text = "View Trace Window"
        Me.ToolTip1.SetToolTip(Me.chkViewTraceWindow, "Used for debugging.  This is only necessary when support asks you to turn it on.")
        '
        'chkAutomaticBackups
        '
        Me.chkAutomaticBackups.AutoSize = True
        Me.chkAutomaticBackups.Location = New System.Drawing.Point(5, 43)
        Me.chkAutomaticBackups.Name = "chkAutomaticBackups"
        Me.chkAutomaticBackups.Size = New System.Drawing.Size(167, 17)
        Me.chkAutomaticBackups.TabIndex = 2
        Me.chkAutomaticBackups.Text = "Automatic Database Backups"
        '
        'chkMaximizeAcad
        '
        Me.chkMaximizeAcad.AutoSize = True
        Me.chkMaximizeAcad.Location = New System.Drawing.Point(5, 19)
        Me.chkMaximizeAcad.Name = "chkMaximizeAcad"
        Me.chkMaximizeAcad.Size = New System.Drawing.Size(247, 17)
        Me.chkMaximizeAcad.TabIndex = 1
        Me.chkMaximizeAcad.Text = "Maximize AutoCAD Window During Processing"
        '
        'tpShapeDone
        '
        Me.tpShapeDone.BackColor = System.Drawing.SystemColors.Control
        Me.tpShapeDone.Controls.Add(Me.lvShapeDoneFiles)
        Me.tpShapeDone.Controls.Add(Me.lvShapeDoneFolders)
        Me.tpShapeDone.Controls.Add(Me.btnShapeDoneBrowse)
        Me.tpShapeDone.Controls.Add(Me.txtShapeDoneFolder)
        Me.tpShapeDone.Controls.Add(Me.lblShapeDoneFolder)
        Me.tpShapeDone.Controls.Add(Me.chkEnableShapeDone)
        Me.tpShapeDone.Location = New System.Drawing.Point(4, 22)
        Me.tpShapeDone.Name = "tpShapeDone"
        Me.tpShapeDone.Size = New System.Drawing.Size(785, 389)
        Me.tpShapeDone.TabIndex = 5
        Me.tpShapeDone.Text = "ShapeDone"
        '
        'lvShapeDoneFiles
        '
        Me.lvShapeDoneFiles.ContextMenuStrip = Me.cmnuShapeDoneFiles
        Me.lvShapeDoneFiles.Location = New System.Drawing.Point(310, 68)
        Me.lvShapeDoneFiles.Name = "lvShapeDoneFiles"
        Me.lvShapeDoneFiles.Size = New System.Drawing.Size(288, 300)
        Me.lvShapeDoneFiles.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.lvShapeDoneFiles, "List of the files for the ShapeDone folder selected to the left")
        Me.lvShapeDoneFiles.UseCompatibleStateImageBehavior = False
        Me.lvShapeDoneFiles.View = System.Windows.Forms.View.Details
        '
        'cmnuShapeDoneFiles
        '
        Me.cmnuShapeDoneFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShapeDoneFileMenuToolStripMenuItem, Me.ToolStripSeparator1, Me.cmnuShapeDoneFolder_DeleteAllFiles})
        Me.cmnuShapeDoneFiles.Name = "cmnuShapeDoneFiles"
        Me.cmnuShapeDoneFiles.Size = New System.Drawing.Size(190, 54)
        '
        'ShapeDoneFileMenuToolStripMenuItem
        '
        Me.ShapeDoneFileMenuToolStripMenuItem.Name = "ShapeDoneFileMenuToolStripMenuItem"
        Me.ShapeDoneFileMenuToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ShapeDoneFileMenuToolStripMenuItem.Text = "ShapeDone File Menu"
        Me.ShapeDoneFileMenuToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'cmnuShapeDoneFolder_DeleteAllFiles
        '
        Me.cmnuShapeDoneFolder_DeleteAllFiles.Name = "cmnuShapeDoneFolder_DeleteAllFiles"
        Me.cmnuShapeDoneFolder_DeleteAllFiles.Size = New System.Drawing.Size(189, 22)
        Me.cmnuShapeDoneFolder_DeleteAllFiles.Text = "Delete &All Files"
        '
        'lvShapeDoneFolders
        '
        Me.lvShapeDoneFolders.Location = New System.Drawing.Point(16, 68)
        Me.lvShapeDoneFolders.MultiSelect = False
        Me.lvShapeDoneFolders.Name = "lvShapeDoneFolders"
        Me.lvShapeDoneFolders.Size = New System.Drawing.Size(288, 300)
        Me.lvShapeDoneFolders.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lvShapeDoneFolders, "List of the ShapeDone folders")
        Me.lvShapeDoneFolders.UseCompatibleStateImageBehavior = False
        Me.lvShapeDoneFolders.View = System.Windows.Forms.View.Details
        '
        'btnShapeDoneBrowse
        '
        Me.btnShapeDoneBrowse.Location = New System.Drawing.Point(447, 39)
        Me.btnShapeDoneBrowse.Name = "btnShapeDoneBrowse"
        Me.btnShapeDoneBrowse.Size = New System.Drawing.Size(24, 23)
        Me.btnShapeDoneBrowse.TabIndex = 3
        Me.btnShapeDoneBrowse.Text = "..."
        '
        'txtShapeDoneFolder
        '
        Me.txtShapeDoneFolder.Location = New System.Drawing.Point(153, 41)
        Me.txtShapeDoneFolder.Name = "txtShapeDoneFolder"
        Me.txtShapeDoneFolder.Size = New System.Drawing.Size(288, 20)
        Me.txtShapeDoneFolder.TabIndex = 2
        Me.txtShapeDoneFolder.Text = "txtShapeDoneFolder"
        '
        'lblShapeDoneFolder
        '
        Me.lblShapeDoneFolder.Location = New System.Drawing.Point(13, 44)
        Me.lblShapeDoneFolder.Name = "lblShapeDoneFolder"
        Me.lblShapeDoneFolder.Size = New System.Drawing.Size(145, 23)
        Me.lblShapeDoneFolder.TabIndex = 1
        Me.lblShapeDoneFolder.Text = "ShapeDone Master Folder"
        '
        'chkEnableShapeDone
        '
        Me.chkEnableShapeDone.Location = New System.Drawing.Point(16, 11)
        Me.chkEnableShapeDone.Name = "chkEnableShapeDone"
        Me.chkEnableShapeDone.Size = New System.Drawing.Size(168, 24)
        Me.chkEnableShapeDone.TabIndex = 0
        Me.chkEnableShapeDone.Text = "Enable ShapeDone"
        '
        'tpLayerLists
        '
        Me.tpLayerLists.BackColor = System.Drawing.SystemColors.Control
        Me.tpLayerLists.Controls.Add(Me.Panel2)
        Me.tpLayerLists.Controls.Add(Me.Panel1)
        Me.tpLayerLists.Controls.Add(Me.lblPriority)
        Me.tpLayerLists.Controls.Add(Me.chkLayerNameIsPrefix)
        Me.tpLayerLists.Controls.Add(Me.chkRenameOutsideLayers)
        Me.tpLayerLists.Controls.Add(Me.lblAreaTolerance)
        Me.tpLayerLists.Controls.Add(Me.txtAreaTolerance)
        Me.tpLayerLists.Controls.Add(Me.lblExcludeLayers)
        Me.tpLayerLists.Controls.Add(Me.Label10)
        Me.tpLayerLists.Controls.Add(Me.lblOutsideLayers)
        Me.tpLayerLists.Controls.Add(Me.btnOutsideLayers_PriorityLower)
        Me.tpLayerLists.Controls.Add(Me.btnOutsideLayers_PriorityHigher)
        Me.tpLayerLists.Location = New System.Drawing.Point(4, 22)
        Me.tpLayerLists.Name = "tpLayerLists"
        Me.tpLayerLists.Size = New System.Drawing.Size(785, 389)
        Me.tpLayerLists.TabIndex = 1
        Me.tpLayerLists.Text = "Layer Lists"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lvExcludeLayers)
        Me.Panel2.Controls.Add(Me.ToolStrip2)
        Me.Panel2.Location = New System.Drawing.Point(332, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(210, 271)
        Me.Panel2.TabIndex = 20
        '
        'lvExcludeLayers
        '
        Me.lvExcludeLayers.ContextMenuStrip = Me.cmnuExclude
        Me.lvExcludeLayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvExcludeLayers.FullRowSelect = True
        Me.lvExcludeLayers.LabelEdit = True
        Me.lvExcludeLayers.Location = New System.Drawing.Point(0, 25)
        Me.lvExcludeLayers.MultiSelect = False
        Me.lvExcludeLayers.Name = "lvExcludeLayers"
        Me.lvExcludeLayers.Size = New System.Drawing.Size(210, 246)
        Me.lvExcludeLayers.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.lvExcludeLayers, "List of the Exclude layers")
        Me.lvExcludeLayers.UseCompatibleStateImageBehavior = False
        Me.lvExcludeLayers.View = System.Windows.Forms.View.Details
        '
        'cmnuExclude
        '
        Me.cmnuExclude.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripSeparator4, Me.cmnuExclude_Add, Me.cmnuExclude_Edit, Me.cmnuExclude_Delete})
        Me.cmnuExclude.Name = "ContextMenuStrip1"
        Me.cmnuExclude.Size = New System.Drawing.Size(180, 98)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(179, 22)
        Me.ToolStripMenuItem5.Text = "Exclude Layer Menu"
        Me.ToolStripMenuItem5.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(176, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'cmnuExclude_Add
        '
        Me.cmnuExclude_Add.Name = "cmnuExclude_Add"
        Me.cmnuExclude_Add.Size = New System.Drawing.Size(179, 22)
        Me.cmnuExclude_Add.Text = "&Add"
        '
        'cmnuExclude_Edit
        '
        Me.cmnuExclude_Edit.Name = "cmnuExclude_Edit"
        Me.cmnuExclude_Edit.Size = New System.Drawing.Size(179, 22)
        Me.cmnuExclude_Edit.Text = "&Edit"
        Me.cmnuExclude_Edit.Visible = False
        '
        'cmnuExclude_Delete
        '
        Me.cmnuExclude_Delete.Name = "cmnuExclude_Delete"
        Me.cmnuExclude_Delete.Size = New System.Drawing.Size(179, 22)
        Me.cmnuExclude_Delete.Text = "&Delete"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbExcludeLayer_Add, Me.tsbExcludeLayer_Delete})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(210, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbExcludeLayer_Add
        '
        Me.tsbExcludeLayer_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExcludeLayer_Add.Image = CType(resources.GetObject("tsbExcludeLayer_Add.Image"), System.Drawing.Image)
        Me.tsbExcludeLayer_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExcludeLayer_Add.Name = "tsbExcludeLayer_Add"
        Me.tsbExcludeLayer_Add.Size = New System.Drawing.Size(23, 22)
        Me.tsbExcludeLayer_Add.Text = "Add Exclude Layer"
        '
        'tsbExcludeLayer_Delete
        '
        Me.tsbExcludeLayer_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExcludeLayer_Delete.Image = CType(resources.GetObject("tsbExcludeLayer_Delete.Image"), System.Drawing.Image)
        Me.tsbExcludeLayer_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExcludeLayer_Delete.Name = "tsbExcludeLayer_Delete"
        Me.tsbExcludeLayer_Delete.Size = New System.Drawing.Size(23, 22)
        Me.tsbExcludeLayer_Delete.Text = "Delete Exclude Layer"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvOutSideLayers)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Location = New System.Drawing.Point(11, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(213, 271)
        Me.Panel1.TabIndex = 19
        '
        'lvOutSideLayers
        '
        Me.lvOutSideLayers.ContextMenuStrip = Me.cmnuOutside
        Me.lvOutSideLayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvOutSideLayers.FullRowSelect = True
        Me.lvOutSideLayers.LabelEdit = True
        Me.lvOutSideLayers.Location = New System.Drawing.Point(0, 25)
        Me.lvOutSideLayers.MultiSelect = False
        Me.lvOutSideLayers.Name = "lvOutSideLayers"
        Me.lvOutSideLayers.Size = New System.Drawing.Size(213, 246)
        Me.lvOutSideLayers.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.lvOutSideLayers, "List of the Outside layers")
        Me.lvOutSideLayers.UseCompatibleStateImageBehavior = False
        Me.lvOutSideLayers.View = System.Windows.Forms.View.Details
        '
        'cmnuOutside
        '
        Me.cmnuOutside.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OutsideLayerMenuToolStripMenuItem, Me.ToolStripSeparator2, Me.cmnuOutside_Add, Me.cmnuOutside_Edit, Me.cmnuOutside_Delete})
        Me.cmnuOutside.Name = "cmnuOutside"
        Me.cmnuOutside.Size = New System.Drawing.Size(181, 98)
        '
        'OutsideLayerMenuToolStripMenuItem
        '
        Me.OutsideLayerMenuToolStripMenuItem.Name = "OutsideLayerMenuToolStripMenuItem"
        Me.OutsideLayerMenuToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OutsideLayerMenuToolStripMenuItem.Text = "Outside Layer Menu"
        Me.OutsideLayerMenuToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(177, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'cmnuOutside_Add
        '
        Me.cmnuOutside_Add.Name = "cmnuOutside_Add"
        Me.cmnuOutside_Add.Size = New System.Drawing.Size(180, 22)
        Me.cmnuOutside_Add.Text = "&Add"
        '
        'cmnuOutside_Edit
        '
        Me.cmnuOutside_Edit.Name = "cmnuOutside_Edit"
        Me.cmnuOutside_Edit.Size = New System.Drawing.Size(180, 22)
        Me.cmnuOutside_Edit.Text = "&Edit"
        Me.cmnuOutside_Edit.Visible = False
        '
        'cmnuOutside_Delete
        '
        Me.cmnuOutside_Delete.Name = "cmnuOutside_Delete"
        Me.cmnuOutside_Delete.Size = New System.Drawing.Size(180, 22)
        Me.cmnuOutside_Delete.Text = "&Delete"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOutsideLayer_Add, Me.tsbOutsideLayer_Delete})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(213, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbOutsideLayer_Add
        '
        Me.tsbOutsideLayer_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutsideLayer_Add.Image = CType(resources.GetObject("tsbOutsideLayer_Add.Image"), System.Drawing.Image)
        Me.tsbOutsideLayer_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutsideLayer_Add.Name = "tsbOutsideLayer_Add"
        Me.tsbOutsideLayer_Add.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutsideLayer_Add.Text = "Add Outside Layer"
        '
        'tsbOutsideLayer_Delete
        '
        Me.tsbOutsideLayer_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOutsideLayer_Delete.Image = CType(resources.GetObject("tsbOutsideLayer_Delete.Image"), System.Drawing.Image)
        Me.tsbOutsideLayer_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOutsideLayer_Delete.Name = "tsbOutsideLayer_Delete"
        Me.tsbOutsideLayer_Delete.Size = New System.Drawing.Size(23, 22)
        Me.tsbOutsideLayer_Delete.Text = "Delete Outside Layer"
        '
        'lblPriority
        '
        Me.lblPriority.AutoSize = True
        Me.lblPriority.Location = New System.Drawing.Point(227, 162)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(38, 13)
        Me.lblPriority.TabIndex = 17
        Me.lblPriority.Text = "Priority"
        '
        'chkLayerNameIsPrefix
        '
        Me.chkLayerNameIsPrefix.Location = New System.Drawing.Point(24, 304)
        Me.chkLayerNameIsPrefix.Name = "chkLayerNameIsPrefix"
        Me.chkLayerNameIsPrefix.Size = New System.Drawing.Size(200, 24)
        Me.chkLayerNameIsPrefix.TabIndex = 3
        Me.chkLayerNameIsPrefix.Text = "Layer Name is Prefix"
        '
        'chkRenameOutsideLayers
        '
        Me.chkRenameOutsideLayers.Location = New System.Drawing.Point(24, 328)
        Me.chkRenameOutsideLayers.Name = "chkRenameOutsideLayers"
        Me.chkRenameOutsideLayers.Size = New System.Drawing.Size(200, 24)
        Me.chkRenameOutsideLayers.TabIndex = 4
        Me.chkRenameOutsideLayers.Text = "Rename Outside Layers"
        Me.chkRenameOutsideLayers.Visible = False
        '
        'lblAreaTolerance
        '
        Me.lblAreaTolerance.Location = New System.Drawing.Point(24, 352)
        Me.lblAreaTolerance.Name = "lblAreaTolerance"
        Me.lblAreaTolerance.Size = New System.Drawing.Size(100, 23)
        Me.lblAreaTolerance.TabIndex = 10
        Me.lblAreaTolerance.Text = "Area Tolerance"
        Me.lblAreaTolerance.Visible = False
        '
        'txtAreaTolerance
        '
        Me.txtAreaTolerance.Location = New System.Drawing.Point(128, 352)
        Me.txtAreaTolerance.Name = "txtAreaTolerance"
        Me.txtAreaTolerance.Size = New System.Drawing.Size(100, 20)
        Me.txtAreaTolerance.TabIndex = 5
        Me.txtAreaTolerance.Text = "txtAreaTolerance"
        Me.txtAreaTolerance.Visible = False
        '
        'lblExcludeLayers
        '
        Me.lblExcludeLayers.Location = New System.Drawing.Point(329, 16)
        Me.lblExcludeLayers.Name = "lblExcludeLayers"
        Me.lblExcludeLayers.Size = New System.Drawing.Size(100, 23)
        Me.lblExcludeLayers.TabIndex = 5
        Me.lblExcludeLayers.Text = "Exclude Layers"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(648, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 23)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Include Layers"
        Me.Label10.Visible = False
        '
        'lblOutsideLayers
        '
        Me.lblOutsideLayers.Location = New System.Drawing.Point(16, 16)
        Me.lblOutsideLayers.Name = "lblOutsideLayers"
        Me.lblOutsideLayers.Size = New System.Drawing.Size(100, 23)
        Me.lblOutsideLayers.TabIndex = 3
        Me.lblOutsideLayers.Text = "Outside Layers"
        '
        'btnOutsideLayers_PriorityLower
        '
        Me.btnOutsideLayers_PriorityLower.Image = CType(resources.GetObject("btnOutsideLayers_PriorityLower.Image"), System.Drawing.Image)
        Me.btnOutsideLayers_PriorityLower.Location = New System.Drawing.Point(230, 185)
        Me.btnOutsideLayers_PriorityLower.Name = "btnOutsideLayers_PriorityLower"
        Me.btnOutsideLayers_PriorityLower.Size = New System.Drawing.Size(28, 23)
        Me.btnOutsideLayers_PriorityLower.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnOutsideLayers_PriorityLower, "Decrease the priority of the selected layer")
        Me.btnOutsideLayers_PriorityLower.UseVisualStyleBackColor = True
        '
        'btnOutsideLayers_PriorityHigher
        '
        Me.btnOutsideLayers_PriorityHigher.Image = CType(resources.GetObject("btnOutsideLayers_PriorityHigher.Image"), System.Drawing.Image)
        Me.btnOutsideLayers_PriorityHigher.Location = New System.Drawing.Point(230, 130)
        Me.btnOutsideLayers_PriorityHigher.Name = "btnOutsideLayers_PriorityHigher"
        Me.btnOutsideLayers_PriorityHigher.Size = New System.Drawing.Size(28, 23)
        Me.btnOutsideLayers_PriorityHigher.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btnOutsideLayers_PriorityHigher, "Increase the priority of the selected layer")
        Me.btnOutsideLayers_PriorityHigher.UseVisualStyleBackColor = True
        '
        'tpPaths
        '
        Me.tpPaths.BackColor = System.Drawing.SystemColors.Control
        Me.tpPaths.Controls.Add(Me.gbImportFolders)
        Me.tpPaths.Controls.Add(Me.gbSystemFolders)
        Me.tpPaths.Location = New System.Drawing.Point(4, 22)
        Me.tpPaths.Name = "tpPaths"
        Me.tpPaths.Size = New System.Drawing.Size(785, 389)
        Me.tpPaths.TabIndex = 2
        Me.tpPaths.Text = "System Folders"
        '
        'gbImportFolders
        '
        Me.gbImportFolders.Controls.Add(Me.Label1)
        Me.gbImportFolders.Controls.Add(Me.txtFolder)
        Me.gbImportFolders.Controls.Add(Me.TreeView1)
        Me.gbImportFolders.Controls.Add(Me.cmdDropDown)
        Me.gbImportFolders.Controls.Add(Me.cboDefaultImpWizards)
        Me.gbImportFolders.Controls.Add(Me.lblDefaultImpWizard)
        Me.gbImportFolders.Controls.Add(Me.btnDXFFolder)
        Me.gbImportFolders.Controls.Add(Me.btnDWGFolder)
        Me.gbImportFolders.Controls.Add(Me.btnSCNFolder)
        Me.gbImportFolders.Controls.Add(Me.cboDefaultFileTypes)
        Me.gbImportFolders.Controls.Add(Me.txtDXFDir)
        Me.gbImportFolders.Controls.Add(Me.txtDWGDir)
        Me.gbImportFolders.Controls.Add(Me.txtSCNDir)
        Me.gbImportFolders.Controls.Add(Me.lblDefaultFileType)
        Me.gbImportFolders.Controls.Add(Me.lblDXFFolder)
        Me.gbImportFolders.Controls.Add(Me.lblDWGFolder)
        Me.gbImportFolders.Controls.Add(Me.lblSCNFolder)
        Me.gbImportFolders.Location = New System.Drawing.Point(312, 24)
        Me.gbImportFolders.Name = "gbImportFolders"
        Me.gbImportFolders.Size = New System.Drawing.Size(338, 349)
        Me.gbImportFolders.TabIndex = 1
        Me.gbImportFolders.TabStop = False
        Me.gbImportFolders.Text = "Import Folders"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 222)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Default Assembly Folder"
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(143, 219)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(170, 20)
        Me.txtFolder.TabIndex = 12
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(143, 240)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(189, 97)
        Me.TreeView1.TabIndex = 11
        Me.TreeView1.Visible = False
        '
        'cmdDropDown
        '
        Me.cmdDropDown.ImageIndex = 0
        Me.cmdDropDown.ImageList = Me.ImageList1
        Me.cmdDropDown.Location = New System.Drawing.Point(314, 218)
        Me.cmdDropDown.Name = "cmdDropDown"
        Me.cmdDropDown.Size = New System.Drawing.Size(19, 22)
        Me.cmdDropDown.TabIndex = 9
        Me.cmdDropDown.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Downarrow.ico")
        '
        'cboDefaultImpWizards
        '
        Me.cboDefaultImpWizards.FormattingEnabled = True
        Me.cboDefaultImpWizards.Location = New System.Drawing.Point(143, 192)
        Me.cboDefaultImpWizards.Name = "cboDefaultImpWizards"
        Me.cboDefaultImpWizards.Size = New System.Drawing.Size(121, 21)
        Me.cboDefaultImpWizards.TabIndex = 8
        '
        'lblDefaultImpWizard
        '
        Me.lblDefaultImpWizard.AutoSize = True
        Me.lblDefaultImpWizard.Location = New System.Drawing.Point(16, 195)
        Me.lblDefaultImpWizard.Name = "lblDefaultImpWizard"
        Me.lblDefaultImpWizard.Size = New System.Drawing.Size(107, 13)
        Me.lblDefaultImpWizard.TabIndex = 7
        Me.lblDefaultImpWizard.Text = "Import Wizard Format"
        '
        'btnDXFFolder
        '
        Me.btnDXFFolder.Location = New System.Drawing.Point(240, 134)
        Me.btnDXFFolder.Name = "btnDXFFolder"
        Me.btnDXFFolder.Size = New System.Drawing.Size(24, 23)
        Me.btnDXFFolder.TabIndex = 5
        Me.btnDXFFolder.Text = "..."
        '
        'btnDWGFolder
        '
        Me.btnDWGFolder.Location = New System.Drawing.Point(240, 86)
        Me.btnDWGFolder.Name = "btnDWGFolder"
        Me.btnDWGFolder.Size = New System.Drawing.Size(24, 23)
        Me.btnDWGFolder.TabIndex = 3
        Me.btnDWGFolder.Text = "..."
        '
        'btnSCNFolder
        '
        Me.btnSCNFolder.Location = New System.Drawing.Point(240, 38)
        Me.btnSCNFolder.Name = "btnSCNFolder"
        Me.btnSCNFolder.Size = New System.Drawing.Size(24, 23)
        Me.btnSCNFolder.TabIndex = 1
        Me.btnSCNFolder.Text = "..."
        '
        'cboDefaultFileTypes
        '
        Me.cboDefaultFileTypes.Location = New System.Drawing.Point(143, 165)
        Me.cboDefaultFileTypes.Name = "cboDefaultFileTypes"
        Me.cboDefaultFileTypes.Size = New System.Drawing.Size(121, 21)
        Me.cboDefaultFileTypes.TabIndex = 6
        Me.cboDefaultFileTypes.Text = "cboDefaultFileTypes"
        '
        'txtDXFDir
        '
        Me.txtDXFDir.Location = New System.Drawing.Point(16, 136)
        Me.txtDXFDir.Name = "txtDXFDir"
        Me.txtDXFDir.Size = New System.Drawing.Size(224, 20)
        Me.txtDXFDir.TabIndex = 4
        Me.txtDXFDir.Text = "txtDXFDir"
        '
        'txtDWGDir
        '
        Me.txtDWGDir.Location = New System.Drawing.Point(16, 88)
        Me.txtDWGDir.Name = "txtDWGDir"
        Me.txtDWGDir.Size = New System.Drawing.Size(224, 20)
        Me.txtDWGDir.TabIndex = 2
        Me.txtDWGDir.Text = "txtDWGDir"
        '
        'txtSCNDir
        '
        Me.txtSCNDir.Location = New System.Drawing.Point(16, 40)
        Me.txtSCNDir.Name = "txtSCNDir"
        Me.txtSCNDir.Size = New System.Drawing.Size(224, 20)
        Me.txtSCNDir.TabIndex = 0
        Me.txtSCNDir.Text = "txtSCNDir"
        '
        'lblDefaultFileType
        '
        Me.lblDefaultFileType.Location = New System.Drawing.Point(16, 168)
        Me.lblDefaultFileType.Name = "lblDefaultFileType"
        Me.lblDefaultFileType.Size = New System.Drawing.Size(100, 23)
        Me.lblDefaultFileType.TabIndex = 3
        Me.lblDefaultFileType.Text = "File Type"
        '
        'lblDXFFolder
        '
        Me.lblDXFFolder.Location = New System.Drawing.Point(16, 120)
        Me.lblDXFFolder.Name = "lblDXFFolder"
        Me.lblDXFFolder.Size = New System.Drawing.Size(100, 23)
        Me.lblDXFFolder.TabIndex = 2
        Me.lblDXFFolder.Text = "DXF Folder"
        '
        'lblDWGFolder
        '
        Me.lblDWGFolder.Location = New System.Drawing.Point(16, 72)
        Me.lblDWGFolder.Name = "lblDWGFolder"
        Me.lblDWGFolder.Size = New System.Drawing.Size(100, 23)
        Me.lblDWGFolder.TabIndex = 1
        Me.lblDWGFolder.Text = "DWG Folder"
        '
        'lblSCNFolder
        '
        Me.lblSCNFolder.Location = New System.Drawing.Point(16, 24)
        Me.lblSCNFolder.Name = "lblSCNFolder"
        Me.lblSCNFolder.Size = New System.Drawing.Size(100, 23)
        Me.lblSCNFolder.TabIndex = 0
        Me.lblSCNFolder.Text = "SCN Folder"
        '
        'gbSystemFolders
        '
        Me.gbSystemFolders.Controls.Add(Me.gbSubfolders)
        Me.gbSystemFolders.Controls.Add(Me.btnOutputFolder)
        Me.gbSystemFolders.Controls.Add(Me.btnDoitFolder)
        Me.gbSystemFolders.Controls.Add(Me.btnKnowledgeFolder)
        Me.gbSystemFolders.Controls.Add(Me.txtDataOutputDir)
        Me.gbSystemFolders.Controls.Add(Me.txtDOITFileDir)
        Me.gbSystemFolders.Controls.Add(Me.txtKnowledgeDrawingDir)
        Me.gbSystemFolders.Controls.Add(Me.lblDataOutputFolder)
        Me.gbSystemFolders.Controls.Add(Me.lblDOITFileFolder)
        Me.gbSystemFolders.Controls.Add(Me.lblKnowledgeDrawingFolder)
        Me.gbSystemFolders.Location = New System.Drawing.Point(16, 24)
        Me.gbSystemFolders.Name = "gbSystemFolders"
        Me.gbSystemFolders.Size = New System.Drawing.Size(288, 306)
        Me.gbSystemFolders.TabIndex = 0
        Me.gbSystemFolders.TabStop = False
        Me.gbSystemFolders.Text = "System Folders"
        '
        'gbSubfolders
        '
        Me.gbSubfolders.Controls.Add(Me.chkSubfolderCodeSingleDWGs)
        Me.gbSubfolders.Controls.Add(Me.chkSubfolderNestedDWGs)
        Me.gbSubfolders.Controls.Add(Me.chkSubfolderReports)
        Me.gbSubfolders.Controls.Add(Me.chkSubfolderLabels)
        Me.gbSubfolders.Location = New System.Drawing.Point(16, 162)
        Me.gbSubfolders.Name = "gbSubfolders"
        Me.gbSubfolders.Size = New System.Drawing.Size(248, 113)
        Me.gbSubfolders.TabIndex = 6
        Me.gbSubfolders.TabStop = False
        Me.gbSubfolders.Text = "Create Subfolders for the following files:"
        '
        'chkSubfolderCodeSingleDWGs
        '
        Me.chkSubfolderCodeSingleDWGs.AutoSize = True
        Me.chkSubfolderCodeSingleDWGs.Location = New System.Drawing.Point(6, 88)
        Me.chkSubfolderCodeSingleDWGs.Name = "chkSubfolderCodeSingleDWGs"
        Me.chkSubfolderCodeSingleDWGs.Size = New System.Drawing.Size(130, 17)
        Me.chkSubfolderCodeSingleDWGs.TabIndex = 3
        Me.chkSubfolderCodeSingleDWGs.Text = "Code Single Drawings"
        Me.chkSubfolderCodeSingleDWGs.UseVisualStyleBackColor = True
        '
        'chkSubfolderNestedDWGs
        '
        Me.chkSubfolderNestedDWGs.AutoSize = True
        Me.chkSubfolderNestedDWGs.Location = New System.Drawing.Point(6, 65)
        Me.chkSubfolderNestedDWGs.Name = "chkSubfolderNestedDWGs"
        Me.chkSubfolderNestedDWGs.Size = New System.Drawing.Size(107, 17)
        Me.chkSubfolderNestedDWGs.TabIndex = 2
        Me.chkSubfolderNestedDWGs.Text = "Nested Drawings"
        Me.chkSubfolderNestedDWGs.UseVisualStyleBackColor = True
        '
        'chkSubfolderReports
        '
        Me.chkSubfolderReports.AutoSize = True
        Me.chkSubfolderReports.Location = New System.Drawing.Point(6, 42)
        Me.chkSubfolderReports.Name = "chkSubfolderReports"
        Me.chkSubfolderReports.Size = New System.Drawing.Size(63, 17)
        Me.chkSubfolderReports.TabIndex = 1
        Me.chkSubfolderReports.Text = "Reports"
        Me.chkSubfolderReports.UseVisualStyleBackColor = True
        '
        'chkSubfolderLabels
        '
        Me.chkSubfolderLabels.AutoSize = True
        Me.chkSubfolderLabels.Location = New System.Drawing.Point(6, 19)
        Me.chkSubfolderLabels.Name = "chkSubfolderLabels"
        Me.chkSubfolderLabels.Size = New System.Drawing.Size(57, 17)
        Me.chkSubfolderLabels.TabIndex = 0
        Me.chkSubfolderLabels.Text = "Labels"
        Me.chkSubfolderLabels.UseVisualStyleBackColor = True
        '
        'btnOutputFolder
        '
        Me.btnOutputFolder.Location = New System.Drawing.Point(240, 134)
        Me.btnOutputFolder.Name = "btnOutputFolder"
        Me.btnOutputFolder.Size = New System.Drawing.Size(24, 23)
        Me.btnOutputFolder.TabIndex = 5
        Me.btnOutputFolder.Text = "..."
        '
        'btnDoitFolder
        '
        Me.btnDoitFolder.Location = New System.Drawing.Point(240, 86)
        Me.btnDoitFolder.Name = "btnDoitFolder"
        Me.btnDoitFolder.Size = New System.Drawing.Size(24, 23)
        Me.btnDoitFolder.TabIndex = 3
        Me.btnDoitFolder.Text = "..."
        '
        'btnKnowledgeFolder
        '
        Me.btnKnowledgeFolder.Location = New System.Drawing.Point(240, 38)
        Me.btnKnowledgeFolder.Name = "btnKnowledgeFolder"
        Me.btnKnowledgeFolder.Size = New System.Drawing.Size(24, 23)
        Me.btnKnowledgeFolder.TabIndex = 1
        Me.btnKnowledgeFolder.Text = "..."
        '
        'txtDataOutputDir
        '
        Me.txtDataOutputDir.Location = New System.Drawing.Point(16, 136)
        Me.txtDataOutputDir.Name = "txtDataOutputDir"
        Me.txtDataOutputDir.Size = New System.Drawing.Size(224, 20)
        Me.txtDataOutputDir.TabIndex = 4
        Me.txtDataOutputDir.Text = "txtDataOutputDir"
        '
        'txtDOITFileDir
        '
        Me.txtDOITFileDir.Location = New System.Drawing.Point(16, 88)
        Me.txtDOITFileDir.Name = "txtDOITFileDir"
        Me.txtDOITFileDir.Size = New System.Drawing.Size(224, 20)
        Me.txtDOITFileDir.TabIndex = 2
        Me.txtDOITFileDir.Text = "txtDOITFileDir"
        '
        'txtKnowledgeDrawingDir
        '
        Me.txtKnowledgeDrawingDir.Location = New System.Drawing.Point(16, 40)
        Me.txtKnowledgeDrawingDir.Name = "txtKnowledgeDrawingDir"
        Me.txtKnowledgeDrawingDir.Size = New System.Drawing.Size(224, 20)
        Me.txtKnowledgeDrawingDir.TabIndex = 0
        Me.txtKnowledgeDrawingDir.Text = "txtKnowledgeDrawingDir"
        '
        'lblDataOutputFolder
        '
        Me.lblDataOutputFolder.Location = New System.Drawing.Point(16, 120)
        Me.lblDataOutputFolder.Name = "lblDataOutputFolder"
        Me.lblDataOutputFolder.Size = New System.Drawing.Size(184, 23)
        Me.lblDataOutputFolder.TabIndex = 2
        Me.lblDataOutputFolder.Text = "Data Output Folder"
        '
        'lblDOITFileFolder
        '
        Me.lblDOITFileFolder.Location = New System.Drawing.Point(16, 72)
        Me.lblDOITFileFolder.Name = "lblDOITFileFolder"
        Me.lblDOITFileFolder.Size = New System.Drawing.Size(184, 23)
        Me.lblDOITFileFolder.TabIndex = 1
        Me.lblDOITFileFolder.Text = "DOIT File Folder"
        '
        'lblKnowledgeDrawingFolder
        '
        Me.lblKnowledgeDrawingFolder.Location = New System.Drawing.Point(16, 24)
        Me.lblKnowledgeDrawingFolder.Name = "lblKnowledgeDrawingFolder"
        Me.lblKnowledgeDrawingFolder.Size = New System.Drawing.Size(184, 23)
        Me.lblKnowledgeDrawingFolder.TabIndex = 0
        Me.lblKnowledgeDrawingFolder.Text = "Knowledge Drawing Folder"
        '
        'tpFieldCaptions
        '
        Me.tpFieldCaptions.BackColor = System.Drawing.SystemColors.Control
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField8)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField7)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField6)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField5)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField8)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField7)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField6)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField5)
        Me.tpFieldCaptions.Controls.Add(Me.lblFCTop)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField4)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField3)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField2)
        Me.tpFieldCaptions.Controls.Add(Me.txtLabelField1)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordDesc)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordZDim)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordYDim)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordXDim)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordQty)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordMaterial)
        Me.tpFieldCaptions.Controls.Add(Me.txtRecordEntry)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField4)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField3)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField2)
        Me.tpFieldCaptions.Controls.Add(Me.lblLabelField1)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecDesc)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecZDim)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecYDim)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecXDim)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecQty)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecMaterial)
        Me.tpFieldCaptions.Controls.Add(Me.lblRecEntry)
        Me.tpFieldCaptions.Location = New System.Drawing.Point(4, 22)
        Me.tpFieldCaptions.Name = "tpFieldCaptions"
        Me.tpFieldCaptions.Size = New System.Drawing.Size(785, 389)
        Me.tpFieldCaptions.TabIndex = 3
        Me.tpFieldCaptions.Text = "Field Captions"
        '
        'txtLabelField8
        '
        Me.txtLabelField8.Location = New System.Drawing.Point(349, 253)
        Me.txtLabelField8.Name = "txtLabelField8"
        Me.txtLabelField8.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField8.TabIndex = 31
        '
        'txtLabelField7
        '
        Me.txtLabelField7.Location = New System.Drawing.Point(349, 227)
        Me.txtLabelField7.Name = "txtLabelField7"
        Me.txtLabelField7.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField7.TabIndex = 30
        '
        'txtLabelField6
        '
        Me.txtLabelField6.Location = New System.Drawing.Point(349, 201)
        Me.txtLabelField6.Name = "txtLabelField6"
        Me.txtLabelField6.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField6.TabIndex = 29
        '
        'txtLabelField5
        '
        Me.txtLabelField5.Location = New System.Drawing.Point(349, 175)
        Me.txtLabelField5.Name = "txtLabelField5"
        Me.txtLabelField5.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField5.TabIndex = 28
        '
        'lblLabelField8
        '
        Me.lblLabelField8.AutoSize = True
        Me.lblLabelField8.Location = New System.Drawing.Point(248, 256)
        Me.lblLabelField8.Name = "lblLabelField8"
        Me.lblLabelField8.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField8.TabIndex = 27
        Me.lblLabelField8.Text = "Label Field 8"
        '
        'lblLabelField7
        '
        Me.lblLabelField7.AutoSize = True
        Me.lblLabelField7.Location = New System.Drawing.Point(248, 230)
        Me.lblLabelField7.Name = "lblLabelField7"
        Me.lblLabelField7.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField7.TabIndex = 26
        Me.lblLabelField7.Text = "Label Field 7"
        '
        'lblLabelField6
        '
        Me.lblLabelField6.AutoSize = True
        Me.lblLabelField6.Location = New System.Drawing.Point(248, 205)
        Me.lblLabelField6.Name = "lblLabelField6"
        Me.lblLabelField6.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField6.TabIndex = 25
        Me.lblLabelField6.Text = "Label Field 6"
        '
        'lblLabelField5
        '
        Me.lblLabelField5.AutoSize = True
        Me.lblLabelField5.Location = New System.Drawing.Point(248, 178)
        Me.lblLabelField5.Name = "lblLabelField5"
        Me.lblLabelField5.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField5.TabIndex = 24
        Me.lblLabelField5.Text = "Label Field 5"
        '
        'lblFCTop
        '
        Me.lblFCTop.Location = New System.Drawing.Point(13, 10)
        Me.lblFCTop.Name = "lblFCTop"
        Me.lblFCTop.Size = New System.Drawing.Size(436, 32)
        Me.lblFCTop.TabIndex = 23
        Me.lblFCTop.Text = "Specify the label captions that you would like to use on the Part Properties Wind" & _
            "ow"
        '
        'txtLabelField4
        '
        Me.txtLabelField4.Location = New System.Drawing.Point(349, 149)
        Me.txtLabelField4.Name = "txtLabelField4"
        Me.txtLabelField4.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField4.TabIndex = 21
        '
        'txtLabelField3
        '
        Me.txtLabelField3.Location = New System.Drawing.Point(349, 123)
        Me.txtLabelField3.Name = "txtLabelField3"
        Me.txtLabelField3.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField3.TabIndex = 20
        '
        'txtLabelField2
        '
        Me.txtLabelField2.Location = New System.Drawing.Point(349, 97)
        Me.txtLabelField2.Name = "txtLabelField2"
        Me.txtLabelField2.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField2.TabIndex = 19
        '
        'txtLabelField1
        '
        Me.txtLabelField1.Location = New System.Drawing.Point(349, 71)
        Me.txtLabelField1.Name = "txtLabelField1"
        Me.txtLabelField1.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelField1.TabIndex = 18
        '
        'txtRecordDesc
        '
        Me.txtRecordDesc.Location = New System.Drawing.Point(349, 45)
        Me.txtRecordDesc.Name = "txtRecordDesc"
        Me.txtRecordDesc.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordDesc.TabIndex = 17
        '
        'txtRecordZDim
        '
        Me.txtRecordZDim.Location = New System.Drawing.Point(103, 175)
        Me.txtRecordZDim.Name = "txtRecordZDim"
        Me.txtRecordZDim.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordZDim.TabIndex = 16
        '
        'txtRecordYDim
        '
        Me.txtRecordYDim.Location = New System.Drawing.Point(103, 149)
        Me.txtRecordYDim.Name = "txtRecordYDim"
        Me.txtRecordYDim.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordYDim.TabIndex = 15
        '
        'txtRecordXDim
        '
        Me.txtRecordXDim.Location = New System.Drawing.Point(103, 123)
        Me.txtRecordXDim.Name = "txtRecordXDim"
        Me.txtRecordXDim.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordXDim.TabIndex = 14
        '
        'txtRecordQty
        '
        Me.txtRecordQty.Location = New System.Drawing.Point(103, 97)
        Me.txtRecordQty.Name = "txtRecordQty"
        Me.txtRecordQty.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordQty.TabIndex = 13
        '
        'txtRecordMaterial
        '
        Me.txtRecordMaterial.Location = New System.Drawing.Point(103, 71)
        Me.txtRecordMaterial.Name = "txtRecordMaterial"
        Me.txtRecordMaterial.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordMaterial.TabIndex = 12
        '
        'txtRecordEntry
        '
        Me.txtRecordEntry.Location = New System.Drawing.Point(103, 45)
        Me.txtRecordEntry.Name = "txtRecordEntry"
        Me.txtRecordEntry.Size = New System.Drawing.Size(100, 20)
        Me.txtRecordEntry.TabIndex = 11
        '
        'lblLabelField4
        '
        Me.lblLabelField4.AutoSize = True
        Me.lblLabelField4.Location = New System.Drawing.Point(248, 152)
        Me.lblLabelField4.Name = "lblLabelField4"
        Me.lblLabelField4.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField4.TabIndex = 10
        Me.lblLabelField4.Text = "Label Field 4"
        '
        'lblLabelField3
        '
        Me.lblLabelField3.AutoSize = True
        Me.lblLabelField3.Location = New System.Drawing.Point(248, 126)
        Me.lblLabelField3.Name = "lblLabelField3"
        Me.lblLabelField3.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField3.TabIndex = 9
        Me.lblLabelField3.Text = "Label Field 3"
        '
        'lblLabelField2
        '
        Me.lblLabelField2.AutoSize = True
        Me.lblLabelField2.Location = New System.Drawing.Point(248, 101)
        Me.lblLabelField2.Name = "lblLabelField2"
        Me.lblLabelField2.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField2.TabIndex = 8
        Me.lblLabelField2.Text = "Label Field 2"
        '
        'lblLabelField1
        '
        Me.lblLabelField1.AutoSize = True
        Me.lblLabelField1.Location = New System.Drawing.Point(248, 74)
        Me.lblLabelField1.Name = "lblLabelField1"
        Me.lblLabelField1.Size = New System.Drawing.Size(67, 13)
        Me.lblLabelField1.TabIndex = 7
        Me.lblLabelField1.Text = "Label Field 1"
        '
        'lblRecDesc
        '
        Me.lblRecDesc.AutoSize = True
        Me.lblRecDesc.Location = New System.Drawing.Point(248, 48)
        Me.lblRecDesc.Name = "lblRecDesc"
        Me.lblRecDesc.Size = New System.Drawing.Size(98, 13)
        Me.lblRecDesc.TabIndex = 6
        Me.lblRecDesc.Text = "Record Description"
        '
        'lblRecZDim
        '
        Me.lblRecZDim.AutoSize = True
        Me.lblRecZDim.Location = New System.Drawing.Point(15, 178)
        Me.lblRecZDim.Name = "lblRecZDim"
        Me.lblRecZDim.Size = New System.Drawing.Size(73, 13)
        Me.lblRecZDim.TabIndex = 5
        Me.lblRecZDim.Text = "Record Z-Dim"
        '
        'lblRecYDim
        '
        Me.lblRecYDim.AutoSize = True
        Me.lblRecYDim.Location = New System.Drawing.Point(15, 152)
        Me.lblRecYDim.Name = "lblRecYDim"
        Me.lblRecYDim.Size = New System.Drawing.Size(73, 13)
        Me.lblRecYDim.TabIndex = 4
        Me.lblRecYDim.Text = "Record Y-Dim"
        '
        'lblRecXDim
        '
        Me.lblRecXDim.AutoSize = True
        Me.lblRecXDim.Location = New System.Drawing.Point(15, 126)
        Me.lblRecXDim.Name = "lblRecXDim"
        Me.lblRecXDim.Size = New System.Drawing.Size(73, 13)
        Me.lblRecXDim.TabIndex = 3
        Me.lblRecXDim.Text = "Record X-Dim"
        '
        'lblRecQty
        '
        Me.lblRecQty.AutoSize = True
        Me.lblRecQty.Location = New System.Drawing.Point(15, 100)
        Me.lblRecQty.Name = "lblRecQty"
        Me.lblRecQty.Size = New System.Drawing.Size(61, 13)
        Me.lblRecQty.TabIndex = 2
        Me.lblRecQty.Text = "Record Qty"
        '
        'lblRecMaterial
        '
        Me.lblRecMaterial.AutoSize = True
        Me.lblRecMaterial.Location = New System.Drawing.Point(15, 74)
        Me.lblRecMaterial.Name = "lblRecMaterial"
        Me.lblRecMaterial.Size = New System.Drawing.Size(82, 13)
        Me.lblRecMaterial.TabIndex = 1
        Me.lblRecMaterial.Text = "Record Material"
        '
        'lblRecEntry
        '
        Me.lblRecEntry.AutoSize = True
        Me.lblRecEntry.Location = New System.Drawing.Point(15, 48)
        Me.lblRecEntry.Name = "lblRecEntry"
        Me.lblRecEntry.Size = New System.Drawing.Size(69, 13)
        Me.lblRecEntry.TabIndex = 0
        Me.lblRecEntry.Text = "Record Entry"
        '
        'tpDynamicVariables
        '
        Me.tpDynamicVariables.BackColor = System.Drawing.SystemColors.Control
        Me.tpDynamicVariables.Controls.Add(Me.dgDynamicVars)
        Me.tpDynamicVariables.Location = New System.Drawing.Point(4, 22)
        Me.tpDynamicVariables.Name = "tpDynamicVariables"
        Me.tpDynamicVariables.Size = New System.Drawing.Size(785, 389)
        Me.tpDynamicVariables.TabIndex = 4
        Me.tpDynamicVariables.Text = "Dynamic Variables"
        '
        'dgDynamicVars
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDynamicVars.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgDynamicVars.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDynamicVars.ContextMenuStrip = Me.cmnuDynVars
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDynamicVars.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgDynamicVars.Location = New System.Drawing.Point(31, 31)
        Me.dgDynamicVars.Name = "dgDynamicVars"
        Me.dgDynamicVars.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDynamicVars.Size = New System.Drawing.Size(482, 324)
        Me.dgDynamicVars.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dgDynamicVars, "List of Dynamic Variables")
        '
        'cmnuDynVars
        '
        Me.cmnuDynVars.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultDynamicVariablesMenuToolStripMenuItem, Me.ToolStripSeparator5, Me.cmnuDynVars_Add, Me.cmnuDynVars_Delete})
        Me.cmnuDynVars.Name = "cmnuDynVars"
        Me.cmnuDynVars.Size = New System.Drawing.Size(247, 76)
        '
        'DefaultDynamicVariablesMenuToolStripMenuItem
        '
        Me.DefaultDynamicVariablesMenuToolStripMenuItem.Name = "DefaultDynamicVariablesMenuToolStripMenuItem"
        Me.DefaultDynamicVariablesMenuToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DefaultDynamicVariablesMenuToolStripMenuItem.Text = "Default Dynamic Variables Menu"
        Me.DefaultDynamicVariablesMenuToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(243, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'cmnuDynVars_Add
        '
        Me.cmnuDynVars_Add.Name = "cmnuDynVars_Add"
        Me.cmnuDynVars_Add.Size = New System.Drawing.Size(246, 22)
        Me.cmnuDynVars_Add.Text = "&Add"
        '
        'cmnuDynVars_Delete
        '
        Me.cmnuDynVars_Delete.Name = "cmnuDynVars_Delete"
        Me.cmnuDynVars_Delete.Size = New System.Drawing.Size(246, 22)
        Me.cmnuDynVars_Delete.Text = "&Delete"
        '
        'tpNCVars
        '
        Me.tpNCVars.BackColor = System.Drawing.SystemColors.Control
        Me.tpNCVars.Controls.Add(Me.tcNCVars)
        Me.tpNCVars.Location = New System.Drawing.Point(4, 22)
        Me.tpNCVars.Name = "tpNCVars"
        Me.tpNCVars.Size = New System.Drawing.Size(785, 389)
        Me.tpNCVars.TabIndex = 6
        Me.tpNCVars.Text = "NC Variables"
        '
        'tcNCVars
        '
        Me.tcNCVars.Controls.Add(Me.tpNCSystem)
        Me.tcNCVars.Controls.Add(Me.tpNCGeometric)
        Me.tcNCVars.Controls.Add(Me.tpNCLayer)
        Me.tcNCVars.Controls.Add(Me.tpNCOther)
        Me.tcNCVars.Location = New System.Drawing.Point(3, 3)
        Me.tcNCVars.Name = "tcNCVars"
        Me.tcNCVars.SelectedIndex = 0
        Me.tcNCVars.Size = New System.Drawing.Size(779, 383)
        Me.tcNCVars.TabIndex = 8
        '
        'tpNCSystem
        '
        Me.tpNCSystem.Controls.Add(Me.dgvSystem)
        Me.tpNCSystem.Location = New System.Drawing.Point(4, 22)
        Me.tpNCSystem.Name = "tpNCSystem"
        Me.tpNCSystem.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNCSystem.Size = New System.Drawing.Size(771, 357)
        Me.tpNCSystem.TabIndex = 0
        Me.tpNCSystem.Text = "System Variables"
        Me.tpNCSystem.UseVisualStyleBackColor = True
        '
        'dgvSystem
        '
        Me.dgvSystem.AllowUserToAddRows = False
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSystem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvSystem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSystem.DefaultCellStyle = DataGridViewCellStyle24
        Me.dgvSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSystem.Location = New System.Drawing.Point(3, 3)
        Me.dgvSystem.Name = "dgvSystem"
        Me.dgvSystem.Size = New System.Drawing.Size(765, 351)
        Me.dgvSystem.TabIndex = 1
        '
        'tpNCGeometric
        '
        Me.tpNCGeometric.Controls.Add(Me.dgvGeometric)
        Me.tpNCGeometric.Location = New System.Drawing.Point(4, 22)
        Me.tpNCGeometric.Name = "tpNCGeometric"
        Me.tpNCGeometric.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNCGeometric.Size = New System.Drawing.Size(771, 357)
        Me.tpNCGeometric.TabIndex = 1
        Me.tpNCGeometric.Text = "Geometric Variables"
        Me.tpNCGeometric.UseVisualStyleBackColor = True
        '
        'dgvGeometric
        '
        Me.dgvGeometric.AllowUserToAddRows = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGeometric.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvGeometric.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGeometric.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvGeometric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvGeometric.Location = New System.Drawing.Point(3, 3)
        Me.dgvGeometric.Name = "dgvGeometric"
        Me.dgvGeometric.Size = New System.Drawing.Size(765, 351)
        Me.dgvGeometric.TabIndex = 2
        '
        'tpNCLayer
        '
        Me.tpNCLayer.Controls.Add(Me.dgvLayer)
        Me.tpNCLayer.Location = New System.Drawing.Point(4, 22)
        Me.tpNCLayer.Name = "tpNCLayer"
        Me.tpNCLayer.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNCLayer.Size = New System.Drawing.Size(771, 357)
        Me.tpNCLayer.TabIndex = 2
        Me.tpNCLayer.Text = "Layer Variables"
        Me.tpNCLayer.UseVisualStyleBackColor = True
        '
        'dgvLayer
        '
        Me.dgvLayer.AllowUserToAddRows = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLayer.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvLayer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLayer.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLayer.Location = New System.Drawing.Point(3, 3)
        Me.dgvLayer.Name = "dgvLayer"
        Me.dgvLayer.Size = New System.Drawing.Size(765, 351)
        Me.dgvLayer.TabIndex = 3
        '
        'tpNCOther
        '
        Me.tpNCOther.Controls.Add(Me.dgvOther)
        Me.tpNCOther.Location = New System.Drawing.Point(4, 22)
        Me.tpNCOther.Name = "tpNCOther"
        Me.tpNCOther.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNCOther.Size = New System.Drawing.Size(771, 357)
        Me.tpNCOther.TabIndex = 3
        Me.tpNCOther.Text = "Other Variables"
        Me.tpNCOther.UseVisualStyleBackColor = True
        '
        'dgvOther
        '
        Me.dgvOther.AllowUserToAddRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOther.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvOther.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOther.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvOther.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOther.Location = New System.Drawing.Point(3, 3)
        Me.dgvOther.Name = "dgvOther"
        Me.dgvOther.Size = New System.Drawing.Size(765, 351)
        Me.dgvOther.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(645, 433)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(726, 433)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmSystemSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(790, 460)
        Me.ClientSize = New System.Drawing.Size(817, 468)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tcRouterSELTEVIASettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSystemSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Router-SELTEVIA Automation Settings"
        Me.tcRouterSELTEVIASettings.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        Me.gbMaterialAttributes.ResumeLayout(False)
        Me.gbMaterialAttributes.PerformLayout()
        Me.gbMaterialDisplay.ResumeLayout(False)
        Me.gbMaterialDisplay.PerformLayout()
        Me.gbPAGMaterials.ResumeLayout(False)
        Me.gbPAGMaterials.PerformLayout()
        Me.gbLabelInfo.ResumeLayout(False)
        Me.tpShapeDone.ResumeLayout(False)
        Me.tpShapeDone.PerformLayout()
        Me.cmnuShapeDoneFiles.ResumeLayout(False)
        Me.tpLayerLists.ResumeLayout(False)
        Me.tpLayerLists.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.cmnuExclude.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.cmnuOutside.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tpPaths.ResumeLayout(False)
        Me.gbImportFolders.ResumeLayout(False)
        Me.gbImportFolders.PerformLayout()
        Me.gbSystemFolders.ResumeLayout(False)
        Me.gbSystemFolders.PerformLayout()
        Me.gbSubfolders.ResumeLayout(False)
        Me.gbSubfolders.PerformLayout()
        Me.tpFieldCaptions.ResumeLayout(False)
        Me.tpFieldCaptions.PerformLayout()
        Me.tpDynamicVariables.ResumeLayout(False)
        CType(Me.dgDynamicVars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDynVars.ResumeLayout(False)
        Me.tpNCVars.ResumeLayout(False)
        Me.tcNCVars.ResumeLayout(False)
        Me.tpNCSystem.ResumeLayout(False)
        CType(Me.dgvSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpNCGeometric.ResumeLayout(False)
        CType(Me.dgvGeometric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpNCLayer.ResumeLayout(False)
        CType(Me.dgvLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpNCOther.ResumeLayout(False)
        CType(Me.dgvOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
