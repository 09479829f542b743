''' <summary>
''' Shows the details of an error in labels and lets the user close the form, copy the details or
''' email them. The copy and email handlers build the same plain-text report: the version string
''' from modStartUp, then the message, module, line number and full message labels, one per
''' CRLF-separated line. Sending uses a fixed SMTP host, and a failure is shown to the user and also
''' handed to modStartUp.ErrorWrapper.
''' </summary>
Public Class frmError

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        'Just close
        Me.Close()

    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        Dim msg As String = ""

        'Build Text Version
        msg = modStartUp.RCIM_VERSION & vbCrLf
        ' The labels are read as shown, so an empty label gives an empty field rather than a
        ' skipped line.
        msg = msg & "Message: " & Me.lblMessage.Text & vbCrLf
        msg = msg & "Module: " & Me.lblModule.Text & vbCrLf
        msg = msg & "Line Number: " & Me.lblLineNum.Text & vbCrLf
        msg = msg & "Full Message: " & Me.lblFullErrorMessage.Text

        'Send to clipboard
        My.Computer.Clipboard.SetText(msg)

    End Sub

    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click

        Dim objMailMessage As Net.Mail.MailMessage = Nothing
        Dim objSmtpServer As Net.Mail.SmtpClient = Nothing
        Dim msg As String = ""

        ' The wait cursor is reset below the Try block, so the cursor is restored both after a
        ' send and after a failure handled in Catch.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            'Build Text Version
            msg = modStartUp.RCIM_VERSION & vbCrLf
            msg = msg & "Message: " & Me.lblMessage.Text & vbCrLf
            msg = msg & "Module: " & Me.lblModule.Text & vbCrLf
            msg = msg & "Line Number: " & Me.lblLineNum.Text & vbCrLf
            msg = msg & "Full Message: " & Me.lblFullErrorMessage.Text

            objMailMessage = New Net.Mail.MailMessage("errorreports@company.example", "errorreports@company.example", "Error - " & modStartUp.RCIM_VERSION, msg)
            objSmtpServer = New Net.Mail.SmtpClient("mail.company.example")

            objMailMessage.IsBodyHtml = False

            objSmtpServer.Send(objMailMessage)

            MessageBox.Show("Email sent successfully")

        Catch ex As Exception

            MessageBox.Show("An error occurred while sending the email")
            modStartUp.ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString)

        Finally

            ' The Nothing checks cover a failure raised before either object was created.
            If objMailMessage IsNot Nothing Then objMailMessage.Dispose()
            If objSmtpServer IsNot Nothing Then objSmtpServer.Dispose()

        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
End Class
