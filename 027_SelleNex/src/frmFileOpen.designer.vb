<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileOpen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileOpen))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmnuButtons_Customize = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuCustomizeButtons = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtn1 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn2 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn3 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn4 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn5 = New System.Windows.Forms.ToolStripButton
        Me.tsbtn6 = New System.Windows.Forms.ToolStripButton
        Me.gbPartPreview = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lvLocalDrawings = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.cboLocalDrives = New System.Windows.Forms.ToolStripComboBox
        Me.tsbGoToParentFolder = New System.Windows.Forms.ToolStripButton
        Me.cmnuDrawings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddPartsMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnuDrawings_AddParts = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListDrives = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSelectPart = New System.Windows.Forms.Button
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.cboFileTypes = New System.Windows.Forms.ComboBox
        Me.lblFileType = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.cmnuButtons_Customize.SuspendLayout()
        Me.gbPartPreview.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.cmnuDrawings.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ContextMenuStrip = Me.cmnuButtons_Customize
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtn1, Me.tsbtn2, Me.tsbtn3, Me.tsbtn4, Me.tsbtn5, Me.tsbtn6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(93, 280)
        Me.ToolStrip1.TabIndex = 0
        '
        'cmnuButtons_Customize
        '
        Me.cmnuButtons_Customize.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuCustomizeButtons})
        Me.cmnuButtons_Customize.Name = "cmnuButtons_Customize"
        Me.cmnuButtons_Customize.Size = New System.Drawing.Size(175, 26)
        Me.cmnuButtons_Customize.Text = "Right-click to customize these buttons"
        '
        'cmnuCustomizeButtons
        '
        Me.cmnuCustomizeButtons.Name = "cmnuCustomizeButtons"
        Me.cmnuCustomizeButtons.Size = New System.Drawing.Size(174, 22)
        Me.cmnuCustomizeButtons.Text = "Customize Buttons"
        '
        'tsbtn1
        '
        Me.tsbtn1.AutoSize = False
        Me.tsbtn1.Image = CType(resources.GetObject("tsbtn1.Image"), System.Drawing.Image)
        Me.tsbtn1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn1.Name = "tsbtn1"
        Me.tsbtn1.Size = New System.Drawing.Size(92, 33)
        Me.tsbtn1.Text = "automation_code"
        Me.tsbtn1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn2
        '
        Me.tsbtn2.AutoSize = False
        Me.tsbtn2.Image = CType(resources.GetObject("tsbtn2.Image"), System.Drawing.Image)
        Me.tsbtn2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn2.Name = "tsbtn2"
        Me.tsbtn2.Size = New System.Drawing.Size(90, 33)
        Me.tsbtn2.Text = "Router-SELTEVIA"
        Me.tsbtn2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn3
        '
        Me.tsbtn3.AutoSize = False
        Me.tsbtn3.Image = CType(resources.GetObject("tsbtn3.Image"), System.Drawing.Image)
        Me.tsbtn3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn3.Name = "tsbtn3"
        Me.tsbtn3.Size = New System.Drawing.Size(90, 33)
        Me.tsbtn3.Text = "Samples"
        Me.tsbtn3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn4
        '
        Me.tsbtn4.AutoSize = False
        Me.tsbtn4.Image = CType(resources.GetObject("tsbtn4.Image"), System.Drawing.Image)
        Me.tsbtn4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn4.Name = "tsbtn4"
        Me.tsbtn4.Size = New System.Drawing.Size(90, 33)
        Me.tsbtn4.Text = "User Defined 4"
        Me.tsbtn4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn5
        '
        Me.tsbtn5.AutoSize = False
        Me.tsbtn5.Image = CType(resources.GetObject("tsbtn5.Image"), System.Drawing.Image)
        Me.tsbtn5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn5.Name = "tsbtn5"
        Me.tsbtn5.Size = New System.Drawing.Size(90, 33)
        Me.tsbtn5.Text = "User Defined 5"
        Me.tsbtn5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtn6
        '
        Me.tsbtn6.AutoSize = False
        Me.tsbtn6.Image = CType(resources.GetObject("tsbtn6.Image"), System.Drawing.Image)
        Me.tsbtn6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtn6.Name = "tsbtn6"
        Me.tsbtn6.Size = New System.Drawing.Size(90, 33)
        Me.tsbtn6.Text = "User Defined 6"
        Me.tsbtn6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'gbPartPreview
        '
        Me.gbPartPreview.Controls.Add(Me.PictureBox1)
        Me.gbPartPreview.Location = New System.Drawing.Point(458, 12)
        Me.gbPartPreview.Name = "gbPartPreview"
        Me.gbPartPreview.Size = New System.Drawing.Size(289, 248)
        Me.gbPartPreview.TabIndex = 2
        Me.gbPartPreview.TabStop = False
        Me.gbPartPreview.Text = "Part Preview"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(3, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(283, 229)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvLocalDrawings)
        Me.Panel1.Controls.Add(Me.ToolStrip2)
        Me.Panel1.Location = New System.Drawing.Point(93, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(360, 207)
        Me.Panel1.TabIndex = 4
        '
        'lvLocalDrawings
        '
        Me.lvLocalDrawings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLocalDrawings.FullRowSelect = True
        Me.lvLocalDrawings.LargeImageList = Me.ImageList1
        Me.lvLocalDrawings.Location = New System.Drawing.Point(0, 24)
        Me.lvLocalDrawings.Name = "lvLocalDrawings"
        Me.lvLocalDrawings.Size = New System.Drawing.Size(360, 183)
        Me.lvLocalDrawings.SmallImageList = Me.ImageList1
        Me.lvLocalDrawings.TabIndex = 1
        Me.lvLocalDrawings.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "document_blank.gif")
        Me.ImageList1.Images.SetKeyName(1, "closed_folder.gif")
        Me.ImageList1.Images.SetKeyName(2, "icon_dwg.gif")
        Me.ImageList1.Images.SetKeyName(3, "icon_dxf.gif")
        Me.ImageList1.Images.SetKeyName(4, "icon_dwf.gif")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboLocalDrives, Me.tsbGoToParentFolder})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(278, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'cboLocalDrives
        '
        Me.cboLocalDrives.AutoSize = False
        Me.cboLocalDrives.Name = "cboLocalDrives"
        Me.cboLocalDrives.Size = New System.Drawing.Size(250, 23)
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
        'cmnuDrawings
        '
        Me.cmnuDrawings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPartsMenuToolStripMenuItem, Me.ToolStripSeparator1, Me.cmnuDrawings_AddParts})
        Me.cmnuDrawings.Name = "cmnuDrawings"
        Me.cmnuDrawings.Size = New System.Drawing.Size(160, 54)
        '
        'AddPartsMenuToolStripMenuItem
        '
        Me.AddPartsMenuToolStripMenuItem.Name = "AddPartsMenuToolStripMenuItem"
        Me.AddPartsMenuToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.AddPartsMenuToolStripMenuItem.Text = "Add Parts Menu"
        Me.AddPartsMenuToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(156, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'cmnuDrawings_AddParts
        '
        Me.cmnuDrawings_AddParts.Name = "cmnuDrawings_AddParts"
        Me.cmnuDrawings_AddParts.Size = New System.Drawing.Size(159, 22)
        Me.cmnuDrawings_AddParts.Text = "Add Part(s)"
        '
        'ImageListDrives
        '
        Me.ImageListDrives.ImageStream = CType(resources.GetObject("ImageListDrives.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDrives.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDrives.Images.SetKeyName(0, "CDDRIVE.BMP")
        Me.ImageListDrives.Images.SetKeyName(1, "drive.bmp")
        Me.ImageListDrives.Images.SetKeyName(2, "DRIVENET.BMP")
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(377, 238)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSelectPart
        '
        Me.btnSelectPart.Location = New System.Drawing.Point(377, 211)
        Me.btnSelectPart.Name = "btnSelectPart"
        Me.btnSelectPart.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectPart.TabIndex = 10
        Me.btnSelectPart.Text = "Select Part"
        Me.btnSelectPart.UseVisualStyleBackColor = True
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(155, 214)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(216, 20)
        Me.txtFileName.TabIndex = 9
        Me.txtFileName.Text = "txtFileName"
        '
        'cboFileTypes
        '
        Me.cboFileTypes.FormattingEnabled = True
        Me.cboFileTypes.Location = New System.Drawing.Point(155, 240)
        Me.cboFileTypes.Name = "cboFileTypes"
        Me.cboFileTypes.Size = New System.Drawing.Size(216, 21)
        Me.cboFileTypes.TabIndex = 8
        Me.cboFileTypes.Text = "cboFileTypes"
        '
        'lblFileType
        '
        Me.lblFileType.AutoSize = True
        Me.lblFileType.Location = New System.Drawing.Point(95, 243)
        Me.lblFileType.Name = "lblFileType"
        Me.lblFileType.Size = New System.Drawing.Size(50, 13)
        Me.lblFileType.TabIndex = 7
        Me.lblFileType.Text = "File Type"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(95, 216)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(54, 13)
        Me.lblFileName.TabIndex = 6
        Me.lblFileName.Text = "File Name"
        '
        'frmFileOpen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 280)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelectPart)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.cboFileTypes)
        Me.Controls.Add(Me.lblFileType)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.gbPartPreview)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(25, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 306)
        Me.Name = "frmFileOpen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Add Parts"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmnuButtons_Customize.ResumeLayout(False)
        Me.gbPartPreview.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.cmnuDrawings.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtn1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtn6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbPartPreview As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbGoToParentFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvLocalDrawings As System.Windows.Forms.ListView
    Friend WithEvents cboLocalDrives As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cmnuButtons_Customize As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cmnuCustomizeButtons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDrawings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddPartsMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuDrawings_AddParts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageListDrives As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSelectPart As System.Windows.Forms.Button
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents cboFileTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lblFileType As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
End Class
