''' <summary>
''' Handles the form's load event and value-change events of two text editors, but each handler body
''' is empty, so these events change nothing.
''' </summary>
Public Class x_frmRegistration
    Private Sub UltraTextEditor2_ValueChanged(sender As Object, e As EventArgs) Handles UltraTextEditor2.ValueChanged

    End Sub

    Private Sub UltraTextEditor8_ValueChanged(sender As Object, e As EventArgs) Handles UltraTextEditor8.ValueChanged

    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
