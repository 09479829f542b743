Partial Class frmMainExpert
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tpKnowledge = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnPrimaryPostMessage = New System.Windows.Forms.Button
        Me.lblSecondaryKnow = New System.Windows.Forms.Label
        Me.lblPrimaryKnow = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.btnMaterialEdit = New System.Windows.Forms.Button
        Me.btnMaterialNew = New System.Windows.Forms.Button
        Me.chkUsePrimaryDrawing = New System.Windows.Forms.CheckBox
        Me.btnDoitEdit = New System.Windows.Forms.Button
        Me.btnDoitNew = New System.Windows.Forms.Button
        Me.btnKnowledgeEdit_Secondary = New System.Windows.Forms.Button
        Me.btnKnowledgeEdit_Primary = New System.Windows.Forms.Button
        Me.btnKnowledgeNew = New System.Windows.Forms.Button
        Me.chkUsePrimaryPost = New System.Windows.Forms.CheckBox
        Me.cboSecondaryPosts = New System.Windows.Forms.ComboBox
        Me.lblSecondaryMachine = New System.Windows.Forms.Label
        Me.cboSecondaryKnows = New System.Windows.Forms.ComboBox
        Me.cboPrimaryPosts = New System.Windows.Forms.ComboBox
        Me.cboPrimaryKnows = New System.Windows.Forms.ComboBox
        Me.cmnuKnowledges = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuKnowledges_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuKnowledges_New = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuKnowledges_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.cboMaterials = New System.Windows.Forms.ComboBox
        Me.cmnuMaterials = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuMaterials_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuMaterials_New = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuMaterials_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.lblPrimaryMachine = New System.Windows.Forms.Label
        Me.cboDOITFiles = New System.Windows.Forms.ComboBox
        Me.cmnuDoits = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuDoits_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDoits_New = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDoits_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.lblMaterial = New System.Windows.Forms.Label
        Me.lblDoitFile = New System.Windows.Forms.Label
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_DatabaseMaintenance = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_New = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_New_Knowledge = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_New_Doit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Open_Knowledge = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Open_Knowledge_Primary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Open_Knowledge_Secondary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Open_Doit = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile_RSelteviaSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile_RestoreArchivedDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_GCodeScanAuto = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_PackAndGo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTools_AnestSystemPreferences = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_ClearAutoNest = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTools_RestoreStartupDrawing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_CreateNewKnowledgeDrawing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_SetJobDefaults = New System.Windows.Forms.ToolStripMenuItem
        Me.RightClickDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_CabinetWare = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_CabinetVision = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_Comma = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_Excel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_ExtremeSoftware = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_PackAndGo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_PatternSystems = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_KABnx = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_KCDw = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_RenlaRel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIW_EltaVex = New System.Windows.Forms.ToolStripMenuItem
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp_About = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoUpdate_Download = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpDGParts = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.dgTaggedVars = New System.Windows.Forms.DataGridView
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.dgParts = New System.Windows.Forms.DataGridView
        Me.cmnuDgParts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuDgParts_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDgParts_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_CopyPart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_EditProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_EditGeometry = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnRefreshPartPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_RefreshTaggedVars = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDgParts_Columns = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_RotatePart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_IgnoreLayerPanel = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_StartPointLongestSide = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_ManualOrigin = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_NestPart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_CodeAsSinglePart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_HasBacksideMacro = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_Columns_ShapeDone = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDgParts_RunJob = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDgParts_CutSinglePart = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDgParts_EditMaterial = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDgParts_SelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tpJobSettings = New System.Windows.Forms.TabPage
        Me.chkAssemblyUseMasterSettings = New System.Windows.Forms.CheckBox
        Me.gbPartDefaults = New System.Windows.Forms.GroupBox
        Me.gbPSNestingOptions = New System.Windows.Forms.GroupBox
        Me.optHasBacksideMacro = New System.Windows.Forms.RadioButton
        Me.optIrregularStock = New System.Windows.Forms.RadioButton
        Me.optBoth = New System.Windows.Forms.RadioButton
        Me.optNestPart = New System.Windows.Forms.RadioButton
        Me.lblPSCodeAsSinglePart = New System.Windows.Forms.Label
        Me.chkEnableShapeDonePart = New System.Windows.Forms.CheckBox
        Me.optCodeAsSinglePart = New System.Windows.Forms.RadioButton
        Me.chkStartOnLongestSide = New System.Windows.Forms.CheckBox
        Me.lblPSDefaultQuantity = New System.Windows.Forms.Label
        Me.txtDefaultQuantity = New System.Windows.Forms.TextBox
        Me.lblPSDefaultFillerQuantity = New System.Windows.Forms.Label
        Me.txtDefaultFillerQuantity = New System.Windows.Forms.TextBox
        Me.cboSequenceSortingOptions = New System.Windows.Forms.ComboBox
        Me.lblSequenceSortingOptions = New System.Windows.Forms.Label
        Me.lblAreaTolerance = New System.Windows.Forms.Label
        Me.txtAreaTolerance = New System.Windows.Forms.TextBox
        Me.chkRenameLayers = New System.Windows.Forms.CheckBox
        Me.chkEnableShapeDone = New System.Windows.Forms.CheckBox
        Me.chkDXFLaser = New System.Windows.Forms.CheckBox
        Me.tpNesting = New System.Windows.Forms.TabPage
        Me.gbNSheetOrigin = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.optSheetOrginLR = New System.Windows.Forms.RadioButton
        Me.optSheetOrginLL = New System.Windows.Forms.RadioButton
        Me.optSheetOrginUR = New System.Windows.Forms.RadioButton
        Me.optSheetOrginUL = New System.Windows.Forms.RadioButton
        Me.gbNNestingStartPoint = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.optNestStartPointLR = New System.Windows.Forms.RadioButton
        Me.optNestStartPointLL = New System.Windows.Forms.RadioButton
        Me.optNestStartPointUR = New System.Windows.Forms.RadioButton
        Me.optNestStartPointUL = New System.Windows.Forms.RadioButton
        Me.gbNPackingDirection = New System.Windows.Forms.GroupBox
        Me.optVerticalPacking = New System.Windows.Forms.RadioButton
        Me.optHorizontalPacking = New System.Windows.Forms.RadioButton
        Me.optAuto = New System.Windows.Forms.RadioButton
        Me.gbNLayoutPresentation = New System.Windows.Forms.GroupBox
        Me.gbNReport = New System.Windows.Forms.GroupBox
        Me.txtNestSummaryLength = New System.Windows.Forms.TextBox
        Me.txtSummaryReportTextSize = New System.Windows.Forms.TextBox
        Me.cboNestSummaryLocations = New System.Windows.Forms.ComboBox
        Me.chkIncludeSummaryReport = New System.Windows.Forms.CheckBox
        Me.lblNReportTextSize = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.cboAccuracies = New System.Windows.Forms.ComboBox
        Me.lblNAccuracy = New System.Windows.Forms.Label
        Me.cboMeasurements = New System.Windows.Forms.ComboBox
        Me.chkDisplayRepeatedLayouts = New System.Windows.Forms.CheckBox
        Me.lblNMeasurement = New System.Windows.Forms.Label
        Me.gbNLabels = New System.Windows.Forms.GroupBox
        Me.txtLabelsTextSize = New System.Windows.Forms.TextBox
        Me.lblNLabelTextSize = New System.Windows.Forms.Label
        Me.chkLabelRepeatedParts = New System.Windows.Forms.CheckBox
        Me.chkLabelParts = New System.Windows.Forms.CheckBox
        Me.chkUseAutoNestFontSettings = New System.Windows.Forms.CheckBox
        Me.chkSaveAutoNestPartsTasks = New System.Windows.Forms.CheckBox
        Me.chkSaveNestPartsAsDrawings = New System.Windows.Forms.CheckBox
        Me.tpAdvancedNesting = New System.Windows.Forms.TabPage
        Me.cboCartControlKeys = New System.Windows.Forms.ComboBox
        Me.lblCartControlKey = New System.Windows.Forms.Label
        Me.gbAdvNestLayoutPresentation = New System.Windows.Forms.GroupBox
        Me.txtNestHorzSpacing = New System.Windows.Forms.TextBox
        Me.lblHorizontalSpacing = New System.Windows.Forms.Label
        Me.lblVerticalSpacing = New System.Windows.Forms.Label
        Me.txtNestLayoutsPerRow = New System.Windows.Forms.TextBox
        Me.lblLayoutsPerRow = New System.Windows.Forms.Label
        Me.txtNestVertSpacing = New System.Windows.Forms.TextBox
        Me.gbNestingBridge = New System.Windows.Forms.GroupBox
        Me.optAdvNestCommon = New System.Windows.Forms.RadioButton
        Me.optAdvNestBridge = New System.Windows.Forms.RadioButton
        Me.optAdvNestOff = New System.Windows.Forms.RadioButton
        Me.txtBridgeWidth = New System.Windows.Forms.TextBox
        Me.txtMaxBridgesPerPart = New System.Windows.Forms.TextBox
        Me.txtMinBridgeAngle = New System.Windows.Forms.TextBox
        Me.txtMinCornerOffset = New System.Windows.Forms.TextBox
        Me.lblMaxBridgesPerPart = New System.Windows.Forms.Label
        Me.lblMinAngle = New System.Windows.Forms.Label
        Me.lblMinCornerOffset = New System.Windows.Forms.Label
        Me.lblBridgeWidth = New System.Windows.Forms.Label
        Me.chkEnableBacksideNesting = New System.Windows.Forms.CheckBox
        Me.tpDynVars = New System.Windows.Forms.TabPage
        Me.dgDynamicVars = New System.Windows.Forms.DataGridView
        Me.cmnuDynVars = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuDynVars_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDynVars_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuDynVars_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.tpPrintingAndLabels = New System.Windows.Forms.TabPage
        Me.GroupBox26 = New System.Windows.Forms.GroupBox
        Me.optBottomUp = New System.Windows.Forms.RadioButton
        Me.optTopDownLabels = New System.Windows.Forms.RadioButton
        Me.gbPLPrinting = New System.Windows.Forms.GroupBox
        Me.chkCreateSummaryReport = New System.Windows.Forms.CheckBox
        Me.chkPrintNests = New System.Windows.Forms.CheckBox
        Me.chkResetSheetCounter = New System.Windows.Forms.CheckBox
        Me.lblPLPrinter = New System.Windows.Forms.Label
        Me.cboPrinters = New System.Windows.Forms.ComboBox
        Me.chkPrintNonNested = New System.Windows.Forms.CheckBox
        Me.chkPrintJobReports = New System.Windows.Forms.CheckBox
        Me.chkPrintOneBarcodePerSheet = New System.Windows.Forms.CheckBox
        Me.chkPrintSheetQuantity = New System.Windows.Forms.CheckBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.lblPLLabel8 = New System.Windows.Forms.Label
        Me.txtGenericLabel8 = New System.Windows.Forms.TextBox
        Me.lblPLLabel7 = New System.Windows.Forms.Label
        Me.txtGenericLabel7 = New System.Windows.Forms.TextBox
        Me.lblPLLabel6 = New System.Windows.Forms.Label
        Me.txtGenericLabel6 = New System.Windows.Forms.TextBox
        Me.lblPLLabel5 = New System.Windows.Forms.Label
        Me.txtGenericLabel5 = New System.Windows.Forms.TextBox
        Me.lblPLLabel4 = New System.Windows.Forms.Label
        Me.txtGenericLabel4 = New System.Windows.Forms.TextBox
        Me.lblPLLabel3 = New System.Windows.Forms.Label
        Me.txtGenericLabel3 = New System.Windows.Forms.TextBox
        Me.lblPLLabel2 = New System.Windows.Forms.Label
        Me.txtGenericLabel2 = New System.Windows.Forms.TextBox
        Me.lblPLLabel1 = New System.Windows.Forms.Label
        Me.txtGenericLabel1 = New System.Windows.Forms.TextBox
        Me.tpReports = New System.Windows.Forms.TabPage
        Me.lblPNSampleName = New System.Windows.Forms.Label
        Me.txtSamplePartName = New System.Windows.Forms.TextBox
        Me.gbPNS5 = New System.Windows.Forms.GroupBox
        Me.optS5Label4 = New System.Windows.Forms.RadioButton
        Me.optS5Label3 = New System.Windows.Forms.RadioButton
        Me.optS5Label2 = New System.Windows.Forms.RadioButton
        Me.optS5Label1 = New System.Windows.Forms.RadioButton
        Me.optS5ZDim = New System.Windows.Forms.RadioButton
        Me.optS5None = New System.Windows.Forms.RadioButton
        Me.optS5Material = New System.Windows.Forms.RadioButton
        Me.optS5JobName = New System.Windows.Forms.RadioButton
        Me.optS5Quantity = New System.Windows.Forms.RadioButton
        Me.optS5PartNumber = New System.Windows.Forms.RadioButton
        Me.optS5XDim = New System.Windows.Forms.RadioButton
        Me.optS5PartName = New System.Windows.Forms.RadioButton
        Me.optS5YDim = New System.Windows.Forms.RadioButton
        Me.txtCustomDelimiter5 = New System.Windows.Forms.TextBox
        Me.lblPNS5Prefix = New System.Windows.Forms.Label
        Me.gbPNS4 = New System.Windows.Forms.GroupBox
        Me.optS4Label4 = New System.Windows.Forms.RadioButton
        Me.optS4Label3 = New System.Windows.Forms.RadioButton
        Me.optS4Label2 = New System.Windows.Forms.RadioButton
        Me.optS4Label1 = New System.Windows.Forms.RadioButton
        Me.optS4ZDim = New System.Windows.Forms.RadioButton
        Me.optS4None = New System.Windows.Forms.RadioButton
        Me.optS4Material = New System.Windows.Forms.RadioButton
        Me.optS4JobName = New System.Windows.Forms.RadioButton
        Me.optS4Quantity = New System.Windows.Forms.RadioButton
        Me.optS4PartNumber = New System.Windows.Forms.RadioButton
        Me.optS4XDim = New System.Windows.Forms.RadioButton
        Me.optS4PartName = New System.Windows.Forms.RadioButton
        Me.optS4YDim = New System.Windows.Forms.RadioButton
        Me.txtCustomDelimiter4 = New System.Windows.Forms.TextBox
        Me.lblPNS4Prefix = New System.Windows.Forms.Label
        Me.gbPNS3 = New System.Windows.Forms.GroupBox
        Me.optS3Label4 = New System.Windows.Forms.RadioButton
        Me.optS3Label3 = New System.Windows.Forms.RadioButton
        Me.optS3Label2 = New System.Windows.Forms.RadioButton
        Me.optS3Label1 = New System.Windows.Forms.RadioButton
        Me.optS3ZDim = New System.Windows.Forms.RadioButton
        Me.optS3None = New System.Windows.Forms.RadioButton
        Me.optS3Material = New System.Windows.Forms.RadioButton
        Me.optS3JobName = New System.Windows.Forms.RadioButton
        Me.optS3Quantity = New System.Windows.Forms.RadioButton
        Me.optS3PartNumber = New System.Windows.Forms.RadioButton
        Me.optS3XDim = New System.Windows.Forms.RadioButton
        Me.optS3PartName = New System.Windows.Forms.RadioButton
        Me.optS3YDim = New System.Windows.Forms.RadioButton
        Me.txtCustomDelimiter3 = New System.Windows.Forms.TextBox
        Me.lblPNS3Prefix = New System.Windows.Forms.Label
        Me.gbPNS2 = New System.Windows.Forms.GroupBox
        Me.optS2Label4 = New System.Windows.Forms.RadioButton
        Me.optS2Label3 = New System.Windows.Forms.RadioButton
        Me.optS2Label2 = New System.Windows.Forms.RadioButton
        Me.optS2Label1 = New System.Windows.Forms.RadioButton
        Me.txtCustomDelimiter2 = New System.Windows.Forms.TextBox
        Me.lblPNS2Prefix = New System.Windows.Forms.Label
        Me.optS2ZDim = New System.Windows.Forms.RadioButton
        Me.optS2None = New System.Windows.Forms.RadioButton
        Me.optS2Material = New System.Windows.Forms.RadioButton
        Me.optS2JobName = New System.Windows.Forms.RadioButton
        Me.optS2Quantity = New System.Windows.Forms.RadioButton
        Me.optS2PartNumber = New System.Windows.Forms.RadioButton
        Me.optS2XDim = New System.Windows.Forms.RadioButton
        Me.optS2PartName = New System.Windows.Forms.RadioButton
        Me.optS2YDim = New System.Windows.Forms.RadioButton
        Me.gbPNS1 = New System.Windows.Forms.GroupBox
        Me.optS1PartNumber = New System.Windows.Forms.RadioButton
        Me.optS1PartName = New System.Windows.Forms.RadioButton
        Me.tpOutputFiles = New System.Windows.Forms.TabPage
        Me.txtSampleCNCName = New System.Windows.Forms.TextBox
        Me.txtFileExtension = New System.Windows.Forms.TextBox
        Me.gbOFS5 = New System.Windows.Forms.GroupBox
        Me.optS5NoneOut = New System.Windows.Forms.RadioButton
        Me.optS5MaterialOut = New System.Windows.Forms.RadioButton
        Me.optS5Label2Out = New System.Windows.Forms.RadioButton
        Me.optS5JobNameOut = New System.Windows.Forms.RadioButton
        Me.optS5Label1Out = New System.Windows.Forms.RadioButton
        Me.optS5FirstMaterialAttributeOut = New System.Windows.Forms.RadioButton
        Me.gbOFS4 = New System.Windows.Forms.GroupBox
        Me.optS4NoneOut = New System.Windows.Forms.RadioButton
        Me.optS4MaterialOut = New System.Windows.Forms.RadioButton
        Me.optS4Label2Out = New System.Windows.Forms.RadioButton
        Me.optS4JobNameOut = New System.Windows.Forms.RadioButton
        Me.optS4Label1Out = New System.Windows.Forms.RadioButton
        Me.optS4FirstMaterialAttributeOut = New System.Windows.Forms.RadioButton
        Me.gbOFS3 = New System.Windows.Forms.GroupBox
        Me.optS3NoneOut = New System.Windows.Forms.RadioButton
        Me.optS3MaterialOut = New System.Windows.Forms.RadioButton
        Me.optS3Label2Out = New System.Windows.Forms.RadioButton
        Me.optS3JobNameOut = New System.Windows.Forms.RadioButton
        Me.optS3Label1Out = New System.Windows.Forms.RadioButton
        Me.optS3FirstMaterialAttributeOut = New System.Windows.Forms.RadioButton
        Me.gbOFS2 = New System.Windows.Forms.GroupBox
        Me.optS2NoneOut = New System.Windows.Forms.RadioButton
        Me.optS2MaterialOut = New System.Windows.Forms.RadioButton
        Me.optS2Label2Out = New System.Windows.Forms.RadioButton
        Me.optS2JobNameOut = New System.Windows.Forms.RadioButton
        Me.optS2Label1Out = New System.Windows.Forms.RadioButton
        Me.optS2FirstMaterialAttributeOut = New System.Windows.Forms.RadioButton
        Me.gbOFS1 = New System.Windows.Forms.GroupBox
        Me.optS1MaterialOut = New System.Windows.Forms.RadioButton
        Me.optS1Label2Out = New System.Windows.Forms.RadioButton
        Me.optS1JobNameOut = New System.Windows.Forms.RadioButton
        Me.optS1Label1Out = New System.Windows.Forms.RadioButton
        Me.optS1FirstMaterialAttributeOut = New System.Windows.Forms.RadioButton
        Me.cboFileExtensions = New System.Windows.Forms.ComboBox
        Me.lblOFExtension = New System.Windows.Forms.Label
        Me.tpMisc = New System.Windows.Forms.TabPage
        Me.tpResults = New System.Windows.Forms.TabPage
        Me.dgLogEntries = New System.Windows.Forms.DataGridView
        Me.cmnuLogEntries = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnLogEntries_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuLogEntries_New = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuLogEntries_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuLogEntries_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.tpLabelDesigner = New System.Windows.Forms.TabPage
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.txtLabelColumns = New System.Windows.Forms.TextBox
        Me.txtLabelHeight = New System.Windows.Forms.TextBox
        Me.TextBox30 = New System.Windows.Forms.TextBox
        Me.txtLabelWidth = New System.Windows.Forms.TextBox
        Me.TextBox31 = New System.Windows.Forms.TextBox
        Me.TextBox32 = New System.Windows.Forms.TextBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.TextBox34 = New System.Windows.Forms.TextBox
        Me.TextBox35 = New System.Windows.Forms.TextBox
        Me.TextBox36 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.tscboLabels = New System.Windows.Forms.ToolStripComboBox
        Me.tsbNewLabel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.btnPreviewLabel = New System.Windows.Forms.Button
        Me.lblOutFile = New System.Windows.Forms.Label
        Me.lblStockSize = New System.Windows.Forms.Label
        Me.lblWMFFile = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.lblSheetsToRun = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.lblSheet = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.lblDesc = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.lblPart = New System.Windows.Forms.Label
        Me.lblQty = New System.Windows.Forms.Label
        Me.lblNestId = New System.Windows.Forms.Label
        Me.cmnuLblNestId = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FieldPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuEditLabels_Font = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlLabelDesigner = New System.Windows.Forms.Panel
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.txtFolderDesc = New System.Windows.Forms.TextBox
        Me.lvJobs = New System.Windows.Forms.ListView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnu_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_RunJob = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_OpenResultsFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_pag = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_pag_2007 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_NewFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_NewJob = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_Cut = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_Paste = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_CopyJobSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_AddToBatchJob = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Run = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Load = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Remove = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_GoToBatchJobFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_MergeJobs = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tsJobs = New System.Windows.Forms.ToolStrip
        Me.tslJob = New System.Windows.Forms.ToolStripTextBox
        Me.tsbGoToParentFolder = New System.Windows.Forms.ToolStripButton
        Me.tsbRefreshJobLibrary = New System.Windows.Forms.ToolStripButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.tcPreview_Know = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ImageList_previewButton = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_Parts = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbNewFolder = New System.Windows.Forms.ToolStripButton
        Me.tsbJobWizard = New System.Windows.Forms.ToolStripButton
        Me.tsbNewJob = New System.Windows.Forms.ToolStripButton
        Me.tsbAddParts = New System.Windows.Forms.ToolStripButton
        Me.tsbAddAssembly = New System.Windows.Forms.ToolStripButton
        Me.tsbEditPart = New System.Windows.Forms.ToolStripButton
        Me.tsbEditGeometry = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteJob = New System.Windows.Forms.ToolStripButton
        Me.tsbDeleteJobPart = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbCAD = New System.Windows.Forms.ToolStripButton
        Me.tsbTouchAndCut = New System.Windows.Forms.ToolStripButton
        Me.tsbMaterials = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbOpenResultsFolder = New System.Windows.Forms.ToolStripButton
        Me.tsbRunJob = New System.Windows.Forms.ToolStripButton
        Me.cmnuKnowledgesSec = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuKnowledgesSec_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuKnowledgesSec_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.cboSecondaryKnowledges = New System.Windows.Forms.ComboBox
        Me.cboPrimaryKnowledges = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.RadioButton14 = New System.Windows.Forms.RadioButton
        Me.RadioButton15 = New System.Windows.Forms.RadioButton
        Me.RadioButton16 = New System.Windows.Forms.RadioButton
        Me.RadioButton17 = New System.Windows.Forms.RadioButton
        Me.RadioButton18 = New System.Windows.Forms.RadioButton
        Me.RadioButton19 = New System.Windows.Forms.RadioButton
        Me.RadioButton20 = New System.Windows.Forms.RadioButton
        Me.RadioButton21 = New System.Windows.Forms.RadioButton
        Me.RadioButton22 = New System.Windows.Forms.RadioButton
        Me.RadioButton23 = New System.Windows.Forms.RadioButton
        Me.RadioButton24 = New System.Windows.Forms.RadioButton
        Me.RadioButton25 = New System.Windows.Forms.RadioButton
        Me.RadioButton26 = New System.Windows.Forms.RadioButton
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton27 = New System.Windows.Forms.RadioButton
        Me.RadioButton28 = New System.Windows.Forms.RadioButton
        Me.RadioButton29 = New System.Windows.Forms.RadioButton
        Me.RadioButton30 = New System.Windows.Forms.RadioButton
        Me.RadioButton31 = New System.Windows.Forms.RadioButton
        Me.RadioButton32 = New System.Windows.Forms.RadioButton
        Me.RadioButton33 = New System.Windows.Forms.RadioButton
        Me.RadioButton34 = New System.Windows.Forms.RadioButton
        Me.RadioButton35 = New System.Windows.Forms.RadioButton
        Me.RadioButton36 = New System.Windows.Forms.RadioButton
        Me.RadioButton37 = New System.Windows.Forms.RadioButton
        Me.RadioButton38 = New System.Windows.Forms.RadioButton
        Me.RadioButton39 = New System.Windows.Forms.RadioButton
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton40 = New System.Windows.Forms.RadioButton
        Me.RadioButton41 = New System.Windows.Forms.RadioButton
        Me.RadioButton42 = New System.Windows.Forms.RadioButton
        Me.RadioButton43 = New System.Windows.Forms.RadioButton
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.RadioButton44 = New System.Windows.Forms.RadioButton
        Me.RadioButton45 = New System.Windows.Forms.RadioButton
        Me.RadioButton46 = New System.Windows.Forms.RadioButton
        Me.RadioButton47 = New System.Windows.Forms.RadioButton
        Me.RadioButton48 = New System.Windows.Forms.RadioButton
        Me.RadioButton49 = New System.Windows.Forms.RadioButton
        Me.RadioButton50 = New System.Windows.Forms.RadioButton
        Me.RadioButton51 = New System.Windows.Forms.RadioButton
        Me.RadioButton52 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton53 = New System.Windows.Forms.RadioButton
        Me.RadioButton54 = New System.Windows.Forms.RadioButton
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.RadioButton55 = New System.Windows.Forms.RadioButton
        Me.RadioButton56 = New System.Windows.Forms.RadioButton
        Me.RadioButton57 = New System.Windows.Forms.RadioButton
        Me.RadioButton58 = New System.Windows.Forms.RadioButton
        Me.RadioButton59 = New System.Windows.Forms.RadioButton
        Me.RadioButton60 = New System.Windows.Forms.RadioButton
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.RadioButton61 = New System.Windows.Forms.RadioButton
        Me.RadioButton62 = New System.Windows.Forms.RadioButton
        Me.RadioButton63 = New System.Windows.Forms.RadioButton
        Me.RadioButton64 = New System.Windows.Forms.RadioButton
        Me.RadioButton65 = New System.Windows.Forms.RadioButton
        Me.RadioButton66 = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.RadioButton67 = New System.Windows.Forms.RadioButton
        Me.RadioButton68 = New System.Windows.Forms.RadioButton
        Me.RadioButton69 = New System.Windows.Forms.RadioButton
        Me.RadioButton70 = New System.Windows.Forms.RadioButton
        Me.RadioButton71 = New System.Windows.Forms.RadioButton
        Me.RadioButton72 = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RadioButton73 = New System.Windows.Forms.RadioButton
        Me.RadioButton74 = New System.Windows.Forms.RadioButton
        Me.RadioButton75 = New System.Windows.Forms.RadioButton
        Me.RadioButton76 = New System.Windows.Forms.RadioButton
        Me.RadioButton77 = New System.Windows.Forms.RadioButton
        Me.RadioButton78 = New System.Windows.Forms.RadioButton
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.RadioButton79 = New System.Windows.Forms.RadioButton
        Me.RadioButton80 = New System.Windows.Forms.RadioButton
        Me.RadioButton81 = New System.Windows.Forms.RadioButton
        Me.RadioButton82 = New System.Windows.Forms.RadioButton
        Me.RadioButton83 = New System.Windows.Forms.RadioButton
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.RadioButton84 = New System.Windows.Forms.RadioButton
        Me.RadioButton85 = New System.Windows.Forms.RadioButton
        Me.RadioButton86 = New System.Windows.Forms.RadioButton
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.RadioButton87 = New System.Windows.Forms.RadioButton
        Me.RadioButton88 = New System.Windows.Forms.RadioButton
        Me.RadioButton89 = New System.Windows.Forms.RadioButton
        Me.RadioButton90 = New System.Windows.Forms.RadioButton
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.RadioButton91 = New System.Windows.Forms.RadioButton
        Me.RadioButton92 = New System.Windows.Forms.RadioButton
        Me.RadioButton93 = New System.Windows.Forms.RadioButton
        Me.RadioButton94 = New System.Windows.Forms.RadioButton
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.RadioButton95 = New System.Windows.Forms.RadioButton
        Me.RadioButton96 = New System.Windows.Forms.RadioButton
        Me.RadioButton97 = New System.Windows.Forms.RadioButton
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.chkSaveGeometry = New System.Windows.Forms.CheckBox
        Me.CheckBox16 = New System.Windows.Forms.CheckBox
        Me.CheckBox17 = New System.Windows.Forms.CheckBox
        Me.CheckBox18 = New System.Windows.Forms.CheckBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.GroupBox24 = New System.Windows.Forms.GroupBox
        Me.RadioButton98 = New System.Windows.Forms.RadioButton
        Me.RadioButton99 = New System.Windows.Forms.RadioButton
        Me.Label40 = New System.Windows.Forms.Label
        Me.CheckBox19 = New System.Windows.Forms.CheckBox
        Me.RadioButton100 = New System.Windows.Forms.RadioButton
        Me.CheckBox20 = New System.Windows.Forms.CheckBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.tmDocClose = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmGarbage = New System.Windows.Forms.Timer(Me.components)
        Me.tpKnowledge.SuspendLayout()
        Me.cmnuKnowledges.SuspendLayout()
        Me.cmnuMaterials.SuspendLayout()
        Me.cmnuDoits.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMain.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpDGParts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgTaggedVars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgParts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDgParts.SuspendLayout()
        Me.tpJobSettings.SuspendLayout()
        Me.gbPartDefaults.SuspendLayout()
        Me.gbPSNestingOptions.SuspendLayout()
        Me.tpNesting.SuspendLayout()
        Me.gbNSheetOrigin.SuspendLayout()
        Me.gbNNestingStartPoint.SuspendLayout()
        Me.gbNPackingDirection.SuspendLayout()
        Me.gbNLayoutPresentation.SuspendLayout()
        Me.gbNReport.SuspendLayout()
        Me.gbNLabels.SuspendLayout()
        Me.tpAdvancedNesting.SuspendLayout()
        Me.gbAdvNestLayoutPresentation.SuspendLayout()
        Me.gbNestingBridge.SuspendLayout()
        Me.tpDynVars.SuspendLayout()
        CType(Me.dgDynamicVars, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDynVars.SuspendLayout()
        Me.tpPrintingAndLabels.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.gbPLPrinting.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.tpReports.SuspendLayout()
        Me.gbPNS5.SuspendLayout()
        Me.gbPNS4.SuspendLayout()
        Me.gbPNS3.SuspendLayout()
        Me.gbPNS2.SuspendLayout()
        Me.gbPNS1.SuspendLayout()
        Me.tpOutputFiles.SuspendLayout()
        Me.gbOFS5.SuspendLayout()
        Me.gbOFS4.SuspendLayout()
        Me.gbOFS3.SuspendLayout()
        Me.gbOFS2.SuspendLayout()
        Me.gbOFS1.SuspendLayout()
        Me.tpResults.SuspendLayout()
        CType(Me.dgLogEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLogEntries.SuspendLayout()
        Me.tpLabelDesigner.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.cmnuLblNestId.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tsJobs.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.tcPreview_Know, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcPreview_Know.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.cmnuKnowledgesSec.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpKnowledge
        '
        Me.tpKnowledge.Controls.Add(Me.btnPrimaryPostMessage)
        Me.tpKnowledge.Controls.Add(Me.lblSecondaryKnow)
        Me.tpKnowledge.Controls.Add(Me.lblPrimaryKnow)
        Me.tpKnowledge.Controls.Add(Me.ProgressBar1)
        Me.tpKnowledge.Controls.Add(Me.lblProgress)
        Me.tpKnowledge.Controls.Add(Me.btnMaterialEdit)
        Me.tpKnowledge.Controls.Add(Me.btnMaterialNew)
        Me.tpKnowledge.Controls.Add(Me.chkUsePrimaryDrawing)
        Me.tpKnowledge.Controls.Add(Me.btnDoitEdit)
        Me.tpKnowledge.Controls.Add(Me.btnDoitNew)
        Me.tpKnowledge.Controls.Add(Me.btnKnowledgeEdit_Secondary)
        Me.tpKnowledge.Controls.Add(Me.btnKnowledgeEdit_Primary)
        Me.tpKnowledge.Controls.Add(Me.btnKnowledgeNew)
        Me.tpKnowledge.Controls.Add(Me.chkUsePrimaryPost)
        Me.tpKnowledge.Controls.Add(Me.cboSecondaryPosts)
        Me.tpKnowledge.Controls.Add(Me.lblSecondaryMachine)
        Me.tpKnowledge.Controls.Add(Me.cboSecondaryKnows)
        Me.tpKnowledge.Controls.Add(Me.cboPrimaryPosts)
        Me.tpKnowledge.Controls.Add(Me.cboPrimaryKnows)
        Me.tpKnowledge.Controls.Add(Me.cboMaterials)
        Me.tpKnowledge.Controls.Add(Me.lblPrimaryMachine)
        Me.tpKnowledge.Controls.Add(Me.cboDOITFiles)
        Me.tpKnowledge.Controls.Add(Me.lblMaterial)
        Me.tpKnowledge.Controls.Add(Me.lblDoitFile)
        Me.tpKnowledge.Location = New System.Drawing.Point(1, 23)
        Me.tpKnowledge.Name = "tpKnowledge"
        Me.tpKnowledge.Size = New System.Drawing.Size(376, 292)
        '
        'btnPrimaryPostMessage
        '
        Me.btnPrimaryPostMessage.BackColor = System.Drawing.Color.Yellow
        Me.btnPrimaryPostMessage.Location = New System.Drawing.Point(183, 120)
        Me.btnPrimaryPostMessage.Name = "btnPrimaryPostMessage"
        Me.btnPrimaryPostMessage.Size = New System.Drawing.Size(17, 21)
        Me.btnPrimaryPostMessage.TabIndex = 120
        Me.btnPrimaryPostMessage.Text = "?"
        Me.btnPrimaryPostMessage.UseVisualStyleBackColor = False
        Me.btnPrimaryPostMessage.Visible = False
        '
        'lblSecondaryKnow
        '
        Me.lblSecondaryKnow.AutoSize = True
        Me.lblSecondaryKnow.Location = New System.Drawing.Point(203, 9)
        Me.lblSecondaryKnow.Name = "lblSecondaryKnow"
        Me.lblSecondaryKnow.Size = New System.Drawing.Size(114, 13)
        Me.lblSecondaryKnow.TabIndex = 119
        Me.lblSecondaryKnow.Text = "Secondary Knowledge"
        '
        'lblPrimaryKnow
        '
        Me.lblPrimaryKnow.AutoSize = True
        Me.lblPrimaryKnow.Location = New System.Drawing.Point(11, 9)
        Me.lblPrimaryKnow.Name = "lblPrimaryKnow"
        Me.lblPrimaryKnow.Size = New System.Drawing.Size(97, 13)
        Me.lblPrimaryKnow.TabIndex = 118
        Me.lblPrimaryKnow.Text = "Primary Knowledge"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(29, 246)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(167, 10)
        Me.ProgressBar1.TabIndex = 114
        Me.ProgressBar1.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(3, 230)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(204, 23)
        Me.lblProgress.TabIndex = 117
        Me.lblProgress.Text = "lblProgress"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblProgress.Visible = False
        '
        'btnMaterialEdit
        '
        Me.btnMaterialEdit.Location = New System.Drawing.Point(103, 204)
        Me.btnMaterialEdit.Name = "btnMaterialEdit"
        Me.btnMaterialEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnMaterialEdit.TabIndex = 116
        Me.btnMaterialEdit.Text = "Edit"
        Me.btnMaterialEdit.UseVisualStyleBackColor = True
        '
        'btnMaterialNew
        '
        Me.btnMaterialNew.Location = New System.Drawing.Point(12, 204)
        Me.btnMaterialNew.Name = "btnMaterialNew"
        Me.btnMaterialNew.Size = New System.Drawing.Size(75, 23)
        Me.btnMaterialNew.TabIndex = 115
        Me.btnMaterialNew.Text = "New"
        Me.btnMaterialNew.UseVisualStyleBackColor = True
        '
        'chkUsePrimaryDrawing
        '
        Me.chkUsePrimaryDrawing.AutoSize = True
        Me.chkUsePrimaryDrawing.Location = New System.Drawing.Point(11, 75)
        Me.chkUsePrimaryDrawing.Name = "chkUsePrimaryDrawing"
        Me.chkUsePrimaryDrawing.Size = New System.Drawing.Size(261, 17)
        Me.chkUsePrimaryDrawing.TabIndex = 105
        Me.chkUsePrimaryDrawing.Text = "Use Primary Knowledge for Secondary Operations"
        Me.chkUsePrimaryDrawing.UseVisualStyleBackColor = True
        '
        'btnDoitEdit
        '
        Me.btnDoitEdit.Location = New System.Drawing.Point(294, 204)
        Me.btnDoitEdit.Name = "btnDoitEdit"
        Me.btnDoitEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnDoitEdit.TabIndex = 113
        Me.btnDoitEdit.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.btnDoitEdit, "Edit the selected DOIT file")
        Me.btnDoitEdit.UseVisualStyleBackColor = True
        '
        'btnDoitNew
        '
        Me.btnDoitNew.Location = New System.Drawing.Point(203, 204)
        Me.btnDoitNew.Name = "btnDoitNew"
        Me.btnDoitNew.Size = New System.Drawing.Size(75, 23)
        Me.btnDoitNew.TabIndex = 112
        Me.btnDoitNew.Text = "New"
        Me.ToolTip1.SetToolTip(Me.btnDoitNew, "Create a new DOIT File")
        Me.btnDoitNew.UseVisualStyleBackColor = True
        '
        'btnKnowledgeEdit_Secondary
        '
        Me.btnKnowledgeEdit_Secondary.Location = New System.Drawing.Point(294, 52)
        Me.btnKnowledgeEdit_Secondary.Name = "btnKnowledgeEdit_Secondary"
        Me.btnKnowledgeEdit_Secondary.Size = New System.Drawing.Size(75, 23)
        Me.btnKnowledgeEdit_Secondary.TabIndex = 111
        Me.btnKnowledgeEdit_Secondary.Text = "Edit"
        Me.btnKnowledgeEdit_Secondary.UseVisualStyleBackColor = True
        '
        'btnKnowledgeEdit_Primary
        '
        Me.btnKnowledgeEdit_Primary.Location = New System.Drawing.Point(104, 52)
        Me.btnKnowledgeEdit_Primary.Name = "btnKnowledgeEdit_Primary"
        Me.btnKnowledgeEdit_Primary.Size = New System.Drawing.Size(75, 23)
        Me.btnKnowledgeEdit_Primary.TabIndex = 110
        Me.btnKnowledgeEdit_Primary.Text = "Edit"
        Me.btnKnowledgeEdit_Primary.UseVisualStyleBackColor = True
        '
        'btnKnowledgeNew
        '
        Me.btnKnowledgeNew.Location = New System.Drawing.Point(11, 52)
        Me.btnKnowledgeNew.Name = "btnKnowledgeNew"
        Me.btnKnowledgeNew.Size = New System.Drawing.Size(75, 23)
        Me.btnKnowledgeNew.TabIndex = 109
        Me.btnKnowledgeNew.Text = "New"
        Me.btnKnowledgeNew.UseVisualStyleBackColor = True
        '
        'chkUsePrimaryPost
        '
        Me.chkUsePrimaryPost.AutoSize = True
        Me.chkUsePrimaryPost.Location = New System.Drawing.Point(11, 143)
        Me.chkUsePrimaryPost.Name = "chkUsePrimaryPost"
        Me.chkUsePrimaryPost.Size = New System.Drawing.Size(249, 17)
        Me.chkUsePrimaryPost.TabIndex = 108
        Me.chkUsePrimaryPost.Text = "Use Primary Machine for Secondary Operations"
        Me.chkUsePrimaryPost.UseVisualStyleBackColor = True
        '
        'cboSecondaryPosts
        '
        Me.cboSecondaryPosts.FormattingEnabled = True
        Me.cboSecondaryPosts.Location = New System.Drawing.Point(203, 121)
        Me.cboSecondaryPosts.Name = "cboSecondaryPosts"
        Me.cboSecondaryPosts.Size = New System.Drawing.Size(166, 21)
        Me.cboSecondaryPosts.TabIndex = 106
        Me.cboSecondaryPosts.Text = "cboSecondaryPosts"
        '
        'lblSecondaryMachine
        '
        Me.lblSecondaryMachine.AutoSize = True
        Me.lblSecondaryMachine.Location = New System.Drawing.Point(203, 105)
        Me.lblSecondaryMachine.Name = "lblSecondaryMachine"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()

    End Sub

End Class
