<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGCodeScan_Auto
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblPartFolder = New System.Windows.Forms.Label
        Me.txtPartFolder = New System.Windows.Forms.TextBox
        Me.btnBrowsePart = New System.Windows.Forms.Button
        Me.lblDesignFolder = New System.Windows.Forms.Label
        Me.txtDesignFolder = New System.Windows.Forms.TextBox
        Me.btnBrowseDesign = New System.Windows.Forms.Button
        Me.lblInterval = New System.Windows.Forms.Label
        Me.nudInterval = New System.Windows.Forms.NumericUpDown
        Me.lstScan = New System.Windows.Forms.ListBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.tmScan = New System.Windows.Forms.Timer(Me.components)
        CType(Me.nudInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPartFolder
        '
        Me.lblPartFolder.Location = New System.Drawing.Point(12, 15)
        Me.lblPartFolder.Name = "lblPartFolder"
        Me.lblPartFolder.Size = New System.Drawing.Size(90, 18)
        Me.lblPartFolder.TabIndex = 0
        Me.lblPartFolder.Text = "Part folder:"
        '
        'txtPartFolder
        '
        Me.txtPartFolder.Location = New System.Drawing.Point(108, 12)
        Me.txtPartFolder.Name = "txtPartFolder"
        Me.txtPartFolder.Size = New System.Drawing.Size(330, 20)
        Me.txtPartFolder.TabIndex = 1
        '
        'btnBrowsePart
        '
        Me.btnBrowsePart.Location = New System.Drawing.Point(444, 10)
        Me.btnBrowsePart.Name = "btnBrowsePart"
        Me.btnBrowsePart.Size = New System.Drawing.Size(68, 23)
        Me.btnBrowsePart.TabIndex = 2
        Me.btnBrowsePart.Text = "Browse..."
        '
        'lblDesignFolder
        '
        Me.lblDesignFolder.Location = New System.Drawing.Point(12, 43)
        Me.lblDesignFolder.Name = "lblDesignFolder"
        Me.lblDesignFolder.Size = New System.Drawing.Size(90, 18)
        Me.lblDesignFolder.TabIndex = 3
        Me.lblDesignFolder.Text = "Design folder:"
        '
        'txtDesignFolder
        '
        Me.txtDesignFolder.Location = New System.Drawing.Point(108, 40)
        Me.txtDesignFolder.Name = "txtDesignFolder"
        Me.txtDesignFolder.Size = New System.Drawing.Size(330, 20)
        Me.txtDesignFolder.TabIndex = 4
        '
        'btnBrowseDesign
        '
        Me.btnBrowseDesign.Location = New System.Drawing.Point(444, 38)
        Me.btnBrowseDesign.Name = "btnBrowseDesign"
        Me.btnBrowseDesign.Size = New System.Drawing.Size(68, 23)
        Me.btnBrowseDesign.TabIndex = 5
        Me.btnBrowseDesign.Text = "Browse..."
        '
        'lblInterval
        '
        Me.lblInterval.Location = New System.Drawing.Point(12, 71)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(140, 18)
        Me.lblInterval.TabIndex = 6
        Me.lblInterval.Text = "Scan every (seconds):"
        '
        'nudInterval
        '
        Me.nudInterval.Location = New System.Drawing.Point(158, 68)
        Me.nudInterval.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.nudInterval.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Size = New System.Drawing.Size(70, 20)
        Me.nudInterval.TabIndex = 7
        Me.nudInterval.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'lstScan
        '
        Me.lstScan.Location = New System.Drawing.Point(12, 98)
        Me.lstScan.Name = "lstScan"
        Me.lstScan.Size = New System.Drawing.Size(500, 134)
        Me.lstScan.TabIndex = 8
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 240)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(500, 18)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.Text = "Stopped."
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(275, 264)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 10
        Me.btnStart.Text = "Start"
        '
        'btnStop
        '
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(356, 264)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 23)
        Me.btnStop.TabIndex = 11
        Me.btnStop.Text = "Stop"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(437, 264)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        '
        'frmGCodeScan_Auto
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(524, 299)
        Me.Controls.Add(Me.lblPartFolder)
        Me.Controls.Add(Me.txtPartFolder)
        Me.Controls.Add(Me.btnBrowsePart)
        Me.Controls.Add(Me.lblDesignFolder)
        Me.Controls.Add(Me.txtDesignFolder)
        Me.Controls.Add(Me.btnBrowseDesign)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.nudInterval)
        Me.Controls.Add(Me.lstScan)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGCodeScan_Auto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Automatic G-Code Scanner"
        CType(Me.nudInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPartFolder As System.Windows.Forms.Label
    Friend WithEvents txtPartFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowsePart As System.Windows.Forms.Button
    Friend WithEvents lblDesignFolder As System.Windows.Forms.Label
    Friend WithEvents txtDesignFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseDesign As System.Windows.Forms.Button
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents nudInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lstScan As System.Windows.Forms.ListBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents tmScan As System.Windows.Forms.Timer
End Class
