<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents btnImportExtSwDXFs As System.Windows.Forms.Button
	Public WithEvents cmdSetAsDefault As System.Windows.Forms.Button
	Public WithEvents _txtLayers_6 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_0 As System.Windows.Forms.TextBox
	Public WithEvents _lblLayers_6 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_5 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_4 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_3 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_2 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_0 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_1 As System.Windows.Forms.Label
	Public WithEvents lblSetAsDefault As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents gbOptions As System.Windows.Forms.GroupBox
	Public WithEvents DirExtSwDir As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents DriveExtSwDrive As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents lblFolder As System.Windows.Forms.Label
	Public WithEvents lblLayers As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txtLayers As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnImportExtSwDXFs = New System.Windows.Forms.Button
        Me.gbOptions = New System.Windows.Forms.GroupBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cmdSetAsDefault = New System.Windows.Forms.Button
        Me._txtLayers_6 = New System.Windows.Forms.TextBox
        Me._txtLayers_5 = New System.Windows.Forms.TextBox
        Me._txtLayers_4 = New System.Windows.Forms.TextBox
        Me._txtLayers_3 = New System.Windows.Forms.TextBox
        Me._txtLayers_2 = New System.Windows.Forms.TextBox
        Me._txtLayers_1 = New System.Windows.Forms.TextBox
        Me._txtLayers_0 = New System.Windows.Forms.TextBox
        Me._lblLayers_6 = New System.Windows.Forms.Label
        Me._lblLayers_5 = New System.Windows.Forms.Label
        Me._lblLayers_4 = New System.Windows.Forms.Label
        Me._lblLayers_3 = New System.Windows.Forms.Label
        Me._lblLayers_2 = New System.Windows.Forms.Label
        Me._lblLayers_0 = New System.Windows.Forms.Label
        Me._lblLayers_1 = New System.Windows.Forms.Label
        Me.lblSetAsDefault = New System.Windows.Forms.Label
        Me.DirExtSwDir = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.DriveExtSwDrive = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.lblFolder = New System.Windows.Forms.Label
        Me.lblLayers = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtLayers = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gbOptions.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.lblLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImportExtSwDXFs
        '
        Me.btnImportExtSwDXFs.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportExtSwDXFs.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImportExtSwDXFs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportExtSwDXFs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImportExtSwDXFs.Location = New System.Drawing.Point(320, 8)
        Me.btnImportExtSwDXFs.Name = "btnImportExtSwDXFs"
        Me.btnImportExtSwDXFs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnImportExtSwDXFs.Size = New System.Drawing.Size(225, 33)
        Me.btnImportExtSwDXFs.TabIndex = 21
        Me.btnImportExtSwDXFs.Text = "Import Extreme DXF Files"
        Me.btnImportExtSwDXFs.UseVisualStyleBackColor = False
        '
        'gbOptions
        '
        Me.gbOptions.BackColor = System.Drawing.SystemColors.Control
        Me.gbOptions.Controls.Add(Me.Frame4)
        Me.gbOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbOptions.Location = New System.Drawing.Point(200, 52)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbOptions.Size = New System.Drawing.Size(345, 257)
        Me.gbOptions.TabIndex = 3
        Me.gbOptions.TabStop = False
        Me.gbOptions.Text = "Import Options"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.cmdSetAsDefault)
        Me.Frame4.Controls.Add(Me._txtLayers_6)
        Me.Frame4.Controls.Add(Me._txtLayers_5)
        Me.Frame4.Controls.Add(Me._txtLayers_4)
        Me.Frame4.Controls.Add(Me._txtLayers_3)
        Me.Frame4.Controls.Add(Me._txtLayers_2)
        Me.Frame4.Controls.Add(Me._txtLayers_1)
        Me.Frame4.Controls.Add(Me._txtLayers_0)
        Me.Frame4.Controls.Add(Me._lblLayers_6)
        Me.Frame4.Controls.Add(Me._lblLayers_5)
        Me.Frame4.Controls.Add(Me._lblLayers_4)
        Me.Frame4.Controls.Add(Me._lblLayers_3)
        Me.Frame4.Controls.Add(Me._lblLayers_2)
        Me.Frame4.Controls.Add(Me._lblLayers_0)
        Me.Frame4.Controls.Add(Me._lblLayers_1)
        Me.Frame4.Controls.Add(Me.lblSetAsDefault)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(329, 225)
        Me.Frame4.TabIndex = 4
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Text Layers to Import"
        '
        'cmdSetAsDefault
        '
        Me.cmdSetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetAsDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetAsDefault.Location = New System.Drawing.Point(216, 16)
        Me.cmdSetAsDefault.Name = "cmdSetAsDefault"
        Me.cmdSetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetAsDefault.Size = New System.Drawing.Size(105, 57)
        Me.cmdSetAsDefault.TabIndex = 12
        Me.cmdSetAsDefault.Text = "Set as Default"
        Me.cmdSetAsDefault.UseVisualStyleBackColor = False
        '
        '_txtLayers_6
        '
        Me._txtLayers_6.AcceptsReturn = True
        Me._txtLayers_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_6, CType(6, Short))
        Me._txtLayers_6.Location = New System.Drawing.Point(96, 160)
        Me._txtLayers_6.MaxLength = 0
        Me._txtLayers_6.Name = "_txtLayers_6"
        Me._txtLayers_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_6.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_6.TabIndex = 11
        '
        '_txtLayers_5
        '
        Me._txtLayers_5.AcceptsReturn = True
        Me._txtLayers_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_5, CType(5, Short))
        Me._txtLayers_5.Location = New System.Drawing.Point(96, 136)
        Me._txtLayers_5.MaxLength = 0
        Me._txtLayers_5.Name = "_txtLayers_5"
        Me._txtLayers_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_5.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_5.TabIndex = 10
        '
        '_txtLayers_4
        '
        Me._txtLayers_4.AcceptsReturn = True
        Me._txtLayers_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_4, CType(4, Short))
        Me._txtLayers_4.Location = New System.Drawing.Point(96, 112)
        Me._txtLayers_4.MaxLength = 0
        Me._txtLayers_4.Name = "_txtLayers_4"
        Me._txtLayers_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_4.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_4.TabIndex = 9
        '
        '_txtLayers_3
        '
        Me._txtLayers_3.AcceptsReturn = True
        Me._txtLayers_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_3, CType(3, Short))
        Me._txtLayers_3.Location = New System.Drawing.Point(96, 88)
        Me._txtLayers_3.MaxLength = 0
        Me._txtLayers_3.Name = "_txtLayers_3"
        Me._txtLayers_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_3.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_3.TabIndex = 8
        '
        '_txtLayers_2
        '
        Me._txtLayers_2.AcceptsReturn = True
        Me._txtLayers_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_2, CType(2, Short))
        Me._txtLayers_2.Location = New System.Drawing.Point(96, 64)
        Me._txtLayers_2.MaxLength = 0
        Me._txtLayers_2.Name = "_txtLayers_2"
        Me._txtLayers_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_2.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_2.TabIndex = 7
        '
        '_txtLayers_1
        '
        Me._txtLayers_1.AcceptsReturn = True
        Me._txtLayers_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_1, CType(1, Short))
        Me._txtLayers_1.Location = New System.Drawing.Point(96, 40)
        Me._txtLayers_1.MaxLength = 0
        Me._txtLayers_1.Name = "_txtLayers_1"
        Me._txtLayers_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_1.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_1.TabIndex = 6
        '
        '_txtLayers_0
        '
        Me._txtLayers_0.AcceptsReturn = True
        Me._txtLayers_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_0, CType(0, Short))
        Me._txtLayers_0.Location = New System.Drawing.Point(96, 16)
        Me._txtLayers_0.MaxLength = 0
        Me._txtLayers_0.Name = "_txtLayers_0"
        Me._txtLayers_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_0.Size = New System.Drawing.Size(113, 20)
        Me._txtLayers_0.TabIndex = 5
        '
        '_lblLayers_6
        '
        Me._lblLayers_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_6, CType(6, Short))
        Me._lblLayers_6.Location = New System.Drawing.Point(6, 160)
        Me._lblLayers_6.Name = "_lblLayers_6"
        Me._lblLayers_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_6.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_6.TabIndex = 20
        Me._lblLayers_6.Text = "lblLayers(6)"
        Me._lblLayers_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLayers_5
        '
        Me._lblLayers_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_5, CType(5, Short))
        Me._lblLayers_5.Location = New System.Drawing.Point(6, 136)
        Me._lblLayers_5.Name = "_lblLayers_5"
        Me._lblLayers_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_5.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_5.TabIndex = 19
        Me._lblLayers_5.Text = "lblLayers(5)"
        Me._lblLayers_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLayers_4
        '
        Me._lblLayers_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_4, CType(4, Short))
        Me._lblLayers_4.Location = New System.Drawing.Point(6, 112)
        Me._lblLayers_4.Name = "_lblLayers_4"
        Me._lblLayers_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_4.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_4.TabIndex = 18
        Me._lblLayers_4.Text = "lblLayers(4)"
        Me._lblLayers_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLayers_3
        '
        Me._lblLayers_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_3, CType(3, Short))
        Me._lblLayers_3.Location = New System.Drawing.Point(6, 88)
        Me._lblLayers_3.Name = "_lblLayers_3"
        Me._lblLayers_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_3.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_3.TabIndex = 17
        Me._lblLayers_3.Text = "lblLayers(3)"
        Me._lblLayers_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLayers_2
        '
        Me._lblLayers_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_2, CType(2, Short))
        Me._lblLayers_2.Location = New System.Drawing.Point(6, 64)
        Me._lblLayers_2.Name = "_lblLayers_2"
        Me._lblLayers_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_2.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_2.TabIndex = 16
        Me._lblLayers_2.Text = "lblLayers(2)"
        Me._lblLayers_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLayers_0
        '
        Me._lblLayers_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_0, CType(0, Short))
        Me._lblLayers_0.Location = New System.Drawing.Point(6, 16)
        Me._lblLayers_0.Name = "_lblLayers_0"
        Me._lblLayers_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_0.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_0.TabIndex = 15
        Me._lblLayers_0.Text = "lblLayers(0)"
        Me._lblLayers_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblLayers_1
        '
        Me._lblLayers_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_1, CType(1, Short))
        Me._lblLayers_1.Location = New System.Drawing.Point(6, 40)
        Me._lblLayers_1.Name = "_lblLayers_1"
        Me._lblLayers_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_1.Size = New System.Drawing.Size(88, 17)
        Me._lblLayers_1.TabIndex = 14
        Me._lblLayers_1.Text = "lblLayers(1)"
        Me._lblLayers_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSetAsDefault
        '
        Me.lblSetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.lblSetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSetAsDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSetAsDefault.Location = New System.Drawing.Point(16, 184)
        Me.lblSetAsDefault.Name = "lblSetAsDefault"
        Me.lblSetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSetAsDefault.Size = New System.Drawing.Size(305, 33)
        Me.lblSetAsDefault.TabIndex = 13
        Me.lblSetAsDefault.Text = "Changes to layer names will not affect import function until the SET AS DEFAULT b" & _
            "utton has been clicked."
        '
        'DirExtSwDir
        '
        Me.DirExtSwDir.BackColor = System.Drawing.SystemColors.Window
        Me.DirExtSwDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.DirExtSwDir.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirExtSwDir.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DirExtSwDir.FormattingEnabled = True
        Me.DirExtSwDir.IntegralHeight = False
        Me.DirExtSwDir.Location = New System.Drawing.Point(8, 108)
        Me.DirExtSwDir.Name = "DirExtSwDir"
        Me.DirExtSwDir.Size = New System.Drawing.Size(193, 201)
        Me.DirExtSwDir.TabIndex = 2
        '
        'DriveExtSwDrive
        '
        Me.DriveExtSwDrive.BackColor = System.Drawing.SystemColors.Window
        Me.DriveExtSwDrive.Cursor = System.Windows.Forms.Cursors.Default
        Me.DriveExtSwDrive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DriveExtSwDrive.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DriveExtSwDrive.FormattingEnabled = True
        Me.DriveExtSwDrive.Location = New System.Drawing.Point(8, 78)
        Me.DriveExtSwDrive.Name = "DriveExtSwDrive"
        Me.DriveExtSwDrive.Size = New System.Drawing.Size(193, 21)
        Me.DriveExtSwDrive.TabIndex = 1
        '
        'lblFolder
        '
        Me.lblFolder.BackColor = System.Drawing.SystemColors.Control
        Me.lblFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolder.Location = New System.Drawing.Point(8, 44)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFolder.Size = New System.Drawing.Size(193, 41)
        Me.lblFolder.TabIndex = 0
        Me.lblFolder.Text = "Please specify the folder that contains the Extreme DXF files to import."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(228, 33)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(557, 318)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnImportExtSwDXFs)
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.DirExtSwDir)
        Me.Controls.Add(Me.DriveExtSwDrive)
        Me.Controls.Add(Me.lblFolder)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(230, 188)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Extreme Software Import Wizard"
        Me.gbOptions.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.lblLayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
#End Region 
End Class
