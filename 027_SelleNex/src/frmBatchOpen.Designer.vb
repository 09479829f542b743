<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchOpen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchOpen))
        Me.lvBatchedJobs = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnu_Load = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmn_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSelectBatchJob = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvBatchedJobs
        '
        Me.lvBatchedJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvBatchedJobs.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lvBatchedJobs.Location = New System.Drawing.Point(12, 25)
        Me.lvBatchedJobs.Name = "lvBatchedJobs"
        Me.lvBatchedJobs.Size = New System.Drawing.Size(173, 212)
        Me.lvBatchedJobs.TabIndex = 0
        Me.lvBatchedJobs.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnu_Load, Me.cmn_Delete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(168, 48)
        '
        'cmnu_Load
        '
        Me.cmnu_Load.Name = "cmnu_Load"
        Me.cmnu_Load.Size = New System.Drawing.Size(167, 22)
        Me.cmnu_Load.Text = "&Load Batched Job"
        '
        'cmn_Delete
        '
        Me.cmn_Delete.Name = "cmn_Delete"
        Me.cmn_Delete.Size = New System.Drawing.Size(167, 22)
        Me.cmn_Delete.Text = "&Delete Batched Job"
        '
        'lblSelectBatchJob
        '
        Me.lblSelectBatchJob.AutoSize = True
        Me.lblSelectBatchJob.Location = New System.Drawing.Point(9, 9)
        Me.lblSelectBatchJob.Name = "lblSelectBatchJob"
        Me.lblSelectBatchJob.Size = New System.Drawing.Size(136, 13)
        Me.lblSelectBatchJob.TabIndex = 1
        Me.lblSelectBatchJob.Text = "Select a Batch Job to Load"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(29, 243)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(110, 243)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmBatchOpen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(197, 271)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblSelectBatchJob)
        Me.Controls.Add(Me.lvBatchedJobs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBatchOpen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open Batch Job"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvBatchedJobs As System.Windows.Forms.ListView
    Friend WithEvents lblSelectBatchJob As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnu_Load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmn_Delete As System.Windows.Forms.ToolStripMenuItem
End Class
