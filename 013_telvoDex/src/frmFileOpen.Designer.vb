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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileOpen))
        Me.cmnuButtons_Customize = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuCustomizeButtons = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSelectPart = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.cboFileTypes = New System.Windows.Forms.ComboBox()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lvLocalDrawings = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.cboLocalDrives = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbGoToParentFolder = New System.Windows.Forms.ToolStripButton()
        Me.cmnuDrawings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddPartsMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuDrawings_AddParts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageListDrives = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmnuButtons_Customize.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.cmnuDrawings.SuspendLayout()
        Me.SuspendLayout()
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
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnSelectPart)
        Me.Panel2.Controls.Add(Me.txtFileName)
        Me.Panel2.Controls.Add(Me.cboFileTypes)
        Me.Panel2.Controls.Add(Me.lblFileType)
        Me.Panel2.Controls.Add(Me.lblFileName)
        Me.Panel2.Location = New System.Drawing.Point(1, 382)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(367, 68)
        Me.Panel2.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(288, 30)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSelectPart
        '
        Me.btnSelectPart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectPart.Location = New System.Drawing.Point(288, 3)
        Me.btnSelectPart.Name = "btnSelectPart"
        Me.btnSelectPart.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectPart.TabIndex = 4
        Me.btnSelectPart.Text = "OK"
        Me.btnSelectPart.UseVisualStyleBackColor = True
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.Location = New System.Drawing.Point(66, 6)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(216, 20)
        Me.txtFileName.TabIndex = 3
        Me.txtFileName.Text = "txtFileName"
        '
        'cboFileTypes
        '
        Me.cboFileTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFileTypes.FormattingEnabled = True
        Me.cboFileTypes.Location = New System.Drawing.Point(66, 32)
        Me.cboFileTypes.Name = "cboFileTypes"
        Me.cboFileTypes.Size = New System.Drawing.Size(216, 21)
        Me.cboFileTypes.TabIndex = 2
        Me.cboFileTypes.Text = "cboFileTypes"
        '
        'lblFileType
        '
        Me.lblFileType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFileType.AutoSize = True
        Me.lblFileType.Location = New System.Drawing.Point(6, 35)
        Me.lblFileType.Name = "lblFileType"
        Me.lblFileType.Size = New System.Drawing.Size(50, 13)
        Me.lblFileType.TabIndex = 1
        Me.lblFileType.Text = "File Type"
        '
        'lblFileName
        '
        Me.lblFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(6, 8)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(54, 13)
        Me.lblFileName.TabIndex = 0
        Me.lblFileName.Text = "File Name"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.lvLocalDrawings)
        Me.Panel1.Controls.Add(Me.ToolStrip2)
        Me.Panel1.Location = New System.Drawing.Point(8, 172)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(360, 204)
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
        Me.lvLocalDrawings.Size = New System.Drawing.Size(360, 180)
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
        Me.ImageList1.Images.SetKeyName(2, "access.jpg")
        Me.ImageList1.Images.SetKeyName(3, "access.jpg")
        Me.ImageList1.Images.SetKeyName(4, "access.jpg")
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
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(366, 49)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Automation must convert the prior version's database to the current format.  Belo" &
    "w, navigate to and select the database to use with Automation 2014."
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(366, 76)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'frmFileOpen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 447)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(25, 100)
        Me.Name = "frmFileOpen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Database"
        Me.cmnuButtons_Customize.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.cmnuDrawings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSelectPart As System.Windows.Forms.Button
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents cboFileTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lblFileType As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
