''' <summary>
''' Status window that shows itself top-most and displays a message in its label, which UpdateMe
''' replaces while work runs. Both ShowMe overloads return an empty string; the one-argument
''' overload and UpdateMe pump pending messages so the form repaints at once, and CloseMe closes it.
''' </summary>
Public Class x_frmProcessWait

    Private Const FILE_NAME As String = "x_frmProcessWait"


    Private Sub CenterFormInParent(ByVal pfrm As Form)

    End Sub

    Private Sub MoveForm(ByVal nLeft As Integer, ByVal nTop As Integer)

        Me.Left = nLeft
        Me.Top = nTop

    End Sub
    Public Function ShowMe(ByVal pfrm As Form) As String

        Dim ErrMsg As String = ""

        CenterFormInParent(pfrm)

        Me.TopLevel = True
        Me.TopMost = True

        Me.Show()
        Application.DoEvents()

        Return ErrMsg

    End Function
    Public Function ShowMe(ByVal pfrm As Form, ByVal StatusMessage As String) As String

        Dim ErrMsg As String = ""

        CenterFormInParent(pfrm)

        Me.TopLevel = True

        Me.TopMost = True

        Me.UltraLabel1.Text = StatusMessage

        Me.Show()

        Return ErrMsg

    End Function

    Public Function UpdateMe(ByVal StatusMessage As String) As String
        Me.UltraLabel1.Text = StatusMessage
        Application.DoEvents()
    End Function


    Public Sub CloseMe()
        Me.Close()
    End Sub


End Class
