' Lets the user resolve a material description that was not found: it lists known material
' descriptions, offers to add a new material, and on OK records the choice. The caller must set
' sMaterialDesc and sMissingMaterialList before showing the form. The list is rebuilt from
' Data.dvMaterials on load and after each add, and the row created on OK is left in dr.
Imports rcIWPackAndGo

Public Class frmMissingMaterial

    Public sMissingMaterialList As clsGenericStrings
    Public sMaterialDesc As String
    Public dr As DataRow
    Const MODULE_NAME As String = "frmMissingMaterial"

    Private Sub ReloadCombo()
        Dim i As Integer
        Dim dv As DataView

        Call cboMaterials.Items.Clear()
        dv = Data.dvMaterials
        ' Clearing the filter ensures every material is listed, sorted by description.
        dv.RowFilter = ""
        dv.Sort = "MatDesc ASC"
        For i = 0 To dv.Count - 1
            Call cboMaterials.Items.Add(dv(i).Item("MatDesc"))
        Next

        dv = Nothing

    End Sub

    Private Sub frmMissingMaterial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This call is outside the Try, so a failure while loading the list bypasses ErrorWrapper.
        Call ReloadCombo()

        Try

            lblMissingMaterial.Text = "The following material: " & sMaterialDesc & " was not found in the material database.  " & _
                "Please select a closely matching material or add this material to the database." & vbCrLf & vbCrLf & _
                "NOTE: Apostrophes and quotation marks are invalid in material descriptions " & _
                "and will result in a job to run unsuccessfully."

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Dim frmNewMat As New frmMaterialsProperties
        Try
            frmNewMat.ShowMe()
            ' Rebuilds the list after ShowMe returns so that a newly added material can be picked.
            Call ReloadCombo()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' An empty selection adds nothing and leaves dr unchanged, but the form still closes.
            If Len(cboMaterials.Text) > 0 Then
                ' Pairs the missing description with the chosen one.
                dr = sMissingMaterialList.Add(sMaterialDesc, cboMaterials.Text, "")
            End If

            Me.Close()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

End Class
