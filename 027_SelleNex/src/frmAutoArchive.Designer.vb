<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoArchive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoArchive))
        Me.lblBackup = New System.Windows.Forms.Label()
        Me.lblCompress = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.pbCompress = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'lblBackup
        '
        Me.lblBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBackup.Location = New System.Drawing.Point(12, 7)
        Me.lblBackup.Name = "lblBackup"
        Me.lblBackup.Size = New System.Drawing.Size(268, 23)
        Me.lblBackup.TabIndex = 1
        Me.lblBackup.Text = "Backing up the database folder"
        Me.lblBackup.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCompress
        '
        Me.lblCompress.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompress.Location = New System.Drawing.Point(12, 62)
        Me.lblCompress.Name = "lblCompress"
        Me.lblCompress.Size = New System.Drawing.Size(268, 29)
        Me.lblCompress.TabIndex = 2
        Me.lblCompress.Text = "Compressing Databases"
        Me.lblCompress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 30)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(268, 15)
        Me.ProgressBar1.TabIndex = 3
        '
        'pbCompress
        '
        Me.pbCompress.Location = New System.Drawing.Point(12, 85)
        Me.pbCompress.Name = "pbCompress"
        Me.pbCompress.Size = New System.Drawing.Size(268, 15)
        Me.pbCompress.TabIndex = 4
        '
        'frmAutoArchive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 115)
        Me.Controls.Add(Me.pbCompress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblCompress)
        Me.Controls.Add(Me.lblBackup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAutoArchive"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Daily Database Backup"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBackup As System.Windows.Forms.Label
    Friend WithEvents lblCompress As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pbCompress As System.Windows.Forms.ProgressBar
End Class
