' Saves nine caption strings typed by the user into the current user's registry, then hides the
' form. Save writes each text box to one fixed key. Cancel only hides the form and writes nothing
' to the registry.
Imports Microsoft.Win32

Public Class frmLabelCaptions

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Registry.SetValue creates the key if it is missing and stores each text exactly as
        ' typed, with no trimming or validation.
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1FolderNameCaption", txtFolderName.Text)
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1DXFFileNameCaption", txtDXFName.Text)

        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1QuantityCaption", txtQty.Text)

        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1MatCodeCaption", txtMatCode.Text)
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1CustomerNameCaption", txtCustName.Text)

        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1ActOrderQtyCaption", txtActualOrderQty.Text)
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1ExpShipDateCaption", txtExpectShipDate.Text)

        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1PONumberCaption", txtPONum.Text)
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1QtyInStockCaption", txtQtyInStock.Text)

        ' Hide keeps this form instance alive, so if it is shown again its text boxes still hold
        ' the last-entered values.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Unsaved edits are not reset here, so they reappear in the text boxes if this form
        ' instance is shown again.
        Me.Hide()
    End Sub
End Class
