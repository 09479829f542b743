<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMessage))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblFewMinutes = New System.Windows.Forms.Label()
        Me.btnSelectCorrectPost = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(24, 29)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(60, 13)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "lblMessage"
        '
        'lblFewMinutes
        '
        Me.lblFewMinutes.AutoSize = True
        Me.lblFewMinutes.Location = New System.Drawing.Point(24, 84)
        Me.lblFewMinutes.Name = "lblFewMinutes"
        Me.lblFewMinutes.Size = New System.Drawing.Size(150, 13)
        Me.lblFewMinutes.TabIndex = 1
        Me.lblFewMinutes.Text = "This may take a few minutes..."
        '
        'btnSelectCorrectPost
        '
        Me.btnSelectCorrectPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectCorrectPost.AutoSize = True
        Me.btnSelectCorrectPost.Location = New System.Drawing.Point(223, 143)
        Me.btnSelectCorrectPost.Name = "btnSelectCorrectPost"
        Me.btnSelectCorrectPost.Size = New System.Drawing.Size(47, 23)
        Me.btnSelectCorrectPost.TabIndex = 2
        Me.btnSelectCorrectPost.Text = "Select"
        Me.btnSelectCorrectPost.UseVisualStyleBackColor = True
        Me.btnSelectCorrectPost.Visible = False
        '
        'frmMainMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(282, 178)
        Me.Controls.Add(Me.btnSelectCorrectPost)
        Me.Controls.Add(Me.lblFewMinutes)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Router-SELTEVIA Automaiton Suite"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblFewMinutes As System.Windows.Forms.Label
    Friend WithEvents btnSelectCorrectPost As System.Windows.Forms.Button
End Class
