' Handles saving a job, handing it to the processing form, and the form's log-entry, post and
' DOIT-file controls, all working on the views held by Data. SaveJobAndRelatedInfo clears every
' view's row filter, runs the save calls, and can then narrow the views back to the current job.
' SubmitJobToProcessor checks for a lock and then fixes or rejects job settings that clash. It
' clears merged jobs and runs frmLSPEngine, whose Showme result becomes the return value. Nearly
' every handler treats row 0 of dvJobRecords as the current job. The log-entry grid and the
' LogEntries data are kept in step by matching LogGUID.
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols

Imports rcIWXCL.SoftwareExpert
Imports telvoDex.telvoDex
Imports rcCloudHook

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Clearing all seven filters first means the views expose every row, not just the current
	''' job's, while the save calls run. With LoadJob True the views are then narrowed to strJobGUID
	''' again; with False they are left unfiltered.
	''' </summary>
	Private Sub SaveJobAndRelatedInfo(ByVal LoadJob As Boolean)
		Data.dvJobRecords.RowFilter = ""
		Data.dvDynVars.RowFilter = ""
		Data.dvPartRecords.RowFilter = ""
		Data.dvTagVars.RowFilter = ""
		Data.dvLogEntries.RowFilter = ""
		Data.dvBatchedJobs.RowFilter = ""
		Data.dvBatchLists.RowFilter = ""
		Data.SaveBatchList()
		Data.SaveBatchedJobs()
		Data.SaveJobRecords()
		Data.SaveDynVars()
		bDynAdded = False
		Data.SavePartRecords()
		Data.SaveTagVars(Not (LoadJob))   'if its not a load job then skip it, because we don't semd.txt tag
		Data.SaveLogEntry()
		Data.SaveLabelCaptions()
		Data.SaveJobDefaults()


		If LoadJob = True Then
			' For example, a strJobGUID of "abc" gives the filter JobGUID = 'abc'.
			Data.dvJobRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"
			Data.dvDynVars.RowFilter = "JobGUID = '" & strJobGUID & "'"
			Data.dvPartRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"
			' Tag variables are narrowed to the first visible part only. With no parts, Item(0) is
			' never read and dvTagVars keeps the empty filter set above, so it shows every row.
			If Data.dvPartRecords.Count > 0 Then
				Data.dvTagVars.RowFilter = "PartGUID = '" & Data.dvPartRecords.Item(0).Item("PartGUID") & "'"
			End If

			Data.dvLogEntries.RowFilter = "JobGUID = '" & strJobGUID & "'"
		End If

	End Sub

    ''' <summary>
    ''' Returns False, the default, whenever a check fails or an exception is caught before Showme
    ''' runs. An empty psPartGUID submits the whole job; a non-empty one switches frmLSPEngine to
    ''' touch-and-cut for that part and skips the duplicate-name check.
    ''' </summary>
    Public Function SubmitJobToProcessor(Optional ByVal psPartGUID As String = "", Optional ByVal pbAutomated As Boolean = False) As Boolean
        If My.Application.SentLoc.DetermineLockLocation() = ServerLoc.Local Then
            If DoesLockExist() = False Then
                Exit Function
            End If
        Else
            ' DetermineLockLocation is called a second time here; a location that is neither Local
            ' nor Net skips both lock checks and carries on.
            If My.Application.SentLoc.DetermineLockLocation() = ServerLoc.Net Then
                If My.Application.NetworkLock.LockValid = False Then
                    ' The language comes from a stored setting that defaults to "1". Any unmatched
                    ' value falls through to the English message.
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case lang.eng
                            MessageBox.Show("There are not any JalreMex Automation hardware locks available at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case lang.chs
                            MessageBox.Show("JalreMex 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case Else
                            MessageBox.Show("There are not any JalreMex Automation hardware locks available at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Select
                    Exit Function
                End If
            End If
        End If

        Try
            GenName()
            ' VB's And does not short-circuit, so both fields are read even when the first test
            ' fails. If dvJobRecords has no rows, the exception lands in the Catch below and the
            ' function returns False.
            If CBool(Data.dvJobRecords(0)("RepeatedLayout") = 1 And Data.dvSystemDefaults(0)("ScrapManagement") = True) Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("This job has 'One NC Code File Per Sheet' checked.  This is incompatible with Scrap Management which is currently enabled.  Disabling 'One NC Code File Per Sheet'", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("This job has 'One NC Code File Per Sheet' checked.  This is incompatible with Scrap Management which is currently enabled.  Disabling 'One NC Code File Per Sheet'", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("This job has 'One NC Code File Per Sheet' checked.  This is incompatible with Scrap Management which is currently enabled.  Disabling 'One NC Code File Per Sheet'", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                ' This only changes the value in the view; it is persisted by whatever saves job
                ' records later.
                Data.dvJobRecords(0)("RepeatedLayout") = 0
            End If

            ' Same message and outcome as above, but triggered by the job's own DontInventoryScrap
            ' flag rather than the system-wide scrap setting.
            If CBool(Data.dvJobRecords(0)("RepeatedLayout") = 1 And Data.dvJobRecords(0)("DontInventoryScrap") = 1) Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("This job has 'One NC Code File Per Sheet' checked.  This is incompatible with Scrap Management which is currently enabled.  Disabling 'One NC Code File Per Sheet'", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("This job has 'One NC Code File Per Sheet' checked.  This is incompatible with Scrap Management which is currently enabled.  Disabling 'One NC Code File Per Sheet'", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("This job has 'One NC Code File Per Sheet' checked.  This is incompatible with Scrap Management which is currently enabled.  Disabling 'One NC Code File Per Sheet'", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                Data.dvJobRecords(0)("RepeatedLayout") = 0
            End If

            If psPartGUID.Length = 0 Then
                ' Duplicate part names are allowed only if a name segment carries the part number.
                ' Otherwise the job is refused and the function returns False.
                If Data.DoDuplicatePartsExist() Then
                    'need to do some extra checking for this here...
                    If IsPartNumPartOfConcatName() = False Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show("Invalid part naming convention specified.  Your parts list contains duplicate parts, by name, and your part naming convention does not specify the part number as a section of the name.  Job cannot run until this condition has been fixed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Case LanguageIDs.CHS
                                MessageBox.Show("Invalid part naming convention specified.  Your parts list contains duplicate parts, by name, and your part naming convention does not specify the part number as a section of the name.  Job cannot run until this condition has been fixed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Case Else
                                MessageBox.Show("Invalid part naming convention specified.  Your parts list contains duplicate parts, by name, and your part naming convention does not specify the part number as a section of the name.  Job cannot run until this condition has been fixed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End Select
                        Exit Function
                    End If
                End If
            Else
                frmLSPEngine.bIsTouchAndCut = True
                frmLSPEngine.sPartGUID = psPartGUID
            End If
            ' Job GUID is passed on both paths, whole job or single part.
            frmLSPEngine.sJobGUID = CStr(Data.dvJobRecords(0)("JobGUID"))

            Dim i1 As Integer
            ' Runs backwards because deleting a row takes it out of the view and shifts the later
            ' indexes; a forward loop would skip every other row.
            For i1 = Data.dvMergedJobs.Count - 1 To 0 Step -1
                Data.dvMergedJobs(i1).Delete()
            Next
            Data.SaveMergedJobs()


            frmLSPEngine.bAutomated = pbAutomated
            ' The engine form is disposed and its reference cleared once Showme returns. Scrap is
            ' then saved and the log grid reloaded, so entries added during processing show up.
            SubmitJobToProcessor = frmLSPEngine.Showme()
            frmLSPEngine.Dispose()
            frmLSPEngine = Nothing
            Data.SaveScrap()
            LoadDgLogEntries()
        Catch ex As Exception
            ' An exception after Showme has returned leaves its result as the return value; one
            ' raised earlier leaves False.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Function

	''' <summary>
	''' True if any of the five NameSpace fields equals 2, the value that the message in
	''' SubmitJobToProcessor ties to the part number being a section of the name. All five fields
	''' are checked with no early exit. An error, such as a missing job row, leaves False.
	''' </summary>
	Private Function IsPartNumPartOfConcatName() As Boolean
		IsPartNumPartOfConcatName = False
		Try
			If Data.dvJobRecords(0)("NameSpace1") = 2 Then
				IsPartNumPartOfConcatName = True
			End If
			If Data.dvJobRecords(0)("NameSpace2") = 2 Then
				IsPartNumPartOfConcatName = True
			End If
			If Data.dvJobRecords(0)("NameSpace3") = 2 Then
				IsPartNumPartOfConcatName = True
			End If
			If Data.dvJobRecords(0)("NameSpace4") = 2 Then
				IsPartNumPartOfConcatName = True
			End If
			If Data.dvJobRecords(0)("NameSpace5") = 2 Then
				IsPartNumPartOfConcatName = True
			End If
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
		End Try
	End Function


	''' <summary>
	''' Saves with LoadJob True so the views are re-filtered to the current job before the form
	''' closes.
	''' </summary>
	Private Sub tsbBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Cursor.Current = Cursors.WaitCursor

		'save everyting here.
		SaveJobAndRelatedInfo(True)
		Cursor.Current = Cursors.Default
		Me.Close()
	End Sub


	Private Sub cmnuDgParts_RunJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_RunJob.Click
		Try
			Cursor.Current = Cursors.WaitCursor
			' The job is submitted only when LookForScrapKnowledge returns True.
			' SubmitJobToProcessor's result is not used here.
			If LookForScrapKnowledge() = True Then
				SubmitJobToProcessor()
			Else
				Cursor.Current = Cursors.Default
				Exit Sub
			End If
			Cursor.Current = Cursors.Default
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
		End Try
	End Sub


	''' <summary>
	''' Reloaded on every drop-down so the list reflects the current job's post data.
	''' </summary>
	Private Sub cboPrimaryPosts_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrimaryPosts.DropDown
		Data.LoadPosts() 'this gets job specific post data
		LoadPosts() 'this loads into combo box
	End Sub

	''' <summary>
	''' Does nothing until a job row exists. Only parts whose inherit flags are set follow the job's
	''' posts, and each field is written only when it differs, so matching rows are left untouched.
	''' </summary>
	Private Sub cboPrimaryPosts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrimaryPosts.SelectedIndexChanged
		Dim i01 As Integer
		If Data.dvJobRecords.Count > 0 Then
			Data.dvJobRecords(0)("PrimaryPost") = cboPrimaryPosts.Text
			If chkUsePrimaryPost.Checked = True Then        'if we're using the primary post as the secondary post too, then make their values the same
				cboSecondaryPosts.Text = cboPrimaryPosts.Text
				Data.dvJobRecords(0)("SecondaryPost") = cboPrimaryPosts.Text
			End If
			LoadSequenceTasksFromPost()

			With Data.dvPartRecords
				For i01 = 0 To .Count - 1
					If CBool(.Item(i01).Item("InheritPrimPost")) = True Then
						If .Item(i01).Item("PostPrim") <> Trim(cboPrimaryPosts.Text) Then .Item(i01).Item("PostPrim") = Trim(cboPrimaryPosts.Text)
					End If

					If CBool(.Item(i01).Item("InheritSecPost")) = True Then
						' Uses cboSecondaryPosts.Text, which matches the primary post only when
						' chkUsePrimaryPost is checked; otherwise parts keep receiving the
						' unchanged secondary post.
						If .Item(i01).Item("PostSec") <> Trim(cboSecondaryPosts.Text) Then .Item(i01).Item("PostSec") = Trim(cboSecondaryPosts.Text)
					End If
				Next
			End With
            ' The path is KnwDwgDir, a backslash and the selected knowledge name; for example "K"
            ' and "P" give "K\P".
            GetPost(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & cboPrimaryKnows.Text)
		End If

	End Sub

	''' <summary>
	''' The grid is reloaded before the dialog is disposed so the new entry appears.
	''' </summary>
	Private Sub cmnuLogEntries_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuLogEntries_New.Click
		Dim NewEntry As New frmLogEntry
		NewEntry.ShowMe()
		LoadDgLogEntries()
		NewEntry.Dispose()

	End Sub

	Private Sub cmnuLogEntries_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuLogEntries_Edit.Click
		Cursor.Current = Cursors.WaitCursor
		EditLogEntry()
		Cursor.Current = Cursors.Default
	End Sub

	Private Sub cmnuLogEntries_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuLogEntries_Delete.Click
		Cursor.Current = Cursors.WaitCursor
		Dim dr As DialogResult
		Select Case Data.Defaults.LanguageId
			Case LanguageIDs.ENG
				dr = MessageBox.Show("Are you sure you want to delete the selected item(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
			Case LanguageIDs.CHS
				dr = MessageBox.Show("你肯定你想删除被选择的条款吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
			Case Else
				dr = MessageBox.Show("Are you sure you want to delete the selected item(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
		End Select
		If dr = Windows.Forms.DialogResult.Yes Then
			DeleteLogEntries(False)
		End If
		Cursor.Current = Cursors.Default
	End Sub

	Private Sub dgLogEntries_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgLogEntries.DoubleClick
		Cursor.Current = Cursors.WaitCursor
		EditLogEntry()
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Finds the table row whose LogGUID matches the grid's current row and passes the row at that
	''' same index to the edit dialog. The grid cells are then updated in place rather than
	''' reloaded. Only the first match is used.
	''' </summary>
	Private Sub EditLogEntry()
		Cursor.Current = Cursors.WaitCursor
		Dim linenumber As Integer
		Dim r As DataRow
		Dim NewEntry As New frmLogEntry
		For linenumber = 0 To Data.ds.Tables("LogEntries").Rows.Count - 1
			' Deleted rows are skipped because reading a field of a deleted DataRow throws.
			If Data.ds.Tables("LogEntries").Rows(linenumber).RowState <> DataRowState.Deleted Then
				If Data.ds.Tables("LogEntries").Rows(linenumber)("LogGUID") = dgLogEntries.Item("LogGUID", dgLogEntries.CurrentRow.Index).Value Then
					r = NewEntry.ShowMe(Data.dvLogEntries.Table.Rows(linenumber))
					' LogType 1, 2 and 3 map to their labels; any other value, such as 4, shows
					' "Other".
					Select Case r.Item("LogType")
						Case 1
							dgLogEntries.Item("EntryType", dgLogEntries.CurrentRow.Index).Value = "General Note"
						Case 2
							dgLogEntries.Item("EntryType", dgLogEntries.CurrentRow.Index).Value = "Problem Note"
						Case 3
							dgLogEntries.Item("EntryType", dgLogEntries.CurrentRow.Index).Value = "Audit Entry"
						Case Else
							dgLogEntries.Item("EntryType", dgLogEntries.CurrentRow.Index).Value = "Other"
					End Select
					dgLogEntries.Item("EntryText", dgLogEntries.CurrentRow.Index).Value = r.Item("LogText")
					Exit For
				End If
			End If
		Next
		NewEntry.Dispose()
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' Only the Delete key prompts. Answering No suppresses the key so the grid keeps its rows.
	''' Answering Yes passes True, so DeleteLogEntries leaves the grid rows for the grid's own
	''' Delete handling to remove.
	''' </summary>
	Private Sub dgLogEntries_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgLogEntries.KeyDown
		Cursor.Current = Cursors.WaitCursor
		Dim dr As DialogResult
		If e.KeyValue = Keys.Delete Then
			Select Case Data.Defaults.LanguageId
				Case LanguageIDs.ENG
					dr = MessageBox.Show("Are you sure you want to delete the selected item(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
				Case LanguageIDs.CHS
					dr = MessageBox.Show("你肯定你想删除被选择的条款吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
				Case Else
					dr = MessageBox.Show("Are you sure you want to delete the selected item(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
			End Select
			If dr = Windows.Forms.DialogResult.Yes Then
				DeleteLogEntries(True)
			Else
				'cancel.
				e.SuppressKeyPress = True
			End If
		End If
		Cursor.Current = Cursors.Default
	End Sub

	''' <summary>
	''' bFromKeyDown decides who removes the grid rows: this method when False, the grid's key
	''' handling when True. The data rows are deleted either way.
	''' </summary>
	Private Sub DeleteLogEntries(ByVal bFromKeyDown As Boolean)
		Try
			If dgLogEntries.RowCount > 0 Then
				' With nothing selected, the current row is selected so a single entry can still
				' be deleted.
				If dgLogEntries.SelectedRows.Count = 0 Then dgLogEntries.CurrentRow.Selected = True
				' Runs backwards because RemoveAt shrinks SelectedRows. The GUID is read before
				' the row is removed.
				For i As Integer = dgLogEntries.SelectedRows.Count - 1 To 0 Step -1
					Dim sLogGUID As String
					sLogGUID = dgLogEntries.Item("LogGUID", dgLogEntries.SelectedRows(i).Index).Value
					If Not (bFromKeyDown) Then
						dgLogEntries.Rows.RemoveAt(dgLogEntries.SelectedRows(i).Index)
					End If
					Data.dvLogEntries.RowFilter = "LogGUID = '" & sLogGUID & "'"
					If Data.dvLogEntries.Count > 0 Then
						Data.dvLogEntries(0).Delete()
					End If
				Next
				Data.dvLogEntries.RowFilter = "JobGUID = '" & Data.dvJobRecords(0)("JobGUID") & "'"
			End If
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
		End Try
	End Sub

	Private Sub tstxtJobName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstxtJobName.KeyDown
		If e.KeyCode = Keys.Space Then
			' Spaces are blocked in the job name.
			e.SuppressKeyPress = True
		End If
	End Sub

	Private Sub tstxtJobName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstxtJobName.TextChanged
		' Every keystroke writes straight into the job row, so the name is current whenever the
		' job is saved.
		Data.dvJobRecords(0)("JobName") = tstxtJobName.Text
	End Sub

	Private Sub cboDOITFiles_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDOITFiles.DropDown
		LoadDoits()
	End Sub

	''' <summary>
	''' Follows the same inheritance rule as the posts, except that both the primary and secondary
	''' DOIT fields on parts take this one combo value.
	''' </summary>
	Private Sub cboDOITFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDOITFiles.SelectedIndexChanged
		Dim i01 As Integer
		If Data.dvJobRecords.Count > 0 Then
			Data.dvJobRecords(0)("DOITFile") = Trim(cboDOITFiles.Text)
			With Data.dvPartRecords
				For i01 = 0 To .Count - 1
					If CBool(.Item(i01).Item("InheritPrimDOIT")) = True Then
						If .Item(i01).Item("DOITFilePrimary") <> Trim(cboDOITFiles.Text) Then .Item(i01).Item("DOITFilePrimary") = Trim(cboDOITFiles.Text)
					End If

					If CBool(.Item(i01).Item("InheritSecDOIT")) = True Then
						If .Item(i01).Item("DOITFileSecondary") <> Trim(cboDOITFiles.Text) Then .Item(i01).Item("DOITFileSecondary") = Trim(cboDOITFiles.Text)
					End If
				Next
			End With
		End If
	End Sub


End Class
