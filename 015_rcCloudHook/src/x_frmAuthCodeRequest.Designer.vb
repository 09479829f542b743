<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class x_frmAuthCodeRequest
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblAuthText = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCypherCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdAuthenticate = New System.Windows.Forms.Button()
        Me.cmdSkip = New System.Windows.Forms.Button()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtAuthCode = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.SuspendLayout()
        '
        'lblAuthText
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.lblAuthText.Appearance = Appearance1
        Me.lblAuthText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblAuthText.Location = New System.Drawing.Point(26, 23)
        Me.lblAuthText.Name = "lblAuthText"
        Me.lblAuthText.Size = New System.Drawing.Size(303, 72)
        Me.lblAuthText.TabIndex = 3
        Me.lblAuthText.Text = "An attempt to authenticate this seat of Router-SELTEVIA with the SELTEVIA-TECH.COM authentic" & _
            "ation server failed, most likely due to connection problems. "
        '
        'UltraLabel1
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance3
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel1.Location = New System.Drawing.Point(26, 101)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(303, 58)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "Authentication can be done via phone. Please have the following key code availabl" & _
            "e when calling."
        '
        'lblCypherCode
        '
        Appearance4.TextHAlignAsString = "Center"
        Me.lblCypherCode.Appearance = Appearance4
        Me.lblCypherCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblCypherCode.Location = New System.Drawing.Point(26, 154)
        Me.lblCypherCode.Name = "lblCypherCode"
        Me.lblCypherCode.Size = New System.Drawing.Size(303, 32)
        Me.lblCypherCode.TabIndex = 5
        Me.lblCypherCode.Text = "xxxxx"
        '
        'cmdAuthenticate
        '
        Me.cmdAuthenticate.Location = New System.Drawing.Point(162, 276)
        Me.cmdAuthenticate.Name = "cmdAuthenticate"
        Me.cmdAuthenticate.Size = New System.Drawing.Size(95, 29)
        Me.cmdAuthenticate.TabIndex = 1
        Me.cmdAuthenticate.Text = "Authenticate"
        Me.cmdAuthenticate.UseVisualStyleBackColor = True
        '
        'cmdSkip
        '
        Me.cmdSkip.Location = New System.Drawing.Point(263, 276)
        Me.cmdSkip.Name = "cmdSkip"
        Me.cmdSkip.Size = New System.Drawing.Size(95, 29)
        Me.cmdSkip.TabIndex = 2
        Me.cmdSkip.Text = "Skip"
        Me.cmdSkip.UseVisualStyleBackColor = True
        '
        'UltraLabel2
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.UltraLabel2.Location = New System.Drawing.Point(26, 192)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(303, 37)
        Me.UltraLabel2.TabIndex = 6
        Me.UltraLabel2.Text = "Please enter the authentication code given to you over the phone."
        '
        'txtAuthCode
        '
        Me.txtAuthCode.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Number
        Me.txtAuthCode.InputMask = "###-###-###-###-###-###-###"
        Me.txtAuthCode.Location = New System.Drawing.Point(91, 235)
        Me.txtAuthCode.Name = "txtAuthCode"
        Me.txtAuthCode.Size = New System.Drawing.Size(176, 20)
        Me.txtAuthCode.TabIndex = 0
        Me.txtAuthCode.Text = "UltraMaskedEdit1"
        '
        'x_frmAuthCodeRequest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 317)
        Me.Controls.Add(Me.txtAuthCode)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.cmdSkip)
        Me.Controls.Add(Me.cmdAuthenticate)
        Me.Controls.Add(Me.lblCypherCode)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.lblAuthText)
        Me.Name = "x_frmAuthCodeRequest"
        Me.Text = "Software Authentication Process"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblAuthText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCypherCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAuthenticate As System.Windows.Forms.Button
    Friend WithEvents cmdSkip As System.Windows.Forms.Button
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAuthCode As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
End Class
