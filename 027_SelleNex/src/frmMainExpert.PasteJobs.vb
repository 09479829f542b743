' Pastes the entries held in lvItems into the job library, either moving them when bCut is set or
' duplicating them when bCopy is set. For each entry the source job row is found by filtering
' data.dvJobRecords on its JobGUID. A cut rewrites that row's FolderGUID. A copy builds a new
' JobRecords row and then copies its PartRecords, TagVars and DynVars rows, giving each a fresh
' GUID and linking it to the new job or part GUID. Entries aimed at the batch-job folder go to
' AddToBatchJob instead. After each entry all views are unfiltered and every table is saved, and
' after the last entry the pasted job is opened with LoadJob.
Imports System.io

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each lvItems entry is read by position: Text is the name, SubItems(3) the GUID and
    ''' SubItems(4) the kind ("Folder" or a job). bCut is tested before bCopy, so if both flags are
    ''' set the entry is moved, not copied. The target comes from form state: the lvJobs selection,
    ''' tslJob.Text and arrayFolderLevels(mintArrayIndex).
    ''' </summary>
    Private Sub Paste()
        ' sNewJobName, sNewJobGUID and bNewFolder are declared once for the whole loop. They are
        ' cleared at the start of each item, so the name, GUID and reload fallbacks below see
        ' only that item's values.
        Dim sNewJobName As String
        Dim sNewJobGUID As String
        Dim i, z As Integer
        Dim drNew As DataRow
        Dim j, k As Integer
        Dim sNewPartGUID As String
        Dim bNewFolder As Boolean
        Dim drNewTagVar As DataRow

        ' Each entry runs in its own Try, so an exception is reported through ErrorWrapper and the
        ' loop continues with the next entry.
        For iCnt As Integer = 0 To lvItems.Length - 1
            With data.dvJobRecords
                Try
                    bNewFolder = False
                    sNewJobName = Nothing
                    sNewJobGUID = Nothing
                    ' While this filter is set, Item(0) is the source job row. The filter stays in
                    ' place after the copy adds its new row, because that row has a different
                    ' GUID, so later reads of data.dvJobRecords.Item(0) still reach the source.
                    .RowFilter = "JobGUID = '" & lvItems(iCnt).SubItems(3).Text & "'"
                    ' If no job row matches, neither branch runs and bNewFolder stays False, but
                    ' the saves below still run and the reload still happens on the last entry.
                    If .Count > 0 Then
                        If bCut Then
                            sNewJobName = .Item(0)("JobName")
                            sNewJobGUID = .Item(0)("JobGUID")
                            If iCnt = lvItems.Length - 1 Then bCut = False
                            ' The "single folder selected" test decides the destination. One
                            ' selected row of kind "Folder" is the target. Otherwise, with no
                            ' selection, several rows, or a job row selected, the open folder
                            ' level is used.
                            If lvJobs.SelectedItems.Count = 1 AndAlso lvJobs.SelectedItems(0).SubItems(4).Text = "Folder" Then
                                ' Dropping onto the batch-job folder does not move the job. Exit
                                ' Try also skips the save and the reload for this entry.
                                If lvJobs.SelectedItems(0).SubItems(3).Text = data.Defaults.BatchJobFolderGUID Then
                                    AddToBatchJob(lvItems(iCnt).Text, lvItems(iCnt).SubItems(3).Text)
                                    Exit Try
                                Else
                                    bNewFolder = False
                                    ' This path check repeats on every route, so pasting while the
                                    ' batch-jobs listing is open always sends the job to
                                    ' AddToBatchJob instead.
                                    If tslJob.Text = "\Job Library\BatchJobs" Then
                                        AddToBatchJob(lvItems(iCnt).Text, lvItems(iCnt).SubItems(3).Text)
                                        Exit Try
                                    End If
                                    ' With a single folder selected, its GUID becomes the job's
                                    ' folder. The job then no longer belongs to the open listing,
                                    ' so its entry is removed.
                                    .Item(0)("FolderGUID") = lvJobs.SelectedItems(0).SubItems(3).Text
                                    ' The search stops at the first list row whose GUID matches,
                                    ' so only one entry is removed.
                                    For i = 0 To lvJobs.Items.Count - 1
                                        If lvJobs.Items.Item(i).SubItems(3).Text = lvItems(iCnt).SubItems(3).Text Then
                                            lvJobs.Items.Item(i).Remove()
                                            Exit For
                                        End If
                                    Next
                                End If
                            Else
                                ' bNewFolder = True means the job lands in the open folder, so a
                                ' list row for it is added further down.
                                bNewFolder = True
                                If tslJob.Text = "\Job Library\BatchJobs" Then
                                    AddToBatchJob(lvItems(iCnt).Text, lvItems(iCnt).SubItems(3).Text)
                                    Exit Try
                                End If
                                ' arrayFolderLevels(mintArrayIndex) is taken as the GUID of the
                                ' folder now open.
                                .Item(0)("FolderGUID") = arrayFolderLevels(mintArrayIndex)
                            End If
                        ElseIf bCopy Then
                            ' As with bCut, the flag stays set until the last entry, so each entry
                            ' in a multi-item paste is copied.
                            If iCnt = lvItems.Length - 1 Then bCopy = False
                            ' This branch only creates a FolderStructures row in memory and
                            ' assigns it a GUID. It never adds the row to the table. No job is
                            ' copied, and sNewJobGUID stays Nothing.
                            If lvItems(iCnt).SubItems(4).Text = "Folder" Then
                                drNew = data.ds.Tables("FolderStructures").NewRow
                                drNew("FolderGUID") = Utilities.ReturnGUID()
                            Else
                                If tslJob.Text = "\Job Library\BatchJobs" Then
                                    AddToBatchJob(lvItems(iCnt).Text, lvItems(iCnt).SubItems(3).Text)
                                    Exit Try
                                End If
                                ' The GUID is made before the row because the part and
                                ' dynamic-variable copies below link to it.
                                sNewJobGUID = Utilities.ReturnGUID()
                                drNew = data.ds.Tables("JobRecords").NewRow
                                ' The target folder is chosen by the same rules as for a cut: the
                                ' single selected folder, otherwise the open folder level.
                                If lvJobs.SelectedItems.Count = 1 AndAlso lvJobs.SelectedItems(0).SubItems(4).Text = "Folder" Then
                                    If lvJobs.SelectedItems(0).SubItems(3).Text = data.Defaults.BatchJobFolderGUID Then
                                        AddToBatchJob(lvItems(iCnt).Text, lvItems(iCnt).SubItems(3).Text)
                                        Exit Try
                                    End If
                                    bNewFolder = False
                                    drNew("FolderGUID") = lvJobs.SelectedItems(0).SubItems(3).Text
                                Else
                                    bNewFolder = True
                                    drNew("FolderGUID") = arrayFolderLevels(mintArrayIndex)
                                End If
                                ' Pasting into the source's own folder renames the copy. For
                                ' example, "Bracket" becomes "CopyOf_Bracket" (14 characters). In
                                ' any other folder the name is kept unchanged.
                                If .Item(0)("FolderGUID") = drNew("FolderGUID") Then
                                    ' A job name is limited to 50 characters. The 7-character
                                    ' prefix means a name of 43 characters still fits (50), but 44
                                    ' characters gives 51 and is rejected.
                                    If ("CopyOf_" & .Item(0)("JobName")).ToString.Length > 50 Then
                                        ' The message text depends on data.Defaults.LanguageId.
                                        ' Any language other than ENG or CHS shows the English
                                        ' text.
                                        Select Case data.Defaults.LanguageId
                                            Case LanguageIDs.ENG
                                                MessageBox.Show("CopyOf_" & .Item(0)("JobName") & " exceeds 50 characters which is the maximum length of a job name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Case LanguageIDs.CHS
                                                MessageBox.Show("CopyOf_" & .Item(0)("JobName") & " 超过 50 字那是一个工作名字的最大长度。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Case Else
                                                MessageBox.Show("CopyOf_" & .Item(0)("JobName") & " exceeds 50 characters which is the maximum length of a job name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End Select
                                        ' A rejected name abandons this entry before any row is
                                        ' added. As with the batch-job exits, the save and the
                                        ' reload are skipped for it.
                                        Exit Try
                                    Else
                                        sNewJobName = "CopyOf_" & .Item(0)("JobName")
                                    End If
                                Else
                                    sNewJobName = .Item(0)("JobName")
                                End If
                                ' Most columns are copied straight from the source row. Creation
                                ' and update dates are set to today. RowHeader, Mac2CodeVersion
                                ' and Empty are blanked, NumOfDynamicVars is set to 0, and
                                ' Imported is set to False.
                                drNew("JobName") = sNewJobName
                                drNew("JobGUID") = sNewJobGUID
                                drNew("DateCreated") = Now.Date.ToShortDateString
                                drNew("DateUpdated") = Now.Date.ToShortDateString
                                drNew("RowHeader") = ""
                                drNew("Mac2CodeVersion") = ""
                                drNew("NumOfDynamicVars") = 0
                                drNew("PrimaryDrawing") = .Item(0)("PrimaryDrawing")
                                drNew("PrimaryPost") = .Item(0)("PrimaryPost")
                                drNew("SecondaryDrawing") = .Item(0)("SecondaryDrawing")
                                drNew("SecondaryPost") = .Item(0)("SecondaryPost")
                                drNew("DOITFile") = .Item(0)("DOITFile")
                                drNew("Empty") = ""
                                drNew("PrintNest") = .Item(0)("PrintNest")
                                drNew("PrintSingleParts") = .Item(0)("PrintSingleParts")
                                drNew("PartNameRecNum") = .Item(0)("PartNameRecNum")
                                drNew("MeasurementSystem") = .Item(0)("MeasurementSystem")
                                drNew("NCCodeExtension") = .Item(0)("NCCodeExtension")
                                drNew("PrimaryDrawingScrap") = .Item(0)("PrimaryDrawingScrap")
                                drNew("SecondaryDrawingScrap") = .Item(0)("SecondaryDrawingScrap")
                                drNew("DefaultACADPrinter") = .Item(0)("DefaultACADPrinter")
                                drNew("DefaultMaterial") = .Item(0)("DefaultMaterial")
                                drNew("DefaultQty") = .Item(0)("DefaultQty")
                                drNew("NameSpace1") = .Item(0)("NameSpace1")
                                drNew("NameSpace2") = .Item(0)("NameSpace2")
                                drNew("NameSpace3") = .Item(0)("NameSpace3")
                                drNew("NameSpace4") = .Item(0)("NameSpace4")
                                drNew("NameSpace5") = .Item(0)("NameSpace5")
                                ' The copy is always marked as not imported, whatever the source
                                ' row held.
                                drNew("Imported") = False
                                drNew("DXFLaser") = .Item(0)("DXFLaser")
                                drNew("SaveNest") = .Item(0)("SaveNest")
                                drNew("SaveAnestParts") = .Item(0)("SaveAnestParts")
                                drNew("Delimiter2") = .Item(0)("Delimiter2")
                                drNew("Delimiter3") = .Item(0)("Delimiter3")
                                drNew("Delimiter4") = .Item(0)("Delimiter4")
                                drNew("Delimiter5") = .Item(0)("Delimiter5")
                                drNew("LabelInfo1") = .Item(0)("LabelInfo1")
                                drNew("LabelInfo2") = .Item(0)("LabelInfo2")
                                drNew("LabelInfo3") = .Item(0)("LabelInfo3")
                                drNew("LabelInfo4") = .Item(0)("LabelInfo4")
                                drNew("CNCNameSpace1") = .Item(0)("CNCNameSpace1")
                                drNew("CNCNameSpace2") = .Item(0)("CNCNameSpace2")
                                drNew("CNCNameSpace3") = .Item(0)("CNCNameSpace3")
                                drNew("CNCNameSpace4") = .Item(0)("CNCNameSpace4")
                                drNew("CNCNameSpace5") = .Item(0)("CNCNameSpace5")
                                drNew("JobDescription") = .Item(0)("JobDescription")
                                drNew("SPCNCNameSpace1") = .Item(0)("SPCNCNameSpace1")
                                drNew("SPCNCNameSpace2") = .Item(0)("SPCNCNameSpace2")
                                drNew("SPCNCNameSpace3") = .Item(0)("SPCNCNameSpace3")
                                drNew("SPCNCNameSpace4") = .Item(0)("SPCNCNameSpace4")
                                drNew("SPCNCNameSpace5") = .Item(0)("SPCNCNameSpace5")
                                drNew("UsePrimaryKnowDrawing") = .Item(0)("UsePrimaryKnowDrawing")
                                drNew("UsePrimaryPost") = .Item(0)("UsePrimaryPost")
                                drNew("Template") = .Item(0)("Template")
                                drNew("SaveGeometry") = .Item(0)("SaveGeometry")
                                drNew("RepeatedLayout") = .Item(0)("RepeatedLayout")
                                drNew("QtyPrintLabel") = .Item(0)("QtyPrintLabel")
                                drNew("PrintSingleBarCode") = .Item(0)("PrintSingleBarCode")
                                drNew("UseAnestDefaults") = .Item(0)("UseAnestDefaults")
                                drNew("SecondShiftName") = .Item(0)("SecondShiftName")
                                drNew("PackingDirection") = .Item(0)("PackingDirection")
                                drNew("NestingStart") = .Item(0)("NestingStart")
                                drNew("LabelParts") = .Item(0)("LabelParts")
                                drNew("LabelRepParts") = .Item(0)("LabelRepParts")
                                drNew("LabelTextSize") = .Item(0)("LabelTextSize")
                                drNew("SummaryReport") = .Item(0)("SummaryReport")
                                drNew("SummaryTextSize") = .Item(0)("SummaryTextSize")
                                drNew("Accuracy") = .Item(0)("Accuracy")
                                drNew("FileFormat") = .Item(0)("FileFormat")
                                drNew("ShapeDone") = .Item(0)("ShapeDone")
                                drNew("SheetOrgin") = .Item(0)("SheetOrgin")
                                drNew("PartShapeDone") = .Item(0)("PartShapeDone")
                                drNew("SheetNumberPersist") = .Item(0)("SheetNumberPersist")
                                drNew("PrintJobReports") = .Item(0)("PrintJobReports")
                                drNew("StartPointLong") = .Item(0)("StartPointLong")
                                drNew("Bridge") = .Item(0)("Bridge")
                                drNew("BridgeWidth") = .Item(0)("BridgeWidth")
                                drNew("MinCornerOffset") = .Item(0)("MinCornerOffset")
                                drNew("MinAngle") = .Item(0)("MinAngle")
                                drNew("MinBridgePerPart") = .Item(0)("MinBridgePerPart")
                                drNew("CodeAsSinglePart") = .Item(0)("CodeAsSinglePart")
                                drNew("NestPart") = .Item(0)("NestPart")
                                drNew("CommonLine") = .Item(0)("CommonLine")
                                drNew("NestAndCodeSinglePart") = .Item(0)("NestAndCodeSinglePart")
                                drNew("SequenceSort") = .Item(0)("SequenceSort")
                                drNew("CreateSummaryReport") = .Item(0)("CreateSummaryReport")
                                drNew("DefaultFillerQty") = .Item(0)("DefaultFillerQty")
                                drNew("IsIrregularPart") = .Item(0)("IsIrregularPart")
                                drNew("HasBacksidePart") = .Item(0)("HasBacksidePart")
                                drNew("LabelInfo5") = .Item(0)("LabelInfo5")
                                drNew("LabelInfo6") = .Item(0)("LabelInfo6")
                                drNew("LabelInfo7") = .Item(0)("LabelInfo7")
                                drNew("LabelInfo8") = .Item(0)("LabelInfo8")
                                drNew("AssemblyUseMasterSettings") = .Item(0)("AssemblyUseMasterSettings")
                                drNew("NestHorzSpacing") = .Item(0)("NestHorzSpacing")
                                drNew("NestVertSpacing") = .Item(0)("NestVertSpacing")
                                drNew("NestLayoutsPerRow") = .Item(0)("NestLayoutsPerRow")
                                drNew("NestSummaryLength") = .Item(0)("NestSummaryLength")
                                drNew("NestSummaryLocation") = .Item(0)("NestSummaryLocation")
                                drNew("RenameLayers") = .Item(0)("RenameLayers")
                                drNew("SmallArea") = .Item(0)("SmallArea")
                                drNew("BacksideNesting") = .Item(0)("BacksideNesting")
                                drNew("OpenCartControlCBOKey") = .Item(0)("OpenCartControlCBOKey")
                                ' The row is added before its parts are copied. The parts refer to
                                ' it through sNewJobGUID, not through this DataRow.
                                data.ds.Tables("JobRecords").Rows.Add(drNew)
                                'Part...
                                With data.dvPartRecords
                                    .RowFilter = "JobGUID = '" & data.dvJobRecords.Item(0)("JobGUID") & "'"
                                    lblProgress.Text = "Copying variables..."
                                    Me.lblProgress.Visible = True
                                    ProgressBar1.BringToFront()
                                    Me.Refresh()
                                    ' Each source part becomes one new part row. Its tagged
                                    ' variables are copied right after it, using the part GUID
                                    ' made for that row.
                                    For j = 0 To .Count - 1
                                        drNew = data.ds.Tables("PartRecords").NewRow
                                        ' Columns are matched by index k, which is valid because
                                        ' source and copy come from the same PartRecords table.
                                        ' Every column except PartGUID and JobGUID keeps the
                                        ' source value.
                                        For k = 0 To data.ds.Tables("PartRecords").Columns.Count - 1
                                            If data.ds.Tables("PartRecords").Columns(k).ColumnName = "PartGUID" Then
                                                ' sNewPartGUID is set here, inside the column loop.
                                                ' The tag-variable copy below links its new rows to
                                                ' it.
                                                sNewPartGUID = Utilities.ReturnGUID()
                                                drNew("PartGUID") = sNewPartGUID
                                            ElseIf data.ds.Tables("PartRecords").Columns(k).ColumnName = "JobGUID" Then
                                                drNew("JobGUID") = sNewJobGUID
                                            Else
                                                drNew(k) = .Item(j)(k)
                                            End If
                                        Next
                                        data.ds.Tables("PartRecords").Rows.Add(drNew)
                                        ProgressBar1.Visible = True
                                        ProgressBar1.Minimum = 0
                                        ' The bar runs from 0 to Count - 1 and Value is the index
                                        ' just copied. With one part, Maximum and Value are both
                                        ' 0.
                                        ProgressBar1.Maximum = .Count - 1
                                        ProgressBar1.Value = j
                                        'Tagged Variables.
                                        data.dvTagVars.RowFilter = "PartGUID = '" & .Item(j)("PartGUID") & "'"
                                        data.dvTagVars.Sort = "SortId"
                                        If data.dvTagVars.Count > 0 Then
                                            For z = 0 To data.dvTagVars.Count - 1
                                                drNewTagVar = data.ds.Tables("TagVars").NewRow
                                                drNewTagVar("TaggedVarGUID") = Utilities.ReturnGUID()
                                                drNewTagVar("PartGUID") = sNewPartGUID
                                                drNewTagVar("VarName") = data.dvTagVars.Item(z)("VarName")
                                                drNewTagVar("VarValue") = data.dvTagVars.Item(z)("VarValue")
                                                drNewTagVar("VarFormula") = data.dvTagVars.Item(z)("VarFormula")
                                                data.ds.Tables("TagVars").Rows.Add(drNewTagVar)
                                            Next
                                        End If
                                    Next j
                                End With
                                'Dynamic Vars.
                                Me.ProgressBar1.Visible = False
                                ' Dynamic variables belong to the job, not to a part. They are
                                ' selected by the source JobGUID in SortId order and re-linked to
                                ' sNewJobGUID, each with a new DynGuid.
                                With data.dvDynVars
                                    .RowFilter = "JobGUID = '" & data.dvJobRecords.Item(0)("JobGUID") & "'"
                                    .Sort = "SortId"
                                    For j = 0 To .Count - 1
                                        drNew = data.ds.Tables("DynVars").NewRow
                                        drNew("DynGuid") = Utilities.ReturnGUID()
                                        drNew("JobGUID") = sNewJobGUID
                                        ' ToString turns the name and value into text before they
                                        ' are stored.
                                        drNew("DynVarName") = .Item(j)("DynVarName").ToString
                                        drNew("VarValue") = .Item(j)("VarValue").ToString
                                        data.ds.Tables("DynVars").Rows.Add(drNew)
                                    Next j
                                End With
                            End If
                        End If
                    End If
                    ' A list row is added only for jobs placed in the open folder. Jobs moved into
                    ' a selected folder were removed from the list instead.
                    If bNewFolder Then
                        With lvJobs
                            If sNewJobName Is Nothing Then sNewJobName = data.dvJobRecords.Item(0)("JobName")
                            .Items.Add(sNewJobName, 0)
                            ' Both date columns show today's date, matching the DateCreated and
                            ' DateUpdated values given to a copied row.
                            .Items(.Items.Count - 1).SubItems.Add(Now.Date.ToShortDateString)
                            .Items(.Items.Count - 1).SubItems.Add(Now.Date.ToShortDateString)
                            If sNewJobGUID Is Nothing Then sNewJobGUID = data.dvJobRecords.Item(0)("JobGUID")
                            .Items(.Items.Count - 1).SubItems.Add(sNewJobGUID)
                            .Items(.Items.Count - 1).SubItems.Add("Job")
                            ' Only the last pasted entry is selected in the list.
                            If iCnt = lvItems.Length - 1 Then
                                .Items(.Items.Count - 1).Selected = True
                            End If
                        End With
                    End If
                    lblProgress.Text = "Saving job..."
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Me.Refresh()
                    ' All six views are unfiltered before the save calls. Filters set during this
                    ' entry would otherwise stay on the shared views.
                    data.dvJobRecords.RowFilter = ""
                    data.dvDynVars.RowFilter = ""
                    data.dvPartRecords.RowFilter = ""
                    data.dvTagVars.RowFilter = ""
                    data.dvBatchedJobs.RowFilter = ""
                    data.dvBatchLists.RowFilter = ""
                    ' Every table is saved after each entry, even when the entry changed nothing,
                    ' so a failure on a later entry does not undo earlier ones.
                    data.SaveJobRecords()
                    data.SaveDynVars()
                    ' bDynAdded is reset once the dynamic variables are saved.
                    bDynAdded = False
                    data.SavePartRecords()
                    data.SaveTagVars(False)
                    data.SaveBatchedJobs()
                    data.SaveBatchList()
                    ' The grids are reloaded once, after the last item, rather than after every
                    ' pasted job. In VB an empty string compares equal to Nothing here. For a cut,
                    ' sNewJobGUID holds the moved job's own GUID, so either branch opens the pasted job.
                    If iCnt = lvItems.Length - 1 Then
                        lblProgress.Text = "Loading job..."
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        Me.Refresh()
                        LoadJob(IIf(sNewJobGUID = Nothing, lvItems(iCnt).SubItems(3).Text, sNewJobGUID))
                    End If
                Catch ex As Exception
                    ' The error goes to ErrorWrapper with the current method name. Any row filters
                    ' set before the failure remain until the next entry resets them.
                    ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString,
                    System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
                End Try
            End With
        Next
        bCopy = False
        bCut = False
        lblProgress.Text = ""
        Windows.Forms.Cursor.Current = Cursors.Default
        Me.Refresh()
    End Sub

End Class ' frmMainExpert
