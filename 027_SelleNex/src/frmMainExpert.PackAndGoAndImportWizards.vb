' Exports jobs as packaged files and runs the import wizards that bring outside data into the job
' store. Packing turns the selected list items into a comma-terminated string of job GUIDs,
' expanding each selected folder through all of its subfolders. It then generates and packs each
' job, and bundles the per-job packages into one timestamped archive when there is more than one
' job. Each import handler runs a wizard object and passes any collected items to
' modImportWiz.ImportData with a source tag, then reloads the combos and job list and selects the
' last list item. The shared Data views are mutable state here: handlers set RowFilter to narrow
' them and clear it afterwards.
Imports System.IO
Imports rcFileGen
Imports rcZip

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the job list first, then generates, packs and bundles each job in order. Any
    ''' exception hides the progress bar and goes to ErrorWrapper.
    ''' </summary>
    Private Sub PackAndGo()
        Dim pack As New clsPackNGo
        Dim fg As New rcFileGen.clsMain
        Dim i As Integer
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim lsJobGUIDs As String
            Dim pag As clsShapeDoneFiles
            ' lsJobGUIDs is reset before use.
            lsJobGUIDs = lvJobs.SelectedItems.Item(0).SubItems(3).Text
            pag = New clsShapeDoneFiles

            ' The open job is saved before fg.InitClass and any generation run, so every later
            ' step works from the saved state.
            SaveJobAndRelatedInfo(True)

            fg.InitClass(Data)
            ' Clearing the filter makes Count cover every folder structure, and FolderIndex is
            ' sized from that count.
            Data.dvFolderStructures.RowFilter = ""
            Dim bPacked As Boolean
            Dim FolderIndex As String()
            ' FolderIndex is used as a queue. iSubStart is the read position and iSubEnd the write
            ' position, and ReDim with Count gives Count + 1 slots.
            ReDim FolderIndex(Data.dvFolderStructures.Count)

            lsJobGUIDs = ""
            Dim iSubStart As Integer = 0
            Dim iSubEnd As Integer = 0
            ' Each selected item goes one of two ways by its type column (index 4). Folders are
            ' queued for expansion, and jobs have their GUID (index 3) appended with a trailing
            ' comma.
            For i = 0 To lvJobs.SelectedItems.Count - 1
                If lvJobs.SelectedItems(i).SubItems(4).Text = "Folder" Then
                    FolderIndex(iSubEnd) = lvJobs.SelectedItems(i).SubItems(3).Text
                    iSubEnd += 1
                Else
                    lsJobGUIDs &= lvJobs.SelectedItems(i).SubItems(3).Text & ","
                End If
            Next

            Dim x As Integer = 0
            ' Breadth-first walk. Each dequeued folder queues its child folders (SubordinateTo)
            ' and appends its own jobs, and the loop ends when the read position catches the write
            ' position. Example: select folder A whose child B holds job j. Pass 1 handles A,
            ' queues B and appends A's jobs. Pass 2 handles B and appends "j,". Then start equals
            ' end.
            Do Until iSubStart = iSubEnd
                Data.dvFolderStructures.RowFilter = "SubordinateTo = '" & FolderIndex(iSubStart) & "'"
                Data.dvJobRecords.RowFilter = "FolderGUID = '" & FolderIndex(iSubStart) & "'"
                For x = 0 To Data.dvFolderStructures.Count - 1
                    FolderIndex(iSubEnd) = Data.dvFolderStructures.Item(x).Item("FolderGUID")
                    iSubEnd += 1
                Next

                For x = 0 To Data.dvJobRecords.Count - 1
                    lsJobGUIDs &= Data.dvJobRecords.Item(x).Item("JobGUID") & ","
                Next
                iSubStart += 1
            Loop

            Dim JobGUIDs() As String

            ' Every GUID in lsJobGUIDs ends with a comma, so Split leaves one empty element at the
            ' end. Length - 2 is therefore the last real job index. For example, "a,b," splits to
            ' {"a","b",""}: Length 3, last index 1.
            JobGUIDs = lsJobGUIDs.Split(",")

            Dim iPAG As ZipFile

            ' Length - 2 > 0 only when at least two GUIDs were collected. "a," gives {"a",""}, so
            ' 0 and no archive, while "a,b," gives 1 and an archive is built. A single job
            ' therefore keeps only its own .pag file.
            If JobGUIDs.Length - 2 > 0 Then
                ' The archive name is pag_ plus the current date-time string with slashes, colons
                ' and spaces removed, so it is safe to use in a file name.
                iPAG = New ZipFile(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\PackAndGo\" & _
                "pag_" & Now.ToString.Replace("/", "").Replace(":", "").Replace(" ", "") & ".pag", True, False)
            End If

            ' Maximum equals the number of real jobs. Value is set to i + 1 each pass, so the bar
            ' is full after the last job.
            ProgressBar1.Maximum = JobGUIDs.Length - 1
            For i = 0 To JobGUIDs.Length - 2
                Cursor.Current = Cursors.WaitCursor
                fg.GenerateSingleJobRun(JobGUIDs.GetValue(i), pag)
                ' Narrows the views to this job so that row 0 supplies its JobName to Pack and to the
                ' per-job file name JobName_JobGUID.pag, and Pack exports its dynamic variables.
                Data.dvJobRecords.RowFilter = "JobGUID = '" & JobGUIDs.GetValue(i) & "'"
                Data.dvDynVars.RowFilter = "JobGUID = '" & JobGUIDs.GetValue(i) & "'"
                ' Pack receives the job GUID and the last job index, which is 0 for a single job
                ' and positive for a multi-job run.
                bPacked = pack.Pack(JobGUIDs.GetValue(i), JobGUIDs.Length - 2)
                ProgressBar1.Visible = True
                ProgressBar1.Value = i + 1

                ' A failed pack ends the whole run. The progress bar is hidden, the job filter
                ' cleared and the cursor restored, and no later job is packed or reported as
                ' complete.
                If bPacked Then
                    If JobGUIDs.Length - 2 > 0 Then
                        ' The per-job file name is rebuilt from row 0 of the filtered job view, so
                        ' the name must match what Pack wrote for the same job.
                        iPAG.Add(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\PackAndGo\" & _
                        Data.dvJobRecords(0).Item("JobName") & "_" & Data.dvJobRecords(0).Item("JobGUID") & ".pag", False)
                    End If
                Else
                    ProgressBar1.Visible = False
                    Data.dvJobRecords.RowFilter = ""
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            Next

            If JobGUIDs.Length - 2 > 0 Then
                ' The archive is closed only after every job has been added, and before its source
                ' files are deleted below.
                iPAG.Close()
            End If

            If JobGUIDs.Length - 2 > 0 Then
                ' Once bundled, the per-job .pag files are deleted one by one. A failed delete is
                ' swallowed, so one missing or locked file does not stop the rest or the
                ' completion message.
                For g As Integer = 0 To JobGUIDs.Length - 2
                    Data.dvJobRecords.RowFilter = "JobGUID = '" & JobGUIDs.GetValue(g) & "'"
                    Try
                        My.Computer.FileSystem.DeleteFile(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\PackAndGo\" & _
                        Data.dvJobRecords(0).Item("JobName") & "_" & Data.dvJobRecords(0).Item("JobGUID") & ".pag")
                    Catch ex As Exception

                    End Try

                Next
            End If

            ProgressBar1.Visible = False

            MsgBox("Pack N Go has completed processing. Clicking OK will open the folder where " & _
            "your Pack N Go file is located.", MsgBoxStyle.Information, "Pack N Go Complete")

            ' Opens the PackAndGo folder in the shell so the user can find the produced file.
            Process.Start(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\PackAndGo")

            Data.dvJobRecords.RowFilter = ""

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ProgressBar1.Visible = False
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
               System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub mnuTools_CreateNewKnowledgeDrawing_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles mnuTools_CreateNewKnowledgeDrawing.Click
        Cursor.Current = Cursors.WaitCursor
        NewKnowledgeDrawing()
        Cursor.Current = Cursors.WaitCursor
    End Sub


    Private Sub lvJobs_KeyDown( _
    ByVal sender As Object,
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvJobs.KeyDown
        ' Delete is routed to the context-menu delete handler and Enter opens the selected folder
        ' or job. Other keys are ignored.
        If e.KeyValue = Keys.Delete Then
            cmnu_Delete_Click(sender, e)
        ElseIf e.KeyCode = Keys.Enter Then
            OpenFolderJob()
        End If
    End Sub

    Private Sub mnuIW_Comma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_Comma.Click
        NewCommaDelWiz()

        ' Forces a garbage collection once the comma-delimited wizard returns.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' The Excel wizard returns a DataSet instead of a data collection. WriteLog records the class
    ''' and method name at several stages of the handler.
    ''' </summary>
    Private Sub mnuIW_Excel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_Excel.Click
        WriteLog(Reflection.MethodInfo.GetCurrentMethod.DeclaringType.ToString, _
                 Reflection.MethodInfo.GetCurrentMethod.Name)

        Refresh()

        Dim xcl As New rcIWXCL.clsXCLMain
        Dim ds As New DataSet

        WriteLog(Reflection.MethodInfo.GetCurrentMethod.DeclaringType.ToString, _
                 Reflection.MethodInfo.GetCurrentMethod.Name)

        Try
            Cursor.Current = Cursors.WaitCursor

            xcl.Data = Data
            ds = xcl.XCLMain()

            WriteLog(Reflection.MethodInfo.GetCurrentMethod.DeclaringType.ToString, _
                     Reflection.MethodInfo.GetCurrentMethod.Name)

            Refresh()
            Cursor.Current = Cursors.WaitCursor
            ' A DataItems table must exist in the returned set. When it has no rows, nothing is
            ' imported but the combos and job list are still reloaded.
            If ds.Tables("DataItems").Rows.Count > 0 Then
                modImportWiz.ImportData(ds, "Excel")

                WriteLog(Reflection.MethodInfo.GetCurrentMethod.DeclaringType.ToString, _
                     Reflection.MethodInfo.GetCurrentMethod.Name)
            End If

            lblProgress.Visible = True
            lblProgress.Text = "Loading Job..."
            LoadCombos()
            WriteLog(Reflection.MethodInfo.GetCurrentMethod.DeclaringType.ToString, _
                     Reflection.MethodInfo.GetCurrentMethod.Name)
            LoadlvJobsData("", True)
            WriteLog(Reflection.MethodInfo.GetCurrentMethod.DeclaringType.ToString, _
                     Reflection.MethodInfo.GetCurrentMethod.Name)

            ' After the reload the last list item is selected and scrolled into view. An empty
            ' list throws here and ends in ErrorWrapper.
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            lblProgress.Visible = False
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default

            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the other wizard handlers: run the wizard, import only when ImpDataItems is
    ''' non-empty, reload, then select the last item.
    ''' </summary>
    Private Sub mnuIW_CabinetWare_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_CabinetWare.Click
        Dim cbw As New rcIWCBWare.clsCBWMain
        Dim dc As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            dc = cbw.CBWmain()

            ' An empty collection skips the import, but the reload and selection still run.
            If dc.ImpDataItems.Count > 0 Then
                modImportWiz.ImportData(dc, "CBW")
            End If

            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub mnuIW_CabinetVision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_CabinetVision.Click
        Dim cabvis As New rcIWCVis.clsCabVisMain
        Dim dc As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            dc = cabvis.CabVismain()

            If dc.ImpDataItems.Count > 0 Then
                modImportWiz.ImportData(dc, "CabVis")
            End If

            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub mnuIW_ExtremeSoftware_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_ExtremeSoftware.Click
        Dim ExSoft As New rcIWExtSoft.clsExSWMain
        Dim dc As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            dc = ExSoft.ExSWmain()

            If dc.ImpDataItems.Count > 0 Then
                modImportWiz.ImportData(dc, "ExtSoft")
            End If

            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub mnuIW_KABnx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_KABnx.Click
        Dim ka As New rcIWKBnx.clsKBnxMain
        Dim dc As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            dc = ka.CabVismain()

            If dc.ImpDataItems.Count > 0 Then
                modImportWiz.ImportData(dc, "KABnx")
            End If

            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub mnuIW_KCDw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_KCDw.Click
        Dim kc As New rcIWKCDw.clsKCDwMain
        Dim dc As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            dc = kc.KCDwmain()

            If dc.ImpDataItems.Count > 0 Then
                modImportWiz.ImportData(dc, "KCDw")
            End If

            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' This import reloads more than the other wizard handlers: the form controls, the parts grid
    ''' and the sequence tasks as well as the combos and job list. The Finally block restores the
    ''' cursor on both paths.
    ''' </summary>
    Private Sub mnuIW_PackAndGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_PackAndGo.Click
        Cursor.Current = Cursors.WaitCursor
        Dim pang As New rcIWPackAndGo.clsPackAndGo

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Clears the materials filter before the wizard receives Data, so the wizard works on
            ' the unfiltered materials view.
            Data.dvMaterials.RowFilter = ""

            pang.Data = Data
            pang.StartWizard()

            LoadControls(False)
            FormatDgParts()
            Data.LoadSequenceTasks()
            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default


        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub mnuIW_PatternSystems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIW_PatternSystems.Click
        Dim ps As New rcIWPatSys.clsPatSysMain
        Dim dc As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            dc = ps.PatSysMain()

            If dc.ImpDataItems.Count > 0 Then
                modImportWiz.ImportData(dc, "PatSys")
            End If

            LoadCombos()
            LoadlvJobsData("", True)
            lvJobs.Items.Item(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items.Item(lvJobs.Items.Count - 1).EnsureVisible()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                 System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub cmnu_pag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnu_pag.Click, mnuTools_PackAndGo.Click
        ' Nothing happens with no selection, or when the first selected item is the ".." entry.
        If lvJobs.SelectedItems.Count = 0 Then Exit Sub
        If lvJobs.SelectedItems.Item(0).Text = ".." Then Exit Sub
        PackAndGo()
    End Sub

    Private Sub cmnu_pag_2007_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnu_pag_2007.Click
        ' Single-job variant built with clsPackNGo(False). Only the first selected item is
        ' generated and packed, no archive is built, and the selection count is passed to Pack.
        Dim pack As New clsPackNGo(False)
        Dim fg As New rcFileGen.clsMain

        Try
            Cursor.Current = Cursors.WaitCursor


            Dim lsJobGUID As String
            Dim pag As clsShapeDoneFiles
            lsJobGUID = lvJobs.SelectedItems.Item(0).SubItems(3).Text
            pag = New clsShapeDoneFiles

            SaveJobAndRelatedInfo(True)

            fg.InitClass(Data)
            fg.GenerateSingleJobRun(lsJobGUID, pag)

            ' Pack's Boolean result is not checked, so a failed pack is not reported here.
            pack.Pack(lsJobGUID, lvJobs.SelectedItems.Count)

            Data.dvJobRecords.RowFilter = ""

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                    System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub cmnu_AddToBatchJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_AddToBatchJob.Click
        Dim Skip As Boolean
        If lvJobs.SelectedItems.Count > 0 Then

            Dim iRC As Integer
            Dim lvi As ListViewItem

            ' Only the first selected item's type is checked. A folder contributes all of its
            ' direct jobs, and otherwise every selected item is copied as is.
            If lvJobs.SelectedItems.Item(0).SubItems(4).Text = "Folder" Then
                Data.dvJobRecords.RowFilter = "FolderGUID = '" & lvJobs.SelectedItems.Item(0).SubItems(3).Text & "'"
                ' lvItems is sized to the folder's job count. An empty folder gives ReDim with -1,
                ' an empty array, so nothing is added to the batch.
                ReDim lvItems(Data.dvJobRecords.Count - 1)
                For iRC = 0 To Data.dvJobRecords.Count - 1
                    lvi = New ListViewItem
                    lvi.Text = Data.dvJobRecords.Item(iRC).Item("JobName")
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("")
                    ' The subitems match the lvJobs layout, with the GUID at index 3 and the type
                    ' at index 4, because the loop below reads the GUID from index 3.
                    lvi.SubItems.Add(Data.dvJobRecords.Item(iRC).Item("JobGUID"))
                    lvi.SubItems.Add("Job")
                    lvItems(iRC) = lvi
                Next
            Else
                ' The current job is saved before its row is copied into the batch, and stays open.
                GenName()
                SaveJobAndRelatedInfo(True)
                ReDim lvItems(lvJobs.SelectedItems.Count - 1)
                For iRC = 0 To lvJobs.SelectedItems.Count - 1
                    lvItems(iRC) = lvJobs.SelectedItems.Item(iRC)
                Next
            End If

            For iRC = 0 To lvItems.Length - 1
                AddToBatchJob(lvItems(iRC).Text, lvItems(iRC).SubItems(3).Text)
            Next
            If Skip = True Then
                ' The message language follows Data.Defaults.LanguageId, and any id other than the
                ' two listed falls back to English.
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("Folders can not be added as a Batched Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("文件夹不能够被加如 Batched Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Folders can not be added as a Batched Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' Creates one batch row that files the job under Data.Defaults.BatchJobFolderGUID. DateCreated
    ''' and DateUpdated both get today's short date string, so a new row shows the same value in
    ''' both.
    ''' </summary>
    Private Sub AddToBatchJob(ByVal psJobName As String, ByVal psJobGUID As String)
        Dim drNewRow As DataRow = dtBatchJobRecords.NewRow

        With drNewRow
            .Item("JobName") = psJobName
            .Item("JobGUID") = psJobGUID
            .Item("FolderGUID") = Data.Defaults.BatchJobFolderGUID
            .Item("DateCreated") = Now.Date.ToShortDateString()
            .Item("DateUpdated") = Now.Date.ToShortDateString()
        End With

        dtBatchJobRecords.Rows.Add(drNewRow)
    End Sub


End Class
