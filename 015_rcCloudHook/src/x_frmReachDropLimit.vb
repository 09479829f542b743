''' <summary>
''' Tells that the starts allowed without reaching the authorization server are used up.
''' </summary>
Public Class x_frmReachDropLimit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label is sized 440 by 80, so the fixed bold text wraps over several lines inside it.
    ''' </summary>
    Private lblWarning As New Label With {.Location = New Point(20, 20), .Size = New Size(440, 80), .Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold),
        .Text = "The authorization server has not been reached for too many starts. Router-SELTEVIA will not run until it is reached. Please call BraviNor technical support."}
    ''' <summary>
    ''' Because the button has a DialogResult, clicking it closes the form with OK when the form is
    ''' shown as a dialog, so no Click handler is needed.
    ''' </summary>
    Private cmdOK As New Button With {.Location = New Point(385, 110), .Size = New Size(75, 28), .Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "Authorization Server Not Reached"
        Me.ClientSize = New Size(480, 150)
        ' FixedSingle stops resizing, so the fixed control positions stay inside the 480 by 150
        ' client area.
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {lblWarning, cmdOK})
        Me.AcceptButton = cmdOK
    End Sub
End Class
