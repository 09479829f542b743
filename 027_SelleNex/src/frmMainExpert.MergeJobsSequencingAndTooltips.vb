' Copies edits from the main form's controls into the first row of Data.dvJobRecords, which is the
' open job; most handlers first check that the view has a row. The merge command builds a new job
' from the jobs in a selected folder. It adds one part for each job that has no assembly part,
' turns that job's dynamic variables into tagged variables of the new part, and then opens the new
' job. Many methods set the shared RowFilter and Sort of Data's views, so each sets the filter it
' needs before reading, and later code sees whatever filter was left behind. The rest of the code
' labels grid and list columns, sets tooltips through the control tree, and rebuilds the Data
' object when the job library is refreshed.
Imports alraLio

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Material"

    ''' <summary>
    ''' Reloads the material list only after ShowMe returns, so materials added in the dialog can
    ''' appear, and disposes the dialog after that.
    ''' </summary>
    Private Sub btnMaterialNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaterialNew.Click

        Dim frmaterialProperties As New frmMaterialsProperties
        frmaterialProperties.ShowMe()

        LoadMaterials()

        frmaterialProperties.Dispose()

    End Sub

    Private Sub btnMaterialEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaterialEdit.Click

        ' Shows the wait cursor while EditMaterial runs with no argument; the parts-grid context
        ' menu passes the selected rows instead.
        Cursor.Current = Cursors.WaitCursor
        EditMaterial()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "Context Menu"

    ''' <summary>
    ''' Builds a merged job from a folder item in lvJobs. Sub-item 3 holds the folder GUID and
    ''' sub-item 4 the item type; these are the hidden GUID and Type columns that SetControlsText
    ''' adds at indices 3 and 4.
    ''' </summary>
    Private Sub cmnu_MergeJobs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnu_MergeJobs.Click

        Cursor.Current = Cursors.WaitCursor

        If lvJobs.SelectedItems.Count > 0 Then
            ' Only folder items are merged; any other selection, or no selection, changes nothing
            ' but the cursor.
            If lvJobs.SelectedItems(0).SubItems(4).Text = "Folder" Then
                Dim strFolderGUID As String, strSelectItemCaption As String
                Dim intJobCntr As Integer
                Dim bAssembly As Boolean, strMergePartGUId As String
                Dim intPartCntr As Integer, intMergePartNumber As Integer
                Dim intJobCount As Integer
                Dim intVarCntr As Integer
                Dim strMergeJobGUID As String, strMergeTaggedVarGUID As String

                strFolderGUID = lvJobs.SelectedItems(0).SubItems(3).Text
                strSelectItemCaption = lvJobs.SelectedItems(0).Text
                ' Creates the target job first, because its GUID is needed to find its row for
                ' naming and to become the JobGUID of every merged part.
                strMergeJobGUID = NewJob(True)

                ' This counts earlier merged jobs named after this folder at the current folder
                ' level. A count above 0 is the new name's suffix. In the name, an apostrophe is
                ' doubled and [, ], * and % are bracketed so that they match as plain text.
                Data.dvJobRecords.RowFilter() = "JobName like 'MergedJob_" & System.Text.RegularExpressions.Regex.Replace(strSelectItemCaption.Replace("'", "''"), "[\[\]*%]", "[$0]") & "%' AND FolderGUID = '" & arrayFolderLevels(mintArrayIndex) & "'"
                ' Example: for a folder captioned Doors with two earlier merges in the current
                ' level, the count is 2 and the new job is named MergedJob_Doors_2; with none it
                ' is MergedJob_Doors.
                intJobCount = Data.dvJobRecords.Count

                ' Filters the view down to the new job, so Item(0) below is the new job's row and
                ' not the open job.
                Data.dvJobRecords.RowFilter() = "JobGUID = '" & strMergeJobGUID & "'"
                If intJobCount = 0 Then
                    Data.dvJobRecords.Item(0)("JobName") = "MergedJob_" & strSelectItemCaption

                    ' The selected list item, which is the folder, is given the same text as the
                    ' new job.
                    lvJobs.SelectedItems(0).Text = "MergedJob_" & strSelectItemCaption
                Else
                    Data.dvJobRecords.Item(0)("JobName") = "MergedJob_" & strSelectItemCaption & "_" & intJobCount
                    lvJobs.SelectedItems(0).Text = "MergedJob_" & strSelectItemCaption & "_" & intJobCount
                End If

                ' Every job in the selected folder is a source. dvJobRecords keeps this folder
                ' filter for the whole loop, so Item(intJobCntr) walks the folder's jobs while
                ' only dvPartRecords and dvDynVars are filtered again inside the loop.
                Data.dvJobRecords.RowFilter() = "FolderGUID = '" & strFolderGUID & "'"
                For intJobCntr = 0 To Data.dvJobRecords.Count - 1
                    With Data.dvPartRecords
                        .RowFilter() = "JobGUID = '" & Data.dvJobRecords.Item(intJobCntr).Item("JobGUID") & "'"

                        bAssembly = False
                        ' A single assembly part removes the whole source job from the merge; a
                        ' job with no parts gets a merged part.
                        For intPartCntr = 0 To Data.dvPartRecords.Count - 1
                            If Utilities.CheckBooleanNull(Data.dvPartRecords.Item(intPartCntr).Item("IsAssembly")) Then
                                bAssembly = True
                                Exit For
                            End If
                        Next

                        If Not bAssembly Then
                            ' The part number is the value in the grid's last row plus one: for an
                            ' empty grid it is 1, and if the last row shows 3 it is 4. The last
                            ' row's value is used, not the largest number.
                            If newFrmMain.dgParts.RowCount = 0 Then
                                intMergePartNumber = 1
                            Else
                                intMergePartNumber = newFrmMain.dgParts.Item("PartNum", newFrmMain.dgParts.RowCount - 1).Value + 1
                            End If

                            ' Each merged part gets a fresh GUID, which also links the tagged
                            ' variables added for it below.
                            strMergePartGUId = Utilities.ReturnGUID()

                            If Data.dvJobRecords.Count > 0 Then
                                ' The merged part takes the source job's name, default material,
                                ' GUID and filler quantity. The same number is passed twice. The
                                ' other values come from the first job-defaults row.
                                Data.AddPart(strMergePartGUId, strMergeJobGUID, Data.dvJobRecords.Item(intJobCntr).Item("JobName"), _
                                        Data.dvJobRecords.Item(intJobCntr).Item("DefaultMaterial"), _
                                        Data.ReturnMaterialId(Data.dvJobRecords.Item(intJobCntr).Item("DefaultMaterial")), "", _
                                        "", "", Data.dvJobDefaults.Item(0).Item("DefaultQty"), _
                                        "", False, 0, _
                                        "", "", "", "", "", "", "", "", "", "", _
                                        "", "", "", CBool(Data.dvJobDefaults.Item(0).Item("ShapeDone")), _
                                        0, "MJF", True, Data.dvJobRecords.Item(intJobCntr).Item("JobGUID"), _
                                        Data.dvJobDefaults.Item(0).Item("DOITFile"), Data.dvJobDefaults.Item(0).Item("DOITFile"), _
                                        Data.dvJobDefaults.Item(0).Item("PrimaryDrawing"), Data.dvJobDefaults.Item(0).Item("SecondaryDrawing"), _
                                        Data.dvJobDefaults.Item(0).Item("PrimaryPost"), Data.dvJobDefaults.Item(0).Item("SecondaryPost"), _
                                        False, 90, intMergePartNumber, intMergePartNumber, _
                                        "", "", "", False, False, False, True, CBool(Data.dvJobDefaults.Item(0).Item("StartPointLong")), _
                                        False, "", True, True, True, True, True, True, "Same as Material", _
                                        Data.dvJobRecords.Item(intJobCntr).Item("DefaultFillerQty"), False, "0")

                                ' Each dynamic variable of the source job becomes a tagged
                                ' variable of the new part with its own GUID; the variable's value
                                ' is passed in both of the last two positions.
                                Data.dvDynVars.RowFilter() = "JobGUID = '" & Data.dvJobRecords.Item(intJobCntr).Item("JobGUID") & "'"
                                If Data.dvDynVars.Count > 0 Then
                                    For intVarCntr = 0 To Data.dvDynVars.Count - 1
                                        strMergeTaggedVarGUID = Utilities.ReturnGUID()
                                        Data.AddTaggedVar(strMergeTaggedVarGUID, strMergePartGUId, Data.dvDynVars.Item(intVarCntr).Item("DynVarName"), _
                                                     Data.dvDynVars.Item(intVarCntr).Item("VarValue"), Data.dvDynVars.Item(intVarCntr).Item("VarValue"))
                                    Next
                                End If

                                ' The grid is reloaded with the merged job's parts after each
                                ' added part because the next part's number is read from the
                                ' grid's last row.
                                .RowFilter() = "JobGUID = '" & strMergeJobGUID & "'"
                                ' Because of the filter set just above, LoadDgParts shows only the
                                ' merged job's parts.
                                LoadDgParts()
                            End If
                        End If
                    End With
                Next

                ' Saves the merged job under the name shown and opens it.
                LoadJob(strMergeJobGUID)
            End If
        End If

        ' The cursor is reset whether or not a folder was merged.
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "Part Sequencing"

    ''' <summary>
    ''' Keys.Decimal is the numeric keypad's decimal key; only that key is blocked, and the period
    ''' on the main keyboard still types.
    ''' </summary>
    Private Sub txtAreaTolerance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAreaTolerance.KeyDown

        If e.KeyData = Keys.Decimal Then
            e.SuppressKeyPress = True
        End If

    End Sub
    ''' <summary>
    ''' Stores the text on every key release; blank or all-space text is stored as 0, so clearing
    ''' the box never leaves an empty value in SmallArea.
    ''' </summary>
    Private Sub txtAreaTolerance_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAreaTolerance.KeyUp

        If txtAreaTolerance.Text.Trim = "" Then
            Data.dvJobRecords.Item(0)("SmallArea") = 0
        Else
            Data.dvJobRecords.Item(0)("SmallArea") = txtAreaTolerance.Text
        End If

    End Sub

    ''' <summary>
    ''' With no job row, neither the row nor the enabled state of the tolerance controls is changed.
    ''' </summary>
    Private Sub chkRenameLayers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkRenameLayers.Click

        'used to force users to add tolerances with this checked
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("RenameLayers") = chkRenameLayers.Checked

            If chkRenameLayers.Checked Then
                lblAreaTolerance.Enabled = True
                txtAreaTolerance.Enabled = True
            Else
                lblAreaTolerance.Enabled = False
                txtAreaTolerance.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sorts the shared part view by its current PartNum and renumbers from 1 in that order,
    ''' closing gaps (2, 5, 9 become 1, 2, 3). It then rebuilds each PassedPartName from the part's
    ''' fields and the open job's delimiters, name and label info.
    ''' </summary>
    Private Sub RenumberParts()

        Dim intPartCntr As Integer, dvParts As DataView

        ' dvParts refers to the same DataView object as Data.dvPartRecords, so the PartNum sort
        ' stays on the shared view after this returns, and both names index the same rows in the
        ' loop.
        dvParts = Data.dvPartRecords
        dvParts.Sort() = "PartNum"

        For intPartCntr = 0 To dvParts.Count - 1
            dvParts(intPartCntr).Item("PartNum") = intPartCntr + 1
            Data.dvPartRecords.Item(intPartCntr).Item("PassedPartName") = _
                         Utilities.GenPartName(dvParts.Item(intPartCntr).Item("PartName"), _
                                     Data.dvPartRecords.Item(intPartCntr).Item("PARTNUM"), _
                                     Data.ReturnMaterialCode(Data.dvPartRecords.Item(intPartCntr).Item("PartMaterial")), _
                                     Data.dvPartRecords.Item(intPartCntr).Item("XDIM"), _
                                     Data.dvPartRecords.Item(intPartCntr).Item("YDIM"), _
                                     Data.dvPartRecords.Item(intPartCntr).Item("ZDIM"), _
                                     Data.dvPartRecords.Item(intPartCntr).Item("Qty"), _
                                     GenNameKey(True), _
                                     Data.dvJobRecords.Item(0).Item("Delimiter2"), _
                                     Data.dvJobRecords.Item(0).Item("Delimiter3"), _
                                     Data.dvJobRecords.Item(0).Item("Delimiter4"), _
                                     Data.dvJobRecords.Item(0).Item("Delimiter5"), _
                                     Data.dvJobRecords.Item(0).Item("JobName"), _
                                     Utilities.CheckBooleanNull(dvParts.Item(intPartCntr).Item("IsAssembly")), _
                                     Data.dvJobRecords.Item(0).Item("LabelInfo1"), _
                                     Data.dvJobRecords.Item(0).Item("LabelInfo2"), _
                                     Data.dvJobRecords.Item(0).Item("LabelInfo3"), _
                                     Data.dvJobRecords.Item(0).Item("LabelInfo4"))
        Next

    End Sub

    ''' <summary>
    ''' Fills the sorting-options combo from Data.SequenceTasks. Each row holds a post name in
    ''' column 0 and task names from column 2 onward, and column 1 is not read. The search stops at
    ''' the first row whose column 0 is Nothing. If no row matches the primary post, the tasks are
    ''' reloaded and searched once more.
    ''' </summary>
    Private Sub LoadSequenceTasksFromPost()

        Dim intTaskRecordCntr As Integer
        Dim intTaskCntr As Integer

        cboSequenceSortingOptions.Items.Clear()

        intTaskRecordCntr = 0
        ' The search depends on a row whose first cell is Nothing to mark the end of the filled
        ' rows.
        Do While Not Data.SequenceTasks(intTaskRecordCntr, 0) Is Nothing
            If cboPrimaryPosts.Text = Data.SequenceTasks(intTaskRecordCntr, 0) Then
                intTaskCntr = 2
                ' In Visual Basic a Nothing string compares equal to "", so either an empty cell
                ' or a Nothing cell ends a row's task list.
                Do While Data.SequenceTasks(intTaskRecordCntr, intTaskCntr) <> ""
                    cboSequenceSortingOptions.Items.Add(Data.SequenceTasks(intTaskRecordCntr, intTaskCntr))
                    intTaskCntr += 1
                Loop

                Exit Do
            End If

            intTaskRecordCntr += 1
        Loop

        ' A match leaves the index on a filled row, so this branch runs only when no row matched;
        ' if the reloaded table has no match either, the combo stays empty.
        If Data.SequenceTasks(intTaskRecordCntr, 0) Is Nothing Then
            Data.LoadSequenceTasks()

            intTaskRecordCntr = 0
            ' The column counter is set once, before the second search, because it is only
            ' advanced inside the single matching row.
            intTaskCntr = 2
            Do While Not Data.SequenceTasks(intTaskRecordCntr, 0) Is Nothing
                If cboPrimaryPosts.Text = Data.SequenceTasks(intTaskRecordCntr, 0) Then
                    Do While Data.SequenceTasks(intTaskRecordCntr, intTaskCntr) <> ""
                        cboSequenceSortingOptions.Items.Add(Data.SequenceTasks(intTaskRecordCntr, intTaskCntr))
                        intTaskCntr += 1
                    Loop

                    Exit Do
                End If

                intTaskRecordCntr += 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Suppresses every key press, so no typed text reaches the combo.
    ''' </summary>
    Private Sub cboSequenceSortingOptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSequenceSortingOptions.KeyDown

        e.SuppressKeyPress = True

    End Sub
    ''' <summary>
    ''' Stores the list position, not the text, so the saved value depends on the task order of the
    ''' current post; it is -1 when nothing is selected.
    ''' </summary>
    Private Sub cboSequenceSortingOptions_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSequenceSortingOptions.SelectedValueChanged

        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("SequenceSort") = cboSequenceSortingOptions.SelectedIndex
        End If

    End Sub

#End Region

#Region "Program Options"
    ''' <summary>
    ''' The measurement system is likewise stored as the list position.
    ''' </summary>
    Private Sub cboMeasurements_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMeasurements.SelectedValueChanged

        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("MeasurementSystem") = cboMeasurements.SelectedIndex
        End If

    End Sub

    Private Sub cboAccuracies_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAccuracies.SelectedValueChanged

        If Data.dvJobRecords.Count > 0 Then
            ' Maps list position to stored accuracy as 0→1, 1→2, 2→3 and 3→4; any other position,
            ' including -1 for no selection, stores 0.
            Select Case cboAccuracies.SelectedIndex
                Case 0 : Data.dvJobRecords.Item(0)("Accuracy") = 1
                Case 1 : Data.dvJobRecords.Item(0)("Accuracy") = 2
                Case 2 : Data.dvJobRecords.Item(0)("Accuracy") = 3
                Case 3 : Data.dvJobRecords.Item(0)("Accuracy") = 4
                Case Else : Data.dvJobRecords.Item(0)("Accuracy") = 0
            End Select
        End If

    End Sub
#End Region

#Region "Parts Datagrid CTX Menu"

    ''' <summary>
    ''' CancelEdit afterwards drops any cell edit still open in the grid after the materials of the
    ''' selected rows are changed.
    ''' </summary>
    Private Sub cmnuDgParts_EditMaterial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnuDgParts_EditMaterial.Click

        Cursor.Current = Cursors.WaitCursor

        EditMaterial(dgParts.SelectedRows)

        dgParts.CancelEdit()

        Cursor.Current = Cursors.Default

    End Sub

#End Region

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so only a user's click writes to the job row;
    ''' setting Checked from code does not.
    ''' </summary>
    Private Sub chkCreateSummaryReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCreateSummaryReport.Click
        'CREATESUMMARYREPORT
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("CreateSummaryReport") = chkCreateSummaryReport.Checked
        End If
    End Sub

#Region "Footage / Job Defaults"
    ''' <summary>
    ''' Writes on every key release; any exception from the assignment, such as no job row or text
    ''' the column rejects, is ignored and the stored value stays as it was.
    ''' </summary>
    Private Sub txtDefaultFillerQuantity_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDefaultFillerQuantity.KeyUp

        Try
            Data.dvJobRecords.Item(0)("DefaultFillerQty") = txtDefaultFillerQuantity.Text
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Cheats"
    ''' <summary>
    ''' Blocks typing so the printer can only be picked from the list; the selection handler further
    ''' down stores the chosen name.
    ''' </summary>
    Private Sub cboPrinters_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPrinters.KeyDown

        e.SuppressKeyPress = True

    End Sub
#End Region

#Region "TOOLTIPS"

    ''' <summary>
    ''' Sets the header and an automatic sort mode on each named column, so clicking a header sorts
    ''' the grid by that column. Every name listed must exist in dgParts.
    ''' </summary>
    Public Sub SetDgPartsText()

        Dim colName As String

        colName = "PartNum"
        dgParts.Columns(colName).HeaderText = "Part#"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "PartName"
        dgParts.Columns(colName).HeaderText = "Part"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "Qty"
        dgParts.Columns(colName).HeaderText = "Qty"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "MaterialId"
        dgParts.Columns(colName).HeaderText = "Material"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "XDim"
        dgParts.Columns(colName).HeaderText = "X Dim"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "YDim"
        dgParts.Columns(colName).HeaderText = "Y Dim"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "ZDim"
        dgParts.Columns(colName).HeaderText = "Z Dim"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "FullPartName"
        dgParts.Columns(colName).HeaderText = "Full Path to Part"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "RotatePart"
        dgParts.Columns(colName).HeaderText = "Rotate"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "IgnorePanel"
        dgParts.Columns(colName).HeaderText = "Ignore Layer Panel"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "StartPointLong" : dgParts.Columns(colName).HeaderText = "Start Longest"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "ManualOrgin" : dgParts.Columns(colName).HeaderText = "Manual Origin"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "NestAndCodeAsSinglePart" : dgParts.Columns(colName).HeaderText = "Nest and Code as Single Part"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "NestPart" : dgParts.Columns(colName).HeaderText = "Nest"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "CodeAsSinglePart" : dgParts.Columns(colName).HeaderText = "Code as Single Part"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "HasBacksideMacro" : dgParts.Columns(colName).HeaderText = "Has Backside Macro"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

        colName = "ShapeDone" : dgParts.Columns(colName).HeaderText = "ShapeDone"
        dgParts.Columns(colName).SortMode = DataGridViewColumnSortMode.Automatic

    End Sub

    ''' <summary>
    ''' Only header text is set here; sort mode is left as the grid has it.
    ''' </summary>
    Public Sub SetDgDynamicVarsText()

        Dim colName As String

        colName = "DynVarName"
        dgDynamicVars.Columns(colName).HeaderText = "Name"

        colName = "VarValue"
        dgDynamicVars.Columns(colName).HeaderText = "Value"

    End Sub

    Public Sub SetDgTaggedVarsText()

        Dim colName As String

        colName = "VarName"
        dgTaggedVars.Columns(colName).HeaderText = "Name"

        colName = "VarValue"
        dgTaggedVars.Columns(colName).HeaderText = "Value"

        colName = "VarFormula"
        dgTaggedVars.Columns(colName).HeaderText = "Formula"

    End Sub

    Public Sub SetDgLogEntriesText()

        Dim colName As String

        colName = "EntryType"
        dgLogEntries.Columns(colName).HeaderText = "Entry Type"

        colName = "EntryDate"
        dgLogEntries.Columns(colName).HeaderText = "Entry Date"

        colName = "EntryText"
        dgLogEntries.Columns(colName).HeaderText = "Entry Text"

    End Sub

    ''' <summary>
    ''' Can run more than once. The first three columns are renamed if they exist and added
    ''' otherwise. The two zero-width GUID and Type columns are added only when exactly three
    ''' columns exist, so a repeat call adds no duplicates and they stay at indices 3 and 4, where
    ''' the merge command reads them.
    ''' </summary>
    Public Sub SetControlsText()

        With lvJobs

            If .Columns.Count > 0 Then
                .Columns.Item(0).Text = "Folder/Job Name"
            Else
                .Columns.Add("Folder/Job Name", 170, HorizontalAlignment.Left)
            End If

            If .Columns.Count > 1 Then
                .Columns.Item(1).Text = "Created Date"
            Else
                .Columns.Add("Created Date", 100, HorizontalAlignment.Left)
            End If

            If .Columns.Count > 2 Then
                .Columns.Item(2).Text = "Modified Date"
            Else
                .Columns.Add("Modified Date", 100, HorizontalAlignment.Left)
            End If

            If .Columns.Count = 3 Then ' add GUID and TYPE (invisible)
                .Columns.Add("GUID", 0, HorizontalAlignment.Left)
                .Columns.Add("Type", 0, HorizontalAlignment.Left)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Walks the control tree recursively and assigns a tooltip to each control whose name starts
    ''' with one of the listed prefixes. The key is "tt" plus the name, so btnMaterialNew is looked
    ''' up as ttbtnMaterialNew, together with the control's text and the default language.
    ''' </summary>
    Public Sub SetToolTips(ByVal cntrl As Control)

        ' Left returns the whole name when the name is shorter than the prefix length, so short
        ' names are simply compared in full.
        If Microsoft.VisualBasic.Left(cntrl.Name, 3) = "lbl" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 3) = "btn" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 3) = "mnu" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 4) = "cmnu" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 3) = "opt" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 3) = "chk" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 2) = "gb" Or _
                Microsoft.VisualBasic.Left(cntrl.Name, 3) = "tsb" Then

            ToolTip1.SetToolTip(cntrl, GetToolTip("tt" & cntrl.Name, cntrl.Text, Data.Defaults.LanguageId))
        End If

        ' A child that has its own children is handled twice: once by the recursive call, which
        ' checks it at the top, and again by the prefix test below. The second SetToolTip replaces
        ' the first with the same result, and childless children are handled only here.
        For i As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls.Item(i).Controls.Count > 0 Then
                SetToolTips(cntrl.Controls.Item(i))
            End If

            If Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 3) = "lbl" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 3) = "btn" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 3) = "mnu" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 4) = "cmnu" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 3) = "opt" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 3) = "chk" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 2) = "gb" Or _
                Microsoft.VisualBasic.Left(cntrl.Controls.Item(i).Name, 3) = "tsb" Then

                ToolTip1.SetToolTip(cntrl.Controls.Item(i), GetToolTip("tt" & cntrl.Controls.Item(i).Name, _
                                    cntrl.Controls.Item(i).Text, Data.Defaults.LanguageId))
            End If
        Next

    End Sub

    Private Function GetToolTip(ByVal cntrlName As String, ByVal txt As String, ByVal intLangId As Integer) As String

    End Function

#End Region

    Private Sub txtBridgeWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBridgeWidth.TextChanged

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, and also when Checked is set from
    ''' code, so the job row always follows the control. The column written is HasBacksidePart.
    ''' </summary>
    Private Sub optHasBacksideMacro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHasBacksideMacro.CheckedChanged

        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("HasBacksidePart") = optHasBacksideMacro.Checked
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the backside option, written to IsIrregularPart.
    ''' </summary>
    Private Sub optIrregularStock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIrregularStock.CheckedChanged

        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("IsIrregularPart") = optIrregularStock.Checked
        End If

    End Sub

    ''' <summary>
    ''' Process.Start opens the help file with the program associated with its type. If the file at
    ''' the first path cannot be started, the second path is tried, and a message is shown only when
    ''' both fail.
    ''' </summary>
    Private Sub mnuHelp_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_Help.Click

        Dim strFile As String

        Try
            strFile = "C:\JalreMex\Automation\Manual\ZALRELIO-Help.chm"
            Process.Start(strFile)
        Catch ex As Exception
            Try
                strFile = "G:\JalreMex 2012\Automation Suite Source\Automation\Automation\Manual\ZALRELIO-Help.chm"
                Process.Start(strFile)
            Catch ex2 As Exception
                MessageBox.Show("Help file not found.  Please refer to the JalreMex Automation installation CD for the manual.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Copies captions JobInfo1 to JobInfo8 from the first label-captions row. If any step fails,
    ''' the remaining labels are skipped and the exception is ignored, so labels set before the
    ''' failure keep their new text.
    ''' </summary>
    Private Sub LoadLabelCaptions()


        Try
            lblPLLabel1.Text = Data.dvLabelCaptions(0)("JobInfo1")
            lblPLLabel2.Text = Data.dvLabelCaptions(0)("JobInfo2")
            lblPLLabel3.Text = Data.dvLabelCaptions(0)("JobInfo3")
            lblPLLabel4.Text = Data.dvLabelCaptions(0)("JobInfo4")
            lblPLLabel5.Text = Data.dvLabelCaptions(0)("JobInfo5")
            lblPLLabel6.Text = Data.dvLabelCaptions(0)("JobInfo6")
            lblPLLabel7.Text = Data.dvLabelCaptions(0)("JobInfo7")
            lblPLLabel8.Text = Data.dvLabelCaptions(0)("JobInfo8")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The printer name is stored trimmed.
    ''' </summary>
    Private Sub cboPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrinters.SelectedIndexChanged

        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("DefaultACADPrinter") = cboPrinters.Text.Trim
        End If

    End Sub

    ''' <summary>
    ''' The timer switches itself off on its first tick and does nothing else.
    ''' </summary>
    Private Sub tmDocClose_Tick(sender As System.Object, e As System.EventArgs) Handles tmDocClose.Tick
        tmDocClose.Enabled = False
    End Sub

    ''' <summary>
    ''' Closes the current connection, drops the Data object and builds a new clsData. The grid
    ''' columns are cleared so FormatDgParts can rebuild them before the combos, controls and
    ''' materials are loaded. FormatDgParts then runs again after loading. Any exception is passed
    ''' to ErrorWrapper with this method's name.
    ''' </summary>
    Friend Sub RefreshJobLibrary(Optional ByVal bSaveJobs As Boolean = False)

        Try
            Data.CloseConn()
            Data = Nothing
            GC.Collect()
            Dim memsize As Long = GC.GetTotalMemory(True)

            Refresh()
            Cursor.Current = Cursors.WaitCursor

            ' Data must be replaced before the Load calls below, because each of them reads from
            ' Data.
            Data = New clsData

            dgParts.Columns.Clear()
            dgParts.Rows.Clear()

            FormatDgParts()

            LoadCombos()
            LoadControls(bSaveJobs)
            LoadMaterials()

            ' The material combo starts at the default material from the first job-defaults row.
            cboMaterials.Text = Data.dvJobDefaults.Item(0).Item("DefaultMaterial")

            FormatDgParts()

            ' After a refresh no job is open, so the job tab control and Panel3 are disabled.
            TabControl1.Enabled = False
            Panel3.Enabled = False

            LoadLabelCaptions()


        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub tsbRefreshJobLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefreshJobLibrary.Click
        ' Refreshes without saving jobs, since bSaveJobs keeps its default of False.
        RefreshJobLibrary()
    End Sub

    Private Sub chkAssemblyUseMasterSettings_Click(sender As Object, e As System.EventArgs) Handles chkAssemblyUseMasterSettings.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("AssemblyUseMasterSettings") = chkAssemblyUseMasterSettings.Checked
        End If
    End Sub

    ''' <summary>
    ''' Like the other text boxes, this stores the text on each key release.
    ''' </summary>
    Private Sub txtNestHorzSpacing_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNestHorzSpacing.KeyUp
        Data.dvJobRecords.Item(0)("NestHorzSpacing") = txtNestHorzSpacing.Text
    End Sub

End Class
