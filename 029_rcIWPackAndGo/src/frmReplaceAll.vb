''' <summary>
''' Asks whether a file of the package may replace the file already on disk: ShowMe returns 1 to
''' replace it, 2 to replace it and every later one of this unpack without asking, 0 to keep it.
''' </summary>
Public Class frmReplaceAll

    Public FileName As String = ""
    ''' <summary>Set by "Replace All"; frmUnpack clears it when a new unpack form is made.</summary>
    Friend Shared bReplaceAll As Boolean
    Private nAnswer As Short

    Public Function ShowMe() As Short
        If bReplaceAll Then Return 2
        lblMessage.Text = "The file " & FileName & " already exists." & vbCrLf & vbCrLf & "Do you want to replace it?"
        nAnswer = 0
        Me.ShowDialog()
        If nAnswer = 2 Then bReplaceAll = True
        Return nAnswer
    End Function

    Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReplace.Click
        nAnswer = 1
        Me.Close()
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReplaceAll.Click
        nAnswer = 2
        Me.Close()
    End Sub

    Private Sub btnKeep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKeep.Click
        nAnswer = 0
        Me.Close()
    End Sub

End Class
