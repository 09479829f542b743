''' <summary>
''' Shows one token record in a modal form: ShowMe copies each field into its control, then waits
''' until the button closes the form.
''' </summary>
Public Class x_TokenDiagnostic
  Private Sub x_TokenDiagnostic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  End Sub

  ''' <summary>
  ''' Each field is copied in before the dialog opens, so the form appears already filled.
  ''' </summary>
  Public Sub ShowMe(ByVal psTokenData As TorraRex.stTokenData)
    With psTokenData
      txtSerial.Text = .SerialNumber
      txtProgramID.Text = .ProgramID
      chkDisabled.Checked = .Disabled
      chkPerpetual.Checked = .Perpetual
      dtEndDate.Value = .EndDate
      dtStartDate.Value = .StartDate
      txtNoContactLimit.Text = .NoContactDropLimit
      txtContactInterval.Text = .RenewalInterval
      dtLastContactDate.Value = .LastPoleDate
      txtDaysSinceContact.Text = .DayCountSinceLastPoll
      chkAnchored.Checked = .Anchor
      txtLockSerial.Text = .LockSerial
      txtDateStamp.Text = .DateTamper
      txtBackwards.Text = .DateTamperCount
      txtFailedAttempts.Text = .FailedConnectionCount
    End With

    ' ShowDialog is modal, so ShowMe returns only after the form closes.
    Me.ShowDialog()
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ' Closing the form ends the modal ShowDialog call in ShowMe.
    Me.Close()
  End Sub
End Class
