<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterials
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaterials))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile_Close = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_GCodeScanAuto = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_ClearAutoNest = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_ForceDatabaseCompression = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_RestoreStartupDrawing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools_CreateNewKnowledgeDrawing = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelp_About = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbNew = New System.Windows.Forms.ToolStripButton
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.tsbProperties = New System.Windows.Forms.ToolStripButton
        Me.tsddbExport = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsddbExport_AllMaterials = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbDeleteAllScrap = New System.Windows.Forms.ToolStripButton
        Me.dgMaterials = New System.Windows.Forms.DataGridView
        Me.cmnuMaterial = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MaterialMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuMaterial_New = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuMaterial_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuMaterial_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuMaterial_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ImportFromAutomationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromACSVOrSpreadsheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuMaterial.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(982, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.mnuFile_Close})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OpenToolStripMenuItem.Text = "&Open Material Properties"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(202, 6)
        '
        'mnuFile_Close
        '
        Me.mnuFile_Close.Name = "mnuFile_Close"
        Me.mnuFile_Close.Size = New System.Drawing.Size(205, 22)
        Me.mnuFile_Close.Text = "&Close"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.toolStripSeparator4, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        Me.EditToolStripMenuItem.Visible = False
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(119, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTools_GCodeScanAuto, Me.mnuTools_ClearAutoNest, Me.mnuTools_ForceDatabaseCompression, Me.mnuTools_RestoreStartupDrawing, Me.mnuTools_CreateNewKnowledgeDrawing})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'mnuTools_GCodeScanAuto
        '
        Me.mnuTools_GCodeScanAuto.Name = "mnuTools_GCodeScanAuto"
        Me.mnuTools_GCodeScanAuto.Size = New System.Drawing.Size(269, 22)
        Me.mnuTools_GCodeScanAuto.Text = "Automatic G-Code Scan"
        '
        'mnuTools_ClearAutoNest
        '
        Me.mnuTools_ClearAutoNest.Name = "mnuTools_ClearAutoNest"
        Me.mnuTools_ClearAutoNest.Size = New System.Drawing.Size(269, 22)
        Me.mnuTools_ClearAutoNest.Text = "Clear &AutoNest Task and part Folders"
        '
        'mnuTools_ForceDatabaseCompression
        '
        Me.mnuTools_ForceDatabaseCompression.Name = "mnuTools_ForceDatabaseCompression"
        Me.mnuTools_ForceDatabaseCompression.Size = New System.Drawing.Size(269, 22)
        Me.mnuTools_ForceDatabaseCompression.Text = "Com&press Database"
        '
        'mnuTools_RestoreStartupDrawing
        '
        Me.mnuTools_RestoreStartupDrawing.Name = "mnuTools_RestoreStartupDrawing"
        Me.mnuTools_RestoreStartupDrawing.Size = New System.Drawing.Size(269, 22)
        Me.mnuTools_RestoreStartupDrawing.Text = "&Restore Startup Drawing"
        '
        'mnuTools_CreateNewKnowledgeDrawing
        '
        Me.mnuTools_CreateNewKnowledgeDrawing.Name = "mnuTools_CreateNewKnowledgeDrawing"
        Me.mnuTools_CreateNewKnowledgeDrawing.Size = New System.Drawing.Size(269, 22)
        Me.mnuTools_CreateNewKnowledgeDrawing.Text = "Create New &Knowledge Drawing"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.toolStripSeparator5, Me.mnuHelp_About})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(119, 6)
        '
        'mnuHelp_About
        '
        Me.mnuHelp_About.Name = "mnuHelp_About"
        Me.mnuHelp_About.Size = New System.Drawing.Size(122, 22)
        Me.mnuHelp_About.Text = "&About..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbCopy, Me.tsbDelete, Me.tsbProperties, Me.ToolStripDropDownButton1, Me.tsddbExport, Me.tsbDeleteAllScrap})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(961, 38)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbNew
        '
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(35, 35)
        Me.tsbNew.Text = "&New"
        Me.tsbNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbCopy
        '
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(39, 35)
        Me.tsbCopy.Text = "&Copy"
        Me.tsbCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDelete
        '
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(44, 35)
        Me.tsbDelete.Text = "Delete"
        Me.tsbDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbProperties
        '
        Me.tsbProperties.Image = CType(resources.GetObject("tsbProperties.Image"), System.Drawing.Image)
        Me.tsbProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProperties.Name = "tsbProperties"
        Me.tsbProperties.Size = New System.Drawing.Size(31, 35)
        Me.tsbProperties.Text = "Edit"
        Me.tsbProperties.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsddbExport
        '
        Me.tsddbExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsddbExport_AllMaterials})
        Me.tsddbExport.Image = CType(resources.GetObject("tsddbExport.Image"), System.Drawing.Image)
        Me.tsddbExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbExport.Name = "tsddbExport"
        Me.tsddbExport.Size = New System.Drawing.Size(53, 35)
        Me.tsddbExport.Text = "Export"
        Me.tsddbExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsddbExport_AllMaterials
        '
        Me.tsddbExport_AllMaterials.Name = "tsddbExport_AllMaterials"
        Me.tsddbExport_AllMaterials.Size = New System.Drawing.Size(152, 22)
        Me.tsddbExport_AllMaterials.Text = "&All Materials"
        '
        'tsbDeleteAllScrap
        '
        Me.tsbDeleteAllScrap.Image = CType(resources.GetObject("tsbDeleteAllScrap.Image"), System.Drawing.Image)
        Me.tsbDeleteAllScrap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteAllScrap.Name = "tsbDeleteAllScrap"
        Me.tsbDeleteAllScrap.Size = New System.Drawing.Size(162, 35)
        Me.tsbDeleteAllScrap.Text = "Delete Scrap for All Materials"
        Me.tsbDeleteAllScrap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'dgMaterials
        '
        Me.dgMaterials.AllowUserToAddRows = False
        Me.dgMaterials.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMaterials.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMaterials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMaterials.ContextMenuStrip = Me.cmnuMaterial
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMaterials.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgMaterials.Location = New System.Drawing.Point(12, 51)
        Me.dgMaterials.Name = "dgMaterials"
        Me.dgMaterials.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMaterials.Size = New System.Drawing.Size(937, 526)
        Me.dgMaterials.TabIndex = 2
        '
        'cmnuMaterial
        '
        Me.cmnuMaterial.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MaterialMenuToolStripMenuItem, Me.ToolStripSeparator6, Me.cmnuMaterial_New, Me.cmnuMaterial_Edit, Me.cmnuMaterial_Copy, Me.cmnuMaterial_Delete})
        Me.cmnuMaterial.Name = "cmnuMaterial"
        Me.cmnuMaterial.Size = New System.Drawing.Size(152, 120)
        '
        'MaterialMenuToolStripMenuItem
        '
        Me.MaterialMenuToolStripMenuItem.Name = "MaterialMenuToolStripMenuItem"
        Me.MaterialMenuToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.MaterialMenuToolStripMenuItem.Text = "Material Menu"
        Me.MaterialMenuToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(148, 6)
        Me.ToolStripSeparator6.Visible = False
        '
        'cmnuMaterial_New
        '
        Me.cmnuMaterial_New.Name = "cmnuMaterial_New"
        Me.cmnuMaterial_New.Size = New System.Drawing.Size(151, 22)
        Me.cmnuMaterial_New.Text = "&New"
        '
        'cmnuMaterial_Edit
        '
        Me.cmnuMaterial_Edit.Name = "cmnuMaterial_Edit"
        Me.cmnuMaterial_Edit.Size = New System.Drawing.Size(151, 22)
        Me.cmnuMaterial_Edit.Text = "&Edit"
        '
        'cmnuMaterial_Copy
        '
        Me.cmnuMaterial_Copy.Name = "cmnuMaterial_Copy"
        Me.cmnuMaterial_Copy.Size = New System.Drawing.Size(151, 22)
        Me.cmnuMaterial_Copy.Text = "&Copy"
        '
        'cmnuMaterial_Delete
        '
        Me.cmnuMaterial_Delete.Name = "cmnuMaterial_Delete"
        Me.cmnuMaterial_Delete.Size = New System.Drawing.Size(151, 22)
        Me.cmnuMaterial_Delete.Text = "&Delete"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(793, 586)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(874, 586)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFromAutomationFileToolStripMenuItem, Me.ImportFromACSVOrSpreadsheetToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(72, 35)
        Me.ToolStripDropDownButton1.Text = "Import"
        '
        'ImportFromAutomationFileToolStripMenuItem
        '
        Me.ImportFromAutomationFileToolStripMenuItem.Name = "ImportFromAutomationFileToolStripMenuItem"
        Me.ImportFromAutomationFileToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ImportFromAutomationFileToolStripMenuItem.Text = "Import from an Automation export file"
        '
        'ImportFromACSVOrSpreadsheetToolStripMenuItem
        '
        Me.ImportFromACSVOrSpreadsheetToolStripMenuItem.Name = "ImportFromACSVOrSpreadsheetToolStripMenuItem"
        Me.ImportFromACSVOrSpreadsheetToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ImportFromACSVOrSpreadsheetToolStripMenuItem.Text = "Import from a CSV or Spreadsheet"
        '
        'frmMaterials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(950, 600)
        Me.ClientSize = New System.Drawing.Size(961, 621)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dgMaterials)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaterials"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Materials"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuMaterial.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFile_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgMaterials As System.Windows.Forms.DataGridView
    Friend WithEvents tsbProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmnuMaterial As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MaterialMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuMaterial_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMaterial_Edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMaterial_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMaterial_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_GCodeScanAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_ClearAutoNest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_ForceDatabaseCompression As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_RestoreStartupDrawing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools_CreateNewKnowledgeDrawing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tsddbExport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsddbExport_AllMaterials As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tsbDeleteAllScrap As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ImportFromAutomationFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFromACSVOrSpreadsheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
