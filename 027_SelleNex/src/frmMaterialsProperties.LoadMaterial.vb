' Part of the material properties form that fills the editing controls from one row of the shared
' materials view, builds the scrap and cross-reference grids, and checks the description and code
' before saving. LoadMaterial filters Data.dvMaterials to mlngMaterialId and copies each column
' into a control. Where a column is empty it writes a default back into the row first. It then
' calls the scrap and alternate stock loader, builds the cross-reference grid columns and fills
' them, in that order. VerifyMatDescMatCode clears that same filter to scan every material for
' duplicates, so the view is left unfiltered after it runs.
Partial Public Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception stops the remaining steps, including the grid loads at the end, and tells the
    ''' user to check every property before pressing OK.
    ''' </summary>
    Private Sub LoadMaterial()
        Try
            With Data.dvMaterials
                ' The view stays filtered to this material after the method returns;
                ' VerifyMatDescMatCode is the code here that clears it.
                .RowFilter = "MaterialId = " & mlngMaterialId
                ' If no row matches, no control is filled, but the scrap and cross-reference grids
                ' are still loaded below.
                If .Count > 0 Then
                    txtMatCode.Text = CStr(.Item(0)("MatCode"))

                    ' Modes 0 and 1 show the stored description unchanged.
                    If mode = 0 Or mode = 1 Then
                        txtMatDesc.Text = CStr(.Item(0)("MatDesc"))
                    ElseIf mode = RecordMode.Copy Then
                        ' In copy mode the code is blanked, so VerifyMatDescMatCode rejects the
                        ' form until a new code is entered; a description such as "Steel" becomes
                        ' "Copy of Steel".
                        txtMatDesc.Text = "Copy of " & .Item(0)("MatDesc")
                        txtMatCode.Text = ""
                    End If

                    txtMatHandlingCode.Text = Utilities.CheckNull(.Item(0)("MaterialHandlingCode"), rcMiscFunctions.clsUtility.nVarType.vtString, Nothing)
                    txtXDim.Text = CStr(.Item(0)("XDim"))
                    txtYDim.Text = CStr(.Item(0)("YDim"))
                    txtZDim.Text = CStr(.Item(0)("Thickness"))

                    ' A null Z0IsTop loads as unchecked instead of failing in CBool.
                    If IsDBNull(.Item(0)("Z0IsTop")) Then
                        chkZ0IsTop.Checked = False
                    Else
                        chkZ0IsTop.Checked = CBool(.Item(0)("Z0IsTop"))
                    End If

                    ' Only the exact strings "ALL", "0" and "0 180" select an option; any other
                    ' value leaves the rotation options as they are.
                    If .Item(0)("Rotation") = "ALL" Then
                        optRotationAllow.Checked = True
                    ElseIf .Item(0)("Rotation") = "0" Then
                        optRotationNo.Checked = True
                    ElseIf .Item(0)("Rotation") = "0 180" Then
                        optRotationGrain.Checked = True
                    End If

                    txtBridgeWidth.Text = CStr(.Item(0)("BridgeWidth"))
                    txtLEdgeAllowance.Text = CStr(.Item(0)("LEdgeAllowance"))
                    txtREdgeAllowance.Text = CStr(.Item(0)("REdgeAllowance"))
                    txtTEdgeAllowance.Text = CStr(.Item(0)("TEdgeAllowance"))
                    txtBEdgeAllowance.Text = CStr(.Item(0)("BEdgeAllowance"))
                    ' A null inner edge allowance is filled from the left one and written back
                    ' into the row, e.g. a left value of 0.5 gives 0.5.
                    If IsDBNull(.Item(0)("IrEdgeAllowance")) Then .Item(0)("IrEdgeAllowance") = .Item(0)("LEdgeAllowance")
                    txtIrEdgeAllowance.Text = CStr(.Item(0)("IrEdgeAllowance"))

                    txtAttribute1.Text = CStr(.Item(0)("Attribute1"))
                    txtAttribute2.Text = CStr(.Item(0)("Attribute2"))
                    txtAttribute3.Text = CStr(.Item(0)("Attribute3"))
                    txtAttribute4.Text = CStr(.Item(0)("Attribute4"))
                    txtAttribute5.Text = CStr(.Item(0)("Attribute5"))

                    ' When scrap cutting is off, the drop-off, distance and inventory-scrap
                    ' controls are disabled, but their values are still loaded below.
                    chkCutScrap.Checked = CBool(.Item(0)("CutScrap"))
                    If chkCutScrap.Checked = False Then
                        txtMinDropOff.Enabled = False
                        txtScrapCutDistanceFromPart.Enabled = False
                        chkInventoryScrap.Enabled = False
                    End If
                    chkInventoryScrap.Checked = CBool(.Item(0)("InventoryScrap"))
                    chkUseScrap.Checked = CBool(.Item(0)("UseScrap"))

                    txtMinDropOff.Text = CStr(.Item(0)("MinDropOff"))
                    txtScrapCutDistanceFromPart.Text = Utilities.CheckNull(.Item(0)("ScrapCutDistFromPart"), rcMiscFunctions.clsUtility.nVarType.vtString, Nothing)

                    ' A null nest type is stored as "0" before it is tested.
                    If IsDBNull(.Item(0)("NestType")) Then .Item(0)("NestType") = "0"
                    If .Item(0)("NestType") = "0" Then
                        optMSC_Priority.Checked = True
                    ' Values 1 and 2 are shown only if their option buttons are enabled.
                    ' Otherwise, or for any other value, the Else branch changes the row to "0".
                    ElseIf .Item(0)("NestType") = "1" And optMSC_BestYield.Enabled Then
                        optMSC_BestYield.Checked = True
                    ElseIf .Item(0)("NestType") = "2" And optMSC_BestPrice.Enabled Then
                        optMSC_BestPrice.Checked = True
                    Else
                        ' For example a stored "2" with the best-price option disabled becomes
                        ' "0", Priority is checked, and the change is saved at once.
                        .Item(0)("NestType") = "0"
                        optMSC_Priority.Checked = True
                        Data.SaveMaterials()
                    End If

                    ' ToString of a DBNull is an empty string, so this catches both null and blank
                    ' cost, writing "0.00" into the row.
                    If .Item(0)("Cost").ToString = "" Then .Item(0)("Cost") = "0.00"
                    txtCost.Text = .Item(0)("Cost")

                    ' Blank jobs-per-cart, open-cart threshold and quantity get the defaults 100,
                    ' 90 and 999, each written into the row before it is shown.
                    If .Item(0)("JobsPerCart").ToString = "" Then .Item(0)("JobsPerCart") = "100"
                    txtJobsPerCart.Text = .Item(0)("JobsPerCart")

                    If .Item(0)("OpenCartThreshold").ToString = "" Then .Item(0)("OpenCartThreshold") = "90"
                    txtOpenCartThreshold.Text = .Item(0)("OpenCartThreshold")

                    If .Item(0)("Qty").ToString = "" Then .Item(0)("Qty") = "999"
                    txtQty.Text = .Item(0)("Qty")

                    ' Unlike the checks above, Priority and AltMatDecreaseQty are defaulted only
                    ' when null, not when they hold an empty string.
                    If IsDBNull(.Item(0)("Priority")) Then .Item(0)("Priority") = "10"
                    txtPriority.Text = .Item(0)("Priority")

                    If IsDBNull(.Item(0)("AltMatDecreaseQty")) Then .Item(0)("AltMatDecreaseQty") = False
                    chkAltMats_DecreaseQty.Checked = CBool(.Item(0)("AltMatDecreaseQty"))
                End If
            End With

            ' FormatDgCrossRefs must run before LoadDgCrossRefs because the loader writes cells by
            ' the column names "Post", "Knowledge" and "CrossRefId" that it creates.
            LoadScrapAndAlternateStocks()
            FormatDgCrossRefs()
            LoadDgCrossRefs()
        Catch ex As Exception
            ' The last message shown to the user says the properties may be only partly set.
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "There was an error while loading this material.  The properties may not be set correctly.  Confirm and adjust all material properties and press OK to save the changes.")
        End Try
    End Sub

    ''' <summary>
    ''' Adds five columns to the scrap grid. Dimensions are typed Double and quantity and priority
    ''' Short, so grid entries are held as those types; ScrapId is hidden and only carries the key
    ''' of each row.
    ''' </summary>
    Private Sub FormatDgScraps()
        With dgScraps
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Dim textColumn As New DataGridViewTextBoxColumn
            With textColumn
                .Name = "XDim"
                .Width = 75
                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(textColumn)

            textColumn = New DataGridViewTextBoxColumn
            With textColumn
                .Name = "YDim"
                .Width = 75
                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(textColumn)

            textColumn = New DataGridViewTextBoxColumn
            With textColumn
                .Name = "Qty"
                .Width = 55
                .ValueType = GetType(Short)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(textColumn)

            textColumn = New DataGridViewTextBoxColumn
            With textColumn
                .Name = "Priority"
                .Width = 55
                .ValueType = GetType(Short)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(textColumn)

            textColumn = New DataGridViewTextBoxColumn
            With textColumn
                .HeaderText = "ScrapId"
                .Name = "ScrapId"
                .Width = 75
                .Visible = False
            End With
            .Columns.Add(textColumn)
        End With
    End Sub

    ''' <summary>
    ''' Builds the cross-reference grid. Post and Knowledge are drop-downs bound to Data.dvPosts and
    ''' Data.dvKnowledges, storing and showing the Name column, so a loaded value appears only if it
    ''' matches a name in those views.
    ''' </summary>
    Private Sub FormatDgCrossRefs()
        With dgCrossRefs
            ' With no new-row placeholder, row i of the grid lines up with row i of the filtered
            ' view in LoadDgCrossRefs.
            .AllowUserToAddRows = False

            Dim comboColumn As New DataGridViewComboBoxColumn
            With comboColumn
                .HeaderText = "Post"
                .Name = "Post"
                .Width = 200
                .ValueType = GetType(String)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DataSource = Data.dvPosts
                .DisplayMember = "Name"
                .ValueMember = "Name"
            End With
            .Columns.Add(comboColumn)

            comboColumn = New DataGridViewComboBoxColumn
            With comboColumn
                .HeaderText = "Knowledge"
                .Name = "Knowledge"
                .Width = 200
                .ValueType = GetType(String)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DataSource = Data.dvKnowledges
                .DisplayMember = "Name"
                .ValueMember = "Name"
            End With
            .Columns.Add(comboColumn)

            ' The hidden CrossRefId column carries each row's key alongside the visible choices.
            Dim textColumn As New DataGridViewTextBoxColumn
            With textColumn
                .HeaderText = "CrossRefId"
                .Name = "CrossRefId"
                .Visible = False
            End With
            .Columns.Add(textColumn)
        End With
    End Sub

    ''' <summary>
    ''' Adds one grid row for each cross-reference of this material, copying PostFile, KnowDrawing
    ''' and CrossRefId; an error is reported and the rows added so far stay.
    ''' </summary>
    Private Sub LoadDgCrossRefs()
        Try
            With Data.dvMatCrossRefs
                .RowFilter = "MaterialId = " & mlngMaterialId
                For i As Int32 = 0 To .Count - 1
                    ' Rows.Add appends at the end, so the index i is correct only while the grid
                    ' starts empty.
                    dgCrossRefs.Rows.Add()
                    dgCrossRefs.Item("Post", i).Value = .Item(i)("PostFile")
                    dgCrossRefs.Item("Knowledge", i).Value = .Item(i)("KnowDrawing")
                    dgCrossRefs.Item("CrossRefId", i).Value = .Item(i)("CrossRefId")
                Next
            End With
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when both fields are filled and neither matches another material; each
    ''' Exit Function returns the Boolean default False.
    ''' </summary>
    Private Function VerifyMatDescMatCode() As Boolean

        ' All three language branches show the same text.
        If txtMatDesc.Text.Trim = "" Then
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    MessageBox.Show("The Material Description can not be blank.", modStartUp.MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageCode.Chinese
                    MessageBox.Show("The Material Description can not be blank.", modStartUp.MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("The Material Description can not be blank.", modStartUp.MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            Exit Function
        End If

        If txtMatCode.Text.Trim = "" Then
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    MessageBox.Show("The Material Code can not be blank.", modStartUp.MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageCode.Chinese
                    MessageBox.Show("The Material Code can not be blank.", modStartUp.MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("The Material Code can not be blank.", modStartUp.MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            Exit Function
        End If

        Dim i As Int32
        Dim intMatDescCount As Int32 = 0
        Dim intMatCodeCount As Int32 = 0
        With Data.dvMaterials
            ' Clearing the filter makes every material visible to the scan, undoing the single-row
            ' filter set by LoadMaterial.
            .RowFilter = ""
            ' In modes 0 and 1 the material's own row is skipped, so keeping its current code or
            ' description is not a duplicate; in mode 2 and copy mode every row counts.
            If mode = 0 Or mode = 1 Then
                For i = 0 To .Count - 1
                    ' Matching ignores case and surrounding spaces, e.g. " steel 10 " matches a
                    ' stored "Steel 10".
                    If .Item(i)("MatDesc").ToString.ToUpper.Trim = txtMatDesc.Text.ToUpper.Trim And _
                    .Item(i)("MaterialId") <> mlngMaterialId Then intMatDescCount += 1
                    If .Item(i)("MatCode").ToString.ToUpper.Trim = txtMatCode.Text.ToUpper.Trim And _
                    .Item(i)("MaterialId") <> mlngMaterialId Then intMatCodeCount += 1
                Next i
            ElseIf mode = 2 Or mode = RecordMode.Copy Then
                For i = 0 To .Count - 1
                    If .Item(i)("MatDesc").ToString.ToUpper.Trim = txtMatDesc.Text.ToUpper.Trim Then
                        intMatDescCount += 1
                    End If
                    If .Item(i)("MatCode").ToString.ToUpper.Trim = txtMatCode.Text.ToUpper.Trim Then
                        intMatCodeCount += 1
                    End If
                Next i
            End If
        End With

        ' When both collide, focus goes to the description and one combined message is shown, so
        ' the single-field checks below are not reached.
        If intMatDescCount > 0 And intMatCodeCount > 0 Then
            txtMatDesc.Focus()
            txtMatDesc.SelectAll()
            MessageBox.Show("The Material Description and Material Code already exist." & vbCrLf & vbCrLf & "Enter another description and code.", modStartUp.MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If

        If intMatDescCount > 0 Then
            txtMatDesc.Focus()
            txtMatDesc.SelectAll()
            MessageBox.Show("The Material Description already exists." & vbCrLf & vbCrLf & "Enter another description.", modStartUp.MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If

        ' A code collision alone moves focus to the code box and selects its text for retyping.
        If intMatCodeCount > 0 Then
            txtMatCode.Focus()
            txtMatCode.SelectAll()
            MessageBox.Show("The Material Code already exists." & vbCrLf & vbCrLf & "Enter another code.", modStartUp.MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If

        ' Reached only after both blank checks and all three duplicate checks pass.
        Return True
    End Function
End Class
