''' <summary>
''' Form that subscribes to ValueChanged on two text editors through Handles clauses; both handlers
''' run no code.
''' </summary>
Public Class Form1

    Private Sub UltraTextEditor2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraTextEditor2.ValueChanged

    End Sub

    Private Sub UltraTextEditor8_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraTextEditor8.ValueChanged

    End Sub
End Class
