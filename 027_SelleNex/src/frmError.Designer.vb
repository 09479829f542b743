<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmError))
        Me.gbErrorInfo = New System.Windows.Forms.GroupBox()
        Me.lblLineNum = New System.Windows.Forms.Label()
        Me.lblLineNoLabel = New System.Windows.Forms.Label()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.lblModuleLabel = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblMessageLabel = New System.Windows.Forms.Label()
        Me.lblRCIMError1 = New System.Windows.Forms.Label()
        Me.lblRCIMError2 = New System.Windows.Forms.Label()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.lblFullErrorMessage = New System.Windows.Forms.Label()
        Me.gbEmailOptions = New System.Windows.Forms.GroupBox()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.lblDisclaimer = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.gbErrorInfo.SuspendLayout()
        Me.gbEmailOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbErrorInfo
        '
        Me.gbErrorInfo.Controls.Add(Me.txtMessage)
        Me.gbErrorInfo.Controls.Add(Me.lblLineNum)
        Me.gbErrorInfo.Controls.Add(Me.lblLineNoLabel)
        Me.gbErrorInfo.Controls.Add(Me.lblModule)
        Me.gbErrorInfo.Controls.Add(Me.lblModuleLabel)
        Me.gbErrorInfo.Controls.Add(Me.lblMessage)
        Me.gbErrorInfo.Controls.Add(Me.lblMessageLabel)
        Me.gbErrorInfo.Location = New System.Drawing.Point(12, 106)
        Me.gbErrorInfo.Name = "gbErrorInfo"
        Me.gbErrorInfo.Size = New System.Drawing.Size(402, 145)
        Me.gbErrorInfo.TabIndex = 1
        Me.gbErrorInfo.TabStop = False
        Me.gbErrorInfo.Text = "Generated Error Information"
        '
        'lblLineNum
        '
        Me.lblLineNum.BackColor = System.Drawing.Color.White
        Me.lblLineNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLineNum.Location = New System.Drawing.Point(67, 105)
        Me.lblLineNum.Name = "lblLineNum"
        Me.lblLineNum.Size = New System.Drawing.Size(329, 23)
        Me.lblLineNum.TabIndex = 5
        Me.lblLineNum.Text = "lblLineNum"
        '
        'lblLineNoLabel
        '
        Me.lblLineNoLabel.AutoSize = True
        Me.lblLineNoLabel.Location = New System.Drawing.Point(11, 106)
        Me.lblLineNoLabel.Name = "lblLineNoLabel"
        Me.lblLineNoLabel.Size = New System.Drawing.Size(37, 13)
        Me.lblLineNoLabel.TabIndex = 4
        Me.lblLineNoLabel.Text = "Line #"
        '
        'lblModule
        '
        Me.lblModule.BackColor = System.Drawing.Color.White
        Me.lblModule.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModule.Location = New System.Drawing.Point(67, 72)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(329, 23)
        Me.lblModule.TabIndex = 3
        Me.lblModule.Text = "lblModule"
        '
        'lblModuleLabel
        '
        Me.lblModuleLabel.AutoSize = True
        Me.lblModuleLabel.Location = New System.Drawing.Point(11, 73)
        Me.lblModuleLabel.Name = "lblModuleLabel"
        Me.lblModuleLabel.Size = New System.Drawing.Size(42, 13)
        Me.lblModuleLabel.TabIndex = 2
        Me.lblModuleLabel.Text = "Module"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.White
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Location = New System.Drawing.Point(67, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(329, 44)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "lblMessage"
        '
        'lblMessageLabel
        '
        Me.lblMessageLabel.AutoSize = True
        Me.lblMessageLabel.Location = New System.Drawing.Point(11, 17)
        Me.lblMessageLabel.Name = "lblMessageLabel"
        Me.lblMessageLabel.Size = New System.Drawing.Size(50, 13)
        Me.lblMessageLabel.TabIndex = 0
        Me.lblMessageLabel.Text = "Message"
        '
        'lblRCIMError1
        '
        Me.lblRCIMError1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRCIMError1.ForeColor = System.Drawing.Color.Black
        Me.lblRCIMError1.Location = New System.Drawing.Point(9, 9)
        Me.lblRCIMError1.Name = "lblRCIMError1"
        Me.lblRCIMError1.Size = New System.Drawing.Size(405, 23)
        Me.lblRCIMError1.TabIndex = 0
        Me.lblRCIMError1.Text = "Router-SELTEVIA Automation Suite has generated an error"
        Me.lblRCIMError1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRCIMError2
        '
        Me.lblRCIMError2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRCIMError2.ForeColor = System.Drawing.Color.Black
        Me.lblRCIMError2.Location = New System.Drawing.Point(12, 52)
        Me.lblRCIMError2.Name = "lblRCIMError2"
        Me.lblRCIMError2.Size = New System.Drawing.Size(402, 35)
        Me.lblRCIMError2.TabIndex = 1
        Me.lblRCIMError2.Text = "Please record the information below and have it available for Technical Support."
        Me.lblRCIMError2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Location = New System.Drawing.Point(258, 434)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy.TabIndex = 2
        Me.btnCopy.Text = "Copy Error"
        Me.ToolTip1.SetToolTip(Me.btnCopy, "Allows you to paste the error into an email or other document")
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(339, 434)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnEmail
        '
        Me.btnEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmail.Location = New System.Drawing.Point(177, 434)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(75, 23)
        Me.btnEmail.TabIndex = 4
        Me.btnEmail.Text = "Email Error"
        Me.ToolTip1.SetToolTip(Me.btnEmail, "Email this error to Technical Support")
        Me.btnEmail.UseVisualStyleBackColor = True
        '
        'lblFullErrorMessage
        '
        Me.lblFullErrorMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFullErrorMessage.AutoSize = True
        Me.lblFullErrorMessage.Location = New System.Drawing.Point(34, 444)
        Me.lblFullErrorMessage.Name = "lblFullErrorMessage"
        Me.lblFullErrorMessage.Size = New System.Drawing.Size(98, 13)
        Me.lblFullErrorMessage.TabIndex = 5
        Me.lblFullErrorMessage.Text = "lblFullErrorMessage"
        Me.lblFullErrorMessage.Visible = False
        '
        'gbEmailOptions
        '
        Me.gbEmailOptions.Controls.Add(Me.txtInfo)
        Me.gbEmailOptions.Controls.Add(Me.txtEmailAddress)
        Me.gbEmailOptions.Controls.Add(Me.Label3)
        Me.gbEmailOptions.Controls.Add(Me.lblEmailAddress)
        Me.gbEmailOptions.Controls.Add(Me.lblDisclaimer)
        Me.gbEmailOptions.Location = New System.Drawing.Point(12, 257)
        Me.gbEmailOptions.Name = "gbEmailOptions"
        Me.gbEmailOptions.Size = New System.Drawing.Size(402, 171)
        Me.gbEmailOptions.TabIndex = 6
        Me.gbEmailOptions.TabStop = False
        Me.gbEmailOptions.Text = "Email Options"
        '
        'txtInfo
        '
        Me.txtInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInfo.Location = New System.Drawing.Point(125, 76)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Size = New System.Drawing.Size(271, 89)
        Me.txtInfo.TabIndex = 4
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailAddress.Location = New System.Drawing.Point(125, 50)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(271, 20)
        Me.txtEmailAddress.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Additional Information"
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.Location = New System.Drawing.Point(11, 53)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(98, 13)
        Me.lblEmailAddress.TabIndex = 1
        Me.lblEmailAddress.Text = "Your Email Address"
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.Location = New System.Drawing.Point(11, 16)
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.Size = New System.Drawing.Size(385, 37)
        Me.lblDisclaimer.TabIndex = 0
        Me.lblDisclaimer.Text = "Emailing this Error Report does not guarantee a response.  To have the error logge" & _
            "d into our system, you must contact Technical Support."
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(67, 16)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(329, 44)
        Me.txtMessage.TabIndex = 6
        '
        'frmError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(426, 463)
        Me.Controls.Add(Me.gbEmailOptions)
        Me.Controls.Add(Me.lblFullErrorMessage)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.lblRCIMError1)
        Me.Controls.Add(Me.lblRCIMError2)
        Me.Controls.Add(Me.gbErrorInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Error Report"
        Me.gbErrorInfo.ResumeLayout(False)
        Me.gbErrorInfo.PerformLayout()
        Me.gbEmailOptions.ResumeLayout(False)
        Me.gbEmailOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbErrorInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblRCIMError2 As System.Windows.Forms.Label
    Friend WithEvents lblRCIMError1 As System.Windows.Forms.Label
    Friend WithEvents lblLineNum As System.Windows.Forms.Label
    Friend WithEvents lblLineNoLabel As System.Windows.Forms.Label
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents lblModuleLabel As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblMessageLabel As System.Windows.Forms.Label
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents lblFullErrorMessage As System.Windows.Forms.Label
    Friend WithEvents gbEmailOptions As System.Windows.Forms.GroupBox
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents lblDisclaimer As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
End Class
