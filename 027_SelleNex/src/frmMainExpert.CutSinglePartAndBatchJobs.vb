' Members of frmMainExpert for running jobs: starting AutoCAD,
' cutting one part of the job, and the batch job options of the job list's menu.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts AutoCAD (the release AutoCADPath finds) with no drawing, as the toolbars' CAD buttons
    ''' do.
    ''' </summary>
    Friend Sub StartAutoCAD()
        Try
            Process.Start(AutoCADPath(), "/nologo")
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the job for the part of the current parts-grid row alone (the touch-and-cut run of
    ''' SubmitJobToProcessor), after the same scrap check and save as Run Job.
    ''' </summary>
    Private Sub cmnuDgParts_CutSinglePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_CutSinglePart.Click
        Try
            If dgParts.CurrentRow Is Nothing Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            Dim sPartGUID As String = CStr(dgParts.Item("PartGUID", dgParts.CurrentRow.Index).Value)
            If LookForScrapKnowledge() = True Then
                SaveJobAndRelatedInfo(True)
                SubmitJobToProcessor(sPartGUID, False)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

#Region "Batch jobs"

    ''' <summary>Shows the BatchJobs folder (a folder of the library root) and the jobs of the batch list.</summary>
    Private Sub cmnu_GoToBatchJobFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_GoToBatchJobFolder.Click
        Try
            mintArrayIndex = 1
            arrayFolderLevels(mintArrayIndex) = Data.Defaults.BatchJobFolderGUID
            tslJob.Text = "\Job Library\BatchJobs"
            LoadlvJobsData(Data.Defaults.BatchJobFolderGUID, False)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the jobs of the batch list as a new batched job under the name frmBatchSave asks for:
    ''' a BatchedJobs row and one BatchList row per job.
    ''' </summary>
    Private Sub cmnu_BatchJobOptions_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_BatchJobOptions_Save.Click
        Try
            Dim sBatchName As String
            Using frm As New frmBatchSave
                sBatchName = frm.ShowMe()
            End Using
            If sBatchName = "" Then Exit Sub

            Dim drBatch As DataRow = Data.dvBatchedJobs.Table.NewRow
            drBatch("BatchGUID") = Utilities.ReturnGUID
            drBatch("BatchName") = sBatchName
            Data.dvBatchedJobs.Table.Rows.Add(drBatch)
            For i As Integer = 0 To dvBatchJobRecords.Count - 1
                Dim drJob As DataRow = Data.dvBatchLists.Table.NewRow
                drJob("BatchGUID") = drBatch("BatchGUID")
                drJob("JobGUID") = dvBatchJobRecords(i)("JobGUID")
                Data.dvBatchLists.Table.Rows.Add(drJob)
            Next
            Data.dvBatchedJobs.RowFilter = ""
            Data.dvBatchLists.RowFilter = ""
            Data.SaveBatchedJobs()
            Data.SaveBatchList()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the batch list with the jobs of the batched job chosen in frmBatchOpen, in the
    ''' order they were saved, and shows the BatchJobs folder.
    ''' </summary>
    Private Sub cmnu_BatchJobOptions_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_BatchJobOptions_Load.Click
        Try
            Dim sBatchGUID As String
            Using frm As New frmBatchOpen
                sBatchGUID = frm.ShowMe()
            End Using
            If sBatchGUID = "" Then Exit Sub

            For i As Integer = dvBatchJobRecords.Count - 1 To 0 Step -1
                dvBatchJobRecords.Delete(i)
            Next
            For Each drvBatch As DataRowView In New DataView(Data.dvBatchLists.Table, "BatchGUID = '" & sBatchGUID.Replace("'", "''") & "'", "BatchID", DataViewRowState.CurrentRows)
                Dim dvJob As New DataView(Data.dvJobRecords.Table, "JobGUID = '" & CStr(drvBatch("JobGUID")).Replace("'", "''") & "'", "", DataViewRowState.CurrentRows)
                If dvJob.Count > 0 Then AddToBatchJob(CStr(dvJob(0)("JobName")), CStr(dvJob(0)("JobGUID")))
            Next
            cmnu_GoToBatchJobFolder_Click(sender, e)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub cmnu_BatchJobOptions_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_BatchJobOptions_Remove.Click
        Try
            RemoveJobsFromBatchedJob()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub cmnu_BatchJobOptions_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_BatchJobOptions_Run.Click
        Cursor.Current = Cursors.WaitCursor
        RunBatchJob()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
