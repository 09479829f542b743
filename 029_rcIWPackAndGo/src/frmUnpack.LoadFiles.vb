Imports System.IO
Imports rc_wcf_RemoteCommAPI

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

#Region "Methods: Load Files"

    ''' <summary>
    ''' Copies every packing-list entry of type RL that is marked for extraction into the
    ''' LabelTemplates folder under RcimLoc. It then removes that entry from the packing list, so a
    ''' handled row is gone from the list whichever branch runs. The XML branch works on the
    ''' DataTable at PackingListIndex. The other branch works on the ADODB recordset rsPackingList.
    ''' </summary>
    Private Sub LoadRCIMLabelTemplates()
        ' The flag starts False and is set True only in the XML branch, when at least one matching
        ' row is found. The recordset branch never changes it.
        importDefaults.RCIMLabelTemplates = False

        Try
            If bXMLFormat = True Then
                Dim dt As DataTable = dtPackingList(PackingListIndex)
                Dim strExpression As String = "'RL'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading RCIM Label Templates"
                pbProgressBar.Visible = True
                ' The maximum equals the total row count because the bar is incremented once for
                ' every row visited, matching or not. It therefore reaches the maximum exactly
                ' when the loop ends.
                pbProgressBar.Maximum = dt.Rows.Count
                ' Lets the form repaint the label and the progress bar before the loop blocks the
                ' UI thread.
                Application.DoEvents()

                'Delete Row
                'Need to do this in reverse.
                'You can not delete a record you are currently on when iterating through a collection
                For r As Int32 = (dt.Rows.Count - 1) To 0 Step -1
                    ' Both conditions are always evaluated because And does not short-circuit. The
                    ' Extract value passes through CheckNull with vt_Boolean before it is tested.
                    If dt.Rows(r).Item("FileType") = "RL" And objCommonSettings.CheckNull(dt.Rows(r).Item("Extract"), clsGlobalEnums.nVarType.vt_Boolean, Nothing) Then
                        importDefaults.RCIMLabelTemplates = True
                        ' Column 1 holds the packed path, but only its file name is used. The
                        ' source is looked up in the fixed Router-SELTEVIA\LabelTemplates
                        ' sub-folder of the temp folder, not at the stored path.
                        Dim strFileName As String = Path.GetFileName(dt.Rows(r).Item(1))
                        ' Both branches do the same copy, and the Else branch first creates the
                        ' destination folder. The third CopyFile argument True overwrites a
                        ' template already at the destination.
                        If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\LabelTemplates\") Then
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\LabelTemplates\" & strFileName) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\LabelTemplates\" & strFileName, dbData.SysDef.RcimLoc & "\LabelTemplates\" & strFileName, True)
                            Else
                                ' A missing source file produces only this message. The row is
                                ' still removed below and the loop goes on with the next row.
                                MessageBox.Show("RCIM Label Templates: " & Path.GetFileName(dt.Rows(r).Item(1)) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\LabelTemplates\")
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\LabelTemplates\" & strFileName) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\LabelTemplates\" & strFileName, dbData.SysDef.RcimLoc & "\LabelTemplates\" & strFileName, True)
                            Else
                                MessageBox.Show("RCIM Label Templates: " & Path.GetFileName(dt.Rows(r).Item(1)) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' The row is removed whether the copy happened or not. Because r counts
                        ' downwards, removing row r leaves the indexes of rows still to visit (0
                        ' to r-1) unchanged.
                        dt.Rows.RemoveAt(r)
                    End If
                    pbProgressBar.Increment(1)
                Next
                ' Resets the shared progress bar so the next loader starts from zero.
                pbProgressBar.Value = 0
                ' Clears only the local reference. The table held in dtPackingList keeps the
                ' removals made above.
                dt = Nothing
            Else
                With rsPackingList
                    Dim strExpression As String = "'RL'"
                    ' The filter narrows the recordset to RL rows with Extract True, so the loop
                    ' below needs no per-row type test. strExpression supplies the quoted literal.
                    .Filter = "FileType=" & strExpression & " and Extract=True"
                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If
                    Do While Not .EOF
                        ' Nothing compared with an integer means 0, so the loop exits once the
                        ' filtered recordset has no records left.
                        If Not .RecordCount = Nothing Then
                            Dim strFileName As String = Path.GetFileName(.Fields(1).Value)
                            If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\LabelTemplates\") Then
                                ' Mid from position 3 drops the first two characters of the stored
                                ' path before it is appended to the temp folder. For example,
                                ' "C:\Jobs\a.lbl" becomes "\Jobs\a.lbl". This branch therefore
                                ' looks for the source at the packed relative path, not in the
                                ' fixed sub-folder the XML branch uses.
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.RcimLoc & "\LabelTemplates\" & strFileName, True)
                                Else
                                    MessageBox.Show("RCIM Label Templates: " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\LabelTemplates\")
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.RcimLoc & "\LabelTemplates\" & strFileName, True)
                                Else
                                    MessageBox.Show("RCIM Label Templates: " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If

                            'Delete Row
                            .Delete()
                            ' Moves off the deleted record to the next record that matches the
                            ' filter.
                            .MoveNext()
                        Else
                            Exit Do
                        End If
                    Loop
                    ' Removes the filter so later code sees every record still left in the
                    ' recordset.
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            ' Any exception stops the remaining rows. Rows already removed or deleted stay
            ' removed.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Handles PV entries the same way as label templates, but the files go straight into the
    ''' RcimLoc root. A missing source file is skipped without a message, and no progress bar is
    ''' shown.
    ''' </summary>
    Private Sub LoadProductVersionsFile()
        importDefaults.ProductVersions = False
        Try
            If bXMLFormat = True Then
                Dim dt As DataTable = dtPackingList(PackingListIndex)
                Dim strExpression As String = "'PV'"

                'Delete Row
                'Need to do this in reverse.
                'You can not delete a record you are currently on when iterating through a collection
                For r As Int32 = (dt.Rows.Count - 1) To 0 Step -1
                    If dt.Rows(r).Item("FileType") = "PV" And objCommonSettings.CheckNull(dt.Rows(r).Item("Extract"), clsGlobalEnums.nVarType.vt_Boolean, Nothing) Then
                        importDefaults.ProductVersions = True
                        Dim strFileName As String = Path.GetFileName(dt.Rows(r).Item(1))
                        ' In the XML branch the source is taken from the Router-SELTEVIA folder
                        ' root by file name only.
                        If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\" & strFileName) Then
                            My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\" & strFileName, dbData.SysDef.RcimLoc & "\" & strFileName, True)
                        End If
                        dt.Rows.RemoveAt(r)
                    End If
                Next

                dt = Nothing
            Else
                With rsPackingList
                    Dim strExpression As String = "'PV'"
                    .Filter = "FileType=" & strExpression & " and Extract=True"
                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If
                    Do While Not .EOF
                        If Not .RecordCount = Nothing Then
                            Dim strFileName As String = Path.GetFileName(.Fields(1).Value)
                            ' In the recordset branch the source path comes from the stored path
                            ' with its first two characters dropped, as in the label-template
                            ' loader.
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.RcimLoc & "\" & strFileName, True)
                            End If
                            'Delete Row
                            .Delete()
                            .MoveNext()
                        Else
                            Exit Do
                        End If
                    Loop
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Creates a fresh, empty import folder for the job under Automation\PackAndGo. It copies every
    ''' JO entry there and removes each handled entry from the packing list. In the XML branch the
    ''' first sub-folder of each file's path below the job folder is kept.
    ''' </summary>
    Private Sub LoadJobOutputFiles()
        importDefaults.JobOutputFiles = False
        Try
            ' FolderExistIncrementer returns a path that did not exist at the time of the call.
            ' For example, if "...\PackAndGo\Job" exists, it returns "...\PackAndGo\Job-1".
            ' NewJobName keeps the full path, and ImportFolderName is then cut to its last
            ' segment.
            Dim ImportFolderName As String = FolderExistIncrementer(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & mstrOrigJobName)
            NewJobName = ImportFolderName
            ImportFolderName = Path.GetFileName(ImportFolderName)
            If bXMLFormat = True Then
                Dim dt As DataTable = dtPackingList(PackingListIndex)
                Dim strExpression As String = "'JO'"

                ' The folder name was chosen because it did not exist. The clearing branch
                ' therefore runs only if the directory appears after that check. It deletes every
                ' sub-folder with its contents, then every file.
                If Not My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\") Then
                    My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                Else
                    For Each Folder As String In My.Computer.FileSystem.GetDirectories(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                        My.Computer.FileSystem.DeleteDirectory(Folder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Next
                    For Each FileName As String In My.Computer.FileSystem.GetFiles(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                        My.Computer.FileSystem.DeleteFile(FileName)
                    Next
                End If

                'Delete Row
                'Need to do this in reverse.
                'You can not delete a record you are currently on when iterating through a collection
                For r As Int32 = (dt.Rows.Count - 1) To 0 Step -1
                    If dt.Rows(r).Item("FileType") = "JO" And objCommonSettings.CheckNull(dt.Rows(r).Item("Extract"), clsGlobalEnums.nVarType.vt_Boolean, Nothing) Then
                        importDefaults.JobOutputFiles = True
                        ' The file name is upper-cased so it matches aryThreadPath, which is built
                        ' from an upper-cased path. Files copied in this branch therefore get
                        ' upper-case names.
                        Dim strFileName As String = Path.GetFileName(dt.Rows(r).Item(1).ToString.ToUpper)
                        '*** GCODE Folder Restructuring ***
                        Dim strTempPath As String = dt.Rows(r).Item(1)
                        ' Sketch of the restructuring: with GCodeFileDir "C:\GCODE", job "JOB1"
                        ' and stored path "D:\GCODE\JOB1\T1\P.NC", the drive becomes "C:\", the
                        ' GCodeFileDir prefix and "\JOB1\" are removed, and the split gives ["T1",
                        ' "P.NC"].
                        Dim strTempPathDrive = Strings.Left(strTempPath, 3)
                        If strTempPathDrive <> Strings.Left(dbData.SysDef.GCodeFileDir.ToUpper, 3) Then
                            ' Replace substitutes every occurrence of the three-character drive
                            ' text in the path, not just the leading one.
                            strTempPath = Replace(strTempPath, strTempPathDrive, Strings.Left(dbData.SysDef.GCodeFileDir, 3))
                        End If
                        strTempPath = strTempPath.ToUpper.Replace(dbData.SysDef.GCodeFileDir.ToUpper, "").Replace("\" & mstrOrigJobName.ToUpper & "\", "")
                        Dim aryThreadPath As String() = strTempPath.Split("\")
                        ' The inner Try logs a failure for this one row and lets the loop carry
                        ' on. The row is still removed below.
                        Try
                            ' If the first segment is the file name itself, as with
                            ' "C:\GCODE\JOB1\P.NC", which reduces to "P.NC", the file sits
                            ' directly in the job folder. It is then copied to the import folder
                            ' root.
                            If aryThreadPath(0) = strFileName Then
                                ' The source uses the stored path in its original case with the
                                ' first two characters dropped, not the rewritten strTempPath.
                                If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dt.Rows(r).Item(1), 3)) Then
                                    My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dt.Rows(r).Item(1), 3), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\" & strFileName, True)
                                End If
                            Else
                                ' Both paths are normalised with GetFullPath. A segment such as
                                ' ".." resolves outside the import folder, fails the StartsWith
                                ' test and is skipped without copying.
                                Dim strImportFolder As String = Path.GetFullPath(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                                ' Only the first segment becomes a sub-folder. Deeper levels are
                                ' flattened, so "T1\SUB\P.NC" is copied to T1\P.NC.
                                Dim strThreadFolder As String = Path.GetFullPath(strImportFolder & aryThreadPath(0))
                                If strThreadFolder.StartsWith(strImportFolder, StringComparison.OrdinalIgnoreCase) Then
                                    If Not My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\" & aryThreadPath(0)) Then
                                        My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\" & aryThreadPath(0))
                                    End If
                                    If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dt.Rows(r).Item(1), 3)) Then
                                        My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dt.Rows(r).Item(1), 3), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\" & aryThreadPath(0) & "\" & strFileName, True)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
                        End Try
                        ' The row is removed even when the copy was skipped or failed, so no JO
                        ' row survives this loop.
                        dt.Rows.RemoveAt(r)
                    End If
                Next

                dt = Nothing
            Else
                With rsPackingList
                    Dim strExpression As String = "'JO'"
                    ' In this branch files are copied flat into the import folder root with their
                    ' original-case names, and no sub-folders are made.
                    .Filter = "FileType=" & strExpression & " and Extract=True"

                    ' The same folder preparation as in the XML branch, done after the filter is
                    ' set and before any copying.
                    If Not My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\") Then
                        My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                    Else
                        For Each Folder As String In My.Computer.FileSystem.GetDirectories(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                            My.Computer.FileSystem.DeleteDirectory(Folder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        Next
                        For Each FileName As String In My.Computer.FileSystem.GetFiles(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\")
                            My.Computer.FileSystem.DeleteFile(FileName)
                        Next
                    End If

                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If
                    Do While Not .EOF
                        If Not .RecordCount = Nothing Then
                            Dim strFileName As String = Path.GetFileName(.Fields(1).Value)
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\" & ImportFolderName & "\" & strFileName, True)
                            End If
                            'Delete Row
                            .Delete()
                            .MoveNext()
                        Else
                            Exit Do
                        End If
                    Loop
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Finds a folder path that does not exist yet by adding "-1", "-2" and so on before the
    ''' extension. For example, "Job.v2" becomes "Job-1.v2". The original path is returned unchanged
    ''' when it does not exist. The counter restarts at 1 on every call, and the result is not
    ''' reserved, so another process could create that folder before the caller does.
    ''' </summary>
    Public Shared Function FolderExistIncrementer(ByVal OriginalFolderName As String) As String
        Dim iNum As Int32 = 0
        Dim strNewFolderName As String = OriginalFolderName
        While Directory.Exists(strNewFolderName)
            iNum += 1

            strNewFolderName = String.Format("{0}\{1}-{2}{3}",
                                        Path.GetDirectoryName(OriginalFolderName),
                                        Path.GetFileNameWithoutExtension(OriginalFolderName),
                                        iNum.ToString, Path.GetExtension(OriginalFolderName))
        End While

        Return strNewFolderName
    End Function

    ''' <summary>
    ''' Copies every IQ entry marked for extraction into InQueue, each into its own sub-folder named
    ''' after the file without its extension. For example, "Q1.xml" goes to InQueue\Q1\Q1.xml.
    ''' Handled entries are removed from the packing list. Unlike the other loaders, it sets no
    ''' importDefaults flag.
    ''' </summary>
    Private Sub LoadInQueueFiles()
        Try
            ' Makes sure the InQueue parent folder exists before any copy targets a path below it.
            If Not My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\InQueue\") Then
                My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\InQueue\")
            End If

            If bXMLFormat = True Then
                Dim dt As DataTable = dtPackingList(PackingListIndex)
                Dim strExpression As String = "'IQ'"
                Dim strFileName As String

                'Delete Row
                'Need to do this in reverse.
                'You can not delete a record you are currently on when iterating through a collection
                For r As Int32 = (dt.Rows.Count - 1) To 0 Step -1
                    If dt.Rows(r).Item("FileType") = "IQ" And objCommonSettings.CheckNull(dt.Rows(r).Item("Extract"), clsGlobalEnums.nVarType.vt_Boolean, Nothing) Then
                        strFileName = Path.GetFileName(dt.Rows(r).Item(1))
                        ' A missing source file is skipped without a message, and the row is still
                        ' removed.
                        If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(dt.Rows(r).Item(1), 3)) Then
                            My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(dt.Rows(r).Item(1), 3), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\InQueue\" & Path.GetFileNameWithoutExtension(strFileName) & "\" & strFileName, True)
                        End If
                        dt.Rows.RemoveAt(r)
                    End If
                Next

                dt = Nothing
            Else
                With rsPackingList
                    Dim strExpression As String = "'IQ'"
                    Dim strFileName As String
                    .Filter = "FileType=" & strExpression & " and Extract=True"
                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If
                    Do While Not .EOF
                        ' Exits once the filtered recordset is empty, because Nothing compares as
                        ' 0 here.
                        If Not .RecordCount = Nothing Then
                            strFileName = Path.GetFileName(.Fields(1).Value)
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3)) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & Mid(.Fields(1).Value, 3), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\InQueue\" & Path.GetFileNameWithoutExtension(strFileName) & "\" & strFileName, True)
                            End If
                            'Delete Row
                            .Delete()
                            .MoveNext()
                        Else
                            Exit Do
                        End If
                    Loop
                    ' Clears the IQ filter for code that reads the recordset afterwards.
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

#End Region

#Region "WinForm Events"

    ''' <summary>
    ''' Runs the unpack. Any exception that reaches this handler is logged rather than passed on to
    ''' the WinForms event loop.
    ''' </summary>
    Private Sub btnUnPack_Click(eventSender As Object, eventArgs As EventArgs) Handles btnUnpack.Click
        Try
            Unpack()
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row as selected both in the grid and in the packing-list data behind it. The
    ''' loaders read only the data's Extract value, so updating the grid alone would change nothing
    ''' they copy.
    ''' </summary>
    Private Sub btnSelectAll_Click(eventSender As Object, eventArgs As EventArgs) Handles btnSelectAll.Click
        Dim r As Integer = 0
        Try
            For r = 0 To dgPAG.RowCount - 1
                ' Column index 4 of the grid is set to 1 for every visible row.
                dgPAG.Item(4, r).Value = 1
            Next

            If bXMLFormat = True Then
                Dim dt As DataTable = dtPackingList(PackingListIndex)
                For r = 0 To dt.Rows.Count - 1
                    ' Sets Extract on every row of the current packing-list table, so every
                    ' loader's Extract test passes for these rows.
                    dt.Rows(r).Item("Extract") = True
                Next
                dt = Nothing
            Else
                With rsPackingList
                    ' No filter is set here, so the loop walks every record and sets Extract True
                    ' on each one.
                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If
                    Do While Not .EOF
                        ' Nothing compared with an integer means 0, so the loop stops if the
                        ' recordset has no records.
                        If Not .RecordCount = Nothing Then
                            .Fields("Extract").Value = True
                            .MoveNext()
                        Else
                            Exit Do
                        End If
                    Loop
                End With
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

#End Region


End Class
