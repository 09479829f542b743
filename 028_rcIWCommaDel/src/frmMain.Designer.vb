<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.dg = New System.Windows.Forms.DataGridView
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.gbOptions = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optMatDesc = New System.Windows.Forms.RadioButton
        Me.optMatCode = New System.Windows.Forms.RadioButton
        Me.cboSavedFormat = New System.Windows.Forms.ComboBox
        Me.lblSavedFormat = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnDeleteFormat = New System.Windows.Forms.Button
        Me.btnSaveFormat = New System.Windows.Forms.Button
        Me.gbRequiredSteps = New System.Windows.Forms.GroupBox
        Me.lblAssignHeadings = New System.Windows.Forms.Label
        Me.txtHeaderRows = New System.Windows.Forms.TextBox
        Me.lblNumHeaderRows = New System.Windows.Forms.Label
        Me.btnSelectFile = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.StatusBar1.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOptions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbRequiredSteps.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 574)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(827, 23)
        Me.ProgressBar1.TabIndex = 6
        Me.ProgressBar1.Visible = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 600)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(832, 25)
        Me.StatusBar1.TabIndex = 9
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(60, 25)
        Me._StatusBar1_Panel1.Text = "Status: "
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 25)
        Me._StatusBar1_Panel2.Text = "Data File: "
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Location = New System.Drawing.Point(12, 196)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(808, 372)
        Me.dg.TabIndex = 14
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'gbOptions
        '
        Me.gbOptions.Controls.Add(Me.GroupBox1)
        Me.gbOptions.Controls.Add(Me.cboSavedFormat)
        Me.gbOptions.Controls.Add(Me.lblSavedFormat)
        Me.gbOptions.Controls.Add(Me.btnRefresh)
        Me.gbOptions.Controls.Add(Me.btnDeleteFormat)
        Me.gbOptions.Controls.Add(Me.btnSaveFormat)
        Me.gbOptions.Location = New System.Drawing.Point(261, 12)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Size = New System.Drawing.Size(303, 178)
        Me.gbOptions.TabIndex = 16
        Me.gbOptions.TabStop = False
        Me.gbOptions.Text = "Optional Features"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optMatDesc)
        Me.GroupBox1.Controls.Add(Me.optMatCode)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 47)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Part Material Field Selection"
        '
        'optMatDesc
        '
        Me.optMatDesc.AutoSize = True
        Me.optMatDesc.Checked = True
        Me.optMatDesc.Location = New System.Drawing.Point(117, 23)
        Me.optMatDesc.Name = "optMatDesc"
        Me.optMatDesc.Size = New System.Drawing.Size(119, 18)
        Me.optMatDesc.TabIndex = 1
        Me.optMatDesc.TabStop = True
        Me.optMatDesc.Text = "Material Description"
        Me.optMatDesc.UseVisualStyleBackColor = True
        '
        'optMatCode
        '
        Me.optMatCode.AutoSize = True
        Me.optMatCode.Location = New System.Drawing.Point(13, 23)
        Me.optMatCode.Name = "optMatCode"
        Me.optMatCode.Size = New System.Drawing.Size(90, 18)
        Me.optMatCode.TabIndex = 0
        Me.optMatCode.Text = "Material Code"
        Me.optMatCode.UseVisualStyleBackColor = True
        '
        'cboSavedFormat
        '
        Me.cboSavedFormat.Enabled = False
        Me.cboSavedFormat.FormattingEnabled = True
        Me.cboSavedFormat.Location = New System.Drawing.Point(122, 19)
        Me.cboSavedFormat.Name = "cboSavedFormat"
        Me.cboSavedFormat.Size = New System.Drawing.Size(159, 22)
        Me.cboSavedFormat.TabIndex = 4
        '
        'lblSavedFormat
        '
        Me.lblSavedFormat.AutoSize = True
        Me.lblSavedFormat.Location = New System.Drawing.Point(3, 22)
        Me.lblSavedFormat.Name = "lblSavedFormat"
        Me.lblSavedFormat.Size = New System.Drawing.Size(113, 14)
        Me.lblSavedFormat.TabIndex = 3
        Me.lblSavedFormat.Text = "Select a saved format"
        '
        'btnRefresh
        '
        Me.btnRefresh.Enabled = False
        Me.btnRefresh.Location = New System.Drawing.Point(6, 145)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(275, 23)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh Data"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnDeleteFormat
        '
        Me.btnDeleteFormat.Enabled = False
        Me.btnDeleteFormat.Location = New System.Drawing.Point(6, 116)
        Me.btnDeleteFormat.Name = "btnDeleteFormat"
        Me.btnDeleteFormat.Size = New System.Drawing.Size(275, 23)
        Me.btnDeleteFormat.TabIndex = 1
        Me.btnDeleteFormat.Text = "Delete selected format"
        Me.btnDeleteFormat.UseVisualStyleBackColor = True
        '
        'btnSaveFormat
        '
        Me.btnSaveFormat.Enabled = False
        Me.btnSaveFormat.Location = New System.Drawing.Point(6, 87)
        Me.btnSaveFormat.Name = "btnSaveFormat"
        Me.btnSaveFormat.Size = New System.Drawing.Size(275, 23)
        Me.btnSaveFormat.TabIndex = 0
        Me.btnSaveFormat.Text = "Save format (header rows and column headings)"
        Me.btnSaveFormat.UseVisualStyleBackColor = True
        '
        'gbRequiredSteps
        '
        Me.gbRequiredSteps.Controls.Add(Me.lblAssignHeadings)
        Me.gbRequiredSteps.Controls.Add(Me.txtHeaderRows)
        Me.gbRequiredSteps.Controls.Add(Me.lblNumHeaderRows)
        Me.gbRequiredSteps.Controls.Add(Me.btnSelectFile)
        Me.gbRequiredSteps.Location = New System.Drawing.Point(12, 12)
        Me.gbRequiredSteps.Name = "gbRequiredSteps"
        Me.gbRequiredSteps.Size = New System.Drawing.Size(243, 135)
        Me.gbRequiredSteps.TabIndex = 17
        Me.gbRequiredSteps.TabStop = False
        Me.gbRequiredSteps.Text = "Required Steps"
        '
        'lblAssignHeadings
        '
        Me.lblAssignHeadings.AutoSize = True
        Me.lblAssignHeadings.Location = New System.Drawing.Point(6, 109)
        Me.lblAssignHeadings.Name = "lblAssignHeadings"
        Me.lblAssignHeadings.Size = New System.Drawing.Size(125, 14)
        Me.lblAssignHeadings.TabIndex = 5
        Me.lblAssignHeadings.Text = "Assign column headings"
        '
        'txtHeaderRows
        '
        Me.txtHeaderRows.Enabled = False
        Me.txtHeaderRows.Location = New System.Drawing.Point(137, 46)
        Me.txtHeaderRows.Name = "txtHeaderRows"
        Me.txtHeaderRows.Size = New System.Drawing.Size(31, 20)
        Me.txtHeaderRows.TabIndex = 4
        Me.txtHeaderRows.Text = "0"
        '
        'lblNumHeaderRows
        '
        Me.lblNumHeaderRows.AutoSize = True
        Me.lblNumHeaderRows.Location = New System.Drawing.Point(6, 49)
        Me.lblNumHeaderRows.Name = "lblNumHeaderRows"
        Me.lblNumHeaderRows.Size = New System.Drawing.Size(123, 14)
        Me.lblNumHeaderRows.TabIndex = 3
        Me.lblNumHeaderRows.Text = "Number of header rows"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Location = New System.Drawing.Point(6, 19)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(231, 23)
        Me.btnSelectFile.TabIndex = 0
        Me.btnSelectFile.Text = "Select file to import"
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Enabled = False
        Me.btnImport.Location = New System.Drawing.Point(745, 30)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 18
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(639, 107)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(181, 33)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "Modify Var to Qty Relationships"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(832, 625)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.gbRequiredSteps)
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(163, 117)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Comma Del Import Wizard"
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOptions.ResumeLayout(False)
        Me.gbOptions.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbRequiredSteps.ResumeLayout(False)
        Me.gbRequiredSteps.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbOptions As System.Windows.Forms.GroupBox
    Public WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnDeleteFormat As System.Windows.Forms.Button
    Public WithEvents btnSaveFormat As System.Windows.Forms.Button
    Public WithEvents cboSavedFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblSavedFormat As System.Windows.Forms.Label
    Friend WithEvents gbRequiredSteps As System.Windows.Forms.GroupBox
    Friend WithEvents lblAssignHeadings As System.Windows.Forms.Label
    Public WithEvents txtHeaderRows As System.Windows.Forms.TextBox
    Friend WithEvents lblNumHeaderRows As System.Windows.Forms.Label
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Public WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optMatDesc As System.Windows.Forms.RadioButton
    Friend WithEvents optMatCode As System.Windows.Forms.RadioButton
End Class
