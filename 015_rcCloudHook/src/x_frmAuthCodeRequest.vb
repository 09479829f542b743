''' <summary>
''' Modal prompt that shows a code read from the current user's registry and checks the typed entry
''' against two codes derived from it by bsGlobal. ShowMe blocks until the form closes and returns 1
''' for the 30-day code, 2 for the permanent code, 3 for a mismatch, 4 for skip, or 0 if the form is
''' closed any other way.
''' </summary>
Public Class x_frmAuthCodeRequest
    Dim sCypher As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\SubVeriAuth", "RSKey", ""), String)
    Dim nReturn As Integer = 0

    Private Sub cmdAuthenticate_Click(sender As System.Object, e As System.EventArgs) Handles cmdAuthenticate.Click
        Dim sCode As String = lblCypherCode.Text
        Dim sInput As String = txtAuthCode.Text

        Dim sPerm As String = bsGlobal.GeneratePermCode(sCode)
        Dim s30 As String = bsGlobal.Generate30daycode(sCode)

        '***check code provided.

        If (txtAuthCode.Text = s30) Then
            MsgBox("30 day code accepted")
            nReturn = 1
        ElseIf (txtAuthCode.Text = sPerm) Then
            MsgBox("Permenant code accepted")
            nReturn = 2
        Else
            MsgBox("Codes did not match")
            nReturn = 3
        End If

        Me.Close()

    End Sub

    Private Sub cmdSkip_Click(sender As System.Object, e As System.EventArgs) Handles cmdSkip.Click
        nReturn = 4
        Me.Close()
    End Sub

    Private Sub x_frmAuthCodeRequest_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        lblCypherCode.Text = sCypher

    End Sub

    Public Function ShowMe() As Integer
        Me.ShowDialog()
        Return nReturn

    End Function
End Class
