<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserButtons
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserButtons))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbtn1 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn2 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn3 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn4 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn5 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn6 = New System.Windows.Forms.ToolStripButton
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPath = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtn1, Me.tsbtn2, Me.tsbtn3, Me.tsbtn4, Me.tsbtn5, Me.tsbtn6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(93, 239)
        Me.ToolStrip1.TabIndex = 1
        '
        'tsbtn1
        '
        Me.tsbtn1.AutoSize = False
        Me.tsbtn1.Image = CType(resources.GetObject("tsbtn1.Image"), System.Drawing.Image)
        Me.tsbtn1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn1.Name = "tsbtn1"
        Me.tsbtn1.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn1.Text = "rcim_work"
        Me.tsbtn1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn2
        '
        Me.tsbtn2.AutoSize = False
        Me.tsbtn2.Image = CType(resources.GetObject("tsbtn2.Image"), System.Drawing.Image)
        Me.tsbtn2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn2.Name = "tsbtn2"
        Me.tsbtn2.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn2.Text = "Router-SELTEVIA"
        Me.tsbtn2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn3
        '
        Me.tsbtn3.AutoSize = False
        Me.tsbtn3.Image = CType(resources.GetObject("tsbtn3.Image"), System.Drawing.Image)
        Me.tsbtn3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn3.Name = "tsbtn3"
        Me.tsbtn3.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn3.Text = "Samples"
        Me.tsbtn3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn4
        '
        Me.tsbtn4.AutoSize = False
        Me.tsbtn4.Image = CType(resources.GetObject("tsbtn4.Image"), System.Drawing.Image)
        Me.tsbtn4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn4.Name = "tsbtn4"
        Me.tsbtn4.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn4.Text = "User Defined 4"
        Me.tsbtn4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn5
        '
        Me.tsbtn5.AutoSize = False
        Me.tsbtn5.Image = CType(resources.GetObject("tsbtn5.Image"), System.Drawing.Image)
        Me.tsbtn5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn5.Name = "tsbtn5"
        Me.tsbtn5.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn5.Text = "User Defined 5"
        Me.tsbtn5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn6
        '
        Me.tsbtn6.AutoSize = False
        Me.tsbtn6.Image = CType(resources.GetObject("tsbtn6.Image"), System.Drawing.Image)
        Me.tsbtn6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn6.Name = "tsbtn6"
        Me.tsbtn6.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn6.Text = "User Defined 6"
        Me.tsbtn6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(260, 204)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(341, 204)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(114, 96)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(29, 13)
        Me.lblPath.TabIndex = 4
        Me.lblPath.Text = "Path"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(114, 48)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 5
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(117, 64)
        Me.txtDescription.MaxLength = 20
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(122, 20)
        Me.txtDescription.TabIndex = 6
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(117, 112)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(268, 20)
        Me.txtPath.TabIndex = 7
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(391, 110)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 23)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "..."
        '
        'lblInstructions
        '
        Me.lblInstructions.AutoSize = True
        Me.lblInstructions.Location = New System.Drawing.Point(114, 19)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(269, 13)
        Me.lblInstructions.TabIndex = 9
        Me.lblInstructions.Text = "Click on a button to change the description and/or path"
        '
        'frmUserButtons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(429, 239)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUserButtons"
        Me.ShowInTaskbar = False
        Me.Text = "Customize Buttons"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtn1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents tsbtn5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn6 As System.Windows.Forms.ToolStripButton
End Class
