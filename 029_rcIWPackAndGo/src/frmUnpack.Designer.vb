<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUnpack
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

    Friend WithEvents OriginalPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobPath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatusMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblLocalDrives As System.Windows.Forms.Label
    Friend WithEvents chkForceImport As System.Windows.Forms.CheckBox
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnUnpack As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgPAG = New System.Windows.Forms.DataGridView()
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OriginalPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FileType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Extract = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatusMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblMaterialProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pbProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblSecondaryMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pbSecondaryProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblLocalDrives = New System.Windows.Forms.Label()
        Me.cboLocalDrives = New System.Windows.Forms.ComboBox()
        Me.chkForceImport = New System.Windows.Forms.CheckBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnUnpack = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.dgPAG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgPAG
        '
        Me.dgPAG.AllowUserToAddRows = False
        Me.dgPAG.AllowUserToDeleteRows = False
        Me.dgPAG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPAG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPAG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FileName, Me.OriginalPath, Me.CurrentPath, Me.FileType, Me.Extract, Me.ID, Me.JobName, Me.JobPath})
        Me.dgPAG.Location = New System.Drawing.Point(12, 12)
        Me.dgPAG.Name = "dgPAG"
        Me.dgPAG.RowHeadersVisible = False
        Me.dgPAG.Size = New System.Drawing.Size(860, 360)
        Me.dgPAG.TabIndex = 0
        '
        'FileName
        '
        Me.FileName.HeaderText = "File"
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Width = 170
        '
        'OriginalPath
        '
        Me.OriginalPath.HeaderText = "Original Path"
        Me.OriginalPath.Name = "OriginalPath"
        Me.OriginalPath.ReadOnly = True
        Me.OriginalPath.Width = 200
        '
        'CurrentPath
        '
        Me.CurrentPath.HeaderText = "Current Path"
        Me.CurrentPath.Name = "CurrentPath"
        Me.CurrentPath.ReadOnly = True
        Me.CurrentPath.Width = 200
        '
        'FileType
        '
        Me.FileType.HeaderText = "Type"
        Me.FileType.Name = "FileType"
        Me.FileType.ReadOnly = True
        Me.FileType.Width = 130
        '
        'Extract
        '
        Me.Extract.HeaderText = "Extract"
        Me.Extract.Name = "Extract"
        Me.Extract.Width = 55
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'JobName
        '
        Me.JobName.HeaderText = "Job"
        Me.JobName.Name = "JobName"
        Me.JobName.ReadOnly = True
        '
        'JobPath
        '
        Me.JobPath.HeaderText = "Job Folder"
        Me.JobPath.Name = "JobPath"
        Me.JobPath.ReadOnly = True
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatusMessage, Me.lblMaterialProgress, Me.pbProgressBar, Me.lblSecondaryMessage, Me.pbSecondaryProgressBar})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 439)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(884, 22)
        Me.StatusBar1.TabIndex = 7
        '
        'lblStatusMessage
        '
        Me.lblStatusMessage.Name = "lblStatusMessage"
        Me.lblStatusMessage.Size = New System.Drawing.Size(90, 17)
        Me.lblStatusMessage.Text = "Status Message:"
        '
        'lblMaterialProgress
        '
        Me.lblMaterialProgress.Name = "lblMaterialProgress"
        Me.lblMaterialProgress.Size = New System.Drawing.Size(0, 17)
        Me.lblMaterialProgress.Visible = False
        '
        'pbProgressBar
        '
        Me.pbProgressBar.Name = "pbProgressBar"
        Me.pbProgressBar.Size = New System.Drawing.Size(150, 16)
        Me.pbProgressBar.Visible = False
        '
        'lblSecondaryMessage
        '
        Me.lblSecondaryMessage.Name = "lblSecondaryMessage"
        Me.lblSecondaryMessage.Size = New System.Drawing.Size(0, 17)
        '
        'pbSecondaryProgressBar
        '
        Me.pbSecondaryProgressBar.Name = "pbSecondaryProgressBar"
        Me.pbSecondaryProgressBar.Size = New System.Drawing.Size(150, 16)
        Me.pbSecondaryProgressBar.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 378)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(860, 12)
        Me.ProgressBar1.TabIndex = 1
        Me.ProgressBar1.Visible = False
        '
        'lblLocalDrives
        '
        Me.lblLocalDrives.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLocalDrives.AutoSize = True
        Me.lblLocalDrives.Location = New System.Drawing.Point(12, 403)
        Me.lblLocalDrives.Name = "lblLocalDrives"
        Me.lblLocalDrives.Size = New System.Drawing.Size(78, 13)
        Me.lblLocalDrives.TabIndex = 8
        Me.lblLocalDrives.Text = "Alternate Drive:"
        '
        'cboLocalDrives
        '
        Me.cboLocalDrives.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboLocalDrives.Location = New System.Drawing.Point(100, 400)
        Me.cboLocalDrives.Name = "cboLocalDrives"
        Me.cboLocalDrives.Size = New System.Drawing.Size(80, 21)
        Me.cboLocalDrives.TabIndex = 2
        '
        'chkForceImport
        '
        Me.chkForceImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkForceImport.AutoSize = True
        Me.chkForceImport.Location = New System.Drawing.Point(195, 402)
        Me.chkForceImport.Name = "chkForceImport"
        Me.chkForceImport.Size = New System.Drawing.Size(160, 17)
        Me.chkForceImport.TabIndex = 3
        Me.chkForceImport.Text = "Use Alternate Drive for all files"
        '
        'btnOpen
        '
        Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.Location = New System.Drawing.Point(472, 398)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(95, 25)
        Me.btnOpen.TabIndex = 4
        Me.btnOpen.Text = "&Open Package..."
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.Location = New System.Drawing.Point(573, 398)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(95, 25)
        Me.btnSelectAll.TabIndex = 5
        Me.btnSelectAll.Text = "Select &All"
        '
        'btnUnpack
        '
        Me.btnUnpack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUnpack.Location = New System.Drawing.Point(674, 398)
        Me.btnUnpack.Name = "btnUnpack"
        Me.btnUnpack.Size = New System.Drawing.Size(95, 25)
        Me.btnUnpack.TabIndex = 6
        Me.btnUnpack.Text = "&Unpack"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(777, 398)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 25)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        '
        'frmUnpack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(884, 461)
        Me.Controls.Add(Me.dgPAG)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblLocalDrives)
        Me.Controls.Add(Me.cboLocalDrives)
        Me.Controls.Add(Me.chkForceImport)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.btnUnpack)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.StatusBar1)
        Me.MinimizeBox = False
        Me.Name = "frmUnpack"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pack and Go - Unpack"
        CType(Me.dgPAG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
