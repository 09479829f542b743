' Members of frmMainExpert for the job library: selecting a job loads it, the job list's context
' menu and toolbar delete, files dropped on the list, the File menu's Exit and Print Options, and
' the paste of copied job settings.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Job selection"

    ''' <summary>
    ''' Selecting a job opens it; selecting a folder or ".." closes the open job. A deselection
    ''' that leaves one item selected opens that item unless it is already open.
    ''' </summary>
    Private Sub lvJobs_ItemSelectionChanged(ByVal sender As Object, ByVal e As ListViewItemSelectionChangedEventArgs) Handles lvJobs.ItemSelectionChanged
        Dim item As ListViewItem = e.Item
        If Not e.IsSelected Then
            If lvJobs.SelectedItems.Count <> 1 Then Exit Sub
            item = lvJobs.SelectedItems.Item(0)
            If If(item.SubItems(4).Text = "Job", item.SubItems(3).Text, "") = strJobGUID Then Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        If item.SubItems(4).Text = "Job" Then
            LoadJob(item.SubItems(3).Text)
        Else
            LoadJob("")
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the job that was open, narrows the job, part, variable and log views to the job with
    ''' this GUID ("" for none) and fills the grids, settings and tabs from it. The open job shows
    ''' image 2 in the list, the other jobs image 0.
    ''' </summary>
    Private Sub LoadJob(ByVal psJobGUID As String)
        Try
            bJobChange = True
            strJobGUID = psJobGUID
            SaveJobAndRelatedInfo(True)
            For Each lvi As ListViewItem In lvJobs.Items
                If lvi.SubItems(4).Text = "Job" Then lvi.ImageIndex = IIf(lvi.SubItems(3).Text = psJobGUID, 2, 0)
            Next
            TabControl1.Enabled = (Data.dvJobRecords.Count > 0)
            Panel3.Enabled = TabControl1.Enabled
            If Data.dvJobRecords.Count > 0 Then
                LoadDgParts()
                LoadDynamicVars()
                LoadDgLogEntries()
                If dgParts.RowCount > 0 Then
                    LoadDgTaggedVars(dgParts.Rows(0).Cells("PartGUID").Value)
                Else
                    dgTaggedVars.Rows.Clear()
                End If
                txtFolderDesc.Text = Utilities.CheckNull(Data.dvJobRecords(0)("JobDescription"), rcMiscFunctions.clsUtility.nVarType.vString, "")
                PopulateControls()
                LoadData()
            Else
                For Each dg As DataGridView In New DataGridView() {dgParts, dgTaggedVars, dgDynamicVars, dgLogEntries}
                    dg.Rows.Clear()
                Next
                txtFolderDesc.Text = ""
                For Each cbo As ComboBox In New ComboBox() {cboPrimaryKnows, cboSecondaryKnows, cboPrimaryPosts, cboSecondaryPosts, cboDOITFiles, cboMaterials}
                    cbo.Text = ""
                Next
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            bJobChange = False
        End Try
    End Sub

#End Region

#Region "Context menu of the job list"

    ''' <summary>
    ''' Enables the items for what is selected: Open, Delete, Pack and Go for any item but ".."; Run
    ''' Job, Open Results Folder, Add to Batch Job, Cut and Copy for jobs, Copy Job Settings for one
    ''' job; Merge for one folder but BatchJobs; Paste after a cut, copy or Copy Job Settings; the
    ''' batch options inside BatchJobs, Go to Batch Job Folder and New Folder outside it.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim nJobs As Integer = 0, nFolders As Integer = 0
        For Each lvi As ListViewItem In lvJobs.SelectedItems
            If lvi.Text = ".." Then Continue For
            If lvi.SubItems(4).Text = "Job" Then nJobs += 1 Else nFolders += 1
        Next
        Dim bJobsOnly As Boolean = (nJobs > 0 And nFolders = 0)
        Dim bInBatch As Boolean = (tslJob.Text = "\Job Library\BatchJobs")

        cmnu_Open.Enabled = (lvJobs.SelectedItems.Count > 0)
        cmnu_RunJob.Enabled = bJobsOnly
        cmnu_OpenResultsFolder.Enabled = bJobsOnly
        cmnu_AddToBatchJob.Enabled = bJobsOnly And Not bInBatch
        cmnu_Cut.Enabled = bJobsOnly
        cmnu_Copy.Enabled = bJobsOnly
        cmnu_CopyJobSettings.Enabled = (nJobs = 1 And nFolders = 0)
        cmnu_Paste.Enabled = bCut Or bCopy Or mbCopyJobSettings
        cmnu_Delete.Enabled = (nJobs + nFolders > 0)
        cmnu_pag.Enabled = (nJobs + nFolders > 0)
        cmnu_MergeJobs.Enabled = (nFolders = 1 And nJobs = 0) AndAlso lvJobs.SelectedItems(0).SubItems(3).Text <> Data.Defaults.BatchJobFolderGUID
        cmnu_NewFolder.Enabled = Not bInBatch
        cmnu_BatchJobOptions.Enabled = bInBatch
        cmnu_GoToBatchJobFolder.Enabled = Not bInBatch
    End Sub

    Private Sub cmnu_Open_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnu_Open.Click
        Cursor.Current = Cursors.WaitCursor
        OpenFolderJob()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the selected folders and jobs, or takes the selected jobs out of the batch inside
    ''' BatchJobs. The ".." entry is never deleted; only the first selected item is checked.
    ''' </summary>
    Private Sub cmnu_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnu_Delete.Click, tsbDeleteJob.Click
        If lvJobs.SelectedItems.Count = 0 Then Exit Sub
        If lvJobs.SelectedItems.Item(0).Text = ".." Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If tslJob.Text = "\Job Library\BatchJobs" Then
            RemoveJobsFromBatchedJob()
        Else
            Delete()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmnu_Cut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnu_Cut.Click
        HoldSelectedItems()
        bCut = True
        bCopy = False
    End Sub

    Private Sub cmnu_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnu_Copy.Click
        HoldSelectedItems()
        bCopy = True
        bCut = False
    End Sub

    ''' <summary>Keeps the selected entries (but "..") in lvItems for Paste.</summary>
    Private Sub HoldSelectedItems()
        Dim items As New List(Of ListViewItem)
        For Each lvi As ListViewItem In lvJobs.SelectedItems
            If lvi.Text <> ".." Then items.Add(lvi)
        Next
        lvItems = items.ToArray()
        mbCopyJobSettings = False
    End Sub

    ''' <summary>Pastes the settings held by Copy Job Settings, else the cut or copied jobs.</summary>
    Private Sub cmnu_Paste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnu_Paste.Click
        Cursor.Current = Cursors.WaitCursor
        If mbCopyJobSettings Then
            PasteJobSettings()
        ElseIf bCut Or bCopy Then
            Paste()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the settings held by Copy Job Settings into every selected job: every column of the
    ''' job record but its GUID, folder, name and dates. Saves them and reloads the open job.
    ''' </summary>
    Private Sub PasteJobSettings()
        Try
            For Each lvi As ListViewItem In lvJobs.SelectedItems
                If lvi.SubItems(4).Text <> "Job" Then Continue For
                For Each dr As DataRow In Data.dvJobRecords.Table.Select("JobGUID = '" & lvi.SubItems(3).Text & "'")
                    For Each col As DataColumn In Data.dvJobRecords.Table.Columns
                        Select Case col.ColumnName.ToUpper
                            Case "JOBGUID", "FOLDERGUID", "JOBNAME", "DATECREATED", "DATEUPDATED"
                            Case Else
                                dr(col) = drJobRecordSettings_CopyJobSettings(col.Ordinal)
                        End Select
                    Next
                Next
            Next
            mbCopyJobSettings = False
            LoadJob(strJobGUID)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

#End Region

#Region "Files dropped on the job list"

    Private Sub lvJobs_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles lvJobs.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>Adds each dropped file to the open job as a part and saves the parts.</summary>
    Private Sub lvJobs_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lvJobs.DragDrop
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Or Data.dvJobRecords.Count = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        For Each sFile As String In CType(e.Data.GetData(DataFormats.FileDrop), String())
            ProcessFile(sFile)
        Next
        Data.SavePartRecords()
        Data.SaveTagVars(False)
        Data.SaveDynVars()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "File menu"

    Private Sub mnuFile_Exit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFile_Exit.Click
        ' Closing the MDI parent closes this window, whose FormClosing saves the job library.
        My.Forms.frmMDIMain.Close()
    End Sub

    ''' <summary>Shows the open job's printing options: the Printing and Labels tab.</summary>
    Private Sub mnuFile_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFile_Print.Click
        TabControl1.SelectedTab = tpPrintingAndLabels
    End Sub

#End Region

    ''' <summary>
    ''' Shows an image in the part preview. The image loads before this returns (WaitOnLoad), so
    ''' a new one never starts while the last is loading; one that can't be read shows the error
    ''' image, as a failed load does.
    ''' </summary>
    Private Sub ShowPreview(ByVal psPath As String)
        PictureBox1.WaitOnLoad = True
        Try
            PictureBox1.ImageLocation = psPath
        Catch ex As Exception
            PictureBox1.Image = PictureBox1.ErrorImage
        End Try
    End Sub

End Class
