' Fills the lvJobs list view with the folders and jobs under one folder, and stores renames typed
' into that list back into the folder and job tables. Both routines steer shared DataViews in Data
' by rewriting their RowFilter. Each one leaves a filter in place when it exits, so code that
' reads those views afterward sees one job or folder, not the whole table. Every list row has the
' same columns: name, created, updated, GUID, and a kind marker, "Folder" or "Job", which the
' rename handler reads back to tell the two apart. The current folder is arrayFolderLevels at
' mintArrayIndex.
Imports rc2
Imports rcIWDataCollection
Imports alraLio
Imports rcAcad2008
Imports rcAcad2009
Imports rcAcad2010
Imports rcAcad2011
Imports rcAcad2012
Imports rcIWPackAndGo
Imports System.IO

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Class Members"

#End Region

#Region "Enumerations"

#End Region

#Region "Event Procedures"

#End Region

#Region "Procedures"

    ''' <summary>
    ''' Rebuilds lvJobs for the folder strFolderGUID: first a ".." row when below the top level,
    ''' then the subfolders, then the jobs. When bSave is True, each job listed in an ordinary
    ''' folder is also renamed through GenName and saved; the batch-job folder never gets this pass.
    ''' </summary>
    Private Sub LoadlvJobsData(ByVal strFolderGUID As String, ByVal bSave As Boolean)

        Dim objItem As System.Windows.Forms.ListViewItem
        Dim i As Integer

        Call WriteLog(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' An empty GUID marks the top level, so rows whose parent column is null are matched as
        ' well; any other GUID matches only its direct children.
        If strFolderGUID = "" Then
            Data.dvFolderStructures.RowFilter = "SubordinateTo = '" & strFolderGUID & "' OR SubordinateTo IS NULL"
            Data.dvJobRecords.RowFilter = "FolderGUID = '" & strFolderGUID & "' OR FolderGUID IS NULL"
        Else
            Data.dvFolderStructures.RowFilter = "SubordinateTo = '" & strFolderGUID & "'"
            Data.dvJobRecords.RowFilter = "FolderGUID = '" & strFolderGUID & "'"
        End If

        Call WriteLog(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)

        With Me.lvJobs

            .Items.Clear()

            Call WriteLog(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
            ' The batch-job folder lists the jobs in dvBatchJobRecords as they stand, with no
            ' subfolders and no bSave pass; the filters set above are not used in this branch.
            If strFolderGUID = Data.Defaults.BatchJobFolderGUID Then
                ' A ".." row appears only when mintArrayIndex is 1 or more. Its GUID column holds
                ' the parent level, arrayFolderLevels(mintArrayIndex - 1), so an index of 2 points
                ' back to entry 1. Throughout, image 1 is used for folders and image 0 for jobs.
                If Not (mintArrayIndex <= 0) Then
                    .Items.Add("..", 1)
                    .Items.Item(.Items.Count - 1).SubItems.Add("")
                    .Items.Item(.Items.Count - 1).SubItems.Add("")
                    .Items.Item(.Items.Count - 1).SubItems.Add(arrayFolderLevels(mintArrayIndex - 1))
                    .Items.Item(.Items.Count - 1).SubItems.Add("Folder")
                End If

                For i = 0 To dvBatchJobRecords.Count - 1
                    ' Sub-items must stay in the order created, updated, GUID, kind, because
                    ' lvJobs_AfterLabelEdit reads the GUID at index 3 and the kind at index 4.
                    .Items.Add(CStr(dvBatchJobRecords.Item(i).Item("JobName")), 0)
                    .Items.Item(.Items.Count - 1).SubItems.Add(CStr(dvBatchJobRecords.Item(i).Item("DateCreated")))
                    .Items.Item(.Items.Count - 1).SubItems.Add(CStr(dvBatchJobRecords.Item(i).Item("DateUpdated")))
                    .Items.Item(.Items.Count - 1).SubItems.Add(CStr(dvBatchJobRecords.Item(i).Item("JobGUID")))
                    .Items.Item(.Items.Count - 1).SubItems.Add("Job")
                Next
            Else
                Call WriteLog(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
                If Not (mintArrayIndex <= 0) Then
                    .Items.Add("..", 1)
                    .Items.Item(.Items.Count - 1).SubItems.Add("")
                    .Items.Item(.Items.Count - 1).SubItems.Add("")
                    .Items.Item(.Items.Count - 1).SubItems.Add(arrayFolderLevels(mintArrayIndex - 1))
                    .Items.Item(.Items.Count - 1).SubItems.Add("Folder")
                End If


                Call WriteLog(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
                ' Folders get two empty date columns so that their GUID still lands at index 3.
                For i = 0 To Data.dvFolderStructures.Count - 1
                    .Items.Add(CStr(Data.dvFolderStructures.Item(i).Item("FolderName")), 1)
                    .Items.Item(.Items.Count - 1).SubItems.Add("")
                    .Items.Item(.Items.Count - 1).SubItems.Add("")
                    .Items.Item(.Items.Count - 1).SubItems.Add(Data.dvFolderStructures.Item(i).Item("FolderGUID"))
                    .Items.Item(.Items.Count - 1).SubItems.Add("Folder")
                Next

                Call WriteLog(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
                Call WriteLog("before|" & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
                ' The folder's jobs are read from their own view: selecting a job below narrows
                ' dvJobRecords to that job.
                Dim dvJobs As New DataView(Data.dvJobRecords.Table, Data.dvJobRecords.RowFilter, Data.dvJobRecords.Sort, DataViewRowState.CurrentRows)
                For i = 0 To dvJobs.Count - 1
                    objItem = .Items.Add(CStr(dvJobs.Item(i).Item("JobName")), 0)
                    .Items.Item(.Items.Count - 1).SubItems.Add(CStr(dvJobs.Item(i).Item("DateCreated")))
                    .Items.Item(.Items.Count - 1).SubItems.Add(CStr(dvJobs.Item(i).Item("DateUpdated")))
                    .Items.Item(.Items.Count - 1).SubItems.Add(CStr(dvJobs.Item(i).Item("JobGUID")))
                    .Items.Item(.Items.Count - 1).SubItems.Add("Job")

                    ' Each job is selected just before GenName and SaveJobAndRelatedInfo run, so
                    ' they act on that job while it is selected (the selection opens it).
                    If bSave = True Then
                        objItem.Selected = True
                        GenName()
                        SaveJobAndRelatedInfo(False)
                    End If

                Next
                Call WriteLog("After|" & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End If
        End With

        ' The job view goes back to the open job (none when strJobGUID is empty).
        Data.dvJobRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"
    End Sub

    ''' <summary>
    ''' Checks and stores a rename typed into lvJobs, acting on the first selected item and telling
    ''' folders from jobs by the kind column. e.Label is Nothing when the edit was cancelled or left
    ''' the text unchanged, and then nothing is done.
    ''' </summary>
    Private Sub lvJobs_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvJobs.AfterLabelEdit
        If lvJobs.SelectedItems.Count > 0 Then
            Dim objSelectedItem As System.Windows.Forms.ListViewItem
            Dim strText As String
            Dim intSearchSpace As Integer

            objSelectedItem = lvJobs.SelectedItems.Item(0)

            If objSelectedItem.SubItems.Item(4).Text = "Folder" Then
                If Not (e.Label Is Nothing) Then

                    'Determine if the Folder Already Exists
                    Data.dvFolderStructures.RowFilter = "FolderName = '" & e.Label.Replace("'", "''") & "' AND SubordinateTo = '" & arrayFolderLevels(mintArrayIndex) & "'"
                    ' Single quotes in the name are doubled for the filter expression. Only
                    ' siblings in the current folder count as duplicates, so the same name may
                    ' exist in other folders.
                    If Data.dvFolderStructures.Count > 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show("A folder with that name already exists.  Please enter another name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageIDs.CHS
                                MessageBox.Show("带那个名字的一个文件夹已经存在。请进入另一个名字。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("A folder with that name already exists.  Please enter another name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        ' Cancelling the edit keeps the old text on the item, and clearing the
                        ' filter shows every folder in the view again.
                        e.CancelEdit = True
                        Data.dvFolderStructures.RowFilter = ""
                    Else
                        'Set the Name of the Item
                        e.CancelEdit = True
                        objSelectedItem.Text = e.Label
                        ' The row is found by the GUID in column 3. The filter is cleared for the
                        ' save and then set back to this folder, which leaves the view on it
                        ' afterward.
                        Data.dvFolderStructures.RowFilter = "FolderGUID = '" & objSelectedItem.SubItems.Item(3).Text & "'"
                        Data.dvFolderStructures.Item(0).Item("FolderName") = e.Label
                        Data.dvFolderStructures.RowFilter = ""
                        Call Data.SaveFolderStructure()
                        Data.dvFolderStructures.RowFilter = "FolderGUID = '" & objSelectedItem.SubItems.Item(3).Text & "'"
                    End If

                End If
            ElseIf objSelectedItem.SubItems.Item(4).Text = "Job" Then
                'Determine if the Job Already Exists

                If Not (e.Label Is Nothing) Then
                    ' The position of the first space is kept only to decide later whether to
                    ' warn; -1 means the label had no space.
                    intSearchSpace = e.Label.IndexOf(" ")
                    ' Spaces and periods are stripped before the duplicate check, so names that
                    ' differ only in those characters collide.
                    strText = e.Label.Replace(" ", "").Replace(".", "")

                    Data.dvJobRecords.RowFilter = "JobName = '" & strText.Replace("'", "''") & "' AND FolderGUID = '" & arrayFolderLevels(mintArrayIndex) & "'"

                    If Data.dvJobRecords.Count > 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show("A job with that name already exists.  Please enter another name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageIDs.CHS
                                MessageBox.Show("带那个名字的一份工作已经存在。请进入另一个名字。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("A job with that name already exists.  Please enter another name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.CancelEdit = True
                        Data.dvJobRecords.RowFilter = ""
                    Else
                        ' The edit is cancelled and the cleaned name is written to the item by
                        ' hand, because letting the edit through would show the typed label
                        ' instead; typing "My Job.2" displays and stores "MyJob2".
                        e.CancelEdit = True
                        objSelectedItem.Text = strText
                        ' As with folders, the filter is cleared for the save and then set back,
                        ' leaving dvJobRecords on the renamed job.
                        Data.dvJobRecords.RowFilter = "JobGUID = '" & objSelectedItem.SubItems.Item(3).Text & "'"
                        Data.dvJobRecords.Item(0).Item("JobName") = strText
                        Data.dvJobRecords.RowFilter = ""
                        Call Data.SaveJobRecords()
                        Data.dvJobRecords.RowFilter = "JobGUID = '" & objSelectedItem.SubItems.Item(3).Text & "'"

                        ' The space warning is shown only after a successful save; periods are
                        ' removed without any notice.
                        If intSearchSpace >= 0 Then
                            Select Case Data.Defaults.LanguageId
                                Case LanguageIDs.ENG
                                    MessageBox.Show("Spaces are not allowed in job and folder names.  The spaces have been removed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Case LanguageIDs.CHS
                                    MessageBox.Show("空间不在工作和文件夹名字中被允许。空间被脱下了。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Case Else
                                    MessageBox.Show("Spaces are not allowed in job and folder names.  The spaces have been removed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End Select
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets fixed English captions on the tab pages whatever LanguageId is; tpReports is captioned
    ''' "Part Name".
    ''' </summary>
    Private Sub SetTabControlText()
        Me.tpDGParts.Text = "Parts"
        Me.tpDynVars.Text = "Dynamic Variables"
        Me.tpJobSettings.Text = "Job Settings"
        Me.tpNesting.Text = "Nesting"
        Me.tpOutputFiles.Text = "Output Files"
        Me.tpReports.Text = "Part Name"
        Me.tpResults.Text = "Results"
    End Sub

    ''' <summary>
    ''' Sets fixed English captions on the top-level menus, regardless of LanguageId.
    ''' </summary>
    Private Sub SetMenuText()
        Me.mnuFile.Text = "File"
        Me.mnuHelp.Text = "Help"
        Me.mnuIW.Text = "Import Wizards"
        Me.mnuTools.Text = "Tools"
    End Sub

#End Region
End Class
