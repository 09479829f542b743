<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDIMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDIMain))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbJobLibrary = New System.Windows.Forms.ToolStripButton
        Me.tsbJobDetails = New System.Windows.Forms.ToolStripButton
        Me.tsbMaterials = New System.Windows.Forms.ToolStripButton
        Me.tsbCAD = New System.Windows.Forms.ToolStripButton
        Me.tsbTouchAndCut = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnu_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_NewFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_NewJob = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnu_pag = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_AddToBatchJob = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Run = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Load = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_BatchJobOptions_Remove = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnu_GoToBatchJobFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbJobLibrary, Me.tsbJobDetails, Me.tsbMaterials, Me.tsbCAD, Me.tsbTouchAndCut})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(32, 666)
        Me.ToolStrip1.TabIndex = 46
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'tsbJobLibrary
        '
        Me.tsbJobLibrary.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbJobLibrary.Image = CType(resources.GetObject("tsbJobLibrary.Image"), System.Drawing.Image)
        Me.tsbJobLibrary.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.tsbJobLibrary.Name = "tsbJobLibrary"
        Me.tsbJobLibrary.Size = New System.Drawing.Size(21, 20)
        Me.tsbJobLibrary.Text = "Job Library"
        '
        'tsbJobDetails
        '
        Me.tsbJobDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbJobDetails.Image = CType(resources.GetObject("tsbJobDetails.Image"), System.Drawing.Image)
        Me.tsbJobDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbJobDetails.Name = "tsbJobDetails"
        Me.tsbJobDetails.Size = New System.Drawing.Size(21, 20)
        Me.tsbJobDetails.Text = "Job"
        '
        'tsbMaterials
        '
        Me.tsbMaterials.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMaterials.Image = CType(resources.GetObject("tsbMaterials.Image"), System.Drawing.Image)
        Me.tsbMaterials.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsbMaterials.Name = "tsbMaterials"
        Me.tsbMaterials.Size = New System.Drawing.Size(21, 20)
        Me.tsbMaterials.Text = "Materials"
        '
        'tsbCAD
        '
        Me.tsbCAD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCAD.Image = CType(resources.GetObject("tsbCAD.Image"), System.Drawing.Image)
        Me.tsbCAD.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsbCAD.Name = "tsbCAD"
        Me.tsbCAD.Size = New System.Drawing.Size(21, 20)
        Me.tsbCAD.Text = "CAD System"
        '
        'tsbTouchAndCut
        '
        Me.tsbTouchAndCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTouchAndCut.Image = CType(resources.GetObject("tsbTouchAndCut.Image"), System.Drawing.Image)
        Me.tsbTouchAndCut.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsbTouchAndCut.Name = "tsbTouchAndCut"
        Me.tsbTouchAndCut.Size = New System.Drawing.Size(21, 20)
        Me.tsbTouchAndCut.Text = "Touch and Cut"
        Me.tsbTouchAndCut.ToolTipText = "Touch and Cut"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnu_Open, Me.ToolStripSeparator6, Me.cmnu_NewFolder, Me.cmnu_NewJob, Me.ToolStripSeparator7, Me.cmnu_Delete, Me.cmnu_Copy, Me.ToolStripSeparator3, Me.cmnu_pag, Me.cmnu_AddToBatchJob, Me.cmnu_BatchJobOptions, Me.cmnu_GoToBatchJobFolder})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(194, 220)
        '
        'cmnu_Open
        '
        Me.cmnu_Open.Name = "cmnu_Open"
        Me.cmnu_Open.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Open.Text = "&Open"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(190, 6)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(190, 6)
        '
        'cmnu_Delete
        '
        Me.cmnu_Delete.Name = "cmnu_Delete"
        Me.cmnu_Delete.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Delete.Text = "&Delete"
        '
        'cmnu_Copy
        '
        Me.cmnu_Copy.Name = "cmnu_Copy"
        Me.cmnu_Copy.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_Copy.Text = "&Copy"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(190, 6)
        '
        'cmnu_pag
        '
        Me.cmnu_pag.Name = "cmnu_pag"
        Me.cmnu_pag.Size = New System.Drawing.Size(193, 22)
        Me.cmnu_pag.Text = "&Pack and Go"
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
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'frmMDIMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 666)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMDIMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Router-SELTEVIA Automation Suite 2012"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbJobLibrary As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbJobDetails As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMaterials As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCAD As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTouchAndCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnu_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_NewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_NewJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_pag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_AddToBatchJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Run As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_GoToBatchJobFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
