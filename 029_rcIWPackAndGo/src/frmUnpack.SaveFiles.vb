Imports System.IO
Imports ADODB
Imports System.Security.Cryptography
Imports Ionic.Zip

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the value returned by the most recent frmReplaceAll.ShowMe call in any of the save
    ''' methods below. Only the values 1 and 2 lead to a copy that overwrites the destination, and
    ''' any other value leaves the existing file in place. Each prompt replaces the previous value.
    ''' </summary>
    Public nItemReplace As Int16

#Region "Save files"
    ''' <summary>
    ''' Copies packing-list entries of type KD that are marked for extraction from the temp
    ''' extraction folder to their destination. The XML format uses the DataTable at
    ''' dtPackingList(PackingListIndex), and the other format uses the ADO recordset rsPackingList.
    ''' Each handled entry is removed from the list, so the later save steps never see it.
    ''' </summary>
    Private Sub SaveKNODrawings()
        ' Reset first, so the flag only reflects this run. It becomes True only in the XML branch,
        ' when a matching row is found, so the recordset branch leaves it False.
        importDefaults.KnowledgeDrawings = False
        Try
            If bXMLFormat Then
                Dim i As Integer
                ' DataTable is a reference type, so dtTemp is the same table held in
                ' dtPackingList. RemoveAt below therefore shrinks the shared packing list, and
                ' setting dtTemp to Nothing at the end only drops the local reference.
                Dim dtTemp As DataTable = dtPackingList(PackingListIndex)

                Dim filter As String = "'KD'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Saving Knowledge Drawings"

                pbProgressBar.Visible = True
                ' Maximum is taken before any rows are removed, and the loop increments once per
                ' visited row. With 10 rows, for example, the bar ends exactly at 10.
                pbProgressBar.Maximum = dtTemp.rows.count

                ' Lets the label and progress bar repaint before the loop takes over the UI
                ' thread.
                Application.DoEvents()
                ' Walks backwards so that RemoveAt(i) only shifts rows that were already visited.
                ' With rows 0 to 4, removing row 3 leaves rows 0 to 2 at their old indexes.
                For i = dtTemp.Rows.Count - 1 To 0 Step -1
                    ' Uses And rather than AndAlso, so both sides are always evaluated. The
                    ' Extract column is passed through CheckNull with the boolean type before it
                    ' is used as the condition.
                    If dtTemp.Rows(i)("FileType") = "KD" And objCommonSettings.CheckNull(dtTemp.Rows(i)("Extract"), clsGlobalEnums.nVarType.eBoolean) Then
                        importDefaults.KnowledgeDrawings = True
                        ' Column 1 holds the full path stored for the file when it was packed, and
                        ' only its file name is kept here.
                        Dim FileName As String = Path.GetFileName(dtTemp.Rows(i)(1))
                        ' The first character of the stored path is treated as a drive letter, so
                        ' "D:\Jobs\a.dwg" tests drive "D". If that drive is absent, or forceImport
                        ' is set, the file goes to the configured or chosen location. Otherwise
                        ' the else branch below is used.
                        If Not (DoesDriveExist(Mid(dtTemp.Rows(i)(1), 1, 1))) Or forceImport Then
                            Dim targetLocation As String = dbData.SysDef.KnwDwgDir
                            If forceImport Then
                                ' Takes the first two characters of the selected drive text and
                                ' appends CurrentPath without its own drive prefix. With "E:"
                                ' chosen and a CurrentPath of "D:\Jobs\KD", the target becomes
                                ' "E:\Jobs\KD".
                                targetLocation = Mid(cboLocalDrives.Text, 1, 2) & dtTemp.Rows(i).Item("CurrentPath").ToString.Remove(0, 2)
                            End If
                            ' My.Computer.FileSystem.CreateDirectory does nothing when the folder
                            ' already exists, so this is harmless on repeat runs.
                            My.Computer.FileSystem.CreateDirectory(targetLocation)
                            ' The packed copy is located by mirroring KnwDwgDir under the temp
                            ' folder, with KnwDwgDir's first two characters dropped. A temp folder
                            ' of "C:\Tmp" and a KnwDwgDir of "D:\KD" give "C:\Tmp\KD\" plus the
                            ' file name, not the row's own path.
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dbData.SysDef.KnwDwgDir, 3) & "\" & FileName) Then
                                ' The overwrite prompt is shown only when the destination already
                                ' has a file with this name. Otherwise the file is copied straight
                                ' across.
                                If My.Computer.FileSystem.FileExists(targetLocation & "\" & FileName) Then
                                    Dim frmOverwrite As New frmReplaceAll
                                    frmOverwrite.FileName = FileName
                                    ' The user's answer is stored in the shared field before it is
                                    ' tested. Only 1 or 2 copy with overwrite, and any other
                                    ' answer skips this file.
                                    nItemReplace = frmOverwrite.ShowMe
                                    If nItemReplace = 1 Or nItemReplace = 2 Then
                                        My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dbData.SysDef.KnwDwgDir, 3) & "\" & FileName, targetLocation & "\" & FileName, True)
                                    End If
                                Else
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dbData.SysDef.KnwDwgDir, 3) & "\" & FileName, targetLocation & "\" & FileName, True)
                                End If
                            Else
                                ' A missing packed file only produces a message. The loop
                                ' continues, and the row is still removed below.
                                MessageBox.Show("Knowledge Drawing " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' On this path the row's CurrentPath folder is ensured to exist, while
                            ' the copy itself targets KnwDwgDir.
                            If Not (My.Computer.FileSystem.DirectoryExists(dtTemp.Rows(i).Item("Currentpath"))) Then
                                My.Computer.FileSystem.CreateDirectory(dtTemp.Rows(i).Item("CurrentPath"))
                            End If
                            ' Here the source is the row's stored path with its drive prefix
                            ' dropped, placed under the temp folder. For example, "D:\Jobs\a.dwg"
                            ' becomes the temp folder plus "\Jobs\a.dwg".
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)) Then
                                If My.Computer.FileSystem.FileExists(dbData.SysDef.KnwDwgDir & "\" & FileName) Then
                                    Dim frmOverwrite As New frmReplaceAll
                                    frmOverwrite.FileName = FileName
                                    nItemReplace = frmOverwrite.ShowMe
                                    If nItemReplace = 1 Or nItemReplace = 2 Then
                                        My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3), dbData.SysDef.KnwDwgDir & "\" & FileName, True)
                                    End If
                                Else
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3), dbData.SysDef.KnwDwgDir & "\" & FileName, True)
                                End If
                            Else
                                MessageBox.Show("Knowledge Drawing " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' Every matching row is removed, whether it was copied, skipped at the
                        ' prompt or missing. Rows of other types stay in the table for the other
                        ' save steps.
                        dtTemp.Rows.RemoveAt(i)
                    End If
                    ' Counts every visited row, matching or not, so the bar tracks loop position
                    ' rather than files copied.
                    pbProgressBar.Increment(1)
                Next
                ' Clears the bar so the next save step starts from zero.
                pbProgressBar.Value = 0
                dtTemp = Nothing

            Else
                With rsPackingList
                    ' The ADO filter limits the visible records to extractable KD entries, and
                    ' RecordCount and EOF now refer only to that subset.
                    .Filter = "FileType='KD' and Extract=True"
                    ' With no matching records the method returns at once, and
                    ' importDefaults.KnowledgeDrawings stays False.
                    If .RecordCount <= 0 Then
                        Exit Sub
                    End If
                    .MoveFirst()
                    Do While Not .EOF
                        ' Deleting records shrinks the filtered set, and this leaves the loop once
                        ' it is empty.
                        If .RecordCount = 0 Then Exit Do
                        Dim FileName As String = Path.GetFileName(.Fields(1).Value)
                        ' Only KnwDwgDir is created in this branch. There is no drive check or
                        ' forceImport handling here, so every file lands in the configured folder.
                        If Not (My.Computer.FileSystem.DirectoryExists(dbData.SysDef.KnwDwgDir)) Then
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.KnwDwgDir)
                        End If
                        ' Unlike the XML branch, the prompt appears whenever the packed file
                        ' exists, whether or not the destination already holds a file with that
                        ' name.
                        If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                            Dim frmOverwrite As New frmReplaceAll
                            frmOverwrite.FileName = FileName
                            nItemReplace = frmOverwrite.ShowMe
                            If nItemReplace = 1 Or nItemReplace = 2 Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.KnwDwgDir & "\" & FileName, True)
                            End If
                        Else
                            MessageBox.Show("Knowledge Drawing " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                               "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        ' Removes the current record so later steps no longer see it, then
                        ' MoveNext advances past it.
                        .Delete(AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop
                    ' Clears the filter so the next step sees the whole remaining recordset.
                    .Filter = ""
                End With

            End If
        Catch ex As Exception
            ' Any exception is reported and logged, then the method returns normally. Rows already
            ' removed stay removed, and any remaining matching rows are left unprocessed.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as SaveKNODrawings for entries of type DF, using DOITFileDir as the
    ''' configured destination and setting importDefaults.DOITFiles.
    ''' </summary>
    Private Sub SaveDOITFiles()
        ' Set to True only in the XML branch, when at least one extractable DF row exists.
        importDefaults.DOITFiles = False
        Try
            If bXMLFormat Then
                Dim i As Integer
                Dim dtTemp As DataTable = dtPackingList(PackingListIndex)

                Dim filter As String = "'DF'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Saving DoIt Files"

                pbProgressBar.Visible = True
                ' Sized to the full row count before any removal, with one increment per visited
                ' row, matching or not.
                pbProgressBar.Maximum = dtTemp.rows.count


                Application.DoEvents()
                ' Runs backwards for the same reason as the KD loop: RemoveAt must not shift rows
                ' still to be visited.
                For i = dtTemp.Rows.Count - 1 To 0 Step -1
                    If dtTemp.Rows(i)("FileType") = "DF" And objCommonSettings.CheckNull(dtTemp.Rows(i)("Extract"), clsGlobalEnums.nVarType.eBoolean) Then
                        importDefaults.DOITFiles = True
                        Dim FileName As String = Path.GetFileName(dtTemp.Rows(i)(1))
                        ' A missing drive letter or forceImport redirects the file. For example, a
                        ' stored path of "F:\Do\x.doit" tests drive "F".
                        If Not (DoesDriveExist(Mid(dtTemp.Rows(i)(1), 1, 1))) Or forceImport Then
                            Dim targetLocation As String = dbData.SysDef.DOITFileDir
                            If forceImport Then
                                ' Builds the forced target from the chosen drive and CurrentPath
                                ' without its drive prefix, then creates it. A chosen drive of
                                ' "E:" and a CurrentPath of "D:\Do" give "E:\Do".
                                My.Computer.FileSystem.CreateDirectory(Mid(cboLocalDrives.Text, 1, 2) & dtTemp.Rows(i).Item("CurrentPath").ToString.Remove(0, 2))
                                targetLocation = Mid(cboLocalDrives.Text, 1, 2) & dtTemp.Rows(i).Item("CurrentPath").ToString.Remove(0, 2)
                            End If
                            ' Repeating CreateDirectory on an existing folder has no effect.
                            My.Computer.FileSystem.CreateDirectory(targetLocation)
                            ' The packed file is found by mirroring DOITFileDir under the temp
                            ' folder, not from the row's stored path.
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dbData.SysDef.DOITFileDir, 3) & "\" & FileName) Then
                                If My.Computer.FileSystem.FileExists(targetLocation & "\" & FileName) Then
                                    Dim frmOverwrite As New frmReplaceAll
                                    frmOverwrite.FileName = FileName
                                    ' Only 1 or 2 overwrite the existing destination file, and
                                    ' other answers leave it untouched.
                                    nItemReplace = frmOverwrite.ShowMe
                                    If nItemReplace = 1 Or nItemReplace = 2 Then
                                        My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dbData.SysDef.DOITFileDir, 3) & "\" & FileName, targetLocation & "\" & FileName, True)
                                    End If
                                Else
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dbData.SysDef.DOITFileDir, 3) & "\" & FileName, targetLocation & "\" & FileName, True)
                                End If
                            Else
                                ' The message is informational only, and the row is still removed
                                ' afterwards.
                                MessageBox.Show("DOIT File " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' When the original drive exists and import is not forced, the source
                            ' comes from the row's stored path, but the destination is always
                            ' DOITFileDir. No folder is created on this path.
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)) Then
                                If My.Computer.FileSystem.FileExists(dbData.SysDef.DOITFileDir & "\" & FileName) Then
                                    Dim frmOverwrite As New frmReplaceAll
                                    frmOverwrite.FileName = FileName
                                    nItemReplace = frmOverwrite.ShowMe
                                    If nItemReplace = 1 Or nItemReplace = 2 Then
                                        My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3), dbData.SysDef.DOITFileDir & "\" & FileName, True)
                                    End If
                                Else
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3), dbData.SysDef.DOITFileDir & "\" & FileName, True)
                                End If
                            Else
                                MessageBox.Show("DOIT File " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' Removed whatever the outcome, so a file reported missing is not retried
                        ' by later steps.
                        dtTemp.Rows.RemoveAt(i)
                    End If
                    ' Counts every visited row, matching or not.
                    pbProgressBar.Increment(1)
                Next
                ' Clears the bar so the next step starts from zero.
                pbProgressBar.Value = 0
                dtTemp = Nothing

            Else
                With rsPackingList
                    ' Restricts the recordset view to extractable DF entries until the filter is
                    ' cleared below.
                    .Filter = "FileType='DF' and Extract=True"
                    ' With no matches the method exits, leaving importDefaults.DOITFiles False.
                    If .RecordCount <= 0 Then
                        Exit Sub
                    End If
                    .MoveFirst()
                    Do While Not .EOF
                        ' Stops once deletions have emptied the filtered view.
                        If .RecordCount = 0 Then Exit Do
                        Dim FileName As String = Path.GetFileName(.Fields(1).Value)
                        ' Only the configured DOITFileDir is ensured here. This branch has no
                        ' per-row or forced destinations.
                        If Not (My.Computer.FileSystem.DirectoryExists(dbData.SysDef.DOITFileDir)) Then
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.DOITFileDir)
                        End If
                        ' The prompt is shown for every packed file that exists, without first
                        ' checking the destination.
                        If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                            Dim frmOverwrite As New frmReplaceAll
                            frmOverwrite.FileName = FileName
                            nItemReplace = frmOverwrite.ShowMe
                            If nItemReplace = 1 Or nItemReplace = 2 Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.DOITFileDir & "\" & FileName, True)
                            End If
                        Else
                            MessageBox.Show("DOIT File " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                               "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        ' Deletes the handled record and then advances, so each record is
                        ' processed once.
                        .Delete(AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop
                    ' Restores the unfiltered view for the next step.
                    .Filter = ""
                End With
            End If

        Catch ex As Exception
            ' Errors are logged, and the method returns without processing the remaining DF
            ' entries.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Installs entries of type PP. Files whose part type is "DWG" go to the ncdwgs subfolder and
    ''' are always overwritten without a prompt. All other files go to the ncpost subfolder and are
    ''' copied only when the packed copy is newer than the installed one. Sets
    ''' importDefaults.PostProcessor in the XML branch.
    ''' </summary>
    Private Sub SavePostFiles()
        ' Stays False unless an extractable PP row is found in the XML branch.
        importDefaults.PostProcessor = False
        Try
            If bXMLFormat Then
                Dim i As Integer
                Dim dtTemp As DataTable = dtPackingList(PackingListIndex)

                Dim filter As String = "'PP'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Saving Post Processors"

                pbProgressBar.Visible = True
                ' Set before removals, with one increment per visited row, so the bar finishes at
                ' its maximum.
                pbProgressBar.Maximum = dtTemp.rows.count

                Application.DoEvents()
                ' Iterates backwards so removals do not disturb the indexes still to be visited.
                For i = dtTemp.Rows.Count - 1 To 0 Step -1
                    If dtTemp.Rows(i)("FileType") = "PP" And objCommonSettings.CheckNull(dtTemp.Rows(i)("Extract"), clsGlobalEnums.nVarType.eBoolean) Then
                        importDefaults.PostProcessor = True
                        Dim FileName As String = Path.GetFileName(dtTemp.Rows(i)(1))
                        ' The same drive-or-force test as the other steps decides between RcimLoc,
                        ' a forced path and the else branch.
                        If Not (DoesDriveExist(Mid(dtTemp.Rows(i)(1), 1, 1))) Or forceImport Then
                            Dim targetLocation As String = dbData.SysDef.RcimLoc
                            If forceImport Then
                                ' With "E:" chosen and a CurrentPath of "D:\Post", both the
                                ' created folder and the target are "E:\Post".
                                My.Computer.FileSystem.CreateDirectory(Mid(cboLocalDrives.Text, 1, 2) & dtTemp.Rows(i).Item("CurrentPath").ToString.Remove(0, 2))
                                targetLocation = Mid(cboLocalDrives.Text, 1, 2) & dtTemp.Rows(i).Item("CurrentPath").ToString.Remove(0, 2)
                            End If
                            ' Only targetLocation itself is created. The ncdwgs and ncpost
                            ' subfolders it is combined with are not created here.
                            My.Computer.FileSystem.CreateDirectory(targetLocation)
                            ' The file name is classified by objCommonSettings.GetPartType, and
                            ' only the exact result "DWG" takes the drawing path.
                            If objCommonSettings.GetPartType(FileName) = "DWG" Then
                                'nc dwg'
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)) Then
                                    ' Drawings are copied with overwrite set to True and no
                                    ' prompt, so any existing copy is replaced.
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3), targetLocation & "\ncdwgs\" & FileName, True)
                                Else
                                    MessageBox.Show("Post related file " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                    "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                'Post files'
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)) Then
                                    ' When the installed file does not exist,
                                    ' FileInfo.LastWriteTime reports the earliest file time, so a
                                    ' post not yet installed is copied.
                                    Dim fiPacked As New IO.FileInfo(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)), fiInstalled As New IO.FileInfo(targetLocation & "\ncpost\" & FileName)
                                    ' Copies only when the packed file is strictly newer. A packed
                                    ' file from 10:00 over an installed one from 09:00 is copied,
                                    ' while equal times are skipped.
                                    If fiPacked.LastWriteTime > fiInstalled.LastWriteTime Then
                                        fiPacked.CopyTo(targetLocation & "\ncpost\" & FileName, True)
                                    End If
                                Else
                                    MessageBox.Show("Post related file " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                    "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        Else
                            ' When the original drive exists and import is not forced, RcimLoc is
                            ' used directly. The source is still taken from the row's stored path
                            ' without its drive prefix.
                            If objCommonSettings.GetPartType(FileName) = "DWG" Then
                                'nc dwg'
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)) Then
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3), dbData.SysDef.RcimLoc & "\ncdwgs\" & FileName, True)
                                Else
                                    MessageBox.Show("Post related file " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                    "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                'Post files'
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)) Then
                                    Dim fiPacked As New IO.FileInfo(sTempFolder(TempFolderIndex) & Mid(dtTemp.Rows(i)(1), 3)), fiInstalled As New IO.FileInfo(dbData.SysDef.RcimLoc & "\ncpost\" & FileName)
                                    ' The same newer-only rule applies, so a locally modified post
                                    ' with a later timestamp is kept.
                                    If fiPacked.LastWriteTime > fiInstalled.LastWriteTime Then
                                        fiPacked.CopyTo(dbData.SysDef.RcimLoc & "\ncpost\" & FileName, True)
                                    End If
                                Else
                                    MessageBox.Show("Post related file " & Path.GetFileName(dtTemp.Rows(i)(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                    "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                        ' Every matching row is removed after handling, including rows reported
                        ' missing.
                        dtTemp.Rows.RemoveAt(i)
                    End If
                    ' Counts every visited row, matching or not.
                    pbProgressBar.Increment(1)
                Next
                ' Clears the bar so the next step starts from zero.
                pbProgressBar.Value = 0
                dtTemp = Nothing
            Else
                With rsPackingList
                    ' Limits the recordset to extractable PP entries. In this branch everything
                    ' goes under RcimLoc.
                    .Filter = "FileType='PP' and Extract=True"
                    ' With nothing to do the method returns, and importDefaults.PostProcessor
                    ' stays False.
                    If .RecordCount <= 0 Then
                        Exit Sub
                    End If
                    .MoveFirst()
                    Do While Not .EOF
                        ' Ends the loop once deletions have emptied the filtered view.
                        If .RecordCount = 0 Then Exit Do
                        Dim FileName As String = Path.GetFileName(.Fields(1).Value)
                        ' In this branch a DWG whose packed file is absent produces no message,
                        ' and its record is still deleted. Only non-DWG files report a missing
                        ' source.
                        If objCommonSettings.GetPartType(FileName) = "DWG" Then
                            'nc dwg'
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.RcimLoc & "\ncdwgs\" & FileName, True)
                            End If
                        Else
                            'Post files'
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                ' If ncpost has no installed copy, its LastWriteTime is the
                                ' earliest file time, so the comparison below triggers the copy.
                                Dim fiPacked As New IO.FileInfo(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)), fiInstalled As New IO.FileInfo(dbData.SysDef.RcimLoc & "\ncpost\" & FileName)
                                ' Copies only when the packed post has a strictly later write time
                                ' than the installed one.
                                If fiPacked.LastWriteTime > fiInstalled.LastWriteTime Then
                                    fiPacked.CopyTo(dbData.SysDef.RcimLoc & "\ncpost\" & FileName, True)
                                End If
                            Else
                                MessageBox.Show("Post related file " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbNewLine & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", _
                                                    "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If

                        ' Deletes each handled record before advancing, so it is not handled
                        ' twice.
                        .Delete(AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop
                    ' Clears the filter so later code sees the whole remaining recordset.
                    .Filter = ""
                End With
            End If

        Catch ex As Exception
            ' Errors are logged through objExceptHandle, and the method then returns, leaving any
            ' unprocessed PP entries in the list.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

#End Region

End Class
