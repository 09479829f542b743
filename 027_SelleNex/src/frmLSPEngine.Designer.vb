<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLSPEngine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLSPEngine))
        Me.lstEntries = New System.Windows.Forms.ListBox()
        Me.lblJobType = New System.Windows.Forms.Label()
        Me.lblJobName = New System.Windows.Forms.Label()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.txtJobType = New System.Windows.Forms.TextBox()
        Me.txtCount = New System.Windows.Forms.TextBox()
        Me.lblStartTimeLabel = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnOpenResultsFolder = New System.Windows.Forms.Button()
        Me.lblTraceWindow = New System.Windows.Forms.Label()
        Me.txtStatusBox = New System.Windows.Forms.TextBox()
        Me.tmFinishJob = New System.Windows.Forms.Timer(Me.components)
        Me.tmModeMacro = New System.Windows.Forms.Timer(Me.components)
        Me.tmBatchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmKillAcad = New System.Windows.Forms.Timer(Me.components)
        Me.tmACADEventTimer = New System.Windows.Forms.Timer(Me.components)
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.dgEntries = New System.Windows.Forms.DataGridView()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tmDuration = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstEntries
        '
        Me.lstEntries.FormattingEnabled = True
        Me.lstEntries.Location = New System.Drawing.Point(3, 52)
        Me.lstEntries.Name = "lstEntries"
        Me.lstEntries.Size = New System.Drawing.Size(662, 264)
        Me.lstEntries.TabIndex = 0
        '
        'lblJobType
        '
        Me.lblJobType.Location = New System.Drawing.Point(231, 10)
        Me.lblJobType.Name = "lblJobType"
        Me.lblJobType.Size = New System.Drawing.Size(215, 13)
        Me.lblJobType.TabIndex = 3
        Me.lblJobType.Text = "Job Type"
        Me.lblJobType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblJobName
        '
        Me.lblJobName.Location = New System.Drawing.Point(13, 9)
        Me.lblJobName.Name = "lblJobName"
        Me.lblJobName.Size = New System.Drawing.Size(215, 13)
        Me.lblJobName.TabIndex = 4
        Me.lblJobName.Text = "Job Name"
        Me.lblJobName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(15, 26)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(213, 20)
        Me.txtJobName.TabIndex = 5
        '
        'txtJobType
        '
        Me.txtJobType.Location = New System.Drawing.Point(234, 26)
        Me.txtJobType.Name = "txtJobType"
        Me.txtJobType.Size = New System.Drawing.Size(213, 20)
        Me.txtJobType.TabIndex = 6
        '
        'txtCount
        '
        Me.txtCount.Location = New System.Drawing.Point(453, 26)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.Size = New System.Drawing.Size(100, 20)
        Me.txtCount.TabIndex = 7
        '
        'lblStartTimeLabel
        '
        Me.lblStartTimeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartTimeLabel.Location = New System.Drawing.Point(63, 317)
        Me.lblStartTimeLabel.Name = "lblStartTimeLabel"
        Me.lblStartTimeLabel.Size = New System.Drawing.Size(168, 20)
        Me.lblStartTimeLabel.TabIndex = 8
        Me.lblStartTimeLabel.Text = "Start Time"
        Me.lblStartTimeLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(196, 393)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(122, 23)
        Me.btnOk.TabIndex = 13
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnOpenResultsFolder
        '
        Me.btnOpenResultsFolder.Enabled = False
        Me.btnOpenResultsFolder.Location = New System.Drawing.Point(381, 393)
        Me.btnOpenResultsFolder.Name = "btnOpenResultsFolder"
        Me.btnOpenResultsFolder.Size = New System.Drawing.Size(122, 23)
        Me.btnOpenResultsFolder.TabIndex = 14
        Me.btnOpenResultsFolder.Text = "Open Results Folder"
        Me.btnOpenResultsFolder.UseVisualStyleBackColor = True
        '
        'lblTraceWindow
        '
        Me.lblTraceWindow.Location = New System.Drawing.Point(3, 428)
        Me.lblTraceWindow.Name = "lblTraceWindow"
        Me.lblTraceWindow.Size = New System.Drawing.Size(662, 13)
        Me.lblTraceWindow.TabIndex = 15
        Me.lblTraceWindow.Text = "Trace Window"
        Me.lblTraceWindow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtStatusBox
        '
        Me.txtStatusBox.Location = New System.Drawing.Point(3, 444)
        Me.txtStatusBox.Multiline = True
        Me.txtStatusBox.Name = "txtStatusBox"
        Me.txtStatusBox.Size = New System.Drawing.Size(662, 115)
        Me.txtStatusBox.TabIndex = 16
        '
        'tmFinishJob
        '
        '
        'tmModeMacro
        '
        '
        'tmBatchTimer
        '
        '
        'tmKillAcad
        '
        '
        'tmACADEventTimer
        '
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(62, 367)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(553, 20)
        Me.txtStatus.TabIndex = 19
        '
        'dgEntries
        '
        Me.dgEntries.AllowUserToResizeRows = False
        Me.dgEntries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgEntries.Location = New System.Drawing.Point(3, 52)
        Me.dgEntries.Name = "dgEntries"
        Me.dgEntries.Size = New System.Drawing.Size(662, 264)
        Me.dgEntries.TabIndex = 20
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(540, 393)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 23)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblStartTime
        '
        Me.lblStartTime.BackColor = System.Drawing.Color.Black
        Me.lblStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblStartTime.Location = New System.Drawing.Point(62, 337)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(169, 27)
        Me.lblStartTime.TabIndex = 17
        Me.lblStartTime.Text = "lblStartTime"
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndTime
        '
        Me.lblEndTime.BackColor = System.Drawing.Color.Black
        Me.lblEndTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblEndTime.Location = New System.Drawing.Point(252, 339)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(169, 27)
        Me.lblEndTime.TabIndex = 23
        Me.lblEndTime.Text = "00:00:00"
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(253, 319)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 20)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "End Time"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDuration
        '
        Me.lblDuration.BackColor = System.Drawing.Color.Black
        Me.lblDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.ForeColor = System.Drawing.Color.Cyan
        Me.lblDuration.Location = New System.Drawing.Point(427, 339)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(230, 27)
        Me.lblDuration.TabIndex = 25
        Me.lblDuration.Text = "0 minutes, 0 seconds"
        Me.lblDuration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(428, 319)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 20)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Total Run Time"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tmDuration
        '
        Me.tmDuration.Interval = 10000
        '
        'frmLSPEngine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 567)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblEndTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgEntries)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStartTime)
        Me.Controls.Add(Me.txtStatusBox)
        Me.Controls.Add(Me.lblTraceWindow)
        Me.Controls.Add(Me.btnOpenResultsFolder)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblStartTimeLabel)
        Me.Controls.Add(Me.txtCount)
        Me.Controls.Add(Me.txtJobType)
        Me.Controls.Add(Me.txtJobName)
        Me.Controls.Add(Me.lblJobName)
        Me.Controls.Add(Me.lblJobType)
        Me.Controls.Add(Me.lstEntries)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLSPEngine"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JalreMex Automation Job Status"
        CType(Me.dgEntries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstEntries As System.Windows.Forms.ListBox
    Friend WithEvents lblJobType As System.Windows.Forms.Label
    Friend WithEvents lblJobName As System.Windows.Forms.Label
    Friend WithEvents txtJobName As System.Windows.Forms.TextBox
    Friend WithEvents txtJobType As System.Windows.Forms.TextBox
    Friend WithEvents txtCount As System.Windows.Forms.TextBox
    Friend WithEvents lblStartTimeLabel As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnOpenResultsFolder As System.Windows.Forms.Button
    Friend WithEvents lblTraceWindow As System.Windows.Forms.Label
    Friend WithEvents txtStatusBox As System.Windows.Forms.TextBox
    Friend WithEvents tmFinishJob As System.Windows.Forms.Timer
    Friend WithEvents tmModeMacro As System.Windows.Forms.Timer
    Friend WithEvents tmBatchTimer As System.Windows.Forms.Timer
    Friend WithEvents tmKillAcad As System.Windows.Forms.Timer
    Friend WithEvents tmACADEventTimer As System.Windows.Forms.Timer
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents dgEntries As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tmDuration As System.Windows.Forms.Timer
End Class
