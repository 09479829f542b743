<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBMaintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBMaintenance))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbSetAsDefault = New System.Windows.Forms.ToolStripButton()
        Me.tsbBackup = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbBackupSelectedDatabases = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbBackupAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRestore = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbConvert = New System.Windows.Forms.ToolStripButton()
        Me.dgvDatabases = New System.Windows.Forms.DataGridView()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tsMain.SuspendLayout()
        CType(Me.dgvDatabases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbSetAsDefault, Me.tsbBackup, Me.tsbRestore, Me.tsbDelete, Me.tsbConvert})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(688, 38)
        Me.tsMain.TabIndex = 0
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbNew
        '
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(35, 35)
        Me.tsbNew.Text = "New"
        Me.tsbNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbNew.ToolTipText = "Convert and Add to SQL Server"
        '
        'tsbSetAsDefault
        '
        Me.tsbSetAsDefault.Image = CType(resources.GetObject("tsbSetAsDefault.Image"), System.Drawing.Image)
        Me.tsbSetAsDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSetAsDefault.Name = "tsbSetAsDefault"
        Me.tsbSetAsDefault.Size = New System.Drawing.Size(102, 35)
        Me.tsbSetAsDefault.Text = "Set as Current DB"
        Me.tsbSetAsDefault.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSetAsDefault.ToolTipText = "Convert and Add to SQL Server"
        '
        'tsbBackup
        '
        Me.tsbBackup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbBackupSelectedDatabases, Me.tsbBackupAll})
        Me.tsbBackup.Image = CType(resources.GetObject("tsbBackup.Image"), System.Drawing.Image)
        Me.tsbBackup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBackup.Name = "tsbBackup"
        Me.tsbBackup.Size = New System.Drawing.Size(59, 35)
        Me.tsbBackup.Text = "Backup"
        Me.tsbBackup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbBackupSelectedDatabases
        '
        Me.tsbBackupSelectedDatabases.Name = "tsbBackupSelectedDatabases"
        Me.tsbBackupSelectedDatabases.Size = New System.Drawing.Size(216, 22)
        Me.tsbBackupSelectedDatabases.Text = "&Backup Selected Databases"
        '
        'tsbBackupAll
        '
        Me.tsbBackupAll.Name = "tsbBackupAll"
        Me.tsbBackupAll.Size = New System.Drawing.Size(216, 22)
        Me.tsbBackupAll.Text = "Backup &All Databases"
        '
        'tsbRestore
        '
        Me.tsbRestore.Image = CType(resources.GetObject("tsbRestore.Image"), System.Drawing.Image)
        Me.tsbRestore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRestore.Name = "tsbRestore"
        Me.tsbRestore.Size = New System.Drawing.Size(50, 35)
        Me.tsbRestore.Text = "Restore"
        Me.tsbRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'tsbConvert
        '
        Me.tsbConvert.Image = CType(resources.GetObject("tsbConvert.Image"), System.Drawing.Image)
        Me.tsbConvert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConvert.Name = "tsbConvert"
        Me.tsbConvert.Size = New System.Drawing.Size(90, 35)
        Me.tsbConvert.Text = "Migration Tool"
        Me.tsbConvert.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbConvert.ToolTipText = "Convert Access Database to a SQL Server Database"
        '
        'dgvDatabases
        '
        Me.dgvDatabases.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDatabases.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDatabases.Location = New System.Drawing.Point(12, 41)
        Me.dgvDatabases.Name = "dgvDatabases"
        Me.dgvDatabases.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDatabases.Size = New System.Drawing.Size(664, 390)
        Me.dgvDatabases.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(520, 437)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(601, 437)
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
        'frmDBMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 472)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dgvDatabases)
        Me.Controls.Add(Me.tsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.Name = "frmDBMaintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Database Maintenance"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.dgvDatabases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvDatabases As System.Windows.Forms.DataGridView
    Friend WithEvents tsbBackup As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbBackupSelectedDatabases As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbBackupAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSetAsDefault As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbConvert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tsbRestore As System.Windows.Forms.ToolStripButton
End Class
