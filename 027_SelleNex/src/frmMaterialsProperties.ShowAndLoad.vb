' Opens a modal material properties dialog in one of four ways: for a multi-row grid selection,
' for one material id, for a new material with preset values, or as a copy of an existing
' material. Each ShowMe overload stores its inputs and a mode in form fields before calling
' ShowDialog, because the Load handler runs inside ShowDialog and reads them there. Load first
' applies language text, grid formatting, attribute captions and the availability of advanced
' nesting options. It then fills the controls according to the mode and finally sets
' mbDoneLoading, whether loading succeeded or not.
Partial Public Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does not set mode, so Load takes its last branch unless mode already holds 1, 2 or Copy. The
    ''' selection is kept in materialRows for Load to read, and the field is returned after the
    ''' dialog closes.
    ''' </summary>
    Public Function ShowMe(ByVal matRows As DataGridViewSelectedRowCollection) As DataGridViewSelectedRowCollection
        materialRows = matRows
        ShowDialog()
        ' Load's per-row lookups leave dvMaterials filtered to the last material they compared, so
        ' the filter is cleared here once the dialog has closed.
        Data.dvMaterials.RowFilter = ""
        Return materialRows
    End Function

    ''' <summary>
    ''' In mode 1, Load calls LoadMaterial for the id stored in mlngMaterialId.
    ''' </summary>
    Public Sub ShowMe(ByVal lngMaterialId As Long)
        mode = 1
        mlngMaterialId = lngMaterialId
        ShowDialog()
    End Sub

    ''' <summary>
    ''' In mode 2, Load exits its loading block at once, so the preset values written below are
    ''' still in the controls when the dialog appears.
    ''' </summary>
    Public Sub ShowMe()
        mode = 2
        txtLEdgeAllowance.Text = "0.125"
        txtREdgeAllowance.Text = "0.125"
        txtTEdgeAllowance.Text = "0.125"
        txtBEdgeAllowance.Text = "0.125"
        txtIrEdgeAllowance.Text = "0.125"
        txtBridgeWidth.Text = "0.125"
        txtQty.Text = "999"
        txtCost.Text = "0.00"
        txtPriority.Text = "10"
        txtJobsPerCart.Text = "100"
        txtOpenCartThreshold.Text = "95"
        optRotationAllow.Checked = True
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Copy mode takes the same LoadMaterial path as mode 1 for the given id, and the scrap choice
    ''' is kept in mbCopyScrap.
    ''' </summary>
    Public Sub ShowMe(ByVal strMaterialDesc As String, ByVal intMaterialId As Integer, ByVal bCopyScrap As Boolean)
        mode = RecordMode.Copy
        mlngMaterialId = intMaterialId
        mbCopyScrap = bCopyScrap
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses two separate Try blocks, so a failure while setting up labels or options is reported
    ''' and the form still goes on to load the material data.
    ''' </summary>
    Private Sub frmMaterialsProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Note: This first segment is not included in the same ErrorWrapper statement as the rest of this sub because
        'the form should load even if there is an error in removing the tabpage and setting the control and tooltip text
        'in accordance with the preferred language.  In the event of a problem with the language settings, the form
        'will still load so that the Resource Defaults can be fixed.
        Try

            ' The tab page is removed before SetControlText and SetToolTips run, so its controls
            ' are not part of the form when those calls walk it.
            TabControl1.TabPages.Remove(tpMatKnowRelation)
            SetControlText(Me)
            SetToolTips(Me)

            FormatDgScraps()

            FormatDGVAlternateStock()

            ' Captions come from the first row of the system defaults view. If that view is empty,
            ' the lookup throws and the first Catch reports it.
            lblAttribute1.Text = Data.dvSystemDefaults(0)("MatAttrib1")
            lblAttribute2.Text = Data.dvSystemDefaults(0)("MatAttrib2")
            lblAttribute3.Text = Data.dvSystemDefaults(0)("MatAttrib3")
            lblAttribute4.Text = Data.dvSystemDefaults(0)("MatAttrib4")
            lblAttribute5.Text = Data.dvSystemDefaults(0)("MatAttrib5")

            ' Without the key file, the best-price and best-yield options are disabled. The
            ' multi-row branch checks their Enabled state, so a stored value of 1 or 2 then falls
            ' back to Priority.
            If My.Computer.FileSystem.FileExists("C:\anest\radan.key") = False Then
                'No Radan key means this feature is disabled.
                optMSC_BestPrice.Enabled = False
                optMSC_BestYield.Enabled = False
                chkAltMats_DecreaseQty.Enabled = False
                tcAdvancedNesting.Enabled = False
            End If

        Catch ex As Exception

            ' Reports the error and continues, so the material data below is still loaded.
            ErrorWrapper(ex.Message, _
                        ex.GetBaseException.ToString, _
                        ex.ToString, _
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        "", _
                        "This window did not load correctly.")

        End Try

        Try
            ' Exit Try skips all loading but still runs the Finally block, so mbDoneLoading is set
            ' for a new record too.
            If mode = 2 Then
                Exit Try
            ElseIf mode = 1 Or mode = RecordMode.Copy Then
                LoadMaterial()
            Else
                ' With several materials selected, only shared properties can be edited: the
                ' description, code and handling code differ between materials, so they are
                ' blanked and locked, and the tab control is disabled.
                If materialRows.Count > 1 Then
                    txtMatDesc.Enabled = False
                    txtMatCode.Enabled = False
                    txtMatHandlingCode.Enabled = False
                    TabControl1.Enabled = False
                    txtMatDesc.Text = ""
                    txtMatCode.Text = ""
                    txtMatHandlingCode.Text = ""
                    ' Each arFields slot holds an ordinal column index into dvMaterials, and the
                    ' If blocks below depend on these slot numbers. For example, slot 5 reads
                    ' column 9 and drives the rotation options, so changing a slot here means
                    ' changing its block below as well.
                    arFields(0).index = 3
                    arFields(1).index = 4
                    arFields(2).index = 5
                    arFields(3).index = 6
                    arFields(4).index = 7
                    arFields(5).index = 9
                    arFields(6).index = 10
                    arFields(7).index = 11
                    arFields(8).index = 12
                    arFields(9).index = 13
                    arFields(10).index = 14
                    arFields(11).index = 18
                    arFields(12).index = 19
                    arFields(13).index = 20
                    arFields(14).index = 21
                    arFields(15).index = 22
                    arFields(16).index = 23
                    arFields(17).index = 24
                    arFields(18).index = 25
                    arFields(19).index = 26
                    arFields(20).index = 27
                    arFields(21).index = 28
                    arFields(22).index = 29
                    arFields(23).index = 30
                    arFields(24).index = 31
                    arFields(25).index = 32
                    arFields(26).index = 33
                    arFields(27).index = 34
                    ' For each field, the value is taken from the first selected material and
                    ' compared as a string against every selected material, the first included.
                    ' For example, if three materials have ZDim "0.5", "0.5" and "0.75", same
                    ' becomes False and txtZDim is left blank. Each lookup reads row 0 of the
                    ' filtered view, so a MaterialId with no match makes the code throw, and the
                    ' second Catch reports it.
                    For i = 0 To 27
                        Data.dvMaterials.RowFilter = "MaterialId = '" & materialRows(0).Cells("MaterialId").Value & "'"
                        arFields(i).value = Data.dvMaterials(0)(arFields(i).index).ToString
                        arFields(i).same = True
                        For k = 0 To materialRows.Count - 1
                            Data.dvMaterials.RowFilter = "MaterialId = '" & materialRows(k).Cells("MaterialId").Value & "'"
                            If arFields(i).value <> Data.dvMaterials(0)(arFields(i).index).ToString Then
                                arFields(i).same = False
                            End If
                        Next
                    Next

                    ' A blank box marks a field whose values differ across the selection, while a
                    ' shared value is shown as it is.
                    If arFields(0).same = True Then
                        txtZDim.Text = arFields(0).value
                    Else
                        txtZDim.Text = ""
                    End If

                    If arFields(1).same = True Then
                        txtMinDropOff.Text = arFields(1).value
                    Else
                        txtMinDropOff.Text = ""
                    End If

                    If arFields(2).same = True Then
                        txtYDim.Text = arFields(2).value
                    Else
                        txtYDim.Text = ""
                    End If

                    If arFields(3).same = True Then
                        txtXDim.Text = arFields(3).value
                    Else
                        txtXDim.Text = ""
                    End If

                    If arFields(4).same = True Then
                        txtBridgeWidth.Text = arFields(4).value
                    Else
                        txtBridgeWidth.Text = ""
                    End If

                    ' Rotation is stored as "ALL", "0" or "0 180". If the values are mixed or
                    ' unrecognised, none of the option buttons is changed.
                    If arFields(5).same = True Then
                        If arFields(5).value = "ALL" Then
                            optRotationAllow.Checked = True
                        ElseIf arFields(5).value = "0" Then
                            optRotationNo.Checked = True
                        ElseIf arFields(5).value = "0 180" Then
                            optRotationGrain.Checked = True
                        End If
                    End If

                    If arFields(6).same = True Then
                        txtAttribute1.Text = arFields(6).value
                    Else
                        txtAttribute1.Text = ""
                    End If

                    If arFields(7).same = True Then
                        txtAttribute2.Text = arFields(7).value
                    Else
                        txtAttribute2.Text = ""
                    End If

                    If arFields(8).same = True Then
                        txtAttribute3.Text = arFields(8).value
                    Else
                        txtAttribute3.Text = ""
                    End If

                    If arFields(9).same = True Then
                        txtAttribute4.Text = arFields(9).value
                    Else
                        txtAttribute4.Text = ""
                    End If

                    If arFields(10).same = True Then
                        txtAttribute5.Text = arFields(10).value
                    Else
                        txtAttribute5.Text = ""
                    End If

                    If arFields(11).same = True Then
                        txtLEdgeAllowance.Text = arFields(11).value
                    Else
                        txtLEdgeAllowance.Text = ""
                    End If

                    If arFields(12).same = True Then
                        txtREdgeAllowance.Text = arFields(12).value
                    Else
                        txtREdgeAllowance.Text = ""
                    End If

                    If arFields(13).same = True Then
                        txtTEdgeAllowance.Text = arFields(13).value
                    Else
                        txtTEdgeAllowance.Text = ""
                    End If

                    If arFields(14).same = True Then
                        txtBEdgeAllowance.Text = arFields(14).value
                    Else
                        txtBEdgeAllowance.Text = ""
                    End If

                    If arFields(15).same = True Then
                        ' The stored string is converted to Boolean by the assignment. Mixed
                        ' values set the box to Indeterminate, so a mixed state can be told apart
                        ' from a shared False.
                        chkCutScrap.Checked = arFields(15).value
                    Else
                        chkCutScrap.CheckState = CheckState.Indeterminate
                    End If

                    If arFields(16).same = True Then
                        chkUseScrap.Checked = arFields(16).value
                    Else
                        chkUseScrap.CheckState = CheckState.Indeterminate
                    End If

                    If arFields(17).same = True Then
                        chkInventoryScrap.Checked = arFields(17).value
                    Else
                        chkInventoryScrap.CheckState = CheckState.Indeterminate
                    End If

                    If arFields(18).same = True Then
                        txtScrapCutDistanceFromPart.Text = arFields(18).value
                    Else
                        txtScrapCutDistanceFromPart.Text = ""
                    End If

                    If arFields(19).same = True Then
                        chkZ0IsTop.Checked = arFields(19).value
                    Else
                        chkZ0IsTop.CheckState = CheckState.Indeterminate
                    End If

                    If arFields(20).same = True Then
                        txtCost.Text = arFields(20).value
                    Else
                        txtCost.Text = ""
                    End If

                    ' Selection method "0" selects Priority. "1" and "2" select Best Yield or Best
                    ' Price only when the key file left those options enabled, and any other value
                    ' falls back to Priority. Mixed values leave the options as they are.
                    If arFields(21).same = True Then
                        If arFields(21).value = "0" Then
                            optMSC_Priority.Checked = True
                        ElseIf arFields(21).value = "1" And optMSC_BestYield.Enabled = True Then
                            optMSC_BestYield.Checked = True
                        ElseIf arFields(21).value = "2" And optMSC_BestPrice.Enabled = True Then
                            optMSC_BestPrice.Checked = True
                        Else
                            optMSC_Priority.Checked = True
                        End If
                    End If

                    If arFields(22).same = True Then
                        txtIrEdgeAllowance.Text = arFields(22).value
                    Else
                        txtIrEdgeAllowance.Text = ""
                    End If

                    If arFields(23).same = True Then
                        txtJobsPerCart.Text = arFields(23).value
                    Else
                        txtJobsPerCart.Text = ""
                    End If

                    If arFields(24).same = True Then
                        txtOpenCartThreshold.Text = arFields(24).value
                    Else
                        txtOpenCartThreshold.Text = ""
                    End If

                    If arFields(25).same = True Then
                        txtQty.Text = arFields(25).value
                    Else
                        txtQty.Text = ""
                    End If

                    If arFields(26).same = True Then
                        txtPriority.Text = arFields(26).value
                    Else
                        txtPriority.Text = ""
                    End If

                    If arFields(27).same = True Then
                        chkAltMats_DecreaseQty.Checked = arFields(27).value
                    Else
                        chkAltMats_DecreaseQty.CheckState = CheckState.Indeterminate
                    End If

                Else
                    ' A single selected material uses the same path as ShowMe with an id. An empty
                    ' selection makes materialRows(0) throw, and the Catch below reports it.
                    mlngMaterialId = materialRows(0).Cells("MaterialID").Value
                    LoadMaterial()

                End If
            End If
        Catch ex As Exception
            ' The message tells the user that some controls may hold wrong values and should be
            ' checked before pressing OK.
            ErrorWrapper(ex.Message, _
                         ex.GetBaseException.ToString, _
                         ex.ToString, _
                         System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                         "", _
                         "There was an error while loading this material.  The properties may not be set correctly.  Confirm and adjust all material properties and press OK to save the changes.")

        Finally
            ' Runs on every path, including the early exit for a new record and after a caught
            ' error, so mbDoneLoading always marks the end of loading.
            mbDoneLoading = True
        End Try


    End Sub

End Class
