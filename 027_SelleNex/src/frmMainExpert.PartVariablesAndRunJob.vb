' Handles the part, dynamic-variable and tagged-variable grids of the expert main form and the Run
' Job toolbar command, keeping each grid in step with the shared Data views. Most edits follow one
' pattern: narrow a DataView's RowFilter to a single record by its GUID, change row 0 of that
' view, then set the filter back to the current job so later readers of the view see the job-level
' rows again. The dynamic-variable grid is filled row by row rather than bound, with its DynGUID
' cell as the only link to the DataRow. AddDynVar, dgDynamicVars_CellValidated and the counter
' intNewDynVarCntr together decide when a new variable's name is written. Run Job checks
' authorization and the selection, then names, saves and submits one job, or hands batch jobs to
' RunBatchJob.
Imports rcMiscFunctions

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

    ''' <summary>
    ''' Opens frmPartProperties on the selected part rows and writes the returned values back in two
    ''' places: the dgParts cells and the matching record of Data.dvPartRecords, found by PartGUID.
    ''' The returned collection is read index for index against dgParts.SelectedRows, so both must
    ''' list the same rows in the same order. Nothing happens when the grid is empty.
    ''' </summary>
    Private Sub EditParts()
        Dim iRowFilterCounter As Integer
        Dim frmPartProps As New frmPartProperties 'Declares a new instance of the Part Properties form.

        If dgParts.RowCount > 0 Then 'Ensures that records are selected in dgParts and that dgParts is not empty.

            ' With rows present but none selected, the current row is selected so the dialog
            ' receives at least one row.
            If dgParts.SelectedRows.Count = 0 Then

                dgParts.CurrentRow.Selected = True

            End If

            Dim dgvEditedRows As DataGridViewSelectedRowCollection = frmPartProps.ShowMe(dgParts.SelectedRows)

            With dgvEditedRows
                For iRowFilterCounter = 0 To .Count - 1

                    dgParts.SelectedRows(iRowFilterCounter).Cells("PartName").Value = .Item(iRowFilterCounter).Cells("PartName").Value

                    dgParts.SelectedRows(iRowFilterCounter).Cells("Qty").Value = .Item(iRowFilterCounter).Cells("Qty").Value
                    dgParts.SelectedRows(iRowFilterCounter).Cells("MaterialId").Value = .Item(iRowFilterCounter).Cells("MaterialId").Value
                    dgParts.SelectedRows(iRowFilterCounter).Cells("XDim").Value = .Item(iRowFilterCounter).Cells("XDim").Value
                    dgParts.SelectedRows(iRowFilterCounter).Cells("YDim").Value = .Item(iRowFilterCounter).Cells("YDim").Value
                    dgParts.SelectedRows(iRowFilterCounter).Cells("ZDim").Value = .Item(iRowFilterCounter).Cells("ZDim").Value
                    dgParts.SelectedRows(iRowFilterCounter).Cells("FullPartName").Value = .Item(iRowFilterCounter).Cells("FullPartName").Value
                    ' The four flag columns pass through Utilities.CheckNull with the boolean type
                    ' code before they are stored; the record update below repeats the same
                    ' conversion so grid and record get the same value.
                    dgParts.SelectedRows(iRowFilterCounter).Cells("RotatePart").Value = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("RotatePart").Value, clsUtility.nVarType.iBol, Nothing)
                    dgParts.SelectedRows(iRowFilterCounter).Cells("IgnorePanel").Value = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("IgnorePanel").Value, clsUtility.nVarType.iBol, Nothing)
                    dgParts.SelectedRows(iRowFilterCounter).Cells("StartPointLong").Value = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("StartPointLong").Value, clsUtility.nVarType.iBol, Nothing)
                    dgParts.SelectedRows(iRowFilterCounter).Cells("ShapeDone").Value = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("ShapeDone").Value, clsUtility.nVarType.iBol, Nothing)

                    ' The shared part view is narrowed to the one record with this row's PartGUID;
                    ' the job filter is put back only after the loop ends.
                    Data.dvPartRecords.RowFilter = "PartGUID = '" & .Item(iRowFilterCounter).Cells("PartGUID").Value & "'"

                    If Data.dvPartRecords.Count > 0 Then

                        ' The record's PartName takes the grid's FullPartName value, not its
                        ' PartName cell.
                        Data.dvPartRecords(0).Item("PartName") = .Item(iRowFilterCounter).Cells("FullPartName").Value
                        Data.dvPartRecords(0).Item("Qty") = .Item(iRowFilterCounter).Cells("Qty").Value
                        ' If the returned MaterialId cannot be stored, the record falls back to
                        ' the id Data.ReturnMaterialId gives for the DefaultMaterial in the first
                        ' row of dvJobDefaults.
                        Try
                            Data.dvPartRecords(0).Item("MaterialId") = .Item(iRowFilterCounter).Cells("MaterialId").Value
                        Catch Ex As Exception
                            Data.dvPartRecords(0).Item("MaterialId") = Data.ReturnMaterialId(Data.dvJobDefaults(0)("DefaultMaterial"))
                        End Try

                        ' The material view is filtered by the id just stored so PartMaterial
                        ' follows it; when no material matches, PartMaterial keeps its previous
                        ' text.
                        Data.dvMaterials.RowFilter = "MaterialId = " & Data.dvPartRecords(0)("MaterialId")

                        If Data.dvMaterials.Count > 0 Then

                            Data.dvPartRecords(0).Item("PartMaterial") = Data.dvMaterials(0).Item("MatDesc")

                        End If

                        Data.dvPartRecords(0).Item("XDim") = .Item(iRowFilterCounter).Cells("XDim").Value
                        Data.dvPartRecords(0).Item("YDim") = .Item(iRowFilterCounter).Cells("YDim").Value
                        Data.dvPartRecords(0).Item("ZDim") = .Item(iRowFilterCounter).Cells("ZDim").Value
                        Data.dvPartRecords(0).Item("RotatePart") = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("RotatePart").Value, clsUtility.nVarType.iBol, Nothing)
                        Data.dvPartRecords(0).Item("IgnorePanel") = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("IgnorePanel").Value, clsUtility.nVarType.iBol, Nothing)
                        Data.dvPartRecords(0).Item("StartPointLong") = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("StartPointLong").Value, clsUtility.nVarType.iBol, Nothing)
                        Data.dvPartRecords(0).Item("ShapeDone") = Utilities.CheckNull(.Item(iRowFilterCounter).Cells("ShapeDone").Value, clsUtility.nVarType.iBol, Nothing)

                    End If

                Next iRowFilterCounter
            End With

            ' Clearing the material filter shows every material again once all rows are processed.
            Data.dvMaterials.RowFilter = ""

            dgParts.Refresh()

            ' The JobGUID is read from the first edited row.
            Data.dvPartRecords.RowFilter = "JobGUID = '" & dgvEditedRows.Item(0).Cells("JobGUID").Value & "'" 'Added to reload Job filter and all associated DataGridViews.

            ' The dialog was created with New in this method and is disposed here after its rows
            ' have been copied; focus then returns to frmMDIMain.
            frmPartProps.Dispose()

            frmMDIMain.Focus()

        End If

    End Sub

    Private Sub tsbEditPart_Click(sender As Object, e As EventArgs) Handles tsbEditPart.Click

        Cursor.Current = Cursors.WaitCursor

        EditParts()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub dgDynamicVars_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgDynamicVars.CellMouseDown

    End Sub

    ''' <summary>
    ''' Writes a validated dynamic-variable cell back to its DynVars record, found through the row's
    ''' DynGUID cell. Value edits are saved on every validation; name edits are gated by
    ''' intNewDynVarCntr.
    ''' </summary>
    Private Sub dgDynamicVars_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgDynamicVars.CellValidated

        Data.dvDynVars.RowFilter = "DynGUID = '" & dgDynamicVars("DynGUID", e.RowIndex).Value & "'"

        If Data.dvDynVars.Count > 0 Then

            If dgDynamicVars.Columns(e.ColumnIndex).Name = "DynVarName" Then

                intNewDynVarCntr += 1

                ' After AddDynVar resets the counter to 0, the first name validation takes it to 1
                ' and is not saved, unless the grid holds exactly one row. The second and every
                ' later validation are saved.
                If intNewDynVarCntr >= 2 Or dgDynamicVars.RowCount = 1 Then

                    bNewDynVar = False
                    ' Pinning the counter at 2 stops it from growing and lets every later name
                    ' validation save at once, until AddDynVar sets it back to 0; bNewDynVar is
                    ' cleared at the same point.
                    intNewDynVarCntr = 2

                    Data.dvDynVars(0).Item("DynVarName") = dgDynamicVars("DynVarName", e.RowIndex).Value
                End If

            ElseIf dgDynamicVars.Columns(e.ColumnIndex).Name = "VarValue" Then

                Data.dvDynVars(0).Item("VarValue") = dgDynamicVars("VarValue", e.RowIndex).Value

            End If

        End If

        ' The view goes back to the variables of the job in the first visible job record; with no
        ' job records the single DynGUID filter stays in place.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvDynVars.RowFilter = "JobGUID = '" & Data.dvJobRecords(0)("JobGUID") & "'"
        End If

    End Sub

    ''' <summary>
    ''' Every dynamic-variable cell, name or value, is checked with Data.IsReservedWord; cancelling
    ''' keeps the user in the cell until the entry changes. All three language branches show the
    ''' same English text.
    ''' </summary>
    Private Sub dgDynamicVars_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgDynamicVars.CellValidating

        With dgDynamicVars

            If Data.IsReservedWord(e.FormattedValue) Then

                e.Cancel = True

                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("Variable names and values must not be the same as AutoCAD or Router-SELTEVIA Reserved Words.  Please enter a name or value that is not a reserved word.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("Variable names and values must not be the same as AutoCAD or Router-SELTEVIA Reserved Words.  Please enter a name or value that is not a reserved word.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Variable names and values must not be the same as AutoCAD or Router-SELTEVIA Reserved Words.  Please enter a name or value that is not a reserved word.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

            End If

        End With
    End Sub

    ''' <summary>
    ''' Pressing Delete asks for confirmation first; answering No suppresses the key press so the
    ''' grid does not act on it.
    ''' </summary>
    Private Sub dgDynamicVars_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDynamicVars.KeyDown

        If e.KeyValue = Keys.Delete Then

            If dgDynamicVars.RowCount > 0 Then

                Dim Msg As DialogResult
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG 'English (US)
                        Msg = MessageBox.Show("Are you sure you want to delete the selected dynamic variable(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case LanguageIDs.CHS 'Chinese (Simplified)
                        Msg = MessageBox.Show("你肯定你想删除被选择的有活力的变量吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Else
                        Msg = MessageBox.Show("Are you sure you want to delete the selected dynamic variable(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End Select

                If Msg = DialogResult.Yes Then

                    ' Only the DynVars records are deleted here; the key press is not suppressed,
                    ' so the grid's own Delete-key handling may then remove the rows.
                    DeleteDynamicVars(True) 'True indicates that the call was initiated by the user pressing the Delete key.

                Else

                    e.SuppressKeyPress = True

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected dynamic variables from Data.dvDynVars, and also from the grid when
    ''' bFromKeyDown is False. Any exception is passed to ErrorWrapper instead of propagating.
    ''' </summary>
    Private Sub DeleteDynamicVars(bFromKeyDown As Boolean)

        Try

            If dgDynamicVars.RowCount > 0 Then

                If dgDynamicVars.SelectedRows.Count = 0 Then

                    dgDynamicVars.CurrentRow.Selected = True

                End If

                Dim iSelectedIndexCount As Integer

                ' Selected rows are walked from last to first because RemoveAt takes rows out of
                ' SelectedRows; counting upward would skip rows or run past the end. The GUID is
                ' read before its row is removed.
                For iSelectedIndexCount = dgDynamicVars.SelectedRows.Count - 1 To 0 Step -1

                    Dim strDynGUID As String = dgDynamicVars("DynGUID", dgDynamicVars.SelectedRows(iSelectedIndexCount).Index).Value

                    If bFromKeyDown = False Then 'Checks whether procedure was initiated by user pressing Delete key.

                        dgDynamicVars.Rows.RemoveAt(dgDynamicVars.SelectedRows(iSelectedIndexCount).Index) 'Allows deleting of multiple records at once by right clicking in dgDynamicVars, Ctrl+clicking to select multiple records.

                    End If

                    ' Each record is found by DynGUID in the shared view; a GUID with no record is
                    ' skipped.
                    Data.dvDynVars.RowFilter = "DynGUID = '" & strDynGUID & "'"

                    If Data.dvDynVars.Count > 0 Then

                        Data.dvDynVars(0).Delete()

                    End If

                Next iSelectedIndexCount

                ' The view is set back to the job held in the form's strJobGUID field.
                Data.dvDynVars.RowFilter = "JobGUID = '" & strJobGUID & "'"

            End If

        Catch ex As Exception

            ErrorWrapper(ex.Message, ex.GetBaseException.ToString(), ex.ToString(), Reflection.MethodBase.GetCurrentMethod.Name, "", "")

        End Try

    End Sub

    ''' <summary>
    ''' Any attempt to edit the VarName column is cancelled, so in the tagged-variable grid only
    ''' formulas can change.
    ''' </summary>
    Private Sub dgTaggedVars_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgTaggedVars.CellBeginEdit

        If dgTaggedVars.Columns(e.ColumnIndex).Name = "VarName" Then

            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Only VarFormula edits are written back, to the dvTagVars record with the row's
    ''' TaggedVarGUID; the view keeps that single-record filter afterwards.
    ''' </summary>
    Private Sub dgTaggedVars_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgTaggedVars.CellValidated

        If dgTaggedVars.Columns(e.ColumnIndex).Name = "VarFormula" Then

            Data.dvTagVars.RowFilter = "TaggedVarGUID = '" & dgTaggedVars("TaggedVarGUID", e.RowIndex).Value & "'"

            If Data.dvTagVars.Count > 0 Then

                Data.dvTagVars(0).Item("VarFormula") = dgTaggedVars("VarFormula", e.RowIndex).Value

            End If

        End If

    End Sub

    ''' <summary>
    ''' A numeric formula such as -0.5 is refused with a message and the cell stays in edit; 0 and
    ''' 12.5 pass, as does any formula text that is not numeric.
    ''' </summary>
    Private Sub dgTaggedVars_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgTaggedVars.CellValidating

        If dgTaggedVars.Columns(e.ColumnIndex).Name = "VarFormula" Then

            'Checks to see if the formula is numeric
            If IsNumeric(e.FormattedValue) = True Then

                ' The value is compared without rounding. Non-numeric formulas skip this check entirely.
                If CDbl(e.FormattedValue) < 0 Then 'Raises the error if a value less than zero is entered by the user.

                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG 'English (US)
                            MessageBox.Show("Value can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageIDs.CHS 'Chinese (Simplified)
                            MessageBox.Show("价值能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Value can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' The context-menu Add uses the parameterless AddDynVar, which adds a variable with empty name
    ''' and value.
    ''' </summary>
    Private Sub cmnuDynVars_Add_Click(sender As Object, e As EventArgs) Handles cmnuDynVars_Add.Click

        AddDynVar()

    End Sub

    ''' <summary>
    ''' Adds a named dynamic variable unless Data.DynVarExists already reports that name for
    ''' psJobGUID. The new row gets a fresh GUID from Utilities.ReturnGUID and its JobGUID from the
    ''' first record of dvJobRecords.
    ''' </summary>
    Private Sub AddDynVar(psDynGUID As String, psJobGUID As String, psDynVarName As String, psVarValue As String, psFormula As String)

        If Data.DynVarExists(psJobGUID, psDynVarName) Then
            Return
        End If

        ' Resetting intNewDynVarCntr to 0 starts the name-save gate that
        ' dgDynamicVars_CellValidated applies to the new row.
        bNewDynVar = True
        bDynAdded = True

        intNewDynVarCntr = 0

        Dim dr As DataRow = Data.ds.Tables("DynVars").NewRow

        dr("DynGUID") = Utilities.ReturnGUID
        dr("JobGUID") = Data.dvJobRecords(0)("JobGUID")

        dr("DynVarName") = psDynVarName
        dr("VarValue") = psVarValue

        ' The DataRow goes into the DynVars table first; the grid row added next is filled by
        ' hand, and its DynGUID cell is what later handlers use to find this record.
        Data.ds.Tables("DynVars").Rows.Add(dr)

        With dgDynamicVars

            .Rows.Add()

            dr("DynVarName") = psDynVarName
            dr("VarValue") = psVarValue

            .Item("DynVarName", .RowCount - 1).Value = dr("DynVarName")
            .Item("VarValue", .RowCount - 1).Value = dr("VarValue")
            .Item("DynGUID", .RowCount - 1).Value = dr("DynGUID")

            ' The grid scrolls so the new last row is on screen.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1

            ' With MultiSelect off, selecting the new row drops any other selection; switching it
            ' back on and selecting again leaves only the new row selected while still allowing
            ' multi-selection afterwards.
            .MultiSelect = False
            .Rows(.RowCount - 1).Selected = True
            .MultiSelect = True
            .Rows(.RowCount - 1).Selected = True

        End With

    End Sub

    ''' <summary>
    ''' Adds an empty dynamic variable for the current job with the same table, grid and state steps
    ''' as the overload above, but without the duplicate-name check; dvJobRecords must hold at least
    ''' one row.
    ''' </summary>
    Private Sub AddDynVar()

        bNewDynVar = True
        bDynAdded = True

        intNewDynVarCntr = 0

        Dim dr As DataRow = Data.ds.Tables("DynVars").NewRow

        dr("DynGUID") = Utilities.ReturnGUID
        dr("JobGUID") = Data.dvJobRecords(0)("JobGUID")

        dr("DynVarName") = ""
        dr("VarValue") = ""

        Data.ds.Tables("DynVars").Rows.Add(dr)

        With dgDynamicVars

            .Rows.Add()

            dr("DynVarName") = ""
            dr("VarValue") = ""

            .Item("DynVarName", .RowCount - 1).Value = dr("DynVarName")
            .Item("VarValue", .RowCount - 1).Value = dr("VarValue")
            .Item("DynGUID", .RowCount - 1).Value = dr("DynGUID")

            .FirstDisplayedScrollingRowIndex = .RowCount - 1

            .MultiSelect = False
            .Rows(.RowCount - 1).Selected = True
            .MultiSelect = True
            .Rows(.RowCount - 1).Selected = True

        End With

    End Sub

    ''' <summary>
    ''' The context-menu Delete asks the same question as the Delete key and passes False, so
    ''' DeleteDynamicVars also removes the grid rows itself.
    ''' </summary>
    Private Sub cmnuDynVars_Delete_Click(sender As Object, e As EventArgs) Handles cmnuDynVars_Delete.Click

        Cursor.Current = Cursors.WaitCursor

        If dgDynamicVars.RowCount > 0 Then

            Dim Msg As DialogResult
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG 'English (US)
                    Msg = MessageBox.Show("Are you sure you want to delete the selected dynamic variable(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageIDs.CHS 'Chinese (Simplified)
                    Msg = MessageBox.Show("你肯定你想删除被选择的有活力的变量吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    Msg = MessageBox.Show("Are you sure you want to delete the selected dynamic variable(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select

            If Msg = DialogResult.Yes Then

                DeleteDynamicVars(False) 'False indicates that the call was initiated from the contextual menu.

            End If

        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs the selected job, or the batch jobs when the batch folder is shown.
    ''' Cloudhook.CheckAuthStatus is checked outside the Try, so a failed check leaves before the
    ''' wait cursor is set.
    ''' </summary>
    Private Sub tsbRunJob_Click(sender As Object, e As System.EventArgs) Handles tsbRunJob.Click

        If Cloudhook.CheckAuthStatus() = False Then
            Exit Sub
        End If

        Try

            Cursor.Current = Cursors.WaitCursor

            ' When any of the five part-name options is selected, part names containing spaces
            ' stop the run; Exit Try jumps to the Finally block.
            If optS1PartName.Checked = True Or optS2PartName.Checked = True Or optS3PartName.Checked = True Or _
               optS4PartName.Checked = True Or optS5PartName.Checked = True Then

                If SpacesInPartNameExist(True) = True Then

                    Exit Try

                End If

            End If

            ' The batch path is chosen by an exact match on the label text; any other text leads
            ' to a single-job run.
            If tslJob.Text = "\Job Library\BatchJobs" Then

                RunBatchJob()

            Else

                If lvJobs.SelectedItems.Count = 1 Then

                    ' If the job view does not already hold exactly one record, it is narrowed to
                    ' the GUID in sub-item 3 of the selected list item.
                    If Data.dvJobRecords.Count <> 1 Then

                        Data.dvJobRecords.RowFilter = "JobGUID = '" & lvJobs.SelectedItems(0).SubItems(3).Text & "'"

                    End If

                    ' Sub-item 4 must read exactly "Job"; any other selected entry gets the
                    ' must-select message.
                    If lvJobs.SelectedItems(0).SubItems(4).Text = "Job" Then

                        ' The steps run in a fixed order: LookForScrapKnowledge must return True,
                        ' then GenName, then SaveJobAndRelatedInfo(True), and only after saving is
                        ' the job passed to SubmitJobToProcessor.
                        If LookForScrapKnowledge() = True Then

                            GenName()

                            SaveJobAndRelatedInfo(True)

                            SubmitJobToProcessor("", False)

                        Else

                            Cursor.Current = Cursors.Default

                            Exit Try

                        End If

                        Cursor.Current = Cursors.Default

                    Else

                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG 'English (US)
                                MessageBox.Show("A job must be selected prior to clicking Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageIDs.CHS 'Chinese (Simplified)
                                MessageBox.Show("一份工作必须被选择在单击之前 Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("A job must be selected prior to clicking Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                    End If

                ElseIf Data.dvJobRecords.Count > 1 Or lvJobs.SelectedItems.Count > 1 Then

                    ' Reached when the selection count is not one: more than one selected item, or
                    ' more than one record in the job view, gives the one-job message.
                    Select Case Data.Defaults.LanguageId

                        Case LanguageIDs.ENG 'English (US)
                            MessageBox.Show("Only one job can be selected when running a job.", MSGBOX_CAPTION,
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Case LanguageIDs.CHS
                            MessageBox.Show("一份工作必须被选择在单击之前 Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Case Else
                            MessageBox.Show("Only one job can be selected when running a job.", MSGBOX_CAPTION,
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End Select


                Else

                    ' This branch covers no selected item while the job view holds one record or
                    ' none.
                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG 'English (US)
                            MessageBox.Show("A job must be selected prior to clicking Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageIDs.CHS 'Chinese (Simplified)
                            MessageBox.Show("一份工作必须被选择在单击之前 Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("A job must be selected prior to clicking Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                End If

            End If

            ' Exit Sub leaves after a normal run; the Finally block still resets the cursor.
            Exit Sub

        Catch ex As Exception

            ErrorWrapper(ex.Message, ex.GetBaseException.ToString(), ex.ToString(), Reflection.MethodBase.GetCurrentMethod.Name, "", "")

        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Sub

End Class
