' Handles the main form's File, Tools and Help menu commands, plus the job list, knowledge
' drawing, DOIT and post controls. Switching database (select, create or restore archive) follows
' one pattern: save the current job, replace the shared Data object, then rebuild the parts grid,
' controls, materials and label captions, leaving TabControl1 and Panel3 disabled. Run Job
' requires exactly one loaded job record and calls IsScrapCutEnabled and LookForScrapKnowledge
' before it saves and submits the job. Most handlers read and write through the form's Data object
' and its data views, and most user messages branch on Data.Defaults.LanguageId.
Imports System.Data.OleDb
Imports System.Threading


Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "File Menu"

    Private Sub mnuFile_SelectDB_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        ' The dialog's ShowMe returns True only when the user confirms a database, and nothing is
        ' reloaded otherwise.
        Dim frmSelectDB As New telvoDex.frmSelectDatabase

        If frmSelectDB.ShowMe Then
            Me.Refresh()

            Cursor.Current = Cursors.WaitCursor

            ' The job is saved and the connection closed before Data is replaced, so pending edits
            ' are written through the old connection while it is still open.
            Call SaveJobAndRelatedInfo(False)
            Data.CloseConn()

            Data = New alraLio.clsData()

            ' Columns and rows are cleared so the grid is rebuilt against the new database rather
            ' than keeping the old layout.
            dgParts.Columns.Clear()
            dgParts.Rows.Clear()
            FormatDgParts()

            Call LoadControls(False)

            LoadMaterials()

            ' Takes the default material from the first job-defaults row, so the new database must
            ' hold at least one such row or this line throws.
            Me.cboMaterials.Text = Data.dvJobDefaults.Item(0).Item("DefaultMaterial")

            FormatDgParts()

            ' Both areas stay disabled after the switch.
            TabControl1.Enabled = False
            Panel3.Enabled = False

            LoadLabelCaptions()
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub mnuFile_CreateDB_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        ' Same reload sequence as selecting a database, run only when the create dialog's ShowMe
        ' returns True.
        Dim frmNew As New telvoDex.frmMain

        If frmNew.ShowMe Then
            Me.Refresh()

            Cursor.Current = Cursors.WaitCursor

            Call SaveJobAndRelatedInfo(False)

            Data = New alraLio.clsData()

            Call LoadControls(False)

            LoadMaterials()

            Me.cboMaterials.Text = Data.dvJobDefaults.Item(0).Item("DefaultMaterial")

            FormatDgParts()

            TabControl1.Enabled = False
            Panel3.Enabled = False

            LoadLabelCaptions()

            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub mnuFile_RestoreArchivedDatabase_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuFile_RestoreArchivedDatabase.Click

        Dim sNewDB As String

        ' ShowMe returns the chosen database path, or an empty string when nothing was restored,
        ' which skips the whole reload.
        sNewDB = frmRestoreArchivedDB.ShowMe

        Me.Refresh()

        If sNewDB <> "" Then

            ' The connection string is built as a Jet OLE DB provider pointing at the restored
            ' file, and is set before a new data object is created.
            Data.strConn = "provider=Microsoft.Jet.OLEDB.4.0;data source = " & sNewDB

            Cursor.Current = Cursors.WaitCursor
            Me.Refresh()

            Cursor.Current = Cursors.WaitCursor

            Data = New alraLio.clsData()

            ' Reload steps match the select-database handler: clear and format the grid, reload
            ' controls and materials, then apply the default material.
            dgParts.Columns.Clear()
            dgParts.Rows.Clear()
            FormatDgParts()

            Call LoadControls(False)

            LoadMaterials()

            Me.cboMaterials.Text = Data.dvJobDefaults.Item(0).Item("DefaultMaterial")

            FormatDgParts()

            TabControl1.Enabled = False
            Panel3.Enabled = False

            LoadLabelCaptions()
        End If

    End Sub

#End Region

    Public Sub RefreshfrmMainJobs() 'used only when a user is to be forced back to root folder.
        ' Reloads the job list for the folder level at the current index, passing True to
        ' LoadlvJobsData.
        LoadlvJobsData(arrayFolderLevels(mintArrayIndex), True)
    End Sub
 
    Private Sub cmnu_RunJob_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmnu_RunJob.Click
    

        ' The Finally block resets the cursor on every path, including the early Exit Sub calls,
        ' and any exception is passed to ErrorWrapper with this method's name.
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Batch jobs are recognised by the path shown in the status label, so this text must
            ' match exactly for RunBatchJob to be used.
            If tslJob.Text = "\Job Library\BatchJobs" Then
                RunBatchJob()
                Exit Sub
            End If

            ' Exactly one job record must be loaded; zero or several records fall through to the
            ' "select a job" message.
            If Data.dvJobRecords.Count = 1 Then
                ' If scrap cutting is on but the scrap knowledge is missing and the user declines,
                ' the job is neither saved nor submitted.
                If LookForScrapKnowledge() Then

                    ' The job is saved before submission so the processor works from the stored
                    ' data.
                    SaveJobAndRelatedInfo(True)

                    SubmitJobToProcessor("", False)
                Else
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                Cursor.Current = Cursors.Default
            Else
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("A job must be selected prior to clicking Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("一份工作必须被选择在单击之前 Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("A job must be selected prior to clicking Run Job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub lvJobs_BeforeLabelEdit(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvJobs.BeforeLabelEdit

        ' The BatchJobs folder cannot be renamed; the user is told why and the edit is cancelled.
        If lvJobs.Items.Item(e.Item).Text = "BatchJobs" Then
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Unable to rename Router-SELTEVIA Automation Suite folders.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("不能重新命名 BatchJobs 文件夹。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Unable to rename Router-SELTEVIA Automation Suite folders.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

            e.CancelEdit = True
        Else
            ' The ".." entry cannot be renamed either, but this is cancelled silently.
            If lvJobs.Items.Item(e.Item).Text = ".." Then
                e.CancelEdit = True
            End If
        End If

    End Sub

#Region "Tools Menu"

    Private Sub mnuTools_GCodeScanAuto_Click(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles mnuTools_GCodeScanAuto.Click

        ' This is a mini program that will scan designated part and/or design folders to on regular interval(s),
        ' looking for gcode files and part files that are not part of a job.  If found the parts will be moved to the Router-SELTEVIA Part file folder
        ' and the dxf's and gcodes will be moved the appropriate folders, creating new jobs as jobs.

        Dim frmGCScan As New frmGCodeScan_Auto

        ' Shown modally, so the job library refresh below waits until the scanner window closes.
        frmGCScan.ShowDialog()

        frmGCScan.Dispose()

        ' The jobs the scanner made show in the job library.
        RefreshJobLibrary()

    End Sub

   

    ''' <summary>
    ''' Returns True unless all three hold: a part's material has scrap cutting on, the scrap
    ''' knowledge is missing from the primary drawing's knowledge file, and the user answers No.
    ''' </summary>
    Private Function LookForScrapKnowledge() As Boolean
        ' This function is called when the user clicks "Run Job".  It scans this job's parts to see if scrap
        ' can be inventoried.  If it is true and no scrap knowledge drawing is found in the knowledge file
        ' the user will be warned of this and given a chance to cancel.
        Dim strKnowledge As String
        Dim idResult As DialogResult

        ' Defaults to True, so jobs without scrap cutting run with no prompt.
        LookForScrapKnowledge = True

        If Me.IsScrapCutEnabled Then

            ' The knowledge file path is the knowledge drawing directory joined with the first job
            ' record's PrimaryDrawing, e.g. "K:\Know" and "Base.dwg" give "K:\Know\Base.dwg".
            strKnowledge = Data.dvSystemDefaults.Item(0).Item("KnwDwgDir") & "\" & Data.dvJobRecords.Item(0).Item("PrimaryDrawing")

            If My.Application.objAcad.DoesScrapKnowledgeExist(strKnowledge) = False Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        idResult = MessageBox.Show("Scrap Management is turned-on but the Scrap Knowledge is missing from the Knowledge File." _
                            & vbNewLine & vbNewLine & "The scrap will not be inventoried.  Do you want to want to run the job?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case LanguageIDs.CHS
                        idResult = MessageBox.Show("Scrap Management is turned-on but the Scrap Knowledge is missing from the Knowledge File." _
                            & vbNewLine & vbNewLine & "The scrap will not be inventoried.  Do you want to want to run the job?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Else
                        idResult = MessageBox.Show("Scrap Management is turned-on but the Scrap Knowledge is missing from the Knowledge File." _
                            & vbNewLine & vbNewLine & "The scrap will not be inventoried.  Do you want to want to run the job?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End Select
                If idResult = DialogResult.Yes Then
                    LookForScrapKnowledge = True
                Else
                    LookForScrapKnowledge = False
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Walks the grid rows and looks up each row's material through a RowFilter on dvMaterials; a
    ''' grid with no rows returns False.
    ''' </summary>
    Private Function IsScrapCutEnabled() As Boolean
        ' Returns True when the material of any part in the grid has scrap cutting turned on.
        Dim lngMaterialId As Long
        Dim intCounter As Integer

        ' -1 acts as "no material looked up yet", so the first row always triggers a lookup.
        lngMaterialId = -1
        IsScrapCutEnabled = False

        For intCounter = 0 To dgParts.RowCount - 1

            ' Only compares with the previous row's material, so runs of the same material are
            ' looked up once. With MaterialIds 5, 5, 7, material 5 is filtered once, the second
            ' row is skipped, then 7 is filtered; ids that return later are looked up again.
            If dgParts.Rows(intCounter).Cells("MaterialId").Value <> lngMaterialId Then
                lngMaterialId = dgParts.Rows(intCounter).Cells("MaterialId").Value
                Data.dvMaterials.RowFilter = "MaterialID = " & lngMaterialId

                ' A material id with no matching row is ignored rather than treated as
                ' scrap-enabled.
                If Data.dvMaterials.Count > 0 Then
                    If CBool(Data.dvMaterials(0)("CutScrap")) Then
                        IsScrapCutEnabled = True
                        ' The filter is cleared before both the early exit and the normal end, so
                        ' other code sees dvMaterials unfiltered.
                        Data.dvMaterials.RowFilter = ""
                        Exit Function
                    End If
                End If
            End If
        Next

        Data.dvMaterials.RowFilter = ""

    End Function

#End Region

    ''' <summary>
    ''' Writes the description into the data on every key release, so the record changes as the user
    ''' types without a separate save step.
    ''' </summary>
    Private Sub txtFolderDesc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFolderDesc.KeyUp

        If lvJobs.SelectedItems.Count <= 0 Then
            Exit Sub
        End If

        ' The ".." parent entry has no record of its own, so its description is not stored.
        If lvJobs.SelectedItems.Item(0).Text = ".." Then
            Exit Sub
        End If

        ' The fifth column holds the item type; "Folder" writes to the first folder-structure row
        ' and "Job" to the first job record, each only if that view has a row.
        If lvJobs.SelectedItems.Item(0).SubItems(4).Text = "Folder" Then
            If Data.dvFolderStructures.Count > 0 Then
                Data.dvFolderStructures.Item(0).Item("FolderDesc") = txtFolderDesc.Text
            End If
        ElseIf lvJobs.SelectedItems.Item(0).SubItems(4).Text = "Job" Then
            If Data.dvJobRecords.Count > 0 Then
                Data.dvJobRecords.Item(0).Item("JobDescription") = txtFolderDesc.Text
            End If
        End If

    End Sub

#Region "Help Menu"

    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuHelp_About.Click

        Dim frmAAbout As New frmAbout

        frmAAbout.ShowDialog()
        frmAAbout.Dispose()

    End Sub

#End Region

    Private Sub cmnu_OpenResultsFolder_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles cmnu_OpenResultsFolder.Click

        Dim intCount As Integer
        Dim strMsg As String = ""

        ' Opens each selected job's output folder under GCodeFileDir and lists the jobs whose
        ' folder does not exist.
        For intCount = 0 To lvJobs.SelectedItems.Count - 1
            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & lvJobs.SelectedItems.Item(intCount).Text) Then
                ' A three-character directory is taken to be a drive root such as "C:\", which
                ' already ends in a separator, so "C:\" and "Job1" give "C:\Job1"; longer paths
                ' such as "D:\Out" get a "\" added, giving "D:\Out\Job1".
                If Len(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir")) = 3 Then
                    System.Diagnostics.Process.Start(UCase(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir")) & lvJobs.SelectedItems.Item(intCount).Text)
                Else
                    System.Diagnostics.Process.Start(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & lvJobs.SelectedItems.Item(intCount).Text)
                End If
            Else
                strMsg = strMsg & lvJobs.SelectedItems.Item(intCount).Text & vbNewLine
            End If
        Next


        ' Missing folders are reported together in one message after the loop, not once per job.
        If strMsg <> "" Then
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Data Output Folder does not exist for:" & vbNewLine & vbNewLine & strMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("Data Output Folder does not exist for:" & vbNewLine & vbNewLine & strMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Data Output Folder does not exist for:" & vbNewLine & vbNewLine & strMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If

    End Sub

    Private Sub mnuTools_ClearAutoNest_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuTools_ClearAutoNest.Click
        ' Written for post processing autonest jobs.
        ' The code will go and delete all of the files in the nc8win parts and task folders.
        ' This will help in not having 225 different part files and/or task files that do not have a purpose.
        ' If there is a file called "1x1" or something similar (no files are zero at this time.. just the 1x1
        ' file), that part file is skipped and not deleted.

        Dim strFile As String
        ' A status window is shown while files are deleted and closed before the confirmation
        ' message.
        Dim status As New frmMainMessage

        status.Show()
        status.lblMessage.Text = "Deleting Parts..."
        status.Refresh()

        ' The nesting folder location is read from a current-user registry value; the parts and
        ' task subfolders are taken from it.
        Dim strAnestLocation As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\NC Microproducts\NC Polaris\8.4\Nesting", "AnestLocation", ""), String)

        For Each strFile In My.Computer.FileSystem.GetFiles(strAnestLocation & "\parts\")
            ' Part files whose name starts with "1X1", in any case, are kept; every other part
            ' file is deleted.
            If Microsoft.VisualBasic.Left(Utilities.GetPartNameFromPath(strFile), 3).ToUpper <> "1X1" Then
                My.Computer.FileSystem.DeleteFile(strFile)
            End If
        Next strFile
        status.lblMessage.Text = "Deleting Tasks..."

        ' Every file in the task folder is deleted, with no exceptions.
        For Each strFile In My.Computer.FileSystem.GetFiles(strAnestLocation & "\task\")
            My.Computer.FileSystem.DeleteFile(strFile)
        Next strFile

        status.Close()
        status.Dispose()

        Select Case Data.Defaults.LanguageId
            Case LanguageIDs.ENG
                MessageBox.Show("AutoNest Parts and Task Folders have been cleared.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case LanguageIDs.CHS
                MessageBox.Show("AutoNest Parts and Task Folders have been cleared.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("AutoNest Parts and Task Folders have been cleared.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

    Private Sub mnuTools_RestoreStartupDrawing_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuTools_RestoreStartupDrawing.Click

        Try
            ' Copies the stored startup drawing over the working one, overwriting any existing
            ' file.
            My.Computer.FileSystem.CopyFile("C:\Router-SELTEVIA\Automation\bin\startup.dwg", "C:\Router-SELTEVIA\Automation\startup.dwg", True)

            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Startup.dwg restored.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("Startup.dwg restored.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Startup.dwg restored.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Catch ex As Exception
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Restore of Startup.dwg failed.  Please contact Technical Support for further assistance.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case LanguageIDs.CHS
                    MessageBox.Show("Restore of Startup.dwg failed.  Please contact Technical Support for further assistance.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show("Restore of Startup.dwg failed.  Please contact Technical Support for further assistance.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        End Try


    End Sub

    Private Sub btnKnowledgeNew_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnKnowledgeNew.Click

        Cursor.Current = Cursors.WaitCursor

        Call NewKnowledgeDrawing()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnKnowledgeEdit_Primary_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnKnowledgeEdit_Primary.Click

        ' An empty or blank selection does nothing.
        If Trim(cboPrimaryKnows.Text) <> "" Then
            Cursor.Current = Cursors.WaitCursor

            ' The job is saved before editing so the job and part data are stored before the
            ' knowledge drawing opens.
            SaveJobAndRelatedInfo(True)

            ' The flag is set before the editor opens.
            mbNewEditKnowledge = True

            ' Builds the drawing path with "/" as the separator between the knowledge directory
            ' and the chosen file.
            Call EditKnowledgeDrawing(Data.dvSystemDefaults.Item(0).Item("KnwDwgDir") & "/" & cboPrimaryKnows.Text)

            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub btnKnowledgeEdit_Secondary_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnKnowledgeEdit_Secondary.Click

        ' Same steps as editing the primary knowledge, using the secondary selection.
        If Trim(cboSecondaryKnows.Text) <> "" Then
            Cursor.Current = Cursors.WaitCursor

            SaveJobAndRelatedInfo(True)

            mbNewEditKnowledge = True

            Call EditKnowledgeDrawing(Data.dvSystemDefaults.Item(0).Item("KnwDwgDir") & "/" & cboSecondaryKnows.Text)

            Cursor.Current = Cursors.Default
        End If

    End Sub
    Private Sub btnDoitNew_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnDoitNew.Click

        Cursor.Current = Cursors.WaitCursor

        Dim frmDOIT As New frmDOIT

        ' An empty path asks the editor for a new DOIT file rather than opening an existing one.
        frmDOIT.ShowMe("")

        ' The DOIT list is reloaded after the editor returns so new or renamed files show in the
        ' combo.
        LoadDoits()

        frmDOIT.Dispose()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnDoitEdit_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnDoitEdit.Click

        ' An empty selection shows a prompt instead of opening the editor.
        If Trim(cboDOITFiles.Text) <> "" Then

            Cursor.Current = Cursors.WaitCursor

            Dim frmDoitEditor As New frmDOIT

            ' The full path is the DOIT directory joined with the selected file name.
            frmDoitEditor.ShowMe(Data.Defaults.DOITFileDir & "\" & cboDOITFiles.Text)

            LoadDoits()

            frmDoitEditor.Dispose()

            Cursor.Current = Cursors.Default

        Else

            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Select a DOIT File to edit.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("Select a DOIT File to edit.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Select a DOIT File to edit.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Same steps as the Open Results Folder context-menu command, run from the toolbar button.
    ''' </summary>
    Private Sub tsbOpenResultsFolder_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles tsbOpenResultsFolder.Click

        Dim intCount As Integer
        Dim strMsg As String = ""

        For intCount = 0 To lvJobs.SelectedItems.Count - 1
            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & lvJobs.SelectedItems.Item(intCount).Text) Then
                If Len(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir")) = 3 Then
                    System.Diagnostics.Process.Start(UCase(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir")) & lvJobs.SelectedItems.Item(intCount).Text)
                Else
                    System.Diagnostics.Process.Start(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & lvJobs.SelectedItems.Item(intCount).Text)
                End If
            Else
                strMsg = strMsg & lvJobs.SelectedItems.Item(intCount).Text & vbNewLine
            End If
        Next


        If strMsg <> "" Then
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Data Output Folder does not exist for:" & vbNewLine & vbNewLine & strMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("Data Output Folder does not exist for:" & vbNewLine & vbNewLine & strMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Data Output Folder does not exist for:" & vbNewLine & vbNewLine & strMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If

    End Sub

    Private Sub cboSecondaryKnows_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSecondaryKnows.DropDown

        ' The list is reloaded each time it drops down, so knowledge files added meanwhile appear.
        LoadKnowledges()

    End Sub

    ''' <summary>
    ''' Sets the job's secondary drawing, then copies it to parts that inherit the job's knowledge;
    ''' nothing happens when no job record is loaded.
    ''' </summary>
    Private Sub cboSecondaryKnows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSecondaryKnows.SelectedIndexChanged

        If Data.dvJobRecords.Count > 0 Then

            Data.dvJobRecords.Item(0).Item("SecondaryDrawing") = Trim(cboSecondaryKnows.Text)

            Dim intRow As Integer
            With Data.dvPartRecords
                For intRow = 0 To .Count - 1
                    ' Only parts with InheritPrimKnow set follow the job's secondary drawing;
                    ' others keep their own value.
                    If CBool(.Item(intRow).Item("InheritPrimKnow")) = True Then
                        ' The value is written only when it differs, so parts already matching are
                        ' left untouched.
                        If .Item(intRow).Item("KnowDrawSec") <> Trim(cboSecondaryKnows.Text) Then
                            .Item(intRow).Item("KnowDrawSec") = Trim(cboSecondaryKnows.Text)
                        End If
                    End If
                Next
            End With


        End If

    End Sub


    Private Sub cboSecondaryPosts_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSecondaryPosts.DropDown

        ' The posts are reloaded in the data layer first so the form's LoadPosts fills the combo
        ' from current data.
        Data.LoadPosts()

        LoadPosts()

    End Sub
End Class
