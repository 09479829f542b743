Partial Class frmMainExpert
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainExpert))
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        '
        'GroupBox25
        '
        Me.GroupBox25.Size = New System.Drawing.Size(570, 434)
        Me.GroupBox25.TabIndex = 12
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Label Designer"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtLabelColumns)
        Me.Panel7.Controls.Add(Me.txtLabelHeight)
        Me.Panel7.Controls.Add(Me.TextBox30)
        Me.Panel7.Controls.Add(Me.txtLabelWidth)
        Me.Panel7.Controls.Add(Me.TextBox31)
        Me.Panel7.Controls.Add(Me.TextBox32)
        Me.Panel7.Controls.Add(Me.TextBox33)
        Me.Panel7.Controls.Add(Me.TextBox34)
        Me.Panel7.Controls.Add(Me.TextBox35)
        Me.Panel7.Controls.Add(Me.TextBox36)
        Me.Panel7.Controls.Add(Me.Label51)
        Me.Panel7.Controls.Add(Me.Label50)
        Me.Panel7.Controls.Add(Me.Label49)
        Me.Panel7.Controls.Add(Me.Label47)
        Me.Panel7.Controls.Add(Me.Label46)
        Me.Panel7.Controls.Add(Me.Label44)
        Me.Panel7.Controls.Add(Me.Label42)
        Me.Panel7.Controls.Add(Me.ToolStrip1)
        Me.Panel7.Location = New System.Drawing.Point(6, 20)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(410, 202)
        Me.Panel7.TabIndex = 55
        '
        'txtLabelColumns
        '
        Me.txtLabelColumns.Location = New System.Drawing.Point(140, 53)
        Me.txtLabelColumns.Name = "txtLabelColumns"
        Me.txtLabelColumns.Size = New System.Drawing.Size(60, 20)
        Me.txtLabelColumns.TabIndex = 40
        Me.txtLabelColumns.Text = "2"
        '
        'txtLabelHeight
        '
        Me.txtLabelHeight.Location = New System.Drawing.Point(221, 131)
        Me.txtLabelHeight.Name = "txtLabelHeight"
        Me.txtLabelHeight.Size = New System.Drawing.Size(60, 20)
        Me.txtLabelHeight.TabIndex = 38
        Me.txtLabelHeight.Text = "2"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(221, 157)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(60, 20)
        Me.TextBox30.TabIndex = 69
        '
        'txtLabelWidth
        '
        Me.txtLabelWidth.Location = New System.Drawing.Point(140, 131)
        Me.txtLabelWidth.Name = "txtLabelWidth"
        Me.txtLabelWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtLabelWidth.TabIndex = 37
        Me.txtLabelWidth.Text = "4"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(140, 157)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(60, 20)
        Me.TextBox31.TabIndex = 68
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(221, 105)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(60, 20)
        Me.TextBox32.TabIndex = 65
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(140, 105)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(60, 20)
        Me.TextBox33.TabIndex = 64
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(221, 79)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(60, 20)
        Me.TextBox34.TabIndex = 63
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(140, 79)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(60, 20)
        Me.TextBox35.TabIndex = 62
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(221, 53)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(60, 20)
        Me.TextBox36.TabIndex = 61
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(221, 36)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(60, 14)
        Me.Label51.TabIndex = 59
        Me.Label51.Text = "Vertical"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(140, 36)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(60, 14)
        Me.Label50.TabIndex = 58
        Me.Label50.Text = "Horizontal"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(34, 160)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(75, 13)
        Me.Label49.TabIndex = 57
        Me.Label49.Text = "Label Spacing"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(34, 134)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(56, 13)
        Me.Label47.TabIndex = 56
        Me.Label47.Text = "Label Size"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(34, 108)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(67, 13)
        Me.Label46.TabIndex = 55
        Me.Label46.Text = "Page Margin"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(34, 82)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(58, 13)
        Me.Label44.TabIndex = 54
        Me.Label44.Text = "Paper Size"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(34, 56)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(90, 13)
        Me.Label42.TabIndex = 53
        Me.Label42.Text = "Number of Labels"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.tscboLabels, Me.tsbNewLabel, Me.ToolStripButton2, Me.tsbDelete})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(410, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(132, 22)
        Me.ToolStripLabel3.Text = "Select or Create a Label:"
        '
        'tscboLabels
        '
        Me.tscboLabels.Name = "tscboLabels"
        Me.tscboLabels.Size = New System.Drawing.Size(121, 25)
        '
        'tsbNewLabel
        '
        Me.tsbNewLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewLabel.Image = CType(resources.GetObject("tsbNewLabel.Image"), System.Drawing.Image)
        Me.tsbNewLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewLabel.Name = "tsbNewLabel"
        Me.tsbNewLabel.Size = New System.Drawing.Size(23, 22)
        Me.tsbNewLabel.Text = "Create a new label"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Save the current label"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete the current label"
        '
        'btnPreviewLabel
        '
        Me.btnPreviewLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewLabel.Location = New System.Drawing.Point(401, 402)
        Me.btnPreviewLabel.Name = "btnPreviewLabel"
        Me.btnPreviewLabel.Size = New System.Drawing.Size(116, 23)
        Me.btnPreviewLabel.TabIndex = 30
        Me.btnPreviewLabel.Text = "Preview Label"
        Me.btnPreviewLabel.UseVisualStyleBackColor = True
        '
        'lblOutFile
        '
        Me.lblOutFile.AutoSize = True
        Me.lblOutFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutFile.Location = New System.Drawing.Point(457, 363)
        Me.lblOutFile.Name = "lblOutFile"
        Me.lblOutFile.Size = New System.Drawing.Size(55, 13)
        Me.lblOutFile.TabIndex = 29
        Me.lblOutFile.Text = "OUT FILE"
        '
        'lblStockSize
        '
        Me.lblStockSize.AutoSize = True
        Me.lblStockSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockSize.Location = New System.Drawing.Point(457, 344)
        Me.lblStockSize.Name = "lblStockSize"
        Me.lblStockSize.Size = New System.Drawing.Size(70, 13)
        Me.lblStockSize.TabIndex = 28
        Me.lblStockSize.Text = "STOCK SIZE"
        '
        'lblWMFFile
        '
        Me.lblWMFFile.AutoSize = True
        Me.lblWMFFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWMFFile.Location = New System.Drawing.Point(457, 325)
        Me.lblWMFFile.Name = "lblWMFFile"
        Me.lblWMFFile.Size = New System.Drawing.Size(58, 13)
        Me.lblWMFFile.TabIndex = 27
        Me.lblWMFFile.Text = "WMF FILE"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(457, 306)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(45, 13)
        Me.Label43.TabIndex = 26
        Me.Label43.Text = "Label40"
        '
        'lblSheetsToRun
        '
        Me.lblSheetsToRun.AutoSize = True
        Me.lblSheetsToRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheetsToRun.Location = New System.Drawing.Point(457, 287)
        Me.lblSheetsToRun.Name = "lblSheetsToRun"
        Me.lblSheetsToRun.Size = New System.Drawing.Size(95, 13)
        Me.lblSheetsToRun.TabIndex = 25
        Me.lblSheetsToRun.Text = "SHEETS TO RUN"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(457, 268)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(45, 13)
        Me.Label45.TabIndex = 24
        Me.Label45.Text = "Label42"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(457, 249)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(45, 13)
        Me.Label48.TabIndex = 23
        Me.Label48.Text = "Label43"
        '
        'lblSheet
        '
        Me.lblSheet.AutoSize = True
        Me.lblSheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheet.Location = New System.Drawing.Point(457, 230)
        Me.lblSheet.Name = "lblSheet"
        Me.lblSheet.Size = New System.Drawing.Size(43, 13)
        Me.lblSheet.TabIndex = 22
        Me.lblSheet.Text = "SHEET"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(457, 211)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(45, 13)
        Me.Label53.TabIndex = 21
        Me.Label53.Text = "Label45"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(457, 192)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(61, 13)
        Me.Label54.TabIndex = 20
        Me.Label54.Text = "MATERIAL"
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(457, 173)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(36, 13)
        Me.lblDesc.TabIndex = 19
        Me.lblDesc.Text = "DESC"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(457, 154)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(45, 13)
        Me.Label55.TabIndex = 18
        Me.Label55.Text = "Label48"
        '
        'lblPart
        '
        Me.lblPart.AutoSize = True
        Me.lblPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPart.Location = New System.Drawing.Point(457, 135)
        Me.lblPart.Name = "lblPart"
        Me.lblPart.Size = New System.Drawing.Size(36, 13)
        Me.lblPart.TabIndex = 17
        Me.lblPart.Text = "PART"
        '
        'lblQty
        '
        Me.lblQty.AutoSize = True
        Me.lblQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQty.Location = New System.Drawing.Point(457, 116)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(29, 13)
        Me.lblQty.TabIndex = 16
        Me.lblQty.Text = "QTY"
        '
        'lblNestId
        '
        Me.lblNestId.AutoSize = True
        Me.lblNestId.ContextMenuStrip = Me.cmnuLblNestId
        Me.lblNestId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNestId.Location = New System.Drawing.Point(457, 97)
        Me.lblNestId.Name = "lblNestId"
        Me.lblNestId.Size = New System.Drawing.Size(50, 13)
        Me.lblNestId.TabIndex = 15
        Me.lblNestId.Text = "NEST ID"
        '
        'cmnuLblNestId
        '
        Me.cmnuLblNestId.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FieldPropertiesToolStripMenuItem, Me.ToolStripSeparator5, Me.cmnuEditLabels_Font})
        Me.cmnuLblNestId.Name = "cmnuEditLabels"
        Me.cmnuLblNestId.Size = New System.Drawing.Size(156, 54)
        '
        'FieldPropertiesToolStripMenuItem
        '
        Me.FieldPropertiesToolStripMenuItem.Name = "FieldPropertiesToolStripMenuItem"
        Me.FieldPropertiesToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.FieldPropertiesToolStripMenuItem.Text = "Field Properties"
        Me.FieldPropertiesToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(152, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'cmnuEditLabels_Font
        '
        Me.cmnuEditLabels_Font.Name = "cmnuEditLabels_Font"
        Me.cmnuEditLabels_Font.Size = New System.Drawing.Size(155, 22)
        Me.cmnuEditLabels_Font.Text = "Edit Font"
        '
        'pnlLabelDesigner
        '
        Me.pnlLabelDesigner.BackColor = System.Drawing.Color.White
        Me.pnlLabelDesigner.Location = New System.Drawing.Point(6, 241)
        Me.pnlLabelDesigner.Name = "pnlLabelDesigner"
        Me.pnlLabelDesigner.Size = New System.Drawing.Size(200, 100)
        Me.pnlLabelDesigner.TabIndex = 0
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(380, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(6, 593)
        Me.Splitter3.TabIndex = 2
        Me.Splitter3.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.Panel1)
        Me.Panel5.Controls.Add(Me.Panel3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(380, 593)
        Me.Panel5.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMinSize = New System.Drawing.Size(300, 200)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.txtFolderDesc)
        Me.Panel1.Controls.Add(Me.lvJobs)
        Me.Panel1.Controls.Add(Me.tsJobs)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(377, 270)
        Me.Panel1.TabIndex = 8
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 240)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(377, 2)
        Me.Splitter1.TabIndex = 15
        Me.Splitter1.TabStop = False
        '
        'txtFolderDesc
        '
        Me.txtFolderDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFolderDesc.Location = New System.Drawing.Point(0, 240)
        Me.txtFolderDesc.Multiline = True
        Me.txtFolderDesc.Name = "txtFolderDesc"
        Me.txtFolderDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFolderDesc.Size = New System.Drawing.Size(377, 30)
        Me.txtFolderDesc.TabIndex = 13
        '
        'lvJobs
        '
        Me.lvJobs.AllowDrop = True
        Me.lvJobs.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lvJobs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvJobs.LabelEdit = True
        Me.lvJobs.LargeImageList = Me.ImageList1
        Me.lvJobs.Location = New System.Drawing.Point(0, 25)
        Me.lvJobs.Name = "lvJobs"
        Me.lvJobs.Size = New System.Drawing.Size(377, 215)
        Me.lvJobs.SmallImageList = Me.ImageList1
        Me.lvJobs.TabIndex = 12
        Me.lvJobs.UseCompatibleStateImageBehavior = False
        Me.lvJobs.View = System.Windows.Forms.View.Details
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnu_Open, Me.cmnu_RunJob, Me.cmnu_OpenResultsFolder, Me.cmnu_pag, Me.cmnu_pag_2007, Me.ToolStripSeparator1, Me.cmnu_NewFolder, Me.cmnu_NewJob, Me.ToolStripSeparator18, Me.cmnu_Cut, Me.cmnu_Copy, Me.cmnu_Paste, Me.cmnu_CopyJobSettings, Me.cmnu_Delete, Me.ToolStripSeparator19, Me.cmnu_AddToBatchJob, Me.cmnu_BatchJobOptions, Me.cmnu_GoToBatchJobFolder, Me.ToolStripSeparator25, Me.cmnu_MergeJobs})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(194, 380)
        '
        'cmnu_Open
        '
        Me.cmnu_Open.Name = "cmnu_Open"
        Me.cmnu_Open.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Open.Text = "&Open"
        '
        'cmnu_RunJob
        '
        Me.cmnu_RunJob.Name = "cmnu_RunJob"
        Me.cmnu_RunJob.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_RunJob.Text = "&Run Job"
        '
        'cmnu_OpenResultsFolder
        '
        Me.cmnu_OpenResultsFolder.Name = "cmnu_OpenResultsFolder"
        Me.cmnu_OpenResultsFolder.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_OpenResultsFolder.Text = "Open Re&sults Folder"
        '
        'cmnu_pag
        '
        Me.cmnu_pag.Name = "cmnu_pag"
        Me.cmnu_pag.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_pag.Text = "Pac&k and Go"
        '
        'cmnu_pag_2007
        '
        Me.cmnu_pag_2007.Name = "cmnu_pag_2007"
        Me.cmnu_pag_2007.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_pag_2007.Text = "Pack and Go 200&7"
        Me.cmnu_pag_2007.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(190, 6)
        '
        'cmnu_NewFolder
        '
        Me.cmnu_NewFolder.Name = "cmnu_NewFolder"
        Me.cmnu_NewFolder.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_NewFolder.Text = "New &Folder"
        '
        'cmnu_NewJob
        '
        Me.cmnu_NewJob.Name = "cmnu_NewJob"
        Me.cmnu_NewJob.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_NewJob.Text = "New &Job"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(190, 6)
        '
        'cmnu_Cut
        '
        Me.cmnu_Cut.Image = CType(resources.GetObject("cmnu_Cut.Image"), System.Drawing.Image)
        Me.cmnu_Cut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmnu_Cut.Name = "cmnu_Cut"
        Me.cmnu_Cut.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Cut.Text = "Cu&t"
        '
        'cmnu_Copy
        '
        Me.cmnu_Copy.Image = CType(resources.GetObject("cmnu_Copy.Image"), System.Drawing.Image)
        Me.cmnu_Copy.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.cmnu_Copy.Name = "cmnu_Copy"
        Me.cmnu_Copy.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Copy.Text = "&Copy"
        '
        'cmnu_Paste
        '
        Me.cmnu_Paste.Image = CType(resources.GetObject("cmnu_Paste.Image"), System.Drawing.Image)
        Me.cmnu_Paste.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.cmnu_Paste.Name = "cmnu_Paste"
        Me.cmnu_Paste.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Paste.Text = "&Paste"
        '
        'cmnu_CopyJobSettings
        '
        Me.cmnu_CopyJobSettings.Image = CType(resources.GetObject("cmnu_CopyJobSettings.Image"), System.Drawing.Image)
        Me.cmnu_CopyJobSettings.Name = "cmnu_CopyJobSettings"
        Me.cmnu_CopyJobSettings.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_CopyJobSettings.Text = "Copy Job S&ettings"
        '
        'cmnu_Delete
        '
        Me.cmnu_Delete.Image = CType(resources.GetObject("cmnu_Delete.Image"), System.Drawing.Image)
        Me.cmnu_Delete.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.cmnu_Delete.Name = "cmnu_Delete"
        Me.cmnu_Delete.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Delete.Text = "&Delete"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(190, 6)
        '
        'cmnu_AddToBatchJob
        '
        Me.cmnu_AddToBatchJob.Name = "cmnu_AddToBatchJob"
        Me.cmnu_AddToBatchJob.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_AddToBatchJob.Text = "&Add to Batch Job"
        '
        'cmnu_BatchJobOptions
        '
        Me.cmnu_BatchJobOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnu_BatchJobOptions_Run, Me.cmnu_BatchJobOptions_Save, Me.cmnu_BatchJobOptions_Load, Me.cmnu_BatchJobOptions_Remove})
        Me.cmnu_BatchJobOptions.Name = "cmnu_BatchJobOptions"
        Me.cmnu_BatchJobOptions.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_BatchJobOptions.Text = "&Batch Job Options"
        '
        'cmnu_BatchJobOptions_Run
        '
        Me.cmnu_BatchJobOptions_Run.Name = "cmnu_BatchJobOptions_Run"
        Me.cmnu_BatchJobOptions_Run.Size = New System.Drawing.Size(200, 22)
        Me.cmnu_BatchJobOptions_Run.Text = "&Run"
        '
        'cmnu_BatchJobOptions_Save
        '
        Me.cmnu_BatchJobOptions_Save.Name = "cmnu_BatchJobOptions_Save"
        Me.cmnu_BatchJobOptions_Save.Size = New System.Drawing.Size(200, 22)
        Me.cmnu_BatchJobOptions_Save.Text = "&Save"
        '
        'cmnu_BatchJobOptions_Load
        '
        Me.cmnu_BatchJobOptions_Load.Name = "cmnu_BatchJobOptions_Load"
        Me.cmnu_BatchJobOptions_Load.Size = New System.Drawing.Size(200, 22)
        Me.cmnu_BatchJobOptions_Load.Text = "&Load Existing Batch Job"
        '
        'cmnu_BatchJobOptions_Remove
        '
        Me.cmnu_BatchJobOptions_Remove.Name = "cmnu_BatchJobOptions_Remove"
        Me.cmnu_BatchJobOptions_Remove.Size = New System.Drawing.Size(200, 22)
        Me.cmnu_BatchJobOptions_Remove.Text = "Remove from Batch &Job"
        '
        'cmnu_GoToBatchJobFolder
        '
        Me.cmnu_GoToBatchJobFolder.Name = "cmnu_GoToBatchJobFolder"
        Me.cmnu_GoToBatchJobFolder.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_GoToBatchJobFolder.Text = "&Go to Batch Job Folder"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(190, 6)
        '
        'cmnu_MergeJobs
        '
        Me.cmnu_MergeJobs.Name = "cmnu_MergeJobs"
        Me.cmnu_MergeJobs.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_MergeJobs.Text = "&Merge Jobs in Folder"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "icon_gear.bmp")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "icon_gear_selected.bmp")
        Me.ImageList1.Images.SetKeyName(7, "")
        '
        'tsJobs
        '
        Me.tsJobs.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsJobs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslJob, Me.tsbGoToParentFolder, Me.tsbRefreshJobLibrary})
        Me.tsJobs.Location = New System.Drawing.Point(0, 0)
        Me.tsJobs.Name = "tsJobs"
        Me.tsJobs.Size = New System.Drawing.Size(377, 25)
        Me.tsJobs.TabIndex = 0
        Me.tsJobs.Text = "Jobs"
        '
        'tslJob
        '
        Me.tslJob.AutoSize = False
        Me.tslJob.Name = "tslJob"
        Me.tslJob.Size = New System.Drawing.Size(320, 21)
        Me.tslJob.Text = "tslJob"
        '
        'tsbGoToParentFolder
        '
        Me.tsbGoToParentFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGoToParentFolder.Image = CType(resources.GetObject("tsbGoToParentFolder.Image"), System.Drawing.Image)
        Me.tsbGoToParentFolder.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbGoToParentFolder.Name = "tsbGoToParentFolder"
        Me.tsbGoToParentFolder.Size = New System.Drawing.Size(23, 22)
        Me.tsbGoToParentFolder.Text = "Go to Parent Folder"
        '
        'tsbRefreshJobLibrary
        '
        Me.tsbRefreshJobLibrary.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefreshJobLibrary.Image = CType(resources.GetObject("tsbRefreshJobLibrary.Image"), System.Drawing.Image)
        Me.tsbRefreshJobLibrary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefreshJobLibrary.Name = "tsbRefreshJobLibrary"
        Me.tsbRefreshJobLibrary.Size = New System.Drawing.Size(23, 22)
        Me.tsbRefreshJobLibrary.Text = "Refresh Job Library"
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.AutoScrollMinSize = New System.Drawing.Size(300, 100)
        Me.Panel3.Controls.Add(Me.tcPreview_Know)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 275)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(380, 318)
        Me.Panel3.TabIndex = 63
        '
        'tcPreview_Know
        '
        Me.tcPreview_Know.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcPreview_Know.Controls.Add(Me.UltraTabPageControl1)
        Me.tcPreview_Know.Controls.Add(Me.tpKnowledge)
        Me.tcPreview_Know.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcPreview_Know.Location = New System.Drawing.Point(0, 0)
        Me.tcPreview_Know.Name = "tcPreview_Know"
        Me.tcPreview_Know.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcPreview_Know.Size = New System.Drawing.Size(380, 318)
        Me.tcPreview_Know.TabIndex = 37
        UltraTab4.TabPage = Me.tpKnowledge
        UltraTab4.Text = "Knowledge and Post info"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Preview"
        Me.tcPreview_Know.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(376, 292)
        '
        'ImageList_previewButton
        '
        Me.ImageList_previewButton.ImageStream = CType(resources.GetObject("ImageList_previewButton.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_previewButton.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_previewButton.Images.SetKeyName(0, "Collapsed.bmp")
        Me.ImageList_previewButton.Images.SetKeyName(1, "Expanded.bmp")
        '
        'ImageList_Parts
        '
        Me.ImageList_Parts.ImageStream = CType(resources.GetObject("ImageList_Parts.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Parts.TransparentColor = System.Drawing.Color.White
        Me.ImageList_Parts.Images.SetKeyName(0, "icon_dwf.gif")
        Me.ImageList_Parts.Images.SetKeyName(1, "icon_dwg.gif")
        Me.ImageList_Parts.Images.SetKeyName(2, "icon_dxf.gif")
        Me.ImageList_Parts.Images.SetKeyName(3, "dwg3.bmp")
        Me.ImageList_Parts.Images.SetKeyName(4, "BadWarning2.bmp")
        Me.ImageList_Parts.Images.SetKeyName(5, "MINUS.BMP")
        Me.ImageList_Parts.Images.SetKeyName(6, "CDDRIVE.BMP")
        Me.ImageList_Parts.Images.SetKeyName(7, "icon_dwg_shapedone_ready.jpg")
        Me.ImageList_Parts.Images.SetKeyName(8, "icon_dwg_shapedone_notReady.jpg")
        Me.ImageList_Parts.Images.SetKeyName(9, "icon_dxf_shapeDone_ready.jpg")
        Me.ImageList_Parts.Images.SetKeyName(10, "icon_dxf_shapeDone_notReady.jpg")
        '
        'tsMain
        '
        Me.tsMain.AllowItemReorder = True
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNewFolder, Me.tsbJobWizard, Me.tsbNewJob, Me.tsbAddParts, Me.tsbAddAssembly, Me.tsbEditPart, Me.tsbEditGeometry, Me.tsbDeleteJob, Me.tsbDeleteJobPart, Me.ToolStripSeparator10, Me.tsbCAD, Me.tsbTouchAndCut, Me.tsbMaterials, Me.ToolStripSeparator3, Me.tsbOpenResultsFolder, Me.tsbRunJob})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1008, 38)
        Me.tsMain.TabIndex = 64
        '
        'tsbNewFolder
        '
        Me.tsbNewFolder.Image = CType(resources.GetObject("tsbNewFolder.Image"), System.Drawing.Image)
        Me.tsbNewFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewFolder.Name = "tsbNewFolder"
        Me.tsbNewFolder.Size = New System.Drawing.Size(71, 35)
        Me.tsbNewFolder.Text = "New Folder"
        Me.tsbNewFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbJobWizard
        '
        Me.tsbJobWizard.Image = CType(resources.GetObject("tsbJobWizard.Image"), System.Drawing.Image)
        Me.tsbJobWizard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbJobWizard.Name = "tsbJobWizard"
        Me.tsbJobWizard.Size = New System.Drawing.Size(68, 35)
        Me.tsbJobWizard.Text = "Job Wizard"
        Me.tsbJobWizard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbNewJob
        '
        Me.tsbNewJob.Image = CType(resources.GetObject("tsbNewJob.Image"), System.Drawing.Image)
        Me.tsbNewJob.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbNewJob.Name = "tsbNewJob"
        Me.tsbNewJob.Size = New System.Drawing.Size(56, 35)
        Me.tsbNewJob.Text = "New Job"
        Me.tsbNewJob.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAddParts
        '
        Me.tsbAddParts.Image = CType(resources.GetObject("tsbAddParts.Image"), System.Drawing.Image)
        Me.tsbAddParts.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbAddParts.Name = "tsbAddParts"
        Me.tsbAddParts.Size = New System.Drawing.Size(57, 35)
        Me.tsbAddParts.Text = "Add Part"
        Me.tsbAddParts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbAddAssembly
        '
        Me.tsbAddAssembly.Image = CType(resources.GetObject("tsbAddAssembly.Image"), System.Drawing.Image)
        Me.tsbAddAssembly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddAssembly.Name = "tsbAddAssembly"
        Me.tsbAddAssembly.Size = New System.Drawing.Size(87, 35)
        Me.tsbAddAssembly.Text = "Add Assembly"
        Me.tsbAddAssembly.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbEditPart
        '
        Me.tsbEditPart.Image = CType(resources.GetObject("tsbEditPart.Image"), System.Drawing.Image)
        Me.tsbEditPart.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbEditPart.Name = "tsbEditPart"
        Me.tsbEditPart.Size = New System.Drawing.Size(88, 35)
        Me.tsbEditPart.Text = "Part Properties"
        Me.tsbEditPart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbEditGeometry
        '
        Me.tsbEditGeometry.Image = CType(resources.GetObject("tsbEditGeometry.Image"), System.Drawing.Image)
        Me.tsbEditGeometry.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditGeometry.Name = "tsbEditGeometry"
        Me.tsbEditGeometry.Size = New System.Drawing.Size(86, 35)
        Me.tsbEditGeometry.Text = "Edit Geometry"
        Me.tsbEditGeometry.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDeleteJob
        '
        Me.tsbDeleteJob.Image = CType(resources.GetObject("tsbDeleteJob.Image"), System.Drawing.Image)
        Me.tsbDeleteJob.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteJob.Name = "tsbDeleteJob"
        Me.tsbDeleteJob.Size = New System.Drawing.Size(103, 35)
        Me.tsbDeleteJob.Text = "Delete Folder/Job"
        Me.tsbDeleteJob.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDeleteJobPart
        '
        Me.tsbDeleteJobPart.Image = CType(resources.GetObject("tsbDeleteJobPart.Image"), System.Drawing.Image)
        Me.tsbDeleteJobPart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteJobPart.Name = "tsbDeleteJobPart"
        Me.tsbDeleteJobPart.Size = New System.Drawing.Size(68, 35)
        Me.tsbDeleteJobPart.Text = "Delete Part"
        Me.tsbDeleteJobPart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 38)
        '
        'tsbCAD
        '
        Me.tsbCAD.Image = CType(resources.GetObject("tsbCAD.Image"), System.Drawing.Image)
        Me.tsbCAD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCAD.Name = "tsbCAD"
        Me.tsbCAD.Size = New System.Drawing.Size(76, 35)
        Me.tsbCAD.Text = "CAD System"
        Me.tsbCAD.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbTouchAndCut
        '
        Me.tsbTouchAndCut.Image = CType(resources.GetObject("tsbTouchAndCut.Image"), System.Drawing.Image)
        Me.tsbTouchAndCut.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsbTouchAndCut.Name = "tsbTouchAndCut"
        Me.tsbTouchAndCut.Size = New System.Drawing.Size(90, 35)
        Me.tsbTouchAndCut.Text = "Touch and Cut"
        Me.tsbTouchAndCut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbMaterials
        '
        Me.tsbMaterials.Image = CType(resources.GetObject("tsbMaterials.Image"), System.Drawing.Image)
        Me.tsbMaterials.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsbMaterials.Name = "tsbMaterials"
        Me.tsbMaterials.Size = New System.Drawing.Size(59, 35)
        Me.tsbMaterials.Text = "Materials"
        Me.tsbMaterials.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'tsbOpenResultsFolder
        '
        Me.tsbOpenResultsFolder.Image = CType(resources.GetObject("tsbOpenResultsFolder.Image"), System.Drawing.Image)
        Me.tsbOpenResultsFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenResultsFolder.Name = "tsbOpenResultsFolder"
        Me.tsbOpenResultsFolder.Size = New System.Drawing.Size(84, 35)
        Me.tsbOpenResultsFolder.Text = "Results Folder"
        Me.tsbOpenResultsFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbRunJob
        '
        Me.tsbRunJob.Image = CType(resources.GetObject("tsbRunJob.Image"), System.Drawing.Image)
        Me.tsbRunJob.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRunJob.Name = "tsbRunJob"
        Me.tsbRunJob.Size = New System.Drawing.Size(53, 35)
        Me.tsbRunJob.Text = "Run Job"
        Me.tsbRunJob.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbRunJob.ToolTipText = "Run Job"
        '
        'cmnuKnowledgesSec
        '
        Me.cmnuKnowledgesSec.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuKnowledgesSec_Title, Me.ToolStripSeparator21, Me.cmnuKnowledgesSec_Edit})
        Me.cmnuKnowledgesSec.Name = "cmnuKnowledges"
        Me.cmnuKnowledgesSec.Size = New System.Drawing.Size(168, 54)
        '
        'cmnuKnowledgesSec_Title
        '
        Me.cmnuKnowledgesSec_Title.Name = "cmnuKnowledgesSec_Title"
        Me.cmnuKnowledgesSec_Title.Size = New System.Drawing.Size(167, 22)
        Me.cmnuKnowledgesSec_Title.Text = "Knowledge Menu"
        Me.cmnuKnowledgesSec_Title.Visible = False
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(164, 6)
        Me.ToolStripSeparator21.Visible = False
        '
        'cmnuKnowledgesSec_Edit
        '
        Me.cmnuKnowledgesSec_Edit.Name = "cmnuKnowledgesSec_Edit"
        Me.cmnuKnowledgesSec_Edit.Size = New System.Drawing.Size(167, 22)
        Me.cmnuKnowledgesSec_Edit.Text = "&Edit"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(8, 411)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(184, 24)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "Enable ShapeDone"
        Me.ToolTip1.SetToolTip(Me.CheckBox3, "Enables ShapeDone Technology for the job")
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox23)
        Me.TabPage1.Controls.Add(Me.GroupBox22)
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.CheckBox4)
        Me.TabPage1.Controls.Add(Me.CheckBox5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(792, 446)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Misc"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.CheckBox1)
        Me.GroupBox23.Controls.Add(Me.ComboBox1)
        Me.GroupBox23.Controls.Add(Me.ComboBox2)
        Me.GroupBox23.Controls.Add(Me.Label52)
        Me.GroupBox23.Controls.Add(Me.Label39)
        Me.GroupBox23.Location = New System.Drawing.Point(8, 109)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(469, 100)
        Me.GroupBox23.TabIndex = 0
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Post Processors"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(6, 77)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(249, 17)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Use Primary Machine for Secondary Operations"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(123, 46)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(209, 21)
        Me.ComboBox1.TabIndex = 3
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(123, 21)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(209, 21)
        Me.ComboBox2.TabIndex = 2
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(6, 49)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(82, 13)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Secondary Post"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 24)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(65, 13)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Primary Post"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.CheckBox2)
        Me.GroupBox22.Controls.Add(Me.cboSecondaryKnowledges)
        Me.GroupBox22.Controls.Add(Me.cboPrimaryKnowledges)
        Me.GroupBox22.Controls.Add(Me.Label38)
        Me.GroupBox22.Controls.Add(Me.Label37)
        Me.GroupBox22.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(469, 100)
        Me.GroupBox22.TabIndex = 3
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Knowledge Drawings"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(6, 77)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(247, 17)
        Me.CheckBox2.TabIndex = 4
        Me.CheckBox2.Text = "Use Primary Drawing for Secondary Operations"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'cboSecondaryKnowledges
        '
        Me.cboSecondaryKnowledges.FormattingEnabled = True
        Me.cboSecondaryKnowledges.Location = New System.Drawing.Point(123, 46)
        Me.cboSecondaryKnowledges.Name = "cboSecondaryKnowledges"
        Me.cboSecondaryKnowledges.Size = New System.Drawing.Size(209, 21)
        Me.cboSecondaryKnowledges.TabIndex = 3
        '
        'cboPrimaryKnowledges
        '
        Me.cboPrimaryKnowledges.FormattingEnabled = True
        Me.cboPrimaryKnowledges.Location = New System.Drawing.Point(123, 21)
        Me.cboPrimaryKnowledges.Name = "cboPrimaryKnowledges"
        Me.cboPrimaryKnowledges.Size = New System.Drawing.Size(209, 21)
        Me.cboPrimaryKnowledges.TabIndex = 2
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 49)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(114, 13)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "Secondary Knowledge"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 24)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(97, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Primary Knowledge"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(8, 387)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(184, 24)
        Me.CheckBox4.TabIndex = 1
        Me.CheckBox4.Text = "Inventory Scrap"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(8, 363)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(184, 24)
        Me.CheckBox5.TabIndex = 0
        Me.CheckBox5.Text = "Output DXF for laser"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(792, 446)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "Part Name"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(5, 426)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(95, 13)
        Me.Label31.TabIndex = 5
        Me.Label31.Text = "Sample Part Name"
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(106, 423)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(454, 20)
        Me.TextBox1.TabIndex = 4
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.GroupBox5.Controls.Add(Me.RadioButton3)
        Me.GroupBox5.Controls.Add(Me.RadioButton4)
        Me.GroupBox5.Controls.Add(Me.RadioButton5)
        Me.GroupBox5.Controls.Add(Me.RadioButton6)
        Me.GroupBox5.Controls.Add(Me.RadioButton7)
        Me.GroupBox5.Controls.Add(Me.RadioButton8)
        Me.GroupBox5.Controls.Add(Me.RadioButton9)
        Me.GroupBox5.Controls.Add(Me.RadioButton10)
        Me.GroupBox5.Controls.Add(Me.RadioButton11)
        Me.GroupBox5.Controls.Add(Me.RadioButton12)
        Me.GroupBox5.Controls.Add(Me.RadioButton13)
        Me.GroupBox5.Controls.Add(Me.TextBox2)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Location = New System.Drawing.Point(456, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(104, 390)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        End Sub
End Class
