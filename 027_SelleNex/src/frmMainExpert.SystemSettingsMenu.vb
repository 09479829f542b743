' File > Settings: the system settings window.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    Private Sub mnuFile_RSelteviaSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_RSelteviaSettings.Click
        Dim frmSettings As New frmSystemSettings

        frmSettings.ShowDialog()
        ' ShowDialog returns once the settings window closes but does not dispose it, so it is
        ' released here.
        frmSettings.Dispose()
    End Sub

End Class
