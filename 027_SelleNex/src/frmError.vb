''' <summary>
''' Shows details of an error already placed in the form's controls and lets the user copy or email
''' them. Copy and Email both read the same message, module, line number and full-message controls,
''' so those must be filled before the form is shown. Copy puts a plain-text block on the clipboard.
''' Email adds the user name, the entered address, the OS version and extra info, sends it by SMTP,
''' and reports the result in the language set by Data.Defaults.LanguageId.
''' </summary>
Public Class frmError
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim sMsg As String = vbNullString

        ' Fields go one per line in the same order as the emailed report, so both texts carry
        ' matching details.
        sMsg = RCIM_VERSION + vbNewLine
        sMsg += "Message: " & Me.txtMessage.Text & vbNewLine
        sMsg += "Module: " & Me.lblModule.Text & vbNewLine
        sMsg += "Line Number: " & Me.lblLineNum.Text & vbNewLine
        sMsg += "Full Message: " & Me.lblFullErrorMessage.Text
        My.Computer.Clipboard.SetText(sMsg)
    End Sub

    Private Sub btnEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnEmail.Click
        ' The wait cursor stays on until after the form closes, whether or not the send worked.
        Cursor.Current = Cursors.WaitCursor

        Dim mailClass As System.Net.Mail.MailMessage = Nothing
        Dim mailer As System.Net.Mail.SmtpClient = Nothing
        Dim message As String

        Try
            message = "Name: " & Environment.UserName & vbNewLine
            message += "Email: " & Me.txtEmailAddress.Text & vbNewLine

            If Environment.OSVersion.Version.Major <= 5 Then
                'OS XP
            Else
                'OS 7/8
            End If

            message += "OS Version: " & Environment.OSVersion.ToString & vbNewLine & vbNewLine
            message += RCIM_VERSION + vbNewLine
            message += "Message: " & Me.txtMessage.Text & vbNewLine
            message += "Module: " & Me.lblModule.Text & vbNewLine
            message += "Line Number: " & Me.lblLineNum.Text & vbNewLine
            message += "Full Message: " & Me.lblFullErrorMessage.Text & vbNewLine & vbNewLine
            message += "Additional Info: " & Me.txtInfo.Text

            'Instantiate a new instance of the MailMessage
            mailClass = New System.Net.Mail.MailMessage("rcimsupport@vendor.example", "rcimsupport@vendor.example", "Error - " + RCIM_VERSION, message)

            ' Only the host is given, so port and credentials come from SmtpClient's defaults.
            mailer = New System.Net.Mail.SmtpClient("mail.vendor.example")

            ' Plain text keeps the vbNewLine breaks as real line breaks in the mail.
            mailClass.IsBodyHtml = False
            mailer.Send(mailClass)

            ' Any language other than the two listed falls back to the English text.
            Select Case Data.Defaults.LanguageId
                Case LanguageType.ENGLISH
                    MessageBox.Show("Email sent successfully", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageType.CHINESE
                    MessageBox.Show("电子邮件成功地送信", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Email sent successfully", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Catch ex As Exception
            ' Unlike the success message, the failure box has no caption or icon.
            Select Case Data.Defaults.LanguageId
                Case LanguageType.ENGLISH
                    MessageBox.Show("An error occurred while sending the email")
                Case LanguageType.CHINESE
                    MessageBox.Show("一个错误出现而发送电子邮件")
                Case Else
                    MessageBox.Show("An error occurred while sending the email")
            End Select

            ' Passes the exception's texts and this method's name to ErrorWrapper.
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        Finally
            ' Either object can still be Nothing if the failure came before it was created, hence
            ' the checks.
            If mailClass IsNot Nothing Then mailClass.Dispose()
            If mailer IsNot Nothing Then mailer.Dispose()
        End Try

        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtMessage_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        ' Suppressing every key press stops typing from changing the shown message.
        e.SuppressKeyPress = True
    End Sub
End Class
