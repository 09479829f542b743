''' <summary>
''' Shows a modal message dialog. The two-argument ShowMe can show a button that sets bCorrectPost
''' and closes the dialog; that ShowMe returns the flag once ShowDialog ends, and the flag is False
''' when the dialog closes any other way.
''' </summary>
Public Class frmMainMessage
    Private bCorrectPost As Boolean

    Public Sub ShowMe(ByVal Message As String)
        lblFewMinutes.Text = ""
        btnSelectCorrectPost.Visible = False
        lblMessage.Text = Message
        Me.ShowDialog()

    End Sub

    Public Function ShowMe(ByVal Message As String, ByVal ShowButton As Boolean)
        lblFewMinutes.Text = ""
        lblMessage.Text = Message
        btnSelectCorrectPost.Visible = ShowButton
        bCorrectPost = False
        Me.ShowDialog()
        Return bCorrectPost

    End Function

    Private Sub btnSelectCorrectPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectCorrectPost.Click
        bCorrectPost = True
        Me.Close()
    End Sub


End Class
