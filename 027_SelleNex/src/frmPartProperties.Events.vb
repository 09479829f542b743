' Handles the events of a part-properties dialog that edits one or more selected parts at once.
' LoadCombos fills the lists. Each input's change handler sets a matching mb...Changed flag, and
' most do so only once mbDoneLoading is true, so values placed while loading do not count as
' edits. btnOk_Click walks partRows, filters dvPartRecords to each row's PartGUID, and copies only
' the flagged fields and the checkboxes that are not indeterminate into the grid row or the
' filtered record, then saves everything with one SavePartRecords call. The nesting options,
' ShapeDone, manual origin, maximum quantity and inherit checkboxes keep each other's enabled
' states and values consistent.
Option Strict Off
Option Explicit On
Partial Public Class frmPartProperties
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Clears every list before filling it, so calling this again does not duplicate items. The
    ''' primary and secondary combos get the same names in the same order from dvKnowledges, dvDOITs
    ''' and dvPosts. The nest rotation list is fixed text, and OK saves the chosen entry as that
    ''' text.
    ''' </summary>
    Private Sub LoadCombos()
        Dim i As Integer
        LoadMaterials()
        With cboNestRotations
            .Items.Clear()
            .Items.Add("Same as Material")
            .Items.Add("ALL")
            .Items.Add("0")
            .Items.Add("0 90")
            .Items.Add("0 180")
            .Items.Add("0 90 180")
        End With
        cboKnowledges_prim.Items.Clear()
        cboKnowledges_sec.Items.Clear()
        ' The loops run from 0 to Count - 1, so an empty view leaves both combos empty.
        For i = 0 To (Data.dvKnowledges.Count - 1)
            cboKnowledges_prim.Items.Add(Data.dvKnowledges(i)("Name"))
            cboKnowledges_sec.Items.Add(Data.dvKnowledges(i)("Name"))
        Next
        cboDoitFiles_prim.Items.Clear()
        cboDoitFiles_sec.Items.Clear()
        For i = 0 To (Data.dvDOITs.Count - 1)
            cboDoitFiles_prim.Items.Add(Data.dvDOITs(i)("Name"))
            cboDoitFiles_sec.Items.Add(Data.dvDOITs(i)("Name"))
        Next
        cboPosts_prim.Items.Clear()
        cboPosts_sec.Items.Clear()
        For i = 0 To (Data.dvPosts.Count - 1)
            cboPosts_prim.Items.Add(Data.dvPosts(i)("Name"))
            cboPosts_sec.Items.Add(Data.dvPosts(i)("Name"))
        Next
        ' Only English and Chinese fill the axis list, and any other language leaves it empty.
        ' Item order matters because OK saves SelectedIndex, so the first entry is stored as 0 and
        ' the second as 1.
        With cboMirrorAxis.Items
            .Clear()
            If Data.Defaults.LanguageId = LanguageCode.English Then
                .Add("Horizontal")
                .Add("Vertical")
            ElseIf Data.Defaults.LanguageId = LanguageCode.Chinese Then
                .Add("水平")
                .Add("垂直")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Puts the dialog in nesting mode: both knowledge group boxes are turned off and the filler
    ''' quantity controls are turned on. optCodeAsSinglePart_CheckedChanged does the reverse for the
    ''' filler quantity. Any exception is passed to ErrorWrapper with this method's name and is not
    ''' rethrown.
    ''' </summary>
    Private Sub DisablePartKnowledge()
        Try
            gbPrimary.Enabled = False
            gbSecondary.Enabled = False
            lblFillerQty.Enabled = True
            txtFillerQty.Enabled = True
            vsbFillerQty.Enabled = True
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Clearing FileName first stops the dialog from opening on a previous name. Setting
    ''' txtPartPath.Text raises its TextChanged event, which flags the path for OK. A cancelled
    ''' dialog changes nothing.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With OpenFileDialog1
            .FileName = ""
            .Filter = "AutoCAD Drawing (*.dwg)|*.dwg|AutoCAD Drawing Interchange (*.dxf)|*.dxf|Macros (*.scn)|*.scn|All Files (*.*)|*.*"
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txtPartPath.Text = .FileName
            End If
        End With
    End Sub
    ''' <summary>
    ''' Applies the edits to every selected grid row. Each pass filters dvPartRecords to that row's
    ''' PartGUID, so dvPartRecords(0) is the same part's record, and each field goes either to the
    ''' grid cell or to that record. A field is written only when its flag is set, and a tri-state
    ''' checkbox only when it is not Indeterminate, so values the user left alone can stay different
    ''' from part to part. Both filters are cleared after the loop, then all records are saved
    ''' together and the form closes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strPartType As String
        Dim rowCntr As Integer
        For rowCntr = 0 To (partRows.Count - 1)
            ' Every dvPartRecords(0) access below relies on this filter leaving the current part
            ' first in the view.
            Data.dvPartRecords.RowFilter = "PartGUID = '" & partRows(rowCntr).Cells("PartGUID").Value & "'"
            If mbPartPathChanged = True Then
                'note: below we overwrite the part name in the datagrid only.
                'this value will be committed to the database if the user
                'clicks the OK button on the form. also note that if the user does
                'select cancel, then all changes will be lost
                partRows(rowCntr).Cells("PartName").Value = Utilities.GetPartNameFromPath(txtPartPath.Text)
                partRows(rowCntr).Cells("FullPartName").Value = txtPartPath.Text
            End If
            If mbMaterialChanged = True Then
                'get the material id and write it back to the record.
                'also governed by defaults
                'note this is the reason we get the material id and don't 
                'directly save the cboMaterial.text
                If Data.dvSystemDefaults(0)("MatDescCode") = 0 Then
                    partRows(rowCntr).Cells("MaterialId").Value = Utilities.CheckNull(Data.ReturnMaterialId(cboMaterials.Text), rcMiscFunctions.clsUtility.nVarType.nvLong, Nothing)
                ElseIf Data.dvSystemDefaults(0)("MatDescCode") = 1 Then
                    'have to get the material out of the material code
                    'which the user selected from the combobox
                    Data.dvMaterials.RowFilter = "MatCode = '" & cboMaterials.Text.Replace("'", "''") & "'"
                    ' If no material has this code, the row's MaterialId is left as it was.
                    If Data.dvMaterials.Count > 0 Then
                        partRows(rowCntr).Cells("MaterialId").Value = Utilities.CheckNull(Data.ReturnMaterialId(CStr(Data.dvMaterials(0)("MatCode"))), rcMiscFunctions.clsUtility.nVarType.nvLong, Nothing)
                    End If
                    ' Cleared inside the loop so the next row's lookup, and any other reader of
                    ' dvMaterials, sees the full material list.
                    Data.dvMaterials.RowFilter = ""
                End If
            End If
            ' Description, filler quantity, labels and most settings go to the filtered record,
            ' while Qty, path, dimensions and several checkboxes go to grid cells.
            If mbPartDescChanged = True Then
                'note: this record is written back to the systems (here and with remote)
                'tables if the user clicks OK to save their changes. if the user 
                'clicks cancel then all changes are lost.
                Data.dvPartRecords(0)("Description") = txtPartDesc.Text
            End If

            ' Quantity text is copied as typed; the only checks on it are the clamping in
            ' txtQty_TextChanged and the scrollbar handler.
            If mbQtyChanged = True Then
                partRows(rowCntr).Cells("Qty").Value = txtQty.Text
            End If
            If mbFillerQtyChanged = True Then
                Data.dvPartRecords(0)("FillerQty") = txtFillerQty.Text
            End If
            If mbGenLabel1Changed = True Then
                Data.dvPartRecords(0)("LabelInfo1") = txtGenLabel1.Text
            End If
            If mbGenLabel2Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo2") = txtGenLabel2.Text
            End If
            If mbGenLabel3Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo3") = txtGenLabel3.Text
            End If
            If mbGenLabel4Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo4") = txtGenLabel4.Text
            End If
            If mbGenLabel5Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo5") = txtGenLabel5.Text
            End If
            If mbGenLabel6Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo6") = txtGenLabel6.Text
            End If
            If mbGenLabel7Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo7") = txtGenLabel7.Text
            End If
            If mbGenLabel8Changed = True Then
                'rectangular here
                Data.dvPartRecords(0)("LabelInfo8") = txtGenLabel8.Text
            End If
            ' Dimension text is copied unchanged, whether it was typed or put there by
            ' btnXDim_Click from frmDynVars.
            If mbGenRecXDimChanged = True Then
                partRows(rowCntr).Cells("XDim").Value = txtGenRecXDim.Text
            End If
            If mbGenRecYDimChanged = True Then
                partRows(rowCntr).Cells("YDim").Value = txtGenRecYDim.Text
            End If
            If mbGenRecZDimChanged = True Then
                partRows(rowCntr).Cells("ZDim").Value = txtGenRecZDim.Text
            End If
            ' Indeterminate means the box was left mixed across the selection, so only Checked or
            ' Unchecked is written.
            If chkInheritLabelData.CheckState <> System.Windows.Forms.CheckState.Indeterminate Then
                Data.dvPartRecords(0)("InheritLabelData") = chkInheritLabelData.Checked
            End If
            If chkIgnoreLayerPanel.CheckState <> System.Windows.Forms.CheckState.Indeterminate Then
                partRows(rowCntr).Cells("IgnorePanel").Value = chkIgnoreLayerPanel.Checked
            End If
            ' Manual origin is stored as text: Checked writes MANUAL ORIGIN, Unchecked writes an
            ' empty string, and Indeterminate keeps each part's value. This step must come before
            ' the BackSide block, which reads the value back for SCN parts.
            If chkManualOriginPart.CheckState = System.Windows.Forms.CheckState.Checked Then
                Data.dvPartRecords(0)("ManualOrgin") = "MANUAL ORIGIN"
            ElseIf chkManualOriginPart.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Data.dvPartRecords(0)("ManualOrgin") = ""
            End If
            If chkStartLongSide.CheckState <> System.Windows.Forms.CheckState.Indeterminate Then
                partRows(rowCntr).Cells("StartPointLong").Value = chkStartLongSide.Checked
            End If
            ' The part type comes from the record's PartName. Types outside these cases leave
            ' BackSide unchanged, and so does having no option checked. Example: an SCN part with
            ' manual origin and optHasBacksideMacro checked stores 3, while the same part without
            ' manual origin stores 1.
            strPartType = Utilities.GetPartType(CStr(Data.dvPartRecords(0)("PartName")))
            Select Case strPartType
                Case "MJF", "DWG", "DXF"
                    If optNestPart.Checked Then Data.dvPartRecords(0)("BackSide") = "0"
                    If optHasBacksideMacro.Checked Then Data.dvPartRecords(0)("BackSide") = "1"
                    If optCodeAsSinglePart.Checked Then Data.dvPartRecords(0)("BackSide") = "2"
                    If optBoth.Checked Then Data.dvPartRecords(0)("BackSide") = "4"
                    If optIrregularStock.Checked Then Data.dvPartRecords(0)("BackSide") = "5"
                ' With manual origin, chkManualOriginPart_CheckedChanged relabels these three
                ' options Manual Layout 1 to 3, and they map to codes 1, 2 and 3 in label order.
                Case "SCN" 'caption for SCN outlines
                    If (Data.dvPartRecords(0)("ManualOrgin") & "") = "MANUAL ORIGIN" Then
                        If optNestPart.Checked Then Data.dvPartRecords(0)("BackSide") = "1"
                        If optCodeAsSinglePart.Checked Then Data.dvPartRecords(0)("BackSide") = "2"
                        If optHasBacksideMacro.Checked Then Data.dvPartRecords(0)("BackSide") = "3"
                    Else
                        If optNestPart.Checked Then Data.dvPartRecords(0)("BackSide") = "0"
                        If optCodeAsSinglePart.Checked Then Data.dvPartRecords(0)("BackSide") = "2"
                        If optHasBacksideMacro.Checked Then Data.dvPartRecords(0)("BackSide") = "1"
                        If optBoth.Checked Then Data.dvPartRecords(0)("BackSide") = "4"
                        If optIrregularStock.Checked Then Data.dvPartRecords(0)("BackSide") = "5"
                    End If
            End Select
            If chkUseShapeDonePart.CheckState <> System.Windows.Forms.CheckState.Indeterminate Then
                partRows(rowCntr).Cells("ShapeDone").Value = chkUseShapeDonePart.Checked
            End If
            If chkRotatePart.CheckState <> System.Windows.Forms.CheckState.Indeterminate Then
                partRows(rowCntr).Cells("RotatePart").Value = chkRotatePart.Checked
            End If
            ' The angle is written as text. txtRotateAngle_Validated reverts non-numeric text when
            ' the box loses focus.
            If mbRotateAngleChanged = True Then
                Data.dvPartRecords(0)("RotateAngle") = txtRotateAngle.Text
            End If
            If mbNestRotationChanged = True Then
                Data.dvPartRecords(0)("NestPartRotation") = cboNestRotations.Text
            End If
            ' Knowledge, DOIT and post choices are saved as the combo text, not as an index.
            If mbKnowledge_primChanged = True Then
                Data.dvPartRecords(0)("KnowDrawPrim") = cboKnowledges_prim.Text
            End If
            If mbKnowledge_secChanged = True Then
                Data.dvPartRecords(0)("KnowDrawSec") = cboKnowledges_sec.Text
            End If
            If mbDoit_primChanged = True Then
                Data.dvPartRecords(0)("DOITFilePrimary") = cboDoitFiles_prim.Text
            End If
            If mbDoit_secChanged = True Then
                Data.dvPartRecords(0)("DOITFileSecondary") = cboDoitFiles_sec.Text
            End If
            If mbPost_primChanged = True Then
                Data.dvPartRecords(0)("PostPrim") = cboPosts_prim.Text
            End If
            If mbPost_secChanged = True Then
                Data.dvPartRecords(0)("PostSec") = cboPosts_sec.Text
            End If
            If mbInheritKnowledge_primChanged = True Then
                Data.dvPartRecords(0)("InheritPrimKnow") = chkInherit_Know_prim.Checked
            End If
            If mbInheritKnowledge_secChanged = True Then
                Data.dvPartRecords(0)("InheritSecKnow") = chkInherit_Know_sec.Checked
            End If
            If mbInheritDoit_primChanged = True Then
                Data.dvPartRecords(0)("InheritPrimDOIT") = chkInherit_Doit_prim.Checked
            End If
            If mbInheritDoit_secChanged = True Then
                Data.dvPartRecords(0)("InheritSecDOIT") = chkInherit_Doit_sec.Checked
            End If
            If mbInheritPost_primChanged = True Then
                Data.dvPartRecords(0)("InheritPrimPost") = chkInherit_Post_prim.Checked
            End If
            If mbInheritPost_secChanged = True Then
                Data.dvPartRecords(0)("InheritSecPost") = chkInherit_Post_sec.Checked
            End If
            If mbMirrorAxisChanged = True Then
                ' Stored as the list position, so -1 is written when no axis is selected.
                Data.dvPartRecords(0)("MirrorType") = cboMirrorAxis.SelectedIndex
            End If
            If chkMirror.CheckState <> System.Windows.Forms.CheckState.Indeterminate Then
                Data.dvPartRecords(0)("Mirror") = chkMirror.Checked
            End If
        Next
        ' Both filters are reset before saving so SavePartRecords, and later readers of the views,
        ' see all rows again.
        Data.dvMaterials.RowFilter = ""
        Data.dvPartRecords.RowFilter = ""
        'end batch save part records
        Data.SavePartRecords()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes without running the write-back in btnOk_Click, so flagged edits are dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Like most handlers below, this uses the mbDoneLoading guard so that values set while the
    ''' form fills its controls do not mark fields as changed.
    ''' </summary>
    Private Sub txtPartPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPartPath.TextChanged
        If mbDoneLoading Then mbPartPathChanged = True
    End Sub
    Private Sub txtPartDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPartDesc.TextChanged
        If mbDoneLoading Then mbPartDescChanged = True
    End Sub
    ''' <summary>
    ''' Keeps the scrollbar and the max-quantity box in step with the typed text. Values below -1
    ''' are clamped: typing -5 sets the text to -1, which re-enters this handler, moves the
    ''' scrollbar to -1 and ticks chkMaxQty. Non-numeric text only sets the flag. CInt rounds a
    ''' fractional entry, so 2.6 puts the scrollbar at 3.
    ''' </summary>
    Private Sub txtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        If mbDoneLoading Then
            mbQtyChanged = True
            If IsNumeric(txtQty.Text) Then
                If CDbl(txtQty.Text) >= -1 Then
                    vsbQty.Value = CInt(txtQty.Text)
                Else
                    vsbQty.Value = -1
                    txtQty.Text = "-1"
                End If
                'set just the slider here, don't set the text box
                vsbQty.Value = CInt(txtQty.Text)
                ' -1 stands for the maximum quantity, so the checkbox follows it, and
                ' chkMaxQty_CheckStateChanged then disables the box.
                If CInt(txtQty.Text) = -1 Then
                    chkMaxQty.Checked = True
                Else
                    chkMaxQty.Checked = False
                End If
            End If
        End If
    End Sub
    Private Sub txtGenLabel1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel1.TextChanged
        If mbDoneLoading Then mbGenLabel1Changed = True
    End Sub
    Private Sub txtGenLabel2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel2.TextChanged
        If mbDoneLoading Then mbGenLabel2Changed = True
    End Sub
    Private Sub txtGenLabel3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel3.TextChanged
        If mbDoneLoading Then mbGenLabel3Changed = True
    End Sub
    Private Sub txtGenLabel4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel4.TextChanged
        If mbDoneLoading Then mbGenLabel4Changed = True
    End Sub
    Private Sub txtGenLabel5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel5.TextChanged
        If mbDoneLoading Then mbGenLabel5Changed = True
    End Sub
    Private Sub txtGenLabel6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel6.TextChanged
        If mbDoneLoading Then mbGenLabel6Changed = True
    End Sub
    Private Sub txtGenLabel7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel7.TextChanged
        If mbDoneLoading Then mbGenLabel7Changed = True
    End Sub
    Private Sub txtGenLabel8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenLabel8.TextChanged
        If mbDoneLoading Then mbGenLabel8Changed = True
    End Sub
    Private Sub txtGenRecXDim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenRecXDim.TextChanged
        If mbDoneLoading Then mbGenRecXDimChanged = True
    End Sub
    Private Sub txtGenRecYDim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenRecYDim.TextChanged
        If mbDoneLoading Then mbGenRecYDimChanged = True
    End Sub
    Private Sub txtGenRecZDim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGenRecZDim.TextChanged
        If mbDoneLoading Then mbGenRecZDimChanged = True
    End Sub
    ''' <summary>
    ''' Makes the vertical scrollbar count the opposite way from its Value. Example: the text is 5
    ''' and the bar moves from 5 to 6, so lngVal is 5 - 6 = -1, the text becomes 4, and the bar is
    ''' reset to 4; the repeat call then finds a difference of 0 and changes nothing. A Value below
    ''' -2 resets both to -1. There is no mbDoneLoading check here.
    ''' </summary>
    Private Sub vsbQty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsbQty.ValueChanged
        If Not IsNumeric(txtQty.Text) Then Exit Sub
        If vsbQty.Value >= -2 Then
            Dim lngVal As Integer = CDbl(txtQty.Text) - vsbQty.Value
            txtQty.Text = CDbl(txtQty.Text) + lngVal
            'necessary here
            vsbQty.Value = CInt(txtQty.Text)
        Else
            vsbQty.Value = -1
            txtQty.Text = "-1"
        End If
    End Sub
    ''' <summary>
    ''' Uses the same reversed counting as vsbQty_ValueChanged, with a floor of 0. Example: the text
    ''' is 3 and the bar moves from 3 to 2, so lngVal is 1 and the text becomes 4. A Value below -1
    ''' resets both to 0.
    ''' </summary>
    Private Sub vsbFillerQty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsbFillerQty.ValueChanged
        If Not IsNumeric(txtFillerQty.Text) Then Exit Sub
        If vsbFillerQty.Value >= -1 Then
            Dim lngVal As Integer = CDbl(txtFillerQty.Text) - vsbFillerQty.Value
            txtFillerQty.Text = CDbl(txtFillerQty.Text) + lngVal
            'necessary here
            vsbFillerQty.Value = CInt(txtFillerQty.Text)
        Else
            vsbFillerQty.Value = 0
            txtFillerQty.Text = "0"
        End If
    End Sub
    ''' <summary>
    ''' frmDynVars.ShowMe supplies the dimension text. A blank or all-space result leaves the box
    ''' and its changed flag alone. Any other text is accepted, not only numbers, and setting it
    ''' raises TextChanged, which flags the X dimension.
    ''' </summary>
    Private Sub btnXDim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXDim.Click
        Dim oForm As New frmDynVars
        Dim s As String = oForm.ShowMe
        If Trim(s) <> "" Then
            txtGenRecXDim.Text = s
        End If
    End Sub
    ''' <summary>
    ''' Same as btnXDim_Click, for the Y dimension.
    ''' </summary>
    Private Sub btnYDim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYDim.Click
        Dim oForm As New frmDynVars
        Dim s As String = oForm.ShowMe
        If Trim(s) <> "" Then
            txtGenRecYDim.Text = s
        End If
    End Sub
    ''' <summary>
    ''' Same as btnXDim_Click, for the Z dimension.
    ''' </summary>
    Private Sub btnZDim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZDim.Click
        Dim oForm As New frmDynVars
        Dim s As String = oForm.ShowMe
        If Trim(s) <> "" Then
            txtGenRecZDim.Text = s
        End If
    End Sub
    ''' <summary>
    ''' Moves focus to the description after a pick from the material list.
    ''' </summary>
    Private Sub cboMaterials_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMaterials.DropDownClosed
        txtPartDesc.Focus()
    End Sub
    ''' <summary>
    ''' Set without the mbDoneLoading check, so any selection change, including one made while
    ''' loading, makes OK write the material to every selected row.
    ''' </summary>
    Private Sub cboMaterials_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaterials.SelectedValueChanged
        mbMaterialChanged = True
    End Sub
    ''' <summary>
    ''' CheckBox.Checked is also True for Indeterminate, hence the extra test: only a full tick
    ''' switches to the manual layout labels. Nest and Code is moved to Nest Part before optBoth is
    ''' disabled, so no disabled option stays selected. Otherwise, an MJF part gets most part
    ''' settings locked, and any other type gets the standard labels back with Both and Irregular
    ''' Stock re-enabled.
    ''' </summary>
    Private Sub chkManualOriginPart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManualOriginPart.CheckedChanged
        If chkManualOriginPart.Checked And Not (chkManualOriginPart.CheckState = System.Windows.Forms.CheckState.Indeterminate) Then
            If optBoth.Checked Then
                optNestPart.Checked = True
            End If
            optNestPart.Text = "Manual Layout 1"
            optCodeAsSinglePart.Text = "Manual Layout 2"
            optHasBacksideMacro.Text = "Manual Layout 3"
            optBoth.Enabled = False
            optIrregularStock.Enabled = False
        ElseIf Data.dvPartRecords(0)("PartType") = "MJF" Then
            gbPartOrientation.Enabled = False
            gbMacros.Enabled = False
            optCodeAsSinglePart.Text = "Manual layout macro job"
            optNestPart.Text = "Nest the parts in this MJF file"
            optHasBacksideMacro.Enabled = False
            chkStartLongSide.Enabled = False
            optBoth.Enabled = False
            optIrregularStock.Enabled = False
            chkManualOriginPart.Enabled = True
            chkIgnoreLayerPanel.Enabled = False
            cboMaterials.Enabled = False
            lblPartMaterial.Enabled = False
        Else
            optNestPart.Text = "Nest Part"
            optCodeAsSinglePart.Text = "Code as Single Part"
            optHasBacksideMacro.Text = "Has Associated Backside Macro"
            optBoth.Enabled = True
            optIrregularStock.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Unticks itself when the chosen nesting option cannot use ShapeDone. The untick re-enters
    ''' this handler but stops at the first test. All three language branches show the same English
    ''' text.
    ''' </summary>
    Private Sub chkUseShapeDonePart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseShapeDonePart.CheckedChanged
        If chkUseShapeDonePart.Checked Then
            If optCodeAsSinglePart.Checked Or optBoth.Checked Then
                chkUseShapeDonePart.Checked = False
                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        MessageBox.Show("ShapeDone Part is not possible when 'Code as Single Part' or 'Nest and Code as Single Part' are selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageCode.Chinese
                        MessageBox.Show("ShapeDone Part is not possible when 'Code as Single Part' or 'Nest and Code as Single Part' are selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("ShapeDone Part is not possible when 'Code as Single Part' or 'Nest and Code as Single Part' are selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Code as Single Part gets primary knowledge only and no filler quantity, the reverse of
    ''' DisablePartKnowledge. gbSecondary is disabled again after EnableKnowledgeInformationTab so
    ''' it ends disabled whatever that call sets. Unticking ShapeDone follows the rule in
    ''' chkUseShapeDonePart_CheckedChanged.
    ''' </summary>
    Private Sub optCodeAsSinglePart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCodeAsSinglePart.CheckedChanged
        Try
            If optCodeAsSinglePart.Checked Then
                gbPrimary.Enabled = True
                gbSecondary.Enabled = False
                chkUseShapeDonePart.Checked = False
                EnableKnowledgeInformationTab()
                gbSecondary.Enabled = False
                lblFillerQty.Enabled = False
                txtFillerQty.Enabled = False
                vsbFillerQty.Enabled = False
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' A pick that differs from the job's PrimaryDrawing unticks inherit, and that untick also
    ''' flags the inherit change through chkInherit_Know_prim_CheckedChanged. Picking the job's own
    ''' value leaves inherit as it is.
    ''' </summary>
    Private Sub cboKnowledges_prim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKnowledges_prim.SelectedIndexChanged
        If mbDoneLoading Then
            mbKnowledge_primChanged = True
            If cboKnowledges_prim.Text <> Data.dvJobRecords(0)("PrimaryDrawing") Then
                chkInherit_Know_prim.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Compared with the job's DOITFile column. cboDoitFiles_sec_SelectedIndexChanged compares with
    ''' the same column.
    ''' </summary>
    Private Sub cboDoitFiles_prim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDoitFiles_prim.SelectedIndexChanged
        If mbDoneLoading Then
            mbDoit_primChanged = True
            If cboDoitFiles_prim.Text <> Data.dvJobRecords(0)("DOITFile") Then
                chkInherit_Doit_prim.Checked = False
            End If
        End If
    End Sub
    Private Sub cboPosts_prim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPosts_prim.SelectedIndexChanged
        If mbDoneLoading Then
            mbPost_primChanged = True
            If cboPosts_prim.Text <> Data.dvJobRecords(0)("PrimaryPost") Then
                chkInherit_Post_prim.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Secondary counterpart of the primary handlers, comparing with the job's SecondaryDrawing;
    ''' the secondary post uses SecondaryPost, and the secondary DOIT file uses DOITFile.
    ''' </summary>
    Private Sub cboKnowledges_sec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKnowledges_sec.SelectedIndexChanged
        If mbDoneLoading Then
            mbKnowledge_secChanged = True
            If cboKnowledges_sec.Text <> Data.dvJobRecords(0)("SecondaryDrawing") Then
                chkInherit_Know_sec.Checked = False
            End If
        End If
    End Sub
    Private Sub cboDoitFiles_sec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDoitFiles_sec.SelectedIndexChanged
        If mbDoneLoading Then
            mbDoit_secChanged = True
            If cboDoitFiles_sec.Text <> Data.dvJobRecords(0)("DOITFile") Then
                chkInherit_Doit_sec.Checked = False
            End If
        End If
    End Sub
    Private Sub cboPosts_sec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPosts_sec.SelectedIndexChanged
        If mbDoneLoading Then
            mbPost_secChanged = True
            If cboPosts_sec.Text <> Data.dvJobRecords(0)("SecondaryPost") Then
                chkInherit_Post_sec.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Together with the combo handlers, these flags decide which Inherit columns OK writes.
    ''' </summary>
    Private Sub chkInherit_Know_prim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInherit_Know_prim.CheckedChanged
        If mbDoneLoading Then mbInheritKnowledge_primChanged = True
    End Sub
    Private Sub chkInherit_Doit_prim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInherit_Doit_prim.CheckedChanged
        If mbDoneLoading Then mbInheritDoit_primChanged = True
    End Sub
    Private Sub chkInherit_Post_prim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInherit_Post_prim.CheckedChanged
        If mbDoneLoading Then mbInheritPost_primChanged = True
    End Sub
    Private Sub chkInherit_Know_sec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInherit_Know_sec.CheckedChanged
        If mbDoneLoading Then mbInheritKnowledge_secChanged = True
    End Sub
    Private Sub chkInherit_Doit_sec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInherit_Doit_sec.CheckedChanged
        If mbDoneLoading Then mbInheritDoit_secChanged = True
    End Sub
    Private Sub chkInherit_Post_sec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInherit_Post_sec.CheckedChanged
        If mbDoneLoading Then mbInheritPost_secChanged = True
    End Sub
    ''' <summary>
    ''' Resets the primary settings to the job's values and marks all three as inherited. The combos
    ''' are set before the boxes are ticked, so a combo handler that unticks inherit on a mismatch
    ''' cannot leave them cleared. All six flags are forced on so OK writes the values even when
    ''' setting Text raised no change event.
    ''' </summary>
    Private Sub btnRestore_prim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore_prim.Click
        cboKnowledges_prim.Text = CStr(Data.dvJobRecords(0)("PrimaryDrawing"))
        cboDoitFiles_prim.Text = CStr(Data.dvJobRecords(0)("DOITFile"))
        cboPosts_prim.Text = CStr(Data.dvJobRecords(0)("PrimaryPost"))
        chkInherit_Know_prim.Checked = True
        chkInherit_Doit_prim.Checked = True
        chkInherit_Post_prim.Checked = True
        mbKnowledge_primChanged = True
        mbDoit_primChanged = True
        mbPost_primChanged = True
        mbInheritKnowledge_primChanged = True
        mbInheritDoit_primChanged = True
        mbInheritPost_primChanged = True
    End Sub
    ''' <summary>
    ''' Same as btnRestore_prim_Click for the secondary settings; the DOIT file also comes from the
    ''' job's DOITFile column.
    ''' </summary>
    Private Sub btnRestore_sec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore_sec.Click
        cboKnowledges_sec.Text = CStr(Data.dvJobRecords(0)("SecondaryDrawing"))
        cboDoitFiles_sec.Text = CStr(Data.dvJobRecords(0)("DOITFile"))
        cboPosts_sec.Text = CStr(Data.dvJobRecords(0)("SecondaryPost"))
        chkInherit_Know_sec.Checked = True
        chkInherit_Doit_sec.Checked = True
        chkInherit_Post_sec.Checked = True
        mbKnowledge_secChanged = True
        mbDoit_secChanged = True
        mbPost_secChanged = True
        mbInheritKnowledge_secChanged = True
        mbInheritDoit_secChanged = True
        mbInheritPost_secChanged = True
    End Sub
    Private Sub txtRotateAngle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRotateAngle.TextChanged
        If mbDoneLoading Then mbRotateAngleChanged = True
    End Sub
    Private Sub txtRotateAngle_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRotateAngle.Validated
        ' RotateAngle is a number column: other text goes back to the part's stored angle.
        If mbDoneLoading And Not IsNumeric(txtRotateAngle.Text) Then
            MessageBox.Show("Rotate Angle must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Putting the stored angle back raises TextChanged, so the flag stays set and OK
            ' writes that stored value again.
            txtRotateAngle.Text = Utilities.CheckNull(Data.dvPartRecords(0)("RotateAngle"), rcMiscFunctions.clsUtility.nVarType.nvLong)
        End If
    End Sub
    ''' <summary>
    ''' Handles Click rather than CheckedChanged. WinForms raises Click for user clicks, not when
    ''' Checked is set in code, so setting Checked while loading does not switch the angle controls.
    ''' </summary>
    Private Sub chkRotatePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRotatePart.Click
        txtRotateAngle.Enabled = chkRotatePart.Checked
        lblRotateAngle.Enabled = chkRotatePart.Checked
    End Sub
    ''' <summary>
    ''' A pick from the list, or a key typed into the box, changes the rotations that OK saves.
    ''' </summary>
    Private Sub cboNestRotations_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNestRotations.SelectedValueChanged, cboNestRotations.KeyDown
        ' KeyDown fires for any key pressed in the box, arrows and Tab included, and shares this
        ' handler through the plain EventArgs signature.
        If mbDoneLoading Then mbNestRotationChanged = True
    End Sub
    ''' <summary>
    ''' Checked is True for Indeterminate too, so a mixed box still enables the axis list.
    ''' </summary>
    Private Sub chkMirror_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMirror.CheckedChanged
        cboMirrorAxis.Enabled = chkMirror.Checked
        lblMirrorAxis.Enabled = chkMirror.Checked
    End Sub
    Private Sub cboMirrorAxis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMirrorAxis.SelectedIndexChanged
        ' Only this flag decides whether MirrorType is written, so ticking chkMirror without
        ' choosing an axis writes only Mirror.
        If mbDoneLoading Then mbMirrorAxisChanged = True
    End Sub
    Private Sub txtFillerQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFillerQty.TextChanged
        ' As txtQty_TextChanged: the scrollbar follows the typed number, so its arrows count on
        ' from it.
        If mbDoneLoading Then
            mbFillerQtyChanged = True
            ' CInt rounds, so 2.4 puts the bar at 2. Non-numeric text leaves the bar where it is.
            If IsNumeric(txtFillerQty.Text) Then vsbFillerQty.Value = CInt(txtFillerQty.Text)
        End If
    End Sub
    ''' <summary>
    ''' Ticked, the quantity becomes −1 (as many parts as fit the sheet) and cannot be typed;
    ''' unticked, the quantity from before comes back, or the job's default quantity when the part
    ''' had none.
    ''' </summary>
    Private Sub chkMaxQty_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMaxQty.CheckStateChanged
        If chkMaxQty.Checked Then
            ' Remembered only when the quantity is not already -1, so re-ticking never overwrites
            ' the saved quantity with -1. Example: the quantity is 12 and the box is ticked, so 12
            ' is kept and the text becomes -1; unticking brings 12 back.
            If txtQty.Text <> "-1" Then msQtyBeforeMax = txtQty.Text
            txtQty.Text = "-1"
        ElseIf txtQty.Text = "-1" Then
            ' When nothing is remembered, for example when the part opened at -1, the job's
            ' DefaultQty is used instead.
            If msQtyBeforeMax = "" Then msQtyBeforeMax = Utilities.CheckNull(Data.dvJobRecords(0)("DefaultQty"), rcMiscFunctions.clsUtility.nVarType.nvLong)
            txtQty.Text = msQtyBeforeMax
        End If
        txtQty.Enabled = Not chkMaxQty.Checked
        vsbQty.Enabled = Not chkMaxQty.Checked
    End Sub
    Private Sub chkInheritLabelData_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInheritLabelData.CheckStateChanged
        ' Label data inherited from the job is not typed per part.
        For Each txt As TextBox In New TextBox() {txtGenLabel1, txtGenLabel2, txtGenLabel3, txtGenLabel4, txtGenLabel5, txtGenLabel6, txtGenLabel7, txtGenLabel8}
            ' Only a full tick disables the label boxes, and Indeterminate leaves them editable.
            ' OK still writes any flagged label text even when inherit is ticked.
            txt.Enabled = (chkInheritLabelData.CheckState <> CheckState.Checked)
        Next
    End Sub
    ''' <summary>
    ''' Every option but Code as Single Part nests the part: no part knowledge, filler quantity on,
    ''' as loading does. Nest and Code as Single Part also rules out ShapeDone.
    ''' </summary>
    Private Sub optNestPart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNestPart.CheckedChanged, optBoth.CheckedChanged, optHasBacksideMacro.CheckedChanged, optIrregularStock.CheckedChanged
        ' The handler runs for the button losing its check as well as the one gaining it, and only
        ' the newly checked sender acts. Code as Single Part is not wired here; it has its own
        ' handler.
        If CType(sender, RadioButton).Checked Then
            DisablePartKnowledge()
            If optBoth.Checked Then chkUseShapeDonePart.Checked = False
        End If
    End Sub
End Class
