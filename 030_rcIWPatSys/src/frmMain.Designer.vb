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
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.optNewVersion = New System.Windows.Forms.RadioButton
        Me.optOldVersion = New System.Windows.Forms.RadioButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnSelect = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkIncludeImportGrain = New System.Windows.Forms.CheckBox
        Me.chkXYDim = New System.Windows.Forms.CheckBox
        Me.Frame1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optNewVersion)
        Me.Frame1.Controls.Add(Me.optOldVersion)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 44)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(147, 67)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Version"
        '
        'optNewVersion
        '
        Me.optNewVersion.AutoSize = True
        Me.optNewVersion.Location = New System.Drawing.Point(8, 43)
        Me.optNewVersion.Name = "optNewVersion"
        Me.optNewVersion.Size = New System.Drawing.Size(124, 18)
        Me.optNewVersion.TabIndex = 6
        Me.optNewVersion.TabStop = True
        Me.optNewVersion.Text = "Version 5 and better"
        Me.optNewVersion.UseVisualStyleBackColor = True
        '
        'optOldVersion
        '
        Me.optOldVersion.AutoSize = True
        Me.optOldVersion.Location = New System.Drawing.Point(8, 19)
        Me.optOldVersion.Name = "optOldVersion"
        Me.optOldVersion.Size = New System.Drawing.Size(109, 18)
        Me.optOldVersion.TabIndex = 5
        Me.optOldVersion.TabStop = True
        Me.optOldVersion.Text = "Version prior to 5"
        Me.optOldVersion.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(16, 12)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(147, 23)
        Me.btnSelect.TabIndex = 7
        Me.btnSelect.Text = "Select data file"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(169, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(207, 77)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'chkIncludeImportGrain
        '
        Me.chkIncludeImportGrain.AutoSize = True
        Me.chkIncludeImportGrain.Location = New System.Drawing.Point(16, 117)
        Me.chkIncludeImportGrain.Name = "chkIncludeImportGrain"
        Me.chkIncludeImportGrain.Size = New System.Drawing.Size(226, 18)
        Me.chkIncludeImportGrain.TabIndex = 9
        Me.chkIncludeImportGrain.Text = "Use the grain property from the import file"
        Me.chkIncludeImportGrain.UseVisualStyleBackColor = True
        '
        'chkXYDim
        '
        Me.chkXYDim.AutoSize = True
        Me.chkXYDim.Location = New System.Drawing.Point(16, 141)
        Me.chkXYDim.Name = "chkXYDim"
        Me.chkXYDim.Size = New System.Drawing.Size(198, 18)
        Me.chkXYDim.TabIndex = 10
        Me.chkXYDim.Text = "Add X and Y Dim to Last Label Field"
        Me.chkXYDim.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(387, 171)
        Me.Controls.Add(Me.chkXYDim)
        Me.Controls.Add(Me.chkIncludeImportGrain)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(415, 327)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pattern Systems Import Wizard"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents optNewVersion As System.Windows.Forms.RadioButton
    Friend WithEvents optOldVersion As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkIncludeImportGrain As System.Windows.Forms.CheckBox
    Friend WithEvents chkXYDim As System.Windows.Forms.CheckBox
#End Region
End Class
