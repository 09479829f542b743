''' <summary>
''' Warns that the token of this seat expires in a few days; ShowMe returns True once the user has
''' read it (OK).
''' </summary>
Public Class x_frmTokenExpireWarning
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ShowMe fills in the ~~Serial~~ and ~~Days~~ tokens, and the wrapped text must fit the
    ''' 60-pixel height.
    ''' </summary>
    Private lblWarning As New Label With {.Location = New Point(20, 20), .Size = New Size(440, 60), .Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold),
        .Text = "The authorization for product serial number ~~Serial~~ expires in ~~Days~~ day(s). Please call BraviNor technical support to renew it."}
    Private lblSerial As New Label With {.Location = New Point(20, 90), .Size = New Size(440, 20), .Text = "Product Serial Number: ~~Serial~~"}
    Private lblLock As New Label With {.Location = New Point(20, 115), .Size = New Size(440, 20), .Text = "Hardware Lock Serial Number: ~~HL~~"}
    Private cmdOK As New Button With {.Location = New Point(385, 150), .Size = New Size(75, 28), .Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "Serial Number Authorization Expiring"
        Me.ClientSize = New Size(480, 190)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {lblWarning, lblSerial, lblLock, cmdOK})
        Me.AcceptButton = cmdOK
    End Sub

    ''' <summary>
    ''' Fills the tokens from the arguments, then shows the form as a dialog; the result is True
    ''' only when the form closes with OK, either from a click on OK or from Enter.
    ''' </summary>
    Public Function ShowMe(ByVal psProdSerial As String, ByVal psLockSerial As String, ByVal nCount As Integer, ByRef objToken As clsToken) As Boolean
        ' Replace works on the current label text, so a second call on the same instance finds no
        ' tokens left and keeps the first values. Example: nCount 3 gives "expires in 3 day(s)".
        lblWarning.Text = lblWarning.Text.Replace("~~Serial~~", psProdSerial).Replace("~~Days~~", nCount.ToString)
        lblSerial.Text = lblSerial.Text.Replace("~~Serial~~", psProdSerial)
        lblLock.Text = lblLock.Text.Replace("~~HL~~", psLockSerial)
        ' Closing the form from the title bar returns Cancel, so that case gives False.
        Return Me.ShowDialog() = DialogResult.OK
    End Function
End Class
