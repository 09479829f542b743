''' <summary>
''' Help, About: the product name, its version and build.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & MSGBOX_CAPTION.Trim
        lblProduct.Text = MSGBOX_CAPTION.Trim
        lblVersion.Text = RCIM_VERSION
        lblBuild.Text = RCIM_BUILD_VERSION
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
