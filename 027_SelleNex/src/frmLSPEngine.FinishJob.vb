' Finishes a job once the nesting engine has written its output queue. It logs completion,
' rebuilds the job's code folder under the G-code folder, and can copy the engine's task and part
' files written since the run began. It sends NC programs that fail the G-code scan to
' Failed_GCodeScan and moves everything else from the queue into the code folder. It then reads
' scrap, writes the log, builds reports, sorts the folder with OrganizeCodeFolderFiles, places
' labels, and packs a sorting-station archive. State passes through form fields (bBatch,
' sFolderJobName, sJobName, tStartTime, sLogEntry) and the shared Data views, whose row 0 is the
' current job.
Imports System.IO
Imports Microsoft.Win32
Imports rcNCScan
Imports rcZip

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' psJobGUID is used only for the log entries; every other job setting is read from row 0 of
    ''' Data.dvJobRecords. Any exception ends the method in the outer Catch, so every step after the
    ''' failing one is skipped.
    ''' </summary>
    Private Sub FinishJob(ByVal psJobGUID As String)
        Try
            Dim sImportedImagePath As String
            Dim sSchedTempFile As String
            Dim sPscFile As String

            ' The trailing backslash lets a bare file name be appended directly. The batch step
            ' below copies images named by each WMFFile's NestName from this folder.
            sImportedImagePath = modStartUp.Data.dvSystemDefaults(0).Item("RcimLoc") & "\Automation\wmffiles\"

            ' A batch run tags the message with the job's position, for example "Job 2 of 5 has
            ' completed". Each message goes to the status box, the colored entry list, lstEntries
            ' and the running sLogEntry, which is written to the job log further down.
            If bBatch = True Then
                UpdateStatusBox("Batch Job " & nCurrentJob & " complete.")
                AddItemToLstEntries("Job " & nCurrentJob & " of " & nJobCount & " has completed", Drawing.Color.Black)
                lstEntries.Items.Add("Job " & nCurrentJob & " of " & nJobCount & " has completed")
                sLogEntry = sLogEntry & "Job " & nCurrentJob & " of " & nJobCount & " has completed" & vbNewLine
            Else
                UpdateStatusBox("Job has completed")
                AddItemToLstEntries("Job has completed", Drawing.Color.Black)
                lstEntries.Items.Add("Job has completed")
                sLogEntry = sLogEntry & "Job has completed" & vbNewLine
            End If

            ' A single job stops the duration timer here. In a batch with jobs still in
            ' sBatchList, the timer is restarted at one-second ticks so it keeps running into the
            ' next job.
            If bBatch = False Then
                tmDuration.Enabled = False
            Else
                If sBatchList.GenStrings.Rows.Count > 0 Then
                    tmDuration.Interval = 1000
                    tmDuration.Start()
                End If
            End If

            ' In a batch, every job's code folder sits under the batch folder, so the path becomes
            ' GCodeFileDir\sBatchFolderName\sJobName.
            If bBatch = True Then
                sFolderJobName = sBatchFolderName & "\" & sJobName
            End If

            AddItemToLstEntries("Creating Code Folder... (this may take a few minutes)", Drawing.Color.Black)
            UpdateStatusBox("Creating Code Folder")

            ' The G-code root is created first so the job folder beneath it can be made.
            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("GCodeFileDir")) = False Then
                My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\")
            End If

            ' An existing job folder is deleted with all its contents and made again, so a rerun
            ' never mixes with earlier output. The second existence check recreates the folder
            ' after the delete.
            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName) = False Then
                My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName)
                Application.DoEvents()
            Else
                My.Computer.FileSystem.DeleteDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Application.DoEvents()
                If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName) = False Then
                    My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName)
                End If
            End If

            ' The schedule file in the output queue is the path handed to the G-code scan below,
            ' so the scan must run before the queue is emptied.
            sSchedTempFile = Data.dvSystemDefaults(0).Item("DefaultOutQueue") & "\schedule_file.sch"

            ' Runs only when the job asks to save nest files. Task files are kept when their last
            ' write time is at or after tStartTime, which leaves out files from earlier runs. The
            ' engine's folder is read from the current user's registry.
            If Data.dvJobRecords(0).Item("SaveAnestParts") = True Then
                UpdateStatusBox("Copying AutoNest Parts and Tasks")

                My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks")

                Dim anestTaskFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Registry.GetValue("HKEY_CURRENT_USER\Software\NC Microproducts\NC Polaris\8.4\Nesting", "anestLocation", "") & "\task")

                For Each foundFile As String In anestTaskFiles
                    If My.Computer.FileSystem.GetFileInfo(foundFile).LastWriteTime >= tStartTime Then
                        My.Computer.FileSystem.CopyFile(foundFile, Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks\" & Path.GetFileName(foundFile))

                    End If
                Next

                ' Part files are filtered by creation time rather than by write time, and the file
                ' named 1x1 (in any letter case) is never copied.
                My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts")

                tEndTime = Now
                Dim anestPartFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Registry.GetValue("HKEY_CURRENT_USER\Software\NC Microproducts\NC Polaris\8.4\Nesting", "anestLocation", "") & "\parts")

                For Each foundFile As String In anestPartFiles
                    If Path.GetFileNameWithoutExtension(foundFile).ToLower <> "1x1" Then
                        Dim fiPartFile As FileInfo
                        fiPartFile = New FileInfo(foundFile)
                        If fiPartFile.CreationTime >= tStartTime Then
                            My.Computer.FileSystem.CopyFile(foundFile, Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts\" & Path.GetFileName(foundFile))
                        End If
                    End If
                Next
                Application.DoEvents()

                'Just do this if we are NOT TnC
                If bIsTouchAndCut = False Then
                    ' Runs only inside the save branch, and only when the job is not
                    ' touch-and-cut.
                    ProcessNestedShapeDoneFiles()
                End If
            End If

            ' Dir returns the first .psc name, or "" when there is none. Only in the first case is
            ' the queue walked, deleting every file whose uppercased extension is .PSC, so none of
            ' them reach the code folder in the sweep below.
            sPscFile = (Dir(Data.dvSystemDefaults(0).Item("DefaultOutQueue") & "\*.psc", FileAttribute.Normal))


            If sPscFile <> "" Then
                Dim fiQueueFile As FileInfo
                Dim sFile As String
                For Each sFile In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults(0).Item("DefaultOutQueue"))
                    fiQueueFile = My.Computer.FileSystem.GetFileInfo(sFile)
                    If UCase(fiQueueFile.Extension) = ".PSC" Then
                        My.Computer.FileSystem.DeleteFile(sFile)
                    End If
                Next
            End If

            Application.DoEvents()

            ' Both label scratch files are removed from the queue so the sweep below does not
            ' carry them into the code folder.
            If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("DefaultOutQueue") & "\label_b.txt") = True Then
                My.Computer.FileSystem.DeleteFile(Data.dvSystemDefaults(0).Item("DefaultOutQueue") & "\label_b.txt")
            End If

            If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("DefaultOutQueue") & "\label_m.txt") = True Then
                My.Computer.FileSystem.DeleteFile(Data.dvSystemDefaults(0).Item("DefaultOutQueue") & "\label_m.txt")
            End If

            UpdateStatusBox("Moving Files to the Code Folder")

            Dim SplitGCodeFilePath() As String
            Dim s_NCCodeFile As String
            'Perform a quick G-Code scan
            If LoadScanParms(sActivePost) = True Then
                If ScanParms.bEnableScan = True Then
                    Dim locLimitEvents As New rcNCScan.clsLimitEvents
                    locLimitEvents = NCScan.ProcessNCCodeFiles(sSchedTempFile, ScanParms, sJobName)

                    For Each locLimitEvent As clsLimitEvent In locLimitEvents
                        LimitEvents.ShortAdd(locLimitEvent, "")

                        If My.Computer.FileSystem.FileExists(locLimitEvent.NCCodeFile) = True Then
                            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Failed_GCodeScan") = False Then
                                My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Failed_GCodeScan")
                            End If
                            SplitGCodeFilePath = locLimitEvent.NCCodeFile.Split("\")
                            My.Computer.FileSystem.MoveFile(locLimitEvent.NCCodeFile, Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Failed_GCodeScan\" & SplitGCodeFilePath(SplitGCodeFilePath.Length - 1))
                        End If
                    Next
                    If locLimitEvents.Count = 0 Then
                    End If
                End If
            End If

            ' Every file left in the queue moves into the job folder under its bare name, taken
            ' after splitting on either slash. The only exception is schedule_filec.sch, which is
            ' deleted instead.
            For Each s_NCCodeFile In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults(0).Item("DefaultOutQueue"))
                SplitGCodeFilePath = s_NCCodeFile.Split("\"c, "/"c)
                If SplitGCodeFilePath(SplitGCodeFilePath.Length - 1) = "schedule_filec.sch" Then
                    My.Computer.FileSystem.DeleteFile(s_NCCodeFile)
                Else
                    My.Computer.FileSystem.MoveFile(s_NCCodeFile, Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\" & SplitGCodeFilePath(SplitGCodeFilePath.Length - 1))
                End If
            Next

            Application.DoEvents()

            ' When the lpd file exists in the ZALNENIXPath folder, it and three files from that
            ' folder's Bin subfolder are copied into the code folder, overwriting any copies
            ' already there.
            If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\JalreMex.lpd") = True Then
                'Copies from the zalnenix code folder up to the gcode folder location
                My.Computer.FileSystem.CopyFile(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\JalreMex.lpd", Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\JalreMex.lpd", True)
                My.Computer.FileSystem.CopyFile(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Bin\Label.dbf", Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Label.dbf", True)
                My.Computer.FileSystem.CopyFile(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Bin\JalreMex.zdp", Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\JalreMex.zdp", True)
                My.Computer.FileSystem.CopyFile(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Bin\JalreMex.zdl", Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\JalreMex.zdl", True)
            End If

            Application.DoEvents()

            UpdateStatusBox("Processing Scrap")

            ' Scrap is read from the .sym files while they still sit in the code folder;
            ' OrganizeCodeFolderFiles later moves them into Misc, so this call must come first.
            PostProcess.ReadSYMfiles(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName)

            ' The label generator is started on the code folder only when label.txt is present
            ' there.
            If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\label.txt") = True Then
                StartProcess("C:\JalreMex\rcLabelGen.exe", Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName, True)
            End If

            ' A batch logs only the accumulated sLogEntry, under psJobGUID with type 3 and today's
            ' date. A single job also logs a success line with the elapsed time from lblDuration
            ' under the current job row. Clearing sLogEntry afterward keeps the next batch job's
            ' log separate.
            If bBatch = True Then
                Data.NewLogEntry(sJobGUID, 3, Now.Date.ToShortDateString, sLogEntry)
                Application.DoEvents()
            Else
                Data.NewLogEntry(Data.dvJobRecords(0).Item("JobGUID"), 3, Now.Date.ToShortDateString, "Job " & sJobName & " Completed Successfully. Elapsed time: " & lblDuration.Text)
                Data.NewLogEntry(sJobGUID, 3, Now.Date.ToShortDateString, sLogEntry)
            End If
            sLogEntry = ""


            ' Reports are produced only when PrintJobReports is set. The material-usage processor
            ' runs unless TiaraSS is set; under TiaraSS, single jobs still use it while batch jobs
            ' use the TiaraSS processor. Both write into the code folder.
            If Data.dvJobRecords(0).Item("PrintJobReports") Then
                UpdateStatusBox("Processing Printed Reports and Labels")
                If TiaraSS = False Then
                    ReportProcessor.ProcessMatUsageReportInformation(bBatch, bBatchJobDone, Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName, sJobName, TiaraMatReport)
                Else
                    If bBatch = False Then
                        ReportProcessor.ProcessMatUsageReportInformation(bBatch, bBatchJobDone, Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName, sJobName, TiaraMatReport)
                    Else
                        ReportProcessor.ProcessTiaraMatUsageReportInformation(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName, sJobName, TiaraMatReport)
                    End If
                End If

            End If

            ' In a batch, each WMFFile whose NestName image exists is copied, with overwrite, back
            ' into its WMFFolderName under its OriginalName.
            If bBatch = True Then
                'Check to be sure the file exists.
                For Each WMFFile In WMFFileList.mCol
                    If My.Computer.FileSystem.FileExists(sImportedImagePath & WMFFile.NestName) Then
                        My.Computer.FileSystem.CopyFile(sImportedImagePath & WMFFile.NestName, WMFFile.WMFFolderName & "\" & WMFFile.OriginalName, True)
                    End If
                Next
            End If

            ' When SecondShiftName is "Tiara" and sLabelFile exists, it is merged with the code
            ' folder's label.txt.
            If Data.dvJobRecords(0).Item("SecondShiftName") = "Tiara" Then
                If My.Computer.FileSystem.FileExists(sLabelFile) = True Then
                    MergeLabels(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\label.txt", sLabelFile)
                End If
                If bBatchJobDone = True Then
                End If
            End If

            ' The scan parameters are loaded again only to report the result. Each axis whose
            ' check flag is non-zero is reported as scanned, and the others as not scanned. If the
            ' parameters fail to load or scanning is off, all three axes are reported as not
            ' scanned.
            If LoadScanParms(sActivePost) = True Then
                If ScanParms.bEnableScan = True Then
                    If ScanParms.bCheckX <> 0 Then
                        AddItemToLstEntries("Scanning X-axis code...", Drawing.Color.Black)
                        AddItemToLstEntries("G-Code: X-axis was scanned using the limits entered in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                        lstEntries.Items.Add("G-Code: X-axis was scanned using the limits entered in Tools -> Automatic G-Code Scanner")
                    Else
                        AddItemToLstEntries("G-Code: X-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                        lstEntries.Items.Add("G-Code: X-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                    End If

                    If ScanParms.bCheckY <> 0 Then
                        AddItemToLstEntries("Scanning Y-axis code...", Drawing.Color.Black)
                        AddItemToLstEntries("G-Code: Y-axis was scanned using the limits entered in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                        lstEntries.Items.Add("G-Code: Y-axis was scanned using the limits entered in Tools -> Automatic G-Code Scanner")
                    Else
                        AddItemToLstEntries("G-Code: Y-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                        lstEntries.Items.Add("G-Code: Y-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                    End If

                    If ScanParms.bCheckZ <> 0 Then
                        AddItemToLstEntries("Scanning Z-axis code...", Drawing.Color.Black)
                        AddItemToLstEntries("G-Code: Z-axis was scanned using the limits entered in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                        lstEntries.Items.Add("G-Code: Z-axis was scanned using the limits entered in Tools -> Automatic G-Code Scanner")
                    Else
                        AddItemToLstEntries("G-Code: Z-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                        lstEntries.Items.Add("G-Code: Z-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                    End If
                Else
                    AddItemToLstEntries("G-Code: X-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                    AddItemToLstEntries("G-Code: Y-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                    AddItemToLstEntries("G-Code: Z-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                    lstEntries.Items.Add("G-Code: X-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                    lstEntries.Items.Add("G-Code: Y-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                    lstEntries.Items.Add("G-Code: Z-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                End If
            Else
                AddItemToLstEntries("G-Code: X-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                AddItemToLstEntries("G-Code: Y-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                AddItemToLstEntries("G-Code: Z-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner", Drawing.Color.Blue)
                lstEntries.Items.Add("G-Code: X-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                lstEntries.Items.Add("G-Code: Y-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
                lstEntries.Items.Add("G-Code: Z-axis was NOT scanned.  If this is incorrect, verify the settings in Tools -> Automatic G-Code Scanner")
            End If



            ' Both paths call FinalProcessing. In a batch with jobs left, OK and the results
            ' button stay disabled and tmBatchTimer is set to 12000 ms (12 s) to start the next
            ' job. An empty list ends the batch by clearing bBatch, which lets the block at the
            ' end re-enable the buttons.
            If bBatch = True Then
                FinalProcessing()
                btnOk.Enabled = False
                btnOpenResultsFolder.Enabled = False
                If sBatchList.GenStrings.Rows.Count > 0 Then
                    AddItemToLstEntries("Started Batch Timer for next Job in batch. 12 seconds till fire.", Drawing.Color.Blue)
                    lstEntries.Items.Add("Started Batch Timer for next Job in batch. 12 seconds till fire.")
                    tmBatchTimer.Interval = 12000
                    tmBatchTimer.Start()
                Else
                    bBatch = False
                End If
            Else
                FinalProcessing()
            End If
            UpdateStatusBox("BlockWash completed")
            ' Sorting runs after scrap reading and reports, so it moves finished .sym and .pdf
            ' files rather than files still needed.
            OrganizeCodeFolderFiles((Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName))

            ' Labels are placed using the previous continuous job id and the SubfolderLabels
            ' setting. The check below then looks for label.txt in Labels\ or in the code folder
            ' itself, following the same setting.
            PostProcess.CreateLabelFile(lngContinuousJobId - 1, (Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName), Data.dvSystemDefaults(0).Item("SubfolderLabels"))

            Dim processSSLabels As Boolean
            processSSLabels = False
            If Data.dvSystemDefaults(0).Item("SubfolderLabels") Then
                If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Labels\label.txt") = True Then
                    processSSLabels = True
                End If
            Else
                If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\label.txt") = True Then
                    processSSLabels = True
                End If
            End If

            'If there's a label, process it for Sorting Station
            If processSSLabels = True Then
                ' label.ilbl is written beside label.txt. Its lines are the task folder, the part
                ' folder and the label path under the fixed station root, then the material code
                ' string, the count of cut parts, the RepeatedLayout flag and the WMFFile setting.
                Dim sFilename As String
                Dim sLabelFileLine() As String
                Dim sMaterialString, sLastMaterialCode As String
                Dim nNumOfCutParts As Integer

                sLastMaterialCode = ""
                nNumOfCutParts = 0
                sMaterialString = ""


                'Read the label.txt file
                Dim swOutputFile As System.IO.StreamWriter

                If Data.dvSystemDefaults(0).Item("SubfolderLabels") Then
                    sFilename = Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Labels\label.txt"

                    swOutputFile = New System.IO.StreamWriter((Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Labels\label.ilbl"), False)
                Else
                    sFilename = Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\label.txt"

                    swOutputFile = New System.IO.StreamWriter((Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\label.ilbl"), False)
                End If

                swOutputFile.WriteLine("C:\Program Files\Touch-n-Print\" & sFolderJobName & "\AnestTasks")
                swOutputFile.WriteLine("C:\Program Files\Touch-n-Print\" & sFolderJobName & "\AnestParts")

                ' Only the code-folder prefix is swapped. For example,
                ' GCodeFileDir\Job1\Labels\label.txt becomes the station root followed by
                ' \Job1\Labels\label.txt.
                swOutputFile.WriteLine(sFilename.Replace((Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName), "C:\Program Files\Touch-n-Print\" & sFolderJobName))

                Dim oStreamReader As System.IO.StreamReader
                oStreamReader = New System.IO.StreamReader(sFilename)

                ' Rows are counted only up to the "LABELS for SINGLE PARTS" header in the second
                ' field. Rows after it are ignored, and so are rows with fewer than six fields.
                Do While oStreamReader.EndOfStream = False
                    sLabelFileLine = oStreamReader.ReadLine().Split(",")
                    If sLabelFileLine.Length > 1 AndAlso sLabelFileLine(1) = "LABELS for SINGLE PARTS" Then
                        Exit Do
                    End If
                    ' A row whose first field starts with "*" is not counted. A row with an empty
                    ' first field throws in Substring and is skipped by the empty Catch.
                    If sLabelFileLine.Length > 5 AndAlso sLabelFileLine(5) <> "" Then

                        Try
                            If sLabelFileLine(0).Substring(0, 1) <> "*" Then
                                nNumOfCutParts = nNumOfCutParts + 1

                                ' A material is looked up only when field six differs, after
                                ' trimming, from the previous counted row. "MATERIAL# " is removed
                                ' before matching MatDesc. For rows A, A, B, A the string becomes
                                ' cA=cB=cA, so a material that returns adds its code again. An
                                ' unmatched material adds nothing but still becomes the last code.
                                If sLabelFileLine(5).Trim() <> sLastMaterialCode.Trim() Then
                                    sLastMaterialCode = sLabelFileLine(5)
                                    Data.dvMaterials.RowFilter = "MatDesc = '" & sLastMaterialCode.Replace("MATERIAL# ", "").Replace("'", "''") & "'"
                                    If Data.dvMaterials.Count > 0 Then
                                        If sMaterialString = "" Then
                                            sMaterialString = Data.dvMaterials(0).Item("MatCode").ToString.Trim
                                        Else
                                            sMaterialString = sMaterialString & "=" & Data.dvMaterials(0).Item("MatCode").ToString.Trim
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Loop

                oStreamReader.Close()

                'Write out the counts.
                swOutputFile.WriteLine(sMaterialString)
                swOutputFile.WriteLine(nNumOfCutParts)

                swOutputFile.WriteLine(Data.dvJobRecords(0).Item("RepeatedLayout"))
                swOutputFile.WriteLine(Data.dvSystemDefaults(0).Item("WMFFile"))

                swOutputFile.Close()

                ' The shared materials view was left filtered on the last material looked up, so
                ' the filter is cleared here.
                Data.dvMaterials.RowFilter = ""

                Dim sTempFolder As String
                ' A temporary folder named for the job is made under sTempFolderLocation, and the
                ' configuration file from the fixed automation bin folder is copied into it.
                sTempFolder = sTempFolderLocation & sFolderJobName
                My.Computer.FileSystem.CreateDirectory(sTempFolder)
                'Move this file to the Config File Area of Scan Top
                My.Computer.FileSystem.CopyFile("C:\JalreMex\Automation\bin\jalremex.lwl", sTempFolder & "\jalremex.lwl")

                'Create Sorting Station Files Here before adding everything to the archive
                Dim oZipFile As ZipFile
                ' The .tnp archive is created in Labels\ or in the code folder itself, following
                ' SubfolderLabels, so it sits beside label.ilbl.
                If Data.dvSystemDefaults(0).Item("SubfolderLabels") Then
                    oZipFile = New ZipFile(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Labels\" & sFolderJobName & ".tnp", True, True)
                Else
                    oZipFile = New ZipFile(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\" & sFolderJobName & ".tnp", True, True)
                End If
                Try

                ' The whole code folder is copied into the temporary folder with overwrite, and
                ' every archive entry below is taken from this copy.
                My.Computer.FileSystem.CopyDirectory(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName, sTempFolder, True)

                'Add the anest task files to the .tnp file
                Dim sTaskFile As String
                If My.Computer.FileSystem.DirectoryExists(sTempFolder & "\AnestTasks") Then
                For Each sTaskFile In My.Computer.FileSystem.GetFiles(sTempFolder & "\AnestTasks")
                    oZipFile.Add(sTaskFile, True)
                Next
                End If

                ' This sets the shared dvPartRecords filter to the current job and leaves it set
                ' afterward. Each part contributes the .vec file named by its PassedPartName when
                ' that file exists.
                Data.dvPartRecords.RowFilter = "JobGUID = '" & Data.dvJobRecords(0).Item("JobGUID") & "'"
                Dim nPartRow As Integer
                For nPartRow = 0 To Data.dvPartRecords.Count - 1
                    If My.Computer.FileSystem.FileExists(sTempFolder & "\AnestParts\" & Data.dvPartRecords(nPartRow).Item("PassedPartName") & ".vec") Then
                        oZipFile.Add(sTempFolder & "\AnestParts\" & Data.dvPartRecords(nPartRow).Item("PassedPartName") & ".vec", True)
                    End If
                Next

                ' Each part's image named by its PassedPartName is copied from the fixed image
                ' folder into the temporary wmffiles folder, then added from there.
                For nPartRow = 0 To Data.dvPartRecords.Count - 1
                    If My.Computer.FileSystem.FileExists("C:\JalreMex\Automation\wmffiles\" & Data.dvPartRecords(nPartRow).Item("PassedPartName") & ".wmf") Then
                        My.Computer.FileSystem.CopyFile("C:\JalreMex\Automation\wmffiles\" & Data.dvPartRecords(nPartRow).Item("PassedPartName") & ".wmf", sTempFolder & "\wmffiles\" & Data.dvPartRecords(nPartRow).Item("PassedPartName") & ".wmf")
                        oZipFile.Add(sTempFolder & "\wmffiles\" & Data.dvPartRecords(nPartRow).Item("PassedPartName") & ".wmf", True)
                    End If

                Next
                ' The label files are taken from Labels\ or from the folder root, following the
                ' same SubfolderLabels setting used when they were written.
                oZipFile.Add(sTempFolder & "\jalremex.lwl", True)
                If Data.dvSystemDefaults(0).Item("SubfolderLabels") Then
                    oZipFile.Add(sTempFolder & "\Labels\label.ilbl", True)
                    oZipFile.Add(sTempFolder & "\Labels\label.txt", True)
                Else
                    oZipFile.Add(sTempFolder & "\label.ilbl", True)
                    oZipFile.Add(sTempFolder & "\label.txt", True)
                End If

                Finally
                    ' The Finally block closes the archive even when an Add fails. The exception
                    ' still reaches the outer Catch, which skips deleting the temporary folder.
                    oZipFile.Close()
                End Try

                'Delete the temporary folder after processing
                My.Computer.FileSystem.DeleteDirectory(sTempFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)

            End If

            ' Runs for a single job, and for the last job of a batch because bBatch was cleared
            ' above. It re-enables the buttons, stops the duration timer and shows the end time,
            ' for example "3:07:45 PM".
            If bBatch = False Then
                btnOk.Enabled = True
                btnOpenResultsFolder.Enabled = True
                tmDuration.Enabled = False
                tEndTime = Now
                lblEndTime.Text = tEndTime.ToString("h:mm:ss tt")
            End If

        Catch ex As Exception
            ' Only Err.Description and the method name are passed on; the steps after the failure
            ' are not retried.
            modStartUp.ErrorWrapper(Err.Description, "\frmLSPEngine.vb:Line 0", "", "FinishJob")
        End Try

    End Sub
End Class
