' Saves the material properties dialog when OK is clicked. It checks the quantity and the
' description and code, then writes the form's values into the shared material view. What it
' writes depends on mode: every field of one filtered row, only the supplied fields of each
' selected grid row, or, for mode 2 and copies, new scrap rows or a rewrite of the material.
' Materials and cross references are saved in a Finally that runs even after a failed check. Only
' if that block ends normally are scrap rows cloned for copies, after which scraps are saved and
' the form closes.
Partial Public Class frmMaterialsProperties
	Inherits System.Windows.Forms.Form

#Region " Buttons and Menu Clicks "

	''' <summary>
	''' The work is split into two Try blocks, and their Finally clauses do the saving. An Exit Sub
	''' inside the first block still runs its Finally but skips everything after it, including the
	''' scrap save and Close, so the form stays open.
	''' </summary>
	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		Dim intRow As Integer

		Try
			'check to make sure the quantity is not too great or too small
			If IsNumeric(txtQty.Text) Then
				If CDbl(txtQty.Text) < 1 Then
					txtQty.Select()
					MessageBox.Show("Quantity must be greater than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
					Exit Sub
				ElseIf CDbl(txtQty.Text) > 999 Then
					txtQty.Select()
					MessageBox.Show("Quantity must be less than 1000.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
					Exit Sub
				End If
			Else
				txtQty.Select()
				MessageBox.Show("Quantity must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			' The replacement runs before VerifyMatDescMatCode, so the check and the stored
			' description both see the slash: a\b is checked and saved as a/b.
			If txtMatDesc.Text.IndexOf("\") >= 0 Then
				'For some reason, backslashes were showing up in the validation function.  Doing this doesn't allow them to.
				txtMatDesc.Text = txtMatDesc.Text.Replace("\", "/")
			End If

			If mode = 0 Then
				' In mode 0 the duplicate check runs only when exactly one grid row is passed in.
				' With several rows it is skipped, and a non-empty description or code below is
				' applied to every one of them.
				If Not materialRows Is Nothing AndAlso materialRows.Count = 1 And mode = 0 Then
					'the only time we need to verify mat desc and mat codes are not duplicates is if we are adding materials or
					'we are editing one material
					If Not VerifyMatDescMatCode() Then Exit Sub
				End If

			ElseIf mode <> 0 Then
				' Every other mode runs the check unconditionally. A False result exits here, and
				' the Finally saves still run.
				If Not VerifyMatDescMatCode() Then Exit Sub
			End If

			If mode = 1 Then
				'make sure txt fields have a value in the dataset
				Data.dvMaterials.RowFilter = "MaterialId = " & mlngMaterialId
                'this is a little lazy but instead of determining if the values changed or using the CheckState property (to tell if the
                'user wanted it indeterminate or not), we are just going to set the dataset value everytime
                Data.dvMaterials(0)("MatDesc") = txtMatDesc.Text
                Data.dvMaterials(0)("MatCode") = txtMatCode.Text

				' Thickness is taken from the Z dimension box.
				Data.dvMaterials(0)("Thickness") = txtZDim.Text
				Data.dvMaterials(0)("XDim") = txtXDim.Text
				Data.dvMaterials(0)("YDim") = txtYDim.Text
				Data.dvMaterials(0)("BridgeWidth") = txtBridgeWidth.Text
                Data.dvMaterials(0)("LEdgeAllowance") = txtLEdgeAllowance.Text
                Data.dvMaterials(0)("REdgeAllowance") = txtREdgeAllowance.Text
                Data.dvMaterials(0)("TEdgeAllowance") = txtTEdgeAllowance.Text
                Data.dvMaterials(0)("BEdgeAllowance") = txtBEdgeAllowance.Text
                Data.dvMaterials(0)("IrEdgeAllowance") = txtIrEdgeAllowance.Text

				' If none of the three rotation options is checked, the stored Rotation keeps its
				' previous value.
				If optRotationAllow.Checked = True Then
					Data.dvMaterials(0)("Rotation") = "ALL"
				ElseIf optRotationNo.Checked = True Then
					Data.dvMaterials(0)("Rotation") = "0"
				ElseIf optRotationGrain.Checked = True Then
					Data.dvMaterials(0)("Rotation") = "0 180"
				End If

				' Here a check box is written as its Checked value, which WinForms reports as True
				' for Indeterminate. The multi-row branch below skips indeterminate boxes instead.
				Data.dvMaterials(0)("CutScrap") = chkCutScrap.Checked
				Data.dvMaterials(0)("MinDropOff") = txtMinDropOff.Text
                Data.dvMaterials(0)("ScrapCutDistFromPart") = txtScrapCutDistanceFromPart.Text
				Data.dvMaterials(0)("InventoryScrap") = chkInventoryScrap.Checked
				Data.dvMaterials(0)("UseScrap") = chkUseScrap.Checked
				Data.dvMaterials(0)("Z0IsTop") = chkZ0IsTop.Checked
				Data.dvMaterials(0)("MaterialHandlingCode") = txtMatHandlingCode.Text
				Data.dvMaterials(0)("Attribute1") = txtAttribute1.Text
				Data.dvMaterials(0)("Attribute2") = txtAttribute2.Text
				Data.dvMaterials(0)("Attribute3") = txtAttribute3.Text
				Data.dvMaterials(0)("Attribute4") = txtAttribute4.Text
				Data.dvMaterials(0)("Attribute5") = txtAttribute5.Text

				' NestType is stored as a string code picked by whichever option is checked. With
				' none checked it is left as it was.
				If optMSC_Priority.Checked = True Then
					Data.dvMaterials(0)("NestType") = "0"
				ElseIf optMSC_BestYield.Checked = True Then
					Data.dvMaterials(0)("NestType") = "1"
				ElseIf optMSC_BestPrice.Checked = True Then
					Data.dvMaterials(0)("NestType") = "2"
				End If

				Data.dvMaterials(0)("Cost") = txtCost.Text
                Data.dvMaterials(0)("JobsPerCart") = txtJobsPerCart.Text
                Data.dvMaterials(0)("OpenCartThreshold") = txtOpenCartThreshold.Text
				Data.dvMaterials(0)("Qty") = txtQty.Text
				Data.dvMaterials(0)("Priority") = txtPriority.Text

				Data.dvMaterials(0)("AltMatDecreaseQty") = chkAltMats_DecreaseQty.Checked

				' Commits the pending edit on the row view so the save in the Finally works from
				' the new values.
				Data.dvMaterials(0).EndEdit()

			ElseIf mode = 0 Then
				' Each selected grid row is matched to its data row by MaterialId, and a grid row
				' with no match is skipped silently. A field is written only when the user
				' supplied it: a text box when it is non-empty or its changed flag is set, a check
				' box when it is not indeterminate. Values that differ between the selected
				' materials are therefore left alone unless the user set them.
				For intRow = 0 To materialRows.Count - 1
					Data.dvMaterials.RowFilter = "MaterialId = " & materialRows(intRow).Cells("MaterialId").Value

					If Data.dvMaterials.Count > 0 Then
						' BeginEdit here pairs with the EndEdit at the end of this row, so all
						' field writes for one material form a single edit.
						Data.dvMaterials(0).BeginEdit()

						'we need to do similar tests to determine whether datagridview textboxcell value should change.
						'the DGV.Cell.Value will not change unless they type something.  If they are both empty, then don't change

						If txtMatDesc.Text <> "" Then
							' The grid cell update is wrapped so that a failure there, such as a
							' column the grid lacks, is ignored. The data row below is still
							' updated.
							Try : materialRows(intRow).Cells("MatDesc").Value = txtMatDesc.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0).Item("MatDesc") = txtMatDesc.Text
						End If
						If txtMatCode.Text <> "" Then
							Try : materialRows(intRow).Cells("MatCode").Value = txtMatCode.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0).Item("MatCode") = txtMatCode.Text
						End If
						' Flag-driven fields like this one are copied even when the box is empty,
						' unlike description and code above.
						If mbMatHandlingCodeChanged Then
							Try : materialRows(intRow).Cells("MaterialHandlingCode").Value = txtMatHandlingCode.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("MaterialHandlingCode") = txtMatHandlingCode.Text
						End If

						If mbZDimChanged Then
							Try : materialRows(intRow).Cells("Thickness").Value = txtZDim.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0).Item("Thickness") = txtZDim.Text
						End If
						If mbXDimChanged Then
							Try : materialRows(intRow).Cells("XDim").Value = txtXDim.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0).Item("XDim") = txtXDim.Text
						End If
						If mbYDimChanged Then
							Try : materialRows(intRow).Cells("YDim").Value = txtYDim.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0).Item("YDim") = txtYDim.Text
						End If
						If mbBridgeWidthChanged Then
							Try : materialRows(intRow).Cells("BridgeWidth").Value = txtBridgeWidth.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0).Item("BridgeWidth") = txtBridgeWidth.Text
						End If
						If mbLEdgeAllowanceChanged Then
							Try : materialRows(intRow).Cells("LEdgeAllowance").Value = txtLEdgeAllowance.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("LEdgeAllowance") = txtLEdgeAllowance.Text
						End If
						If mbREdgeAllowanceChanged Then
							Try : materialRows(intRow).Cells("REdgeAllowance").Value = txtREdgeAllowance.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("REdgeAllowance") = txtREdgeAllowance.Text
						End If
						If mbTEdgeAllowanceChanged Then
							Try : materialRows(intRow).Cells("TEdgeAllowance").Value = txtTEdgeAllowance.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("TEdgeAllowance") = txtTEdgeAllowance.Text
						End If
						If mbBEdgeAllowanceChanged Then
							Try : materialRows(intRow).Cells("BEdgeAllowance").Value = txtBEdgeAllowance.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("BEdgeAllowance") = txtBEdgeAllowance.Text
						End If
						If mbIrEdgeAllowanceChanged Then
							Try : materialRows(intRow).Cells("IrEdgeAllowance").Value = txtIrEdgeAllowance.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("IrEdgeAllowance") = txtIrEdgeAllowance.Text
						End If

						' Rotation is pushed to every selected row whenever any option is checked.
						' It is left per row only when none is checked.
						If optRotationAllow.Checked = True Then
							Try : materialRows(intRow).Cells("Rotation").Value = "ALL" : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Rotation") = "ALL"
						ElseIf optRotationNo.Checked = True Then
							Try : materialRows(intRow).Cells("Rotation").Value = "0" : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Rotation") = "0"
						ElseIf optRotationGrain.Checked = True Then
							Try : materialRows(intRow).Cells("Rotation").Value = "0 180" : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Rotation") = "0 180"
						End If

						' Indeterminate leaves each row's own value. Only a definite checked or
						' unchecked state is pushed to every selected material.
						If Not chkCutScrap.CheckState = CheckState.Indeterminate Then
							Try : materialRows(intRow).Cells("CutScrap").Value = chkCutScrap.Checked : Catch ex As Exception : End Try

							Data.dvMaterials(0)("CutScrap") = chkCutScrap.Checked
						End If
						If mbMinDropOffChanged Then
							Try : materialRows(intRow).Cells("MinDropOff").Value = txtMinDropOff.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("MinDropOff") = txtMinDropOff.Text
                        End If
                        If mbScrapCutDistanceFromPartChanged Then
                            Try : materialRows(intRow).Cells("ScrapCutDistFromPart").Value = txtScrapCutDistanceFromPart.Text : Catch ex As Exception : End Try

                            Data.dvMaterials(0)("ScrapCutDistFromPart") = txtScrapCutDistanceFromPart.Text
                        End If
                        If Not chkInventoryScrap.CheckState = CheckState.Indeterminate Then
							Try : materialRows(intRow).Cells("InventoryScrap").Value = chkInventoryScrap.Checked : Catch ex As Exception : End Try

							Data.dvMaterials(0)("InventoryScrap") = chkInventoryScrap.Checked
						End If
						If Not chkUseScrap.CheckState = CheckState.Indeterminate Then
							Try : materialRows(intRow).Cells("UseScrap").Value = chkUseScrap.Checked : Catch ex As Exception : End Try

							Data.dvMaterials(0)("UseScrap") = chkUseScrap.Checked
						End If
						' Z0IsTop updates only the data row. No grid cell is touched for it.
						If Not chkZ0IsTop.CheckState = CheckState.Indeterminate Then
							Data.dvMaterials(0)("Z0IsTop") = chkZ0IsTop.Checked
						End If
						If mbAtt1Changed Then
							Try : materialRows(intRow).Cells("Attribute1").Value = txtAttribute1.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Attribute1") = txtAttribute1.Text
						End If
						If mbAtt2Changed Then
							Try : materialRows(intRow).Cells("Attribute2").Value = txtAttribute2.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Attribute2") = txtAttribute2.Text
						End If
						If mbAtt3Changed Then
							Try : materialRows(intRow).Cells("Attribute3").Value = txtAttribute3.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Attribute3") = txtAttribute3.Text
						End If
						If mbAtt4Changed Then
							Try : materialRows(intRow).Cells("Attribute4").Value = txtAttribute4.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Attribute4") = txtAttribute4.Text
						End If
						If mbAtt5Changed Then
							Try : materialRows(intRow).Cells("Attribute5").Value = txtAttribute5.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Attribute5") = txtAttribute5.Text
						End If

						' NestType, like Z0IsTop, goes only to the data row and not to the grid.
						If optMSC_Priority.Checked = True Then
							Data.dvMaterials(0)("NestType") = "0"
						ElseIf optMSC_BestYield.Checked = True Then
							Data.dvMaterials(0)("NestType") = "1"
						ElseIf optMSC_BestPrice.Checked = True Then
							Data.dvMaterials(0)("NestType") = "2"
						End If

						If mbCostChanged Then
							Try : materialRows(intRow).Cells("Cost").Value = txtCost.Text : Catch ex As Exception : End Try

							Data.dvMaterials(0)("Cost") = txtCost.Text
						End If
                        If mbJobsPerCartChanged Then
                            Try : materialRows(intRow).Cells("JobsPerCart").Value = txtJobsPerCart.Text : Catch ex As Exception : End Try

                            Data.dvMaterials(0)("JobsPerCart") = txtJobsPerCart.Text
                        End If
                        If mbOpenCartThresholdChanged Then
                            Try : materialRows(intRow).Cells("OpenCartThreshold").Value = txtOpenCartThreshold.Text : Catch ex As Exception : End Try

                            Data.dvMaterials(0)("OpenCartThreshold") = txtOpenCartThreshold.Text
                        End If
                        ' Even when this flag is clear, the quantity box was already held to 1
                        ' through 999 at the top, because that check reads the box text in every
                        ' mode.
                        If mbQtyChanged Then
                            Try : materialRows(intRow).Cells("Qty").Value = txtQty.Text : Catch ex As Exception : End Try

                            Data.dvMaterials(0)("Qty") = txtQty.Text
                        End If
                        If mbPriorityChanged Then
                            Try : materialRows(intRow).Cells("Priority").Value = txtPriority.Text : Catch ex As Exception : End Try

                            Data.dvMaterials(0)("Priority") = txtPriority.Text
                        End If

                        If Not chkAltMats_DecreaseQty.CheckState = CheckState.Indeterminate Then
							Try : materialRows(intRow).Cells("AltMatDecreaseQty").Value = chkAltMats_DecreaseQty.Checked : Catch ex As Exception : End Try

							Data.dvMaterials(0)("AltMatDecreaseQty") = chkAltMats_DecreaseQty.Checked
						End If

						' Closes the edit begun for this material before moving to the next
						' selected row.
						Data.dvMaterials(0).EndEdit()
					End If
				Next

			ElseIf mode = 2 Or mode = RecordMode.Copy Then
				'material has no scraps so we need to add one row to the scrap dataview and assign it the correct materialId
				If mode = RecordMode.Copy Then
					' Copy mode adds a row unconditionally. Mode 2 does so only when the scrap
					' view filtered to this material is empty.
					AddNewRow()
				Else
					Data.dvScraps.RowFilter = "materialId = " & mlngMaterialId
					If Data.dvScraps.Count = 0 Then
						AddNewRow()
					Else
						'all the scraps for the material are already in the DB.

                        Dim strRotationValue As String = ""
                        ' strRotationValue starts empty. With no rotation option checked, this
                        ' branch writes an empty Rotation, whereas mode 1 leaves the old value in
                        ' place.
                        If optRotationAllow.Checked = True Then
                            strRotationValue = "ALL"
                        ElseIf optRotationNo.Checked = True Then
                            strRotationValue = "0"
                        ElseIf optRotationGrain.Checked = True Then
                            strRotationValue = "0 180"
                        End If

                        'all the scrap records for the material have been written to the sql table already
                        'this should never get hit, because of edit material workflow code changes. Probably
                        Data.dvMaterials.RowFilter = "MaterialId = " & mlngMaterialId
                        ' These writes mirror mode 1 for the material named by mlngMaterialId and
                        ' use the same option-to-code mappings.
                        Data.dvMaterials(0)("MatDesc") = txtMatDesc.Text
                        Data.dvMaterials(0)("MatCode") = txtMatCode.Text

                        Data.dvMaterials(0)("Thickness") = txtZDim.Text
                        Data.dvMaterials(0)("MinDropOff") = txtMinDropOff.Text
                        Data.dvMaterials(0)("XDim") = txtXDim.Text
                        Data.dvMaterials(0)("YDim") = txtYDim.Text
                        Data.dvMaterials(0)("BridgeWidth") = txtBridgeWidth.Text
                        Data.dvMaterials(0)("LEdgeAllowance") = txtLEdgeAllowance.Text
                        Data.dvMaterials(0)("REdgeAllowance") = txtREdgeAllowance.Text
                        Data.dvMaterials(0)("TEdgeAllowance") = txtTEdgeAllowance.Text
                        Data.dvMaterials(0)("BEdgeAllowance") = txtBEdgeAllowance.Text
                        Data.dvMaterials(0)("Rotation") = strRotationValue
                        Data.dvMaterials(0)("Attribute1") = txtAttribute1.Text
                        Data.dvMaterials(0)("Attribute2") = txtAttribute2.Text
                        Data.dvMaterials(0)("Attribute3") = txtAttribute3.Text
                        Data.dvMaterials(0)("Attribute4") = txtAttribute4.Text
                        Data.dvMaterials(0)("Attribute5") = txtAttribute5.Text
                        Data.dvMaterials(0)("CutScrap") = chkCutScrap.Checked
                        Data.dvMaterials(0)("MinDropOff") = txtMinDropOff.Text
                        Data.dvMaterials(0)("ScrapCutDistFromPart") = txtScrapCutDistanceFromPart.Text
                        Data.dvMaterials(0)("InventoryScrap") = chkInventoryScrap.Checked
                        Data.dvMaterials(0)("UseScrap") = chkUseScrap.Checked
                        Data.dvMaterials(0)("Z0IsTop") = chkZ0IsTop.Checked
                        Data.dvMaterials(0)("MaterialHandlingCode") = txtMatHandlingCode.Text

                        If optMSC_Priority.Checked = True Then
                            Data.dvMaterials(0)("NestType") = "0"
                        ElseIf optMSC_BestYield.Checked = True Then
                            Data.dvMaterials(0)("NestType") = "1"
                        ElseIf optMSC_BestPrice.Checked = True Then
                            Data.dvMaterials(0)("NestType") = "2"
                        End If

                        Data.dvMaterials(0)("Cost") = txtCost.Text
                        Data.dvMaterials(0)("JobsPerCart") = txtJobsPerCart.Text
                        Data.dvMaterials(0)("OpenCartThreshold") = txtOpenCartThreshold.Text
                        Data.dvMaterials(0)("Qty") = txtQty.Text
                        Data.dvMaterials(0)("Priority") = txtPriority.Text
                        Data.dvMaterials(0)("AltMatDecreaseQty") = chkAltMats_DecreaseQty.Checked

                    End If
                End If

            End If
        Catch ex As Exception
            ' After this report the fields written before the failure are put back, so the save in
            ' the Finally keeps no half-written material, and as on a failed check above the form
            ' stays open.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "",
                "There was an error while saving the material(s).")
            Data.ds.Tables("Materials").RejectChanges()
            Exit Sub

        Finally

            ' Each view's filter is cleared before its save, so the shared views are left
            ' unfiltered for whatever uses them next. This Finally runs on every exit from the
            ' Try, including failed checks and the Catch's Exit Sub.
            Data.dvMaterials.RowFilter = ""
            ' Materials are saved before the scrap block below, which reads MaterialId and MatCode
            ' back from the view after this save.
            Data.SaveMaterials()
            Data.dvMatCrossRefs.RowFilter = ""
            Data.SaveMatCrossRefs()

        End Try

		Try
			' Reached only if the first block finished without exiting. Grid scrap rows are cloned
			' onto the new material only for copies with mbCopyScrap set.
			If mode = RecordMode.Copy And mbCopyScrap Then
				'we need to add scraps to the new material
				Data.dvMaterials.RowFilter = "MatDesc = '" & txtMatDesc.Text.Replace("'", "''") & "'"

                For intRow = 0 To dgScraps.RowCount - 1
                    Dim drNewScrap As DataRow = Data.ds.Tables("Scraps").NewRow
                    drNewScrap("XDim") = dgScraps("XDim", intRow).Value
                    ' A dimension with no decimal point gets four zero places appended: 24 becomes
                    ' 24.0000, while 24.5 is kept as is. "xDim" reaches the same column as "XDim"
                    ' because DataTable column lookup ignores case when the name is unique.
                    If drNewScrap("xDim").ToString.IndexOf(".") < 0 Then
                        drNewScrap("xDim") = drNewScrap("xDim") & ".0000"
                    End If
                    drNewScrap("YDim") = dgScraps("YDim", intRow).Value
                    If drNewScrap("YDim").ToString.IndexOf(".") < 0 Then
                        drNewScrap("YDim") = drNewScrap("YDim") & ".0000"
                    End If
                    drNewScrap("Qty") = dgScraps("Qty", intRow).Value
                    drNewScrap("Priority") = dgScraps("Priority", intRow).Value
                    ' Each cloned scrap gets ScrapId 0 and an empty Description. Size, quantity
                    ' and priority come from the grid, and the owning material's id and code come
                    ' from the row found above.
                    drNewScrap("ScrapId") = 0
                    drNewScrap("MaterialId") = Data.dvMaterials(0)("MaterialId")
                    drNewScrap("MaterialCode") = Data.dvMaterials(0)("MatCode")
                    drNewScrap("Description") = ""
                    Data.ds.Tables("Scraps").Rows.Add(drNewScrap)
                Next

                Data.dvMaterials.RowFilter = ""
            End If

        Catch ex As Exception
            ' Errors here are reported with an empty user message, and nothing is rolled back. The
            ' Finally still saves whatever scrap rows were already added.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            ' Runs whether or not scraps were cloned, so every path that got past the first block
            ' saves scraps and closes the form.
            Data.dvScraps.RowFilter = ""
            Data.SaveScrap()
            Me.Close()
        End Try

    End Sub

#End Region

End Class
