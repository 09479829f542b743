<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class x_TokenDiagnostic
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
        Me.txtSerial = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProgramID = New System.Windows.Forms.TextBox()
        Me.chkDisabled = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkPerpetual = New System.Windows.Forms.CheckBox()
        Me.dtEndDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNoContactLimit = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtContactInterval = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dtLastContactDate = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDaysSinceContact = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkAnchored = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtLockSerial = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDateStamp = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtBackwards = New System.Windows.Forms.TextBox()
        Me.txtFailedAttempts = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtSerial
        '
        Me.txtSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSerial.Enabled = False
        Me.txtSerial.Location = New System.Drawing.Point(177, 23)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(171, 20)
        Me.txtSerial.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Serial #"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Program ID"
        '
        'txtProgramID
        '
        Me.txtProgramID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProgramID.Enabled = False
        Me.txtProgramID.Location = New System.Drawing.Point(177, 49)
        Me.txtProgramID.Name = "txtProgramID"
        Me.txtProgramID.Size = New System.Drawing.Size(171, 20)
        Me.txtProgramID.TabIndex = 2
        '
        'chkDisabled
        '
        Me.chkDisabled.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDisabled.AutoSize = True
        Me.chkDisabled.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDisabled.Enabled = False
        Me.chkDisabled.Location = New System.Drawing.Point(177, 75)
        Me.chkDisabled.Name = "chkDisabled"
        Me.chkDisabled.Size = New System.Drawing.Size(15, 14)
        Me.chkDisabled.TabIndex = 4
        Me.chkDisabled.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Disabled"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Perpetual"
        '
        'chkPerpetual
        '
        Me.chkPerpetual.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPerpetual.AutoSize = True
        Me.chkPerpetual.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPerpetual.Enabled = False
        Me.chkPerpetual.Location = New System.Drawing.Point(177, 98)
        Me.chkPerpetual.Name = "chkPerpetual"
        Me.chkPerpetual.Size = New System.Drawing.Size(15, 14)
        Me.chkPerpetual.TabIndex = 6
        Me.chkPerpetual.UseVisualStyleBackColor = True
        '
        'dtEndDate
        '
        Me.dtEndDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtEndDate.Enabled = False
        Me.dtEndDate.Location = New System.Drawing.Point(177, 118)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.Size = New System.Drawing.Size(195, 20)
        Me.dtEndDate.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Deactivate Date"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 150)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Start Date"
        '
        'dtStartDate
        '
        Me.dtStartDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtStartDate.Enabled = False
        Me.dtStartDate.Location = New System.Drawing.Point(177, 144)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(195, 20)
        Me.dtStartDate.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 376)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "No Contact Limit"
        '
        'txtNoContactLimit
        '
        Me.txtNoContactLimit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNoContactLimit.Enabled = False
        Me.txtNoContactLimit.Location = New System.Drawing.Point(177, 375)
        Me.txtNoContactLimit.Name = "txtNoContactLimit"
        Me.txtNoContactLimit.Size = New System.Drawing.Size(171, 20)
        Me.txtNoContactLimit.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Contact Interval"
        '
        'txtContactInterval
        '
        Me.txtContactInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContactInterval.Enabled = False
        Me.txtContactInterval.Location = New System.Drawing.Point(177, 170)
        Me.txtContactInterval.Name = "txtContactInterval"
        Me.txtContactInterval.Size = New System.Drawing.Size(171, 20)
        Me.txtContactInterval.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 202)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Last Contact Date"
        '
        'dtLastContactDate
        '
        Me.dtLastContactDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtLastContactDate.Enabled = False
        Me.dtLastContactDate.Location = New System.Drawing.Point(177, 196)
        Me.dtLastContactDate.Name = "dtLastContactDate"
        Me.dtLastContactDate.Size = New System.Drawing.Size(195, 20)
        Me.dtLastContactDate.TabIndex = 16
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 223)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Days Since Last Contact"
        '
        'txtDaysSinceContact
        '
        Me.txtDaysSinceContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDaysSinceContact.Enabled = False
        Me.txtDaysSinceContact.Location = New System.Drawing.Point(177, 222)
        Me.txtDaysSinceContact.Name = "txtDaysSinceContact"
        Me.txtDaysSinceContact.Size = New System.Drawing.Size(171, 20)
        Me.txtDaysSinceContact.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Anchored"
        '
        'chkAnchored
        '
        Me.chkAnchored.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAnchored.AutoSize = True
        Me.chkAnchored.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAnchored.Enabled = False
        Me.chkAnchored.Location = New System.Drawing.Point(177, 248)
        Me.chkAnchored.Name = "chkAnchored"
        Me.chkAnchored.Size = New System.Drawing.Size(15, 14)
        Me.chkAnchored.TabIndex = 20
        Me.chkAnchored.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 269)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Lock Serial"
        '
        'txtLockSerial
        '
        Me.txtLockSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLockSerial.Enabled = False
        Me.txtLockSerial.Location = New System.Drawing.Point(177, 268)
        Me.txtLockSerial.Name = "txtLockSerial"
        Me.txtLockSerial.Size = New System.Drawing.Size(171, 20)
        Me.txtLockSerial.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 298)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Date Stamp"
        '
        'txtDateStamp
        '
        Me.txtDateStamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDateStamp.Enabled = False
        Me.txtDateStamp.Location = New System.Drawing.Point(177, 295)
        Me.txtDateStamp.Name = "txtDateStamp"
        Me.txtDateStamp.Size = New System.Drawing.Size(171, 20)
        Me.txtDateStamp.TabIndex = 24
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(322, 449)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 28)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 326)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 13)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Backwards time changes"
        '
        'txtBackwards
        '
        Me.txtBackwards.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackwards.Enabled = False
        Me.txtBackwards.Location = New System.Drawing.Point(177, 323)
        Me.txtBackwards.Name = "txtBackwards"
        Me.txtBackwards.Size = New System.Drawing.Size(171, 20)
        Me.txtBackwards.TabIndex = 28
        '
        'txtFailedAttempts
        '
        Me.txtFailedAttempts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFailedAttempts.Enabled = False
        Me.txtFailedAttempts.Location = New System.Drawing.Point(177, 349)
        Me.txtFailedAttempts.Name = "txtFailedAttempts"
        Me.txtFailedAttempts.Size = New System.Drawing.Size(171, 20)
        Me.txtFailedAttempts.TabIndex = 30
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 352)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(136, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Failed Connection Attempts"
        '
        'x_TokenDiagnostic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 489)
        Me.Controls.Add(Me.txtFailedAttempts)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtBackwards)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtDateStamp)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtLockSerial)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chkAnchored)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDaysSinceContact)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.dtLastContactDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtContactInterval)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtNoContactLimit)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.dtStartDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dtEndDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkPerpetual)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkDisabled)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtProgramID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSerial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "x_TokenDiagnostic"
        Me.Text = "Token Diagnostic Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSerial As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtProgramID As System.Windows.Forms.TextBox
    Friend WithEvents chkDisabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkPerpetual As System.Windows.Forms.CheckBox
    Friend WithEvents dtEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNoContactLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtContactInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtLastContactDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDaysSinceContact As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkAnchored As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtLockSerial As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDateStamp As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtBackwards As System.Windows.Forms.TextBox
    Friend WithEvents txtFailedAttempts As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
