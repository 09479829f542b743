<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class x_frmTokenMissingWarning
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSerial = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLock = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdRetrieve = New System.Windows.Forms.Button()
        Me.cmdManualInstall = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblSerial
        '
        Me.lblSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblSerial.Location = New System.Drawing.Point(89, 115)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(382, 21)
        Me.lblSerial.TabIndex = 2
        Me.lblSerial.Text = "Product Serial Number: ~~Serial~~"
        '
        'lblLock
        '
        Me.lblLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblLock.Location = New System.Drawing.Point(89, 142)
        Me.lblLock.Name = "lblLock"
        Me.lblLock.Size = New System.Drawing.Size(312, 21)
        Me.lblLock.TabIndex = 3
        Me.lblLock.Text = "Hardware Lock Serial Number: ~~HL~~"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(40, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(482, 102)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "The security token for this software is missing. Your software is not able to run" & _
    " without it. You can either locate it and move it to it's proper location or you" & _
    " can call BraviNor and seek assistance."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdRetrieve
        '
        Me.cmdRetrieve.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRetrieve.Image = My.Resources.Resources.My_Downloads
        Me.cmdRetrieve.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRetrieve.Location = New System.Drawing.Point(12, 309)
        Me.cmdRetrieve.Name = "cmdRetrieve"
        Me.cmdRetrieve.Size = New System.Drawing.Size(236, 45)
        Me.cmdRetrieve.TabIndex = 8
        Me.cmdRetrieve.Text = "Retrieve from Auth Server"
        Me.cmdRetrieve.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRetrieve.UseVisualStyleBackColor = True
        '
        'cmdManualInstall
        '
        Me.cmdManualInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdManualInstall.Image = My.Resources.Resources.Archive
        Me.cmdManualInstall.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdManualInstall.Location = New System.Drawing.Point(12, 258)
        Me.cmdManualInstall.Name = "cmdManualInstall"
        Me.cmdManualInstall.Size = New System.Drawing.Size(236, 45)
        Me.cmdManualInstall.TabIndex = 6
        Me.cmdManualInstall.Text = "Manually install token"
        Me.cmdManualInstall.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdManualInstall.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Image = My.Resources.Resources.Program_Files
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(471, 309)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(97, 45)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'x_frmTokenMissingWarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 366)
        Me.Controls.Add(Me.cmdRetrieve)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmdManualInstall)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblLock)
        Me.Controls.Add(Me.lblSerial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "x_frmTokenMissingWarning"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Number Authorization Expiring"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSerial As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLock As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdManualInstall As System.Windows.Forms.Button
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdRetrieve As System.Windows.Forms.Button
End Class
