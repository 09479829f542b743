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
	Public WithEvents btnImportCbwareDXFs As System.Windows.Forms.Button
	Public WithEvents cmdSetAsDefault As System.Windows.Forms.Button
	Public WithEvents _txtLayers_7 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_6 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtLayers_0 As System.Windows.Forms.TextBox
	Public WithEvents _lblLayers_7 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_6 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_5 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_4 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_3 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_2 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_0 As System.Windows.Forms.Label
	Public WithEvents _lblLayers_1 As System.Windows.Forms.Label
	Public WithEvents lblSetAsDefault As System.Windows.Forms.Label
	Public WithEvents gbLayers As System.Windows.Forms.GroupBox
	Public WithEvents gbImportOptions As System.Windows.Forms.GroupBox
	Public WithEvents DirCBWareDir As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents DriveCBWareDrive As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents lblFolder As System.Windows.Forms.Label
	Public WithEvents lblLayers As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txtLayers As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnImportCbwareDXFs = New System.Windows.Forms.Button
        Me.gbImportOptions = New System.Windows.Forms.GroupBox
        Me.gbLayers = New System.Windows.Forms.GroupBox
        Me.cmdSetAsDefault = New System.Windows.Forms.Button
        Me._txtLayers_7 = New System.Windows.Forms.TextBox
        Me._txtLayers_6 = New System.Windows.Forms.TextBox
        Me._txtLayers_5 = New System.Windows.Forms.TextBox
        Me._txtLayers_4 = New System.Windows.Forms.TextBox
        Me._txtLayers_3 = New System.Windows.Forms.TextBox
        Me._txtLayers_2 = New System.Windows.Forms.TextBox
        Me._txtLayers_1 = New System.Windows.Forms.TextBox
        Me._txtLayers_0 = New System.Windows.Forms.TextBox
        Me._lblLayers_7 = New System.Windows.Forms.Label
        Me._lblLayers_6 = New System.Windows.Forms.Label
        Me._lblLayers_5 = New System.Windows.Forms.Label
        Me._lblLayers_4 = New System.Windows.Forms.Label
        Me._lblLayers_3 = New System.Windows.Forms.Label
        Me._lblLayers_2 = New System.Windows.Forms.Label
        Me._lblLayers_0 = New System.Windows.Forms.Label
        Me._lblLayers_1 = New System.Windows.Forms.Label
        Me.lblSetAsDefault = New System.Windows.Forms.Label
        Me.DirCBWareDir = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.DriveCBWareDrive = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.lblFolder = New System.Windows.Forms.Label
        Me.lblLayers = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtLayers = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gbImportOptions.SuspendLayout()
        Me.gbLayers.SuspendLayout()
        CType(Me.lblLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImportCbwareDXFs
        '
        Me.btnImportCbwareDXFs.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportCbwareDXFs.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImportCbwareDXFs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportCbwareDXFs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImportCbwareDXFs.Location = New System.Drawing.Point(508, 99)
        Me.btnImportCbwareDXFs.Name = "btnImportCbwareDXFs"
        Me.btnImportCbwareDXFs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnImportCbwareDXFs.Size = New System.Drawing.Size(159, 81)
        Me.btnImportCbwareDXFs.TabIndex = 23
        Me.btnImportCbwareDXFs.Text = "Import Cabnetware DXF Files"
        Me.btnImportCbwareDXFs.UseVisualStyleBackColor = False
        '
        'gbImportOptions
        '
        Me.gbImportOptions.BackColor = System.Drawing.SystemColors.Control
        Me.gbImportOptions.Controls.Add(Me.gbLayers)
        Me.gbImportOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbImportOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbImportOptions.Location = New System.Drawing.Point(200, 12)
        Me.gbImportOptions.Name = "gbImportOptions"
        Me.gbImportOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbImportOptions.Size = New System.Drawing.Size(297, 341)
        Me.gbImportOptions.TabIndex = 3
        Me.gbImportOptions.TabStop = False
        Me.gbImportOptions.Text = "Import Options"
        '
        'gbLayers
        '
        Me.gbLayers.BackColor = System.Drawing.SystemColors.Control
        Me.gbLayers.Controls.Add(Me.cmdSetAsDefault)
        Me.gbLayers.Controls.Add(Me._txtLayers_7)
        Me.gbLayers.Controls.Add(Me._txtLayers_6)
        Me.gbLayers.Controls.Add(Me._txtLayers_5)
        Me.gbLayers.Controls.Add(Me._txtLayers_4)
        Me.gbLayers.Controls.Add(Me._txtLayers_3)
        Me.gbLayers.Controls.Add(Me._txtLayers_2)
        Me.gbLayers.Controls.Add(Me._txtLayers_1)
        Me.gbLayers.Controls.Add(Me._txtLayers_0)
        Me.gbLayers.Controls.Add(Me._lblLayers_7)
        Me.gbLayers.Controls.Add(Me._lblLayers_6)
        Me.gbLayers.Controls.Add(Me._lblLayers_5)
        Me.gbLayers.Controls.Add(Me._lblLayers_4)
        Me.gbLayers.Controls.Add(Me._lblLayers_3)
        Me.gbLayers.Controls.Add(Me._lblLayers_2)
        Me.gbLayers.Controls.Add(Me._lblLayers_0)
        Me.gbLayers.Controls.Add(Me._lblLayers_1)
        Me.gbLayers.Controls.Add(Me.lblSetAsDefault)
        Me.gbLayers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLayers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbLayers.Location = New System.Drawing.Point(9, 15)
        Me.gbLayers.Name = "gbLayers"
        Me.gbLayers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbLayers.Size = New System.Drawing.Size(271, 315)
        Me.gbLayers.TabIndex = 4
        Me.gbLayers.TabStop = False
        Me.gbLayers.Text = "Text Layers to Import"
        '
        'cmdSetAsDefault
        '
        Me.cmdSetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetAsDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetAsDefault.Location = New System.Drawing.Point(74, 282)
        Me.cmdSetAsDefault.Name = "cmdSetAsDefault"
        Me.cmdSetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetAsDefault.Size = New System.Drawing.Size(137, 25)
        Me.cmdSetAsDefault.TabIndex = 13
        Me.cmdSetAsDefault.Text = "Set as Default"
        Me.cmdSetAsDefault.UseVisualStyleBackColor = False
        '
        '_txtLayers_7
        '
        Me._txtLayers_7.AcceptsReturn = True
        Me._txtLayers_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_7, CType(7, Short))
        Me._txtLayers_7.Location = New System.Drawing.Point(90, 184)
        Me._txtLayers_7.MaxLength = 0
        Me._txtLayers_7.Name = "_txtLayers_7"
        Me._txtLayers_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_7.Size = New System.Drawing.Size(97, 20)
        Me._txtLayers_7.TabIndex = 12
        '
        '_txtLayers_6
        '
        Me._txtLayers_6.AcceptsReturn = True
        Me._txtLayers_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtLayers_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLayers_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLayers_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLayers.SetIndex(Me._txtLayers_6, CType(6, Short))
        Me._txtLayers_6.Location = New System.Drawing.Point(90, 160)
        Me._txtLayers_6.MaxLength = 0
        Me._txtLayers_6.Name = "_txtLayers_6"
        Me._txtLayers_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_6.Size = New System.Drawing.Size(97, 20)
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
        Me._txtLayers_5.Location = New System.Drawing.Point(90, 136)
        Me._txtLayers_5.MaxLength = 0
        Me._txtLayers_5.Name = "_txtLayers_5"
        Me._txtLayers_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_5.Size = New System.Drawing.Size(97, 20)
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
        Me._txtLayers_4.Location = New System.Drawing.Point(90, 112)
        Me._txtLayers_4.MaxLength = 0
        Me._txtLayers_4.Name = "_txtLayers_4"
        Me._txtLayers_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_4.Size = New System.Drawing.Size(97, 20)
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
        Me._txtLayers_3.Location = New System.Drawing.Point(90, 88)
        Me._txtLayers_3.MaxLength = 0
        Me._txtLayers_3.Name = "_txtLayers_3"
        Me._txtLayers_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_3.Size = New System.Drawing.Size(97, 20)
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
        Me._txtLayers_2.Location = New System.Drawing.Point(90, 64)
        Me._txtLayers_2.MaxLength = 0
        Me._txtLayers_2.Name = "_txtLayers_2"
        Me._txtLayers_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_2.Size = New System.Drawing.Size(97, 20)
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
        Me._txtLayers_1.Location = New System.Drawing.Point(90, 40)
        Me._txtLayers_1.MaxLength = 0
        Me._txtLayers_1.Name = "_txtLayers_1"
        Me._txtLayers_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_1.Size = New System.Drawing.Size(97, 20)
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
        Me._txtLayers_0.Location = New System.Drawing.Point(90, 16)
        Me._txtLayers_0.MaxLength = 0
        Me._txtLayers_0.Name = "_txtLayers_0"
        Me._txtLayers_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLayers_0.Size = New System.Drawing.Size(97, 20)
        Me._txtLayers_0.TabIndex = 5
        '
        '_lblLayers_7
        '
        Me._lblLayers_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_7, CType(7, Short))
        Me._lblLayers_7.Location = New System.Drawing.Point(8, 184)
        Me._lblLayers_7.Name = "_lblLayers_7"
        Me._lblLayers_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_7.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_7.TabIndex = 22
        Me._lblLayers_7.Text = "Label Field 4"
        '
        '_lblLayers_6
        '
        Me._lblLayers_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_6, CType(6, Short))
        Me._lblLayers_6.Location = New System.Drawing.Point(8, 160)
        Me._lblLayers_6.Name = "_lblLayers_6"
        Me._lblLayers_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_6.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_6.TabIndex = 21
        Me._lblLayers_6.Text = "Label Field 3"
        '
        '_lblLayers_5
        '
        Me._lblLayers_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_5, CType(5, Short))
        Me._lblLayers_5.Location = New System.Drawing.Point(8, 136)
        Me._lblLayers_5.Name = "_lblLayers_5"
        Me._lblLayers_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_5.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_5.TabIndex = 20
        Me._lblLayers_5.Text = "Label Field 2"
        '
        '_lblLayers_4
        '
        Me._lblLayers_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_4, CType(4, Short))
        Me._lblLayers_4.Location = New System.Drawing.Point(9, 112)
        Me._lblLayers_4.Name = "_lblLayers_4"
        Me._lblLayers_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_4.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_4.TabIndex = 19
        Me._lblLayers_4.Text = "Label Field 1"
        '
        '_lblLayers_3
        '
        Me._lblLayers_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_3, CType(3, Short))
        Me._lblLayers_3.Location = New System.Drawing.Point(9, 88)
        Me._lblLayers_3.Name = "_lblLayers_3"
        Me._lblLayers_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_3.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_3.TabIndex = 18
        Me._lblLayers_3.Text = "Quantity"
        '
        '_lblLayers_2
        '
        Me._lblLayers_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_2, CType(2, Short))
        Me._lblLayers_2.Location = New System.Drawing.Point(8, 64)
        Me._lblLayers_2.Name = "_lblLayers_2"
        Me._lblLayers_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_2.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_2.TabIndex = 17
        Me._lblLayers_2.Text = "Description"
        '
        '_lblLayers_0
        '
        Me._lblLayers_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_0, CType(0, Short))
        Me._lblLayers_0.Location = New System.Drawing.Point(8, 16)
        Me._lblLayers_0.Name = "_lblLayers_0"
        Me._lblLayers_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_0.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_0.TabIndex = 16
        Me._lblLayers_0.Text = "Part Name"
        '
        '_lblLayers_1
        '
        Me._lblLayers_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLayers_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLayers_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLayers_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayers.SetIndex(Me._lblLayers_1, CType(1, Short))
        Me._lblLayers_1.Location = New System.Drawing.Point(8, 40)
        Me._lblLayers_1.Name = "_lblLayers_1"
        Me._lblLayers_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLayers_1.Size = New System.Drawing.Size(76, 17)
        Me._lblLayers_1.TabIndex = 15
        Me._lblLayers_1.Text = "Material"
        '
        'lblSetAsDefault
        '
        Me.lblSetAsDefault.BackColor = System.Drawing.Color.Yellow
        Me.lblSetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSetAsDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetAsDefault.ForeColor = System.Drawing.Color.Red
        Me.lblSetAsDefault.Location = New System.Drawing.Point(9, 216)
        Me.lblSetAsDefault.Name = "lblSetAsDefault"
        Me.lblSetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSetAsDefault.Size = New System.Drawing.Size(250, 52)
        Me.lblSetAsDefault.TabIndex = 14
        Me.lblSetAsDefault.Text = "Changes to layer names will not affect import function until the SET AS DEFAULT b" & _
            "utton has been clicked."
        Me.lblSetAsDefault.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DirCBWareDir
        '
        Me.DirCBWareDir.BackColor = System.Drawing.SystemColors.Window
        Me.DirCBWareDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.DirCBWareDir.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirCBWareDir.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DirCBWareDir.FormattingEnabled = True
        Me.DirCBWareDir.IntegralHeight = False
        Me.DirCBWareDir.Location = New System.Drawing.Point(8, 76)
        Me.DirCBWareDir.Name = "DirCBWareDir"
        Me.DirCBWareDir.Size = New System.Drawing.Size(193, 276)
        Me.DirCBWareDir.TabIndex = 2
        '
        'DriveCBWareDrive
        '
        Me.DriveCBWareDrive.BackColor = System.Drawing.SystemColors.Window
        Me.DriveCBWareDrive.Cursor = System.Windows.Forms.Cursors.Default
        Me.DriveCBWareDrive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DriveCBWareDrive.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DriveCBWareDrive.FormattingEnabled = True
        Me.DriveCBWareDrive.Location = New System.Drawing.Point(8, 44)
        Me.DriveCBWareDrive.Name = "DriveCBWareDrive"
        Me.DriveCBWareDrive.Size = New System.Drawing.Size(193, 21)
        Me.DriveCBWareDrive.TabIndex = 1
        '
        'lblFolder
        '
        Me.lblFolder.BackColor = System.Drawing.SystemColors.Control
        Me.lblFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolder.Location = New System.Drawing.Point(8, 4)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFolder.Size = New System.Drawing.Size(193, 41)
        Me.lblFolder.TabIndex = 0
        Me.lblFolder.Text = "Please specify the folder that contains the CabnetWare DXF files to import."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(503, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(175, 77)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(679, 360)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnImportCbwareDXFs)
        Me.Controls.Add(Me.gbImportOptions)
        Me.Controls.Add(Me.DirCBWareDir)
        Me.Controls.Add(Me.DriveCBWareDrive)
        Me.Controls.Add(Me.lblFolder)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(173, 141)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "CabnetWare Import Wizard"
        Me.gbImportOptions.ResumeLayout(False)
        Me.gbLayers.ResumeLayout(False)
        Me.gbLayers.PerformLayout()
        CType(Me.lblLayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
#End Region 
End Class
