''' <summary>
''' Tells how many more starts are allowed without reaching the authorization server.
''' </summary>
Public Class x_frmNearDropLimit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ~~Count~~ placeholder is replaced by ShowMe with the remaining number.
    ''' </summary>
    Private lblWarning As New Label With {.Location = New Point(20, 20), .Size = New Size(440, 80), .Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold),
        .Text = "The authorization server could not be reached. ~~Count~~ more start(s) are allowed without contacting it. Please check this computer's internet connection."}
    ''' <summary>
    ''' Setting DialogResult on the button closes the modal dialog when it is clicked, with no Click
    ''' handler needed.
    ''' </summary>
    Private cmdOK As New Button With {.Location = New Point(385, 110), .Size = New Size(75, 28), .Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "Authorization Server Not Reached"
        Me.ClientSize = New Size(480, 150)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {lblWarning, cmdOK})
        Me.AcceptButton = cmdOK
    End Sub

    Public Sub ShowMe(ByVal nRemainingAttempts As Integer)
        ' Replace works on the label's current text, so the placeholder is gone after the first
        ' call. For example, ShowMe(3) shows "3 more start(s)", and a second ShowMe(1) on the same
        ' instance still shows 3.
        lblWarning.Text = lblWarning.Text.Replace("~~Count~~", nRemainingAttempts.ToString)
        Me.ShowDialog()
    End Sub
End Class
