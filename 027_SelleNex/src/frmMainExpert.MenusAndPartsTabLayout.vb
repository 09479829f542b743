Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainExpert))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblSecondaryMachine.Size = New System.Drawing.Size(102, 13)
        Me.lblSecondaryMachine.TabIndex = 107
        Me.lblSecondaryMachine.Text = "Secondary Machine"
        Me.cboSecondaryKnows.FormattingEnabled = True
        Me.cboSecondaryKnows.Location = New System.Drawing.Point(203, 30)
        Me.cboSecondaryKnows.Name = "cboSecondaryKnows"
        Me.cboSecondaryKnows.Size = New System.Drawing.Size(166, 21)
        Me.cboSecondaryKnows.TabIndex = 104
        Me.cboSecondaryKnows.Text = "cboSecondaryKnows"
        Me.cboPrimaryPosts.FormattingEnabled = True
        Me.cboPrimaryPosts.Location = New System.Drawing.Point(11, 121)
        Me.cboPrimaryPosts.Name = "cboPrimaryPosts"
        Me.cboPrimaryPosts.Size = New System.Drawing.Size(166, 21)
        Me.cboPrimaryPosts.TabIndex = 99
        Me.cboPrimaryPosts.Text = "cboPrimaryPosts"
        Me.cboPrimaryKnows.ContextMenuStrip = Me.cmnuKnowledges
        Me.cboPrimaryKnows.FormattingEnabled = True
        Me.cboPrimaryKnows.Location = New System.Drawing.Point(11, 30)
        Me.cboPrimaryKnows.Name = "cboPrimaryKnows"
        Me.cboPrimaryKnows.Size = New System.Drawing.Size(166, 21)
        Me.cboPrimaryKnows.TabIndex = 97
        Me.cboPrimaryKnows.Text = "cboPrimaryKnows"
        Me.cmnuKnowledges.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuKnowledges_Title, Me.ToolStripSeparator2, Me.cmnuKnowledges_New, Me.cmnuKnowledges_Edit})
        Me.cmnuKnowledges.Name = "cmnuKnowledges"
        Me.cmnuKnowledges.Size = New System.Drawing.Size(168, 76)
        Me.cmnuKnowledges_Title.Name = "cmnuKnowledges_Title"
        Me.cmnuKnowledges_Title.Size = New System.Drawing.Size(167, 22)
        Me.cmnuKnowledges_Title.Text = "Knowledge Menu"
        Me.cmnuKnowledges_Title.Visible = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(164, 6)
        Me.ToolStripSeparator2.Visible = False
        Me.cmnuKnowledges_New.Name = "cmnuKnowledges_New"
        Me.cmnuKnowledges_New.Size = New System.Drawing.Size(167, 22)
        Me.cmnuKnowledges_New.Text = "&New"
        Me.cmnuKnowledges_Edit.Name = "cmnuKnowledges_Edit"
        Me.cmnuKnowledges_Edit.Size = New System.Drawing.Size(167, 22)
        Me.cmnuKnowledges_Edit.Text = "&Edit"
        Me.cboMaterials.ContextMenuStrip = Me.cmnuMaterials
        Me.cboMaterials.FormattingEnabled = True
        Me.cboMaterials.Location = New System.Drawing.Point(12, 182)
        Me.cboMaterials.Name = "cboMaterials"
        Me.cboMaterials.Size = New System.Drawing.Size(167, 21)
        Me.cboMaterials.TabIndex = 100
        Me.cboMaterials.Text = "cboMaterials"
        Me.cmnuMaterials.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuMaterials_Title, Me.ToolStripSeparator8, Me.cmnuMaterials_New, Me.cmnuMaterials_Edit})
        Me.cmnuMaterials.Name = "cmnuMaterials"
        Me.cmnuMaterials.Size = New System.Drawing.Size(157, 76)
        Me.cmnuMaterials_Title.Name = "cmnuMaterials_Title"
        Me.cmnuMaterials_Title.Size = New System.Drawing.Size(156, 22)
        Me.cmnuMaterials_Title.Text = "Materials Menu"
        Me.cmnuMaterials_Title.Visible = False
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(153, 6)
        Me.ToolStripSeparator8.Visible = False
        Me.cmnuMaterials_New.Name = "cmnuMaterials_New"
        Me.cmnuMaterials_New.Size = New System.Drawing.Size(156, 22)
        Me.cmnuMaterials_New.Text = "&New"
        Me.cmnuMaterials_Edit.Name = "cmnuMaterials_Edit"
        Me.cmnuMaterials_Edit.Size = New System.Drawing.Size(156, 22)
        Me.cmnuMaterials_Edit.Text = "&Edit"
        Me.lblPrimaryMachine.AutoSize = True
        Me.lblPrimaryMachine.Location = New System.Drawing.Point(11, 105)
        Me.lblPrimaryMachine.Name = "lblPrimaryMachine"
        Me.lblPrimaryMachine.Size = New System.Drawing.Size(85, 13)
        Me.lblPrimaryMachine.TabIndex = 102
        Me.lblPrimaryMachine.Text = "Primary Machine"
        Me.cboDOITFiles.ContextMenuStrip = Me.cmnuDoits
        Me.cboDOITFiles.FormattingEnabled = True
        Me.cboDOITFiles.Location = New System.Drawing.Point(203, 182)
        Me.cboDOITFiles.Name = "cboDOITFiles"
        Me.cboDOITFiles.Size = New System.Drawing.Size(166, 21)
        Me.cboDOITFiles.TabIndex = 98
        Me.cboDOITFiles.Text = "cboDOITFiles"
        Me.cmnuDoits.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuDoits_Title, Me.ToolStripSeparator7, Me.cmnuDoits_New, Me.cmnuDoits_Edit})
        Me.cmnuDoits.Name = "cmnuDoits"
        Me.cmnuDoits.Size = New System.Drawing.Size(157, 76)
        Me.cmnuDoits_Title.Name = "cmnuDoits_Title"
        Me.cmnuDoits_Title.Size = New System.Drawing.Size(156, 22)
        Me.cmnuDoits_Title.Text = "DOIT File Menu"
        Me.cmnuDoits_Title.Visible = False
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(153, 6)
        Me.ToolStripSeparator7.Visible = False
        Me.cmnuDoits_New.Name = "cmnuDoits_New"
        Me.cmnuDoits_New.Size = New System.Drawing.Size(156, 22)
        Me.cmnuDoits_New.Text = "&New"
        Me.cmnuDoits_Edit.Name = "cmnuDoits_Edit"
        Me.cmnuDoits_Edit.Size = New System.Drawing.Size(156, 22)
        Me.cmnuDoits_Edit.Text = "&Edit"
        Me.lblMaterial.AutoSize = True
        Me.lblMaterial.Location = New System.Drawing.Point(12, 166)
        Me.lblMaterial.Name = "lblMaterial"
        Me.lblMaterial.Size = New System.Drawing.Size(44, 13)
        Me.lblMaterial.TabIndex = 103
        Me.lblMaterial.Text = "Material"
        Me.lblDoitFile.AutoSize = True
        Me.lblDoitFile.Location = New System.Drawing.Point(203, 166)
        Me.lblDoitFile.Name = "lblDoitFile"
        Me.lblDoitFile.Size = New System.Drawing.Size(52, 13)
        Me.lblDoitFile.TabIndex = 101
        Me.lblDoitFile.Text = "DOIT File"
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(376, 292)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(376, 292)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 52
        Me.PictureBox1.TabStop = False
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTools, Me.mnuIW, Me.mnuHelp, Me.mnuAutoUpdate})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1008, 24)
        Me.mnuMain.TabIndex = 46
        Me.mnuMain.Text = "MenuStrip1"
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_DatabaseMaintenance, Me.mnuFile_New, Me.mnuFile_Open, Me.toolStripSeparator, Me.mnuFile_RSelteviaSettings, Me.mnuFile_Print, Me.ToolStripSeparator6, Me.mnuFile_RestoreArchivedDatabase, Me.ToolStripSeparator20, Me.mnuFile_Exit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        Me.mnuFile_DatabaseMaintenance.Name = "mnuFile_DatabaseMaintenance"
        Me.mnuFile_DatabaseMaintenance.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_DatabaseMaintenance.Text = "&Database Maintenance"
        Me.mnuFile_New.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_New_Knowledge, Me.mnuFile_New_Doit})
        Me.mnuFile_New.Image = CType(resources.GetObject("mnuFile_New.Image"), System.Drawing.Image)
        Me.mnuFile_New.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFile_New.Name = "mnuFile_New"
        Me.mnuFile_New.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_New.Text = "&New"
        Me.mnuFile_New.Visible = False
        Me.mnuFile_New_Knowledge.Name = "mnuFile_New_Knowledge"
        Me.mnuFile_New_Knowledge.Size = New System.Drawing.Size(154, 22)
        Me.mnuFile_New_Knowledge.Text = "&Knowledge File"
        Me.mnuFile_New_Knowledge.Visible = False
        Me.mnuFile_New_Doit.Name = "mnuFile_New_Doit"
        Me.mnuFile_New_Doit.Size = New System.Drawing.Size(154, 22)
        Me.mnuFile_New_Doit.Text = "&DOIT File"
        Me.mnuFile_New_Doit.Visible = False
        Me.mnuFile_Open.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Open_Knowledge, Me.mnuFile_Open_Doit})
        Me.mnuFile_Open.Image = CType(resources.GetObject("mnuFile_Open.Image"), System.Drawing.Image)
        Me.mnuFile_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFile_Open.Name = "mnuFile_Open"
        Me.mnuFile_Open.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_Open.Text = "&Open"
        Me.mnuFile_Open.Visible = False
        Me.mnuFile_Open_Knowledge.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Open_Knowledge_Primary, Me.mnuFile_Open_Knowledge_Secondary})
        Me.mnuFile_Open_Knowledge.Name = "mnuFile_Open_Knowledge"
        Me.mnuFile_Open_Knowledge.Size = New System.Drawing.Size(154, 22)
        Me.mnuFile_Open_Knowledge.Text = "&Knowledge File"
        Me.mnuFile_Open_Knowledge.Visible = False
        Me.mnuFile_Open_Knowledge_Primary.Name = "mnuFile_Open_Knowledge_Primary"
        Me.mnuFile_Open_Knowledge_Primary.Size = New System.Drawing.Size(129, 22)
        Me.mnuFile_Open_Knowledge_Primary.Text = "&Primary"
        Me.mnuFile_Open_Knowledge_Secondary.Name = "mnuFile_Open_Knowledge_Secondary"
        Me.mnuFile_Open_Knowledge_Secondary.Size = New System.Drawing.Size(129, 22)
        Me.mnuFile_Open_Knowledge_Secondary.Text = "&Secondary"
        Me.mnuFile_Open_Doit.Name = "mnuFile_Open_Doit"
        Me.mnuFile_Open_Doit.Size = New System.Drawing.Size(154, 22)
        Me.mnuFile_Open_Doit.Text = "&DOIT File"
        Me.mnuFile_Open_Doit.Visible = False
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(211, 6)
        Me.mnuFile_RSelteviaSettings.Name = "mnuFile_RSelteviaSettings"
        Me.mnuFile_RSelteviaSettings.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_RSelteviaSettings.Text = "&Settings"
        Me.mnuFile_Print.Image = CType(resources.GetObject("mnuFile_Print.Image"), System.Drawing.Image)
        Me.mnuFile_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFile_Print.Name = "mnuFile_Print"
        Me.mnuFile_Print.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_Print.Text = "&Print Options"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(211, 6)
        Me.ToolStripSeparator6.Visible = False
        Me.mnuFile_RestoreArchivedDatabase.Name = "mnuFile_RestoreArchivedDatabase"
        Me.mnuFile_RestoreArchivedDatabase.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_RestoreArchivedDatabase.Text = "Restore &Archived Database"
        Me.mnuFile_RestoreArchivedDatabase.Visible = False
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(211, 6)
        Me.mnuFile_Exit.Name = "mnuFile_Exit"
        Me.mnuFile_Exit.Size = New System.Drawing.Size(214, 22)
        Me.mnuFile_Exit.Text = "E&xit"
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTools_GCodeScanAuto, Me.mnuTools_PackAndGo, Me.ToolStripSeparator22, Me.mnuTools_AnestSystemPreferences, Me.mnuTools_ClearAutoNest, Me.ToolStripSeparator23, Me.mnuTools_RestoreStartupDrawing, Me.mnuTools_CreateNewKnowledgeDrawing, Me.mnuTools_SetJobDefaults, Me.RightClickDefaultsToolStripMenuItem})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTools.Text = "&Tools"
        Me.mnuTools_GCodeScanAuto.Name = "mnuTools_GCodeScanAuto"
        Me.mnuTools_GCodeScanAuto.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_GCodeScanAuto.Text = "&Automatic G-Code Scan"
        Me.mnuTools_PackAndGo.Name = "mnuTools_PackAndGo"
        Me.mnuTools_PackAndGo.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_PackAndGo.Text = "&Pack and Go"
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(304, 6)
        Me.mnuTools_AnestSystemPreferences.Name = "mnuTools_AnestSystemPreferences"
        Me.mnuTools_AnestSystemPreferences.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_AnestSystemPreferences.Text = "Auto&NEST System Preferences"
        Me.mnuTools_ClearAutoNest.Name = "mnuTools_ClearAutoNest"
        Me.mnuTools_ClearAutoNest.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_ClearAutoNest.Text = "Clear &AutoNEST Task and Part Folders"
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(304, 6)
        Me.mnuTools_RestoreStartupDrawing.Name = "mnuTools_RestoreStartupDrawing"
        Me.mnuTools_RestoreStartupDrawing.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_RestoreStartupDrawing.Text = "&Restore Startup Drawing"
        Me.mnuTools_CreateNewKnowledgeDrawing.Name = "mnuTools_CreateNewKnowledgeDrawing"
        Me.mnuTools_CreateNewKnowledgeDrawing.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_CreateNewKnowledgeDrawing.Text = "Create New &Knowledge Drawing"
        Me.mnuTools_SetJobDefaults.Name = "mnuTools_SetJobDefaults"
        Me.mnuTools_SetJobDefaults.Size = New System.Drawing.Size(307, 22)
        Me.mnuTools_SetJobDefaults.Text = "&Save Current Settings as Job Default Settings"
        Me.RightClickDefaultsToolStripMenuItem.Name = "RightClickDefaultsToolStripMenuItem"
        Me.RightClickDefaultsToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.RightClickDefaultsToolStripMenuItem.Text = "Right Click Defaults"
        Me.mnuIW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIW_CabinetWare, Me.mnuIW_CabinetVision, Me.mnuIW_Comma, Me.mnuIW_Excel, Me.mnuIW_ExtremeSoftware, Me.mnuIW_PackAndGo, Me.mnuIW_PatternSystems, Me.mnuIW_KABnx, Me.mnuIW_KCDw, Me.mnuIW_RenlaRel, Me.mnuIW_EltaVex, Me.TestToolStripMenuItem})
        Me.mnuIW.Name = "mnuIW"
        Me.mnuIW.Size = New System.Drawing.Size(99, 20)
        Me.mnuIW.Text = "&Import Wizards"
        Me.mnuIW_CabinetWare.Name = "mnuIW_CabinetWare"
        Me.mnuIW_CabinetWare.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_CabinetWare.Text = "Cabnet&Ware"
        Me.mnuIW_CabinetVision.Name = "mnuIW_CabinetVision"
        Me.mnuIW_CabinetVision.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_CabinetVision.Text = "Cabinet&Vision"
        Me.mnuIW_Comma.Name = "mnuIW_Comma"
        Me.mnuIW_Comma.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_Comma.Text = "&Comma-delimited and Excel"
        Me.mnuIW_Excel.Name = "mnuIW_Excel"
        Me.mnuIW_Excel.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_Excel.Text = "E&xcel Spreadsheet"
        Me.mnuIW_Excel.Visible = False
        Me.mnuIW_ExtremeSoftware.Name = "mnuIW_ExtremeSoftware"
        Me.mnuIW_ExtremeSoftware.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_ExtremeSoftware.Text = "&Extreme Software"
        Me.mnuIW_PackAndGo.Name = "mnuIW_PackAndGo"
        Me.mnuIW_PackAndGo.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_PackAndGo.Text = "Pack and &Go"
        Me.mnuIW_PatternSystems.Name = "mnuIW_PatternSystems"
        Me.mnuIW_PatternSystems.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_PatternSystems.Text = "&Pattern Systems"
        Me.mnuIW_KABnx.Name = "mnuIW_KABnx"
        Me.mnuIW_KABnx.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_KABnx.Text = "&KABnx"
        Me.mnuIW_KABnx.Visible = False
        Me.mnuIW_KCDw.Name = "mnuIW_KCDw"
        Me.mnuIW_KCDw.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_KCDw.Text = "KC&Dw"
        Me.mnuIW_RenlaRel.Name = "mnuIW_RenlaRel"
        Me.mnuIW_RenlaRel.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_RenlaRel.Text = "&RenlaRel"
        Me.mnuIW_EltaVex.Name = "mnuIW_EltaVex"
        Me.mnuIW_EltaVex.Size = New System.Drawing.Size(224, 22)
        Me.mnuIW_EltaVex.Text = "&Jeld-Wen"
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.TestToolStripMenuItem.Text = "test"
        Me.TestToolStripMenuItem.Visible = False
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp_Help, Me.mnuHelp_About})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelp_Help.Name = "mnuHelp_Help"
        Me.mnuHelp_Help.Size = New System.Drawing.Size(116, 22)
        Me.mnuHelp_Help.Text = "&Help"
        Me.mnuHelp_About.Name = "mnuHelp_About"
        Me.mnuHelp_About.Size = New System.Drawing.Size(116, 22)
        Me.mnuHelp_About.Text = "&About..."
        Me.mnuAutoUpdate.BackColor = System.Drawing.Color.Yellow
        Me.mnuAutoUpdate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutoUpdate_Download})
        Me.mnuAutoUpdate.Name = "mnuAutoUpdate"
        Me.mnuAutoUpdate.Size = New System.Drawing.Size(137, 20)
        Me.mnuAutoUpdate.Text = "An Update is Available"
        Me.mnuAutoUpdate.Visible = False
        Me.mnuAutoUpdate_Download.Name = "mnuAutoUpdate_Download"
        Me.mnuAutoUpdate_Download.Size = New System.Drawing.Size(82, 22)
        Me.mnuAutoUpdate_Download.Text = "A"
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.Splitter3)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(0, 63)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1008, 593)
        Me.Panel4.TabIndex = 63
        Me.Panel6.AutoScroll = True
        Me.Panel6.AutoScrollMinSize = New System.Drawing.Size(585, 588)
        Me.Panel6.BackColor = System.Drawing.SystemColors.Control
        Me.Panel6.Controls.Add(Me.TabControl1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(386, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(622, 593)
        Me.Panel6.TabIndex = 3
        Me.TabControl1.Controls.Add(Me.tpDGParts)
        Me.TabControl1.Controls.Add(Me.tpJobSettings)
        Me.TabControl1.Controls.Add(Me.tpNesting)
        Me.TabControl1.Controls.Add(Me.tpAdvancedNesting)
        Me.TabControl1.Controls.Add(Me.tpDynVars)
        Me.TabControl1.Controls.Add(Me.tpPrintingAndLabels)
        Me.TabControl1.Controls.Add(Me.tpReports)
        Me.TabControl1.Controls.Add(Me.tpOutputFiles)
        Me.TabControl1.Controls.Add(Me.tpMisc)
        Me.TabControl1.Controls.Add(Me.tpResults)
        Me.TabControl1.Controls.Add(Me.tpLabelDesigner)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(622, 593)
        Me.TabControl1.TabIndex = 45
        Me.tpDGParts.BackColor = System.Drawing.Color.Transparent
        Me.tpDGParts.Controls.Add(Me.Panel2)
        Me.tpDGParts.Location = New System.Drawing.Point(4, 22)
        Me.tpDGParts.Name = "tpDGParts"
        Me.tpDGParts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDGParts.Size = New System.Drawing.Size(614, 567)
        Me.tpDGParts.TabIndex = 0
        Me.tpDGParts.Text = "Parts"
        Me.tpDGParts.UseVisualStyleBackColor = True
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.dgTaggedVars)
        Me.Panel2.Controls.Add(Me.Splitter2)
        Me.Panel2.Controls.Add(Me.dgParts)
        Me.Panel2.Location = New System.Drawing.Point(6, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(602, 558)
        Me.Panel2.TabIndex = 33
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTaggedVars.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTaggedVars.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTaggedVars.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgTaggedVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTaggedVars.Location = New System.Drawing.Point(0, 373)
        Me.dgTaggedVars.Name = "dgTaggedVars"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTaggedVars.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgTaggedVars.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTaggedVars.Size = New System.Drawing.Size(602, 185)
        Me.dgTaggedVars.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.dgTaggedVars, "List of tagged variables for the selected part")
        Me.Splitter2.BackColor = System.Drawing.Color.White
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 363)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(602, 10)
        Me.Splitter2.TabIndex = 35
        Me.Splitter2.TabStop = False
        Me.dgParts.AllowDrop = True
        Me.dgParts.AllowUserToOrderColumns = True
        Me.dgParts.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgParts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgParts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgParts.ContextMenuStrip = Me.cmnuDgParts
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgParts.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgParts.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgParts.Location = New System.Drawing.Point(0, 0)
        Me.dgParts.Name = "dgParts"
        Me.dgParts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgParts.Size = New System.Drawing.Size(602, 363)
        Me.dgParts.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.dgParts, "List of parts in the job")
        Me.cmnuDgParts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuDgParts_Title, Me.ToolStripSeparator11, Me.cmnuDgParts_Add, Me.cmnuDgParts_CopyPart, Me.cmnuDgParts_EditProperties, Me.cmnuDgParts_Delete, Me.cmnuDgParts_EditGeometry, Me.cmnRefreshPartPreview, Me.cmnuDgParts_RefreshTaggedVars, Me.ToolStripSeparator16, Me.cmnuDgParts_Columns, Me.ToolStripSeparator24, Me.cmnuDgParts_RunJob, Me.cmnuDgParts_CutSinglePart, Me.ToolStripSeparator26, Me.cmnuDgParts_EditMaterial, Me.ToolStripSeparator27, Me.cmnuDgParts_SelectAll})
        Me.cmnuDgParts.Name = "cmnuDgParts"
        Me.cmnuDgParts.Size = New System.Drawing.Size(182, 320)
        Me.cmnuDgParts_Title.BackColor = System.Drawing.SystemColors.Control
        Me.cmnuDgParts_Title.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmnuDgParts_Title.Name = "cmnuDgParts_Title"
        Me.cmnuDgParts_Title.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_Title.Text = "Parts Menu"
        Me.cmnuDgParts_Title.Visible = False
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(178, 6)
        Me.ToolStripSeparator11.Visible = False
        Me.cmnuDgParts_Add.Name = "cmnuDgParts_Add"
        Me.cmnuDgParts_Add.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_Add.Text = "&Add"
        Me.cmnuDgParts_CopyPart.Name = "cmnuDgParts_CopyPart"
        Me.cmnuDgParts_CopyPart.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_CopyPart.Text = "&Copy Part"
        Me.cmnuDgParts_EditProperties.Name = "cmnuDgParts_EditProperties"
        Me.cmnuDgParts_EditProperties.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_EditProperties.Text = "&Edit Properties"
        Me.cmnuDgParts_Delete.Name = "cmnuDgParts_Delete"
        Me.cmnuDgParts_Delete.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_Delete.Text = "&Delete"
        Me.cmnuDgParts_EditGeometry.Name = "cmnuDgParts_EditGeometry"
        Me.cmnuDgParts_EditGeometry.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_EditGeometry.Text = "Edit &Geometry"
        Me.cmnRefreshPartPreview.Name = "cmnRefreshPartPreview"
        Me.cmnRefreshPartPreview.Size = New System.Drawing.Size(181, 22)
        Me.cmnRefreshPartPreview.Text = "Refresh Part Preview"
        Me.cmnuDgParts_RefreshTaggedVars.Name = "cmnuDgParts_RefreshTaggedVars"
        Me.cmnuDgParts_RefreshTaggedVars.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_RefreshTaggedVars.Text = "Refresh &Tagged Vars"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(178, 6)
        Me.cmnuDgParts_Columns.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuDgParts_Columns_RotatePart, Me.cmnuDgParts_Columns_IgnoreLayerPanel, Me.cmnuDgParts_Columns_StartPointLongestSide, Me.cmnuDgParts_Columns_ManualOrigin, Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart, Me.cmnuDgParts_Columns_NestPart, Me.cmnuDgParts_Columns_CodeAsSinglePart, Me.cmnuDgParts_Columns_HasBacksideMacro, Me.cmnuDgParts_Columns_ShapeDone})
        Me.cmnuDgParts_Columns.Name = "cmnuDgParts_Columns"
        Me.cmnuDgParts_Columns.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_Columns.Text = "Colu&mns"
        Me.cmnuDgParts_Columns_RotatePart.CheckOnClick = True
        Me.cmnuDgParts_Columns_RotatePart.Name = "cmnuDgParts_Columns_RotatePart"
        Me.cmnuDgParts_Columns_RotatePart.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_RotatePart.Text = "&Rotate Part"
        Me.cmnuDgParts_Columns_IgnoreLayerPanel.CheckOnClick = True
        Me.cmnuDgParts_Columns_IgnoreLayerPanel.Name = "cmnuDgParts_Columns_IgnoreLayerPanel"
        Me.cmnuDgParts_Columns_IgnoreLayerPanel.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_IgnoreLayerPanel.Text = "&Ignore Layer Panel"
        Me.cmnuDgParts_Columns_StartPointLongestSide.CheckOnClick = True
        Me.cmnuDgParts_Columns_StartPointLongestSide.Name = "cmnuDgParts_Columns_StartPointLongestSide"
        Me.cmnuDgParts_Columns_StartPointLongestSide.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_StartPointLongestSide.Text = "Start Point &Longest Side"
        Me.cmnuDgParts_Columns_ManualOrigin.CheckOnClick = True
        Me.cmnuDgParts_Columns_ManualOrigin.Name = "cmnuDgParts_Columns_ManualOrigin"
        Me.cmnuDgParts_Columns_ManualOrigin.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_ManualOrigin.Text = "Manual Origin"
        Me.cmnuDgParts_Columns_ManualOrigin.Visible = False
        Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart.CheckOnClick = True
        Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart.Name = "cmnuDgParts_Columns_NestAndCodeAsSinglePart"
        Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart.Text = "Nest and Code as Single Part"
        Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart.Visible = False
        Me.cmnuDgParts_Columns_NestPart.CheckOnClick = True
        Me.cmnuDgParts_Columns_NestPart.Name = "cmnuDgParts_Columns_NestPart"
        Me.cmnuDgParts_Columns_NestPart.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_NestPart.Text = "Nest Part"
        Me.cmnuDgParts_Columns_NestPart.Visible = False
        Me.cmnuDgParts_Columns_CodeAsSinglePart.CheckOnClick = True
        Me.cmnuDgParts_Columns_CodeAsSinglePart.Name = "cmnuDgParts_Columns_CodeAsSinglePart"
        Me.cmnuDgParts_Columns_CodeAsSinglePart.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_CodeAsSinglePart.Text = "Code as Single Part"
        Me.cmnuDgParts_Columns_CodeAsSinglePart.Visible = False
        Me.cmnuDgParts_Columns_HasBacksideMacro.CheckOnClick = True
        Me.cmnuDgParts_Columns_HasBacksideMacro.Name = "cmnuDgParts_Columns_HasBacksideMacro"
        Me.cmnuDgParts_Columns_HasBacksideMacro.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_HasBacksideMacro.Text = "Has Backside Macro"
        Me.cmnuDgParts_Columns_HasBacksideMacro.Visible = False
        Me.cmnuDgParts_Columns_ShapeDone.CheckOnClick = True
        Me.cmnuDgParts_Columns_ShapeDone.Name = "cmnuDgParts_Columns_ShapeDone"
        Me.cmnuDgParts_Columns_ShapeDone.Size = New System.Drawing.Size(225, 22)
        Me.cmnuDgParts_Columns_ShapeDone.Text = "&ShapeDone"
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(178, 6)
        Me.cmnuDgParts_RunJob.Name = "cmnuDgParts_RunJob"
        Me.cmnuDgParts_RunJob.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_RunJob.Text = "&Run Job"
        Me.cmnuDgParts_CutSinglePart.Name = "cmnuDgParts_CutSinglePart"
        Me.cmnuDgParts_CutSinglePart.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_CutSinglePart.Text = "Cut &Single Part"
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(178, 6)
        Me.cmnuDgParts_EditMaterial.Name = "cmnuDgParts_EditMaterial"
        Me.cmnuDgParts_EditMaterial.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_EditMaterial.Text = "Edit &Material"
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(178, 6)
        Me.cmnuDgParts_SelectAll.Name = "cmnuDgParts_SelectAll"
        Me.cmnuDgParts_SelectAll.Size = New System.Drawing.Size(181, 22)
        Me.cmnuDgParts_SelectAll.Text = "Se&lect All"
        Me.tpJobSettings.BackColor = System.Drawing.Color.Transparent
        Me.tpJobSettings.Controls.Add(Me.chkAssemblyUseMasterSettings)
        Me.tpJobSettings.Controls.Add(Me.gbPartDefaults)
        Me.tpJobSettings.Controls.Add(Me.cboSequenceSortingOptions)
        Me.tpJobSettings.Controls.Add(Me.lblSequenceSortingOptions)
        Me.tpJobSettings.Controls.Add(Me.lblAreaTolerance)
        Me.tpJobSettings.Controls.Add(Me.txtAreaTolerance)
        Me.tpJobSettings.Controls.Add(Me.chkRenameLayers)
        Me.tpJobSettings.Controls.Add(Me.chkEnableShapeDone)
        Me.tpJobSettings.Controls.Add(Me.chkDXFLaser)
        Me.tpJobSettings.Location = New System.Drawing.Point(4, 22)
        Me.tpJobSettings.Name = "tpJobSettings"
        Me.tpJobSettings.Size = New System.Drawing.Size(614, 567)
        Me.tpJobSettings.TabIndex = 4
        Me.tpJobSettings.Text = "Job Settings"
        Me.tpJobSettings.UseVisualStyleBackColor = True
        Me.chkAssemblyUseMasterSettings.AutoSize = True
        Me.chkAssemblyUseMasterSettings.Location = New System.Drawing.Point(272, 9)
        Me.chkAssemblyUseMasterSettings.Name = "chkAssemblyUseMasterSettings"
        Me.chkAssemblyUseMasterSettings.Size = New System.Drawing.Size(288, 17)
        Me.chkAssemblyUseMasterSettings.TabIndex = 21
        Me.chkAssemblyUseMasterSettings.Text = "Assembly: Use Knowledge, Doit, and Posts from this job"
        Me.chkAssemblyUseMasterSettings.UseVisualStyleBackColor = True
        Me.chkAssemblyUseMasterSettings.Visible = False
        Me.gbPartDefaults.Controls.Add(Me.gbPSNestingOptions)
        Me.gbPartDefaults.Controls.Add(Me.chkStartOnLongestSide)
        Me.gbPartDefaults.Controls.Add(Me.lblPSDefaultQuantity)
        Me.gbPartDefaults.Controls.Add(Me.txtDefaultQuantity)
        Me.gbPartDefaults.Controls.Add(Me.lblPSDefaultFillerQuantity)
        Me.gbPartDefaults.Controls.Add(Me.txtDefaultFillerQuantity)
        Me.gbPartDefaults.Location = New System.Drawing.Point(14, 169)
        Me.gbPartDefaults.Name = "gbPartDefaults"
        Me.gbPartDefaults.Size = New System.Drawing.Size(566, 182)
        Me.gbPartDefaults.TabIndex = 20
        Me.gbPartDefaults.TabStop = False
        Me.gbPartDefaults.Text = "New Part Defaults"
        Me.gbPSNestingOptions.Controls.Add(Me.optHasBacksideMacro)
        Me.gbPSNestingOptions.Controls.Add(Me.optIrregularStock)
        Me.gbPSNestingOptions.Controls.Add(Me.optBoth)
        Me.gbPSNestingOptions.Controls.Add(Me.optNestPart)
        Me.gbPSNestingOptions.Controls.Add(Me.lblPSCodeAsSinglePart)
        Me.gbPSNestingOptions.Controls.Add(Me.chkEnableShapeDonePart)
        Me.gbPSNestingOptions.Controls.Add(Me.optCodeAsSinglePart)
        Me.gbPSNestingOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPSNestingOptions.Location = New System.Drawing.Point(18, 16)
        Me.gbPSNestingOptions.Name = "gbPSNestingOptions"
        Me.gbPSNestingOptions.Size = New System.Drawing.Size(262, 157)
        Me.gbPSNestingOptions.TabIndex = 10
        Me.gbPSNestingOptions.TabStop = False
        Me.gbPSNestingOptions.Text = "Part Nesting Options"
        Me.ToolTip1.SetToolTip(Me.gbPSNestingOptions, "Default settings applied to parts added to a job")
        Me.optHasBacksideMacro.AutoSize = True
        Me.optHasBacksideMacro.Location = New System.Drawing.Point(19, 89)
        Me.optHasBacksideMacro.Name = "optHasBacksideMacro"
        Me.optHasBacksideMacro.Size = New System.Drawing.Size(194, 17)
        Me.optHasBacksideMacro.TabIndex = 4
        Me.optHasBacksideMacro.TabStop = True
        Me.optHasBacksideMacro.Text = "Has an Associated Backside Macro"
        Me.optHasBacksideMacro.UseVisualStyleBackColor = True
        Me.optIrregularStock.AutoSize = True
        Me.optIrregularStock.Location = New System.Drawing.Point(19, 109)
        Me.optIrregularStock.Name = "optIrregularStock"
        Me.optIrregularStock.Size = New System.Drawing.Size(154, 17)
        Me.optIrregularStock.TabIndex = 5
        Me.optIrregularStock.TabStop = True
        Me.optIrregularStock.Text = "Is an Irregular Stock Shape"
        Me.optIrregularStock.UseVisualStyleBackColor = True
        Me.optBoth.AutoSize = True
        Me.optBoth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBoth.Location = New System.Drawing.Point(19, 15)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(173, 17)
        Me.optBoth.TabIndex = 0
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Nest and Code as a Single Part"
        Me.ToolTip1.SetToolTip(Me.optBoth, "Creates code for nested parts and for each individual part")
        Me.optBoth.UseVisualStyleBackColor = True
        Me.optNestPart.AutoSize = True
        Me.optNestPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNestPart.Location = New System.Drawing.Point(19, 35)
        Me.optNestPart.Name = "optNestPart"
        Me.optNestPart.Size = New System.Drawing.Size(69, 17)
        Me.optNestPart.TabIndex = 1
        Me.optNestPart.Text = "Nest Part"
        Me.ToolTip1.SetToolTip(Me.optNestPart, "Creates code for nested parts")
        Me.lblPSCodeAsSinglePart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPSCodeAsSinglePart.Location = New System.Drawing.Point(35, 73)
        Me.lblPSCodeAsSinglePart.Name = "lblPSCodeAsSinglePart"
        Me.lblPSCodeAsSinglePart.Size = New System.Drawing.Size(216, 23)
        Me.lblPSCodeAsSinglePart.TabIndex = 3
        Me.lblPSCodeAsSinglePart.Text = "*This will disable ShapeDone for this Part"
        Me.chkEnableShapeDonePart.AutoSize = True
        Me.chkEnableShapeDonePart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableShapeDonePart.Location = New System.Drawing.Point(19, 129)
        Me.chkEnableShapeDonePart.Name = "chkEnableShapeDonePart"
        Me.chkEnableShapeDonePart.Size = New System.Drawing.Size(105, 17)
        Me.chkEnableShapeDonePart.TabIndex = 6
        Me.chkEnableShapeDonePart.Text = "Use ShapeDone"
        Me.ToolTip1.SetToolTip(Me.chkEnableShapeDonePart, "Use ShapeDone")
        Me.optCodeAsSinglePart.AutoSize = True
        Me.optCodeAsSinglePart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCodeAsSinglePart.Location = New System.Drawing.Point(19, 55)
        Me.optCodeAsSinglePart.Name = "optCodeAsSinglePart"
        Me.optCodeAsSinglePart.Size = New System.Drawing.Size(127, 17)
        Me.optCodeAsSinglePart.TabIndex = 2
        Me.optCodeAsSinglePart.Text = "Code as a Single Part"
        Me.ToolTip1.SetToolTip(Me.optCodeAsSinglePart, "Creates code for each individual part")
        Me.chkStartOnLongestSide.AutoSize = True
        Me.chkStartOnLongestSide.Location = New System.Drawing.Point(298, 32)
        Me.chkStartOnLongestSide.Name = "chkStartOnLongestSide"
        Me.chkStartOnLongestSide.Size = New System.Drawing.Size(189, 17)
        Me.chkStartOnLongestSide.TabIndex = 0
        Me.chkStartOnLongestSide.Text = "Start Point on Longest Side of Part"
        Me.lblPSDefaultQuantity.Location = New System.Drawing.Point(298, 64)
        Me.lblPSDefaultQuantity.Name = "lblPSDefaultQuantity"
        Me.lblPSDefaultQuantity.Size = New System.Drawing.Size(100, 20)
        Me.lblPSDefaultQuantity.TabIndex = 1
        Me.lblPSDefaultQuantity.Text = "Default Quantity"
        Me.txtDefaultQuantity.Location = New System.Drawing.Point(411, 61)
        Me.txtDefaultQuantity.Name = "txtDefaultQuantity"
        Me.txtDefaultQuantity.Size = New System.Drawing.Size(40, 20)
        Me.txtDefaultQuantity.TabIndex = 2
        Me.lblPSDefaultFillerQuantity.AutoSize = True
        Me.lblPSDefaultFillerQuantity.Location = New System.Drawing.Point(298, 90)
        Me.lblPSDefaultFillerQuantity.Name = "lblPSDefaultFillerQuantity"
        Me.lblPSDefaultFillerQuantity.Size = New System.Drawing.Size(107, 13)
        Me.lblPSDefaultFillerQuantity.TabIndex = 3
        Me.lblPSDefaultFillerQuantity.Text = "Default Filler Quantity"
        Me.txtDefaultFillerQuantity.Location = New System.Drawing.Point(411, 86)
        Me.txtDefaultFillerQuantity.Name = "txtDefaultFillerQuantity"
        Me.txtDefaultFillerQuantity.Size = New System.Drawing.Size(40, 20)
        Me.txtDefaultFillerQuantity.TabIndex = 4
        Me.cboSequenceSortingOptions.FormattingEnabled = True
        Me.cboSequenceSortingOptions.Location = New System.Drawing.Point(143, 103)
        Me.cboSequenceSortingOptions.Name = "cboSequenceSortingOptions"
        Me.cboSequenceSortingOptions.Size = New System.Drawing.Size(292, 21)
        Me.cboSequenceSortingOptions.TabIndex = 19
        Me.lblSequenceSortingOptions.AutoSize = True
        Me.lblSequenceSortingOptions.Location = New System.Drawing.Point(6, 106)
        Me.lblSequenceSortingOptions.Name = "lblSequenceSortingOptions"
        Me.lblSequenceSortingOptions.Size = New System.Drawing.Size(131, 13)
        Me.lblSequenceSortingOptions.TabIndex = 18
        Me.lblSequenceSortingOptions.Text = "Sequence Sorting Options"
        Me.lblAreaTolerance.AutoSize = True
        Me.lblAreaTolerance.Location = New System.Drawing.Point(29, 80)
        Me.lblAreaTolerance.Name = "lblAreaTolerance"
        Me.lblAreaTolerance.Size = New System.Drawing.Size(83, 13)
        Me.lblAreaTolerance.TabIndex = 17
        Me.lblAreaTolerance.Text = "Area Tolerance "
        Me.txtAreaTolerance.Location = New System.Drawing.Point(126, 77)
        Me.txtAreaTolerance.Name = "txtAreaTolerance"
        Me.txtAreaTolerance.Size = New System.Drawing.Size(100, 20)
        Me.txtAreaTolerance.TabIndex = 16
        Me.chkRenameLayers.AutoSize = True
        Me.chkRenameLayers.Location = New System.Drawing.Point(9, 57)
        Me.chkRenameLayers.Name = "chkRenameLayers"
        Me.chkRenameLayers.Size = New System.Drawing.Size(139, 17)
        Me.chkRenameLayers.TabIndex = 15
        Me.chkRenameLayers.Text = "Rename Outside Layers"
        Me.chkRenameLayers.UseVisualStyleBackColor = True
        Me.chkEnableShapeDone.AutoSize = True
        Me.chkEnableShapeDone.Location = New System.Drawing.Point(9, 33)
        Me.chkEnableShapeDone.Name = "chkEnableShapeDone"
        Me.chkEnableShapeDone.Size = New System.Drawing.Size(119, 17)
        Me.chkEnableShapeDone.TabIndex = 14
        Me.chkEnableShapeDone.Text = "Enable ShapeDone"
        Me.chkDXFLaser.AutoSize = True
        Me.chkDXFLaser.Location = New System.Drawing.Point(9, 9)
        Me.chkDXFLaser.Name = "chkDXFLaser"
        Me.chkDXFLaser.Size = New System.Drawing.Size(122, 17)
        Me.chkDXFLaser.TabIndex = 13
        Me.chkDXFLaser.Text = "Output DXF for laser"
        Me.tpNesting.BackColor = System.Drawing.Color.Transparent

    End Sub

End Class
