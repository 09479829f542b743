''' <summary>
''' "Modify Var to Qty Relationships": the names of the variables whose value in a Variable column
''' gives a part's quantity, kept comma-separated in the registry value ImportWizardQTYVARS that the
''' wizards read (LoadVarArray).
''' </summary>
Public Class x_frmVarQTY
    Inherits System.Windows.Forms.Form

    Private Const REG_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"
    Friend WithEvents txtVars As New TextBox With {.Location = New Point(12, 32), .Size = New Size(296, 20)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(152, 62), .Size = New Size(75, 25)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(233, 62), .Size = New Size(75, 25), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Modify Var to Qty Relationships"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(320, 96)
        Controls.Add(New Label With {.Text = "Variables that give the part quantity (comma separated):", .Location = New Point(12, 10), .AutoSize = True})
        Controls.AddRange({txtVars, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        txtVars.Text = CStr(Microsoft.Win32.Registry.GetValue(REG_KEY, "ImportWizardQTYVARS", ""))
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim names = txtVars.Text.Split(","c).Select(Function(s) s.Trim).Where(Function(s) s.Length > 0)
        Microsoft.Win32.Registry.SetValue(REG_KEY, "ImportWizardQTYVARS", String.Join(",", names))
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
