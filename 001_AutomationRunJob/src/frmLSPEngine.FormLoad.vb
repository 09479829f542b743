' Sets up the run-status grid, clears the working folders and then starts either a batch run or a
' single-job run when the form loads. The first row of Data.dvSystemDefaults supplies every folder
' path and the ContinuousJobId flag, and bBatch picks the path. For a batch, the job GUIDs in
' sBatchList.GenStrings drive the creation of a dated batch folder with one subfolder per job
' before BatchProcessing takes over. For a single job, the job's existing G-code folder tree is
' emptied and deleted before SingleProcessing runs. The form height is set last, from a stored
' setting.
Imports System.IO
Partial Public Class frmLSPEngine

#Region "QueueControlSystem"

    ''' <summary>
    ''' Everything runs inside an outer Try, so any exception not handled locally reaches
    ''' ErrorWrapper. IOExceptions raised while deleting files are caught closer in, and those
    ''' handlers close the form.
    ''' </summary>
    Private Sub frmLSPEngine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The grid gets one fixed-width column with no sorting, no row headers, 20-pixel rows,
            ' no new-row line and no cell borders.
            With dgEntries
                Dim entry As New DataGridViewTextBoxColumn()
                With entry
                    .HeaderText = "Status Entry"
                    .Name = "Entry"
                    .Width = 635
                    .ValueType = GetType(Integer)
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                .RowHeadersVisible = False
                .RowTemplate.Height = 20
                .Columns.Add(entry)
                .AllowUserToAddRows = False
                .AdvancedCellBorderStyle.All = DataGridViewAdvancedCellBorderStyle.None
            End With
            ' These flags and a fresh PostProcess object are set before any processing starts, so
            ' nothing from an earlier run carries into this one.
            bBatchJobDone = False
            PostProcess = New clsPostProcessing()
            bCutMade = True

            ' When continuous job ids are on, the id is read from consheet.dat in the static
            ' queue. Any failure here, such as a missing file or text that won't convert, is
            ' swallowed, and lngContinuousJobId keeps whatever value it already had.
            If CBool(Data.dvSystemDefaults.Item(0)("ContinuousJobId")) Then
                'get the current job id from the file stored in the default queue folder
                Try
                    Using ConsheetReader As New StreamReader(Data.dvSystemDefaults.Item(0)("DefaultStaticQueue").ToString & "\consheet.dat")
                        ' Only the first line of the file is read. The string is converted
                        ' implicitly on assignment.
                        lngContinuousJobId = ConsheetReader.ReadLine
                    End Using
                Catch ex As Exception
                End Try
            End If

            'For batch runs, we want to "Reset" the static queue, except for the
            'CONSHEETS.DAT file, which keeps track of our "Continuous" Job (BoxPart) IDs
            If bBatch Then
                ' sFile is declared outside the loops so the Catch below can put the last file it
                ' reached into the message.
                Dim sFile As String
                Try
                    'Delete all files in the Static Queue
                    For Each sFile In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults(0)("DefaultStaticQueue"))
                        ' The path is upper-cased before the name is taken, so the match against
                        ' CONSHEET.DAT does not depend on case.
                        If modStartUp.Utilities.GetPartNameFromPath(sFile.ToUpper) = "CONSHEET.DAT" Then
                            ' The id file is kept only while continuous ids are enabled. Otherwise
                            ' it is deleted along with everything else in the static queue.
                            If Not Data.dvSystemDefaults.Item(0)("ContinuousJobId") Then
                                My.Computer.FileSystem.DeleteFile(sFile)
                            End If
                        Else
                            My.Computer.FileSystem.DeleteFile(sFile)
                        End If
                    Next

                    'Delete all files in the .Out folder
                    For Each sFile In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults(0)("DefaultOutQueue"))
                        ' Every file in the out queue is removed, with no exceptions.
                        My.Computer.FileSystem.DeleteFile(sFile)
                    Next

                Catch ex As System.IO.IOException
                    ' An IOException stops the cleanup part-way. The user is told, the form
                    ' closes, and the sub exits before any batch folders are made. Other exception
                    ' types go to the outer handler instead.
                    MessageBox.Show("An error occurred while attempting to delete " & sFile & "." & vbCrLf & vbCrLf & _
                        "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                    Exit Sub
                End Try
                ' Shows the elapsed-time labels and starts the timer with a one-second interval.
                Me.lblBatchElapsedTimeLabel.Visible = True
                Me.lblBatchTime.Visible = True
                Me.tmBatchElapsedTime.Interval = 1000
                Me.tmBatchElapsedTime.Enabled = True


                'First, create the batch folder for all the G-code
                Dim sNowDate As String = Now.Date.ToShortDateString()
                ' The hour, minute and second parts are not zero-padded, so 9:05:07 becomes
                ' "9-5-7".
                Dim sNowTime As String = CStr(Now.TimeOfDay.Hours) & "-" & CStr(Now.TimeOfDay.Minutes) & "-" & CStr(Now.TimeOfDay.Seconds)
                ' Slashes in the short date are replaced so the folder name holds no path
                ' separators.
                sNowDate = Replace(sNowDate, "/", "-")
                sNowTime = Replace(sNowTime, ":", "-")
                sNowTime = Replace(sNowTime, " ", "")
                ' Two batch starts within the same second produce the same name. The Else branch
                ' below covers that case.
                sBatchFolderName = "Batch_" & sNowDate & "_" & sNowTime

                If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName)) = False Then
                    My.Computer.FileSystem.CreateDirectory(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName))
                Else
                    ' An existing folder with the same name is deleted with all its contents. It
                    ' is recreated only after a second existence check, once DoEvents has let
                    ' pending messages run.
                    My.Computer.FileSystem.DeleteDirectory(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sBatchFolderName), Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Application.DoEvents()
                    If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sBatchFolderName)) = False Then
                        My.Computer.FileSystem.CreateDirectory(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sBatchFolderName))
                    End If
                End If

                ' Labels and WMF subfolders are made under the batch folder, and their paths are
                ' stored for later use.
                sLabelFolder = CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\Labels")
                My.Computer.FileSystem.CreateDirectory(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\Labels"))
                My.Computer.FileSystem.CreateDirectory(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\WMF"))
                sBatchWMFFolder = CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\WMF")
                sLabelFile = CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\Labels\Labels.txt")
                Dim swLabels As StreamWriter
                ' Opening with append set to False creates or truncates Labels.txt. Closing it at
                ' once leaves an empty file ready for the run.
                swLabels = New StreamWriter(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\Labels\Labels.txt"), False)
                swLabels.Close()


                'Second, create the a folder for each job's G-code
                Dim nCount As Integer
                ' The loop is 1-based over GenStrings rows, so row nCount-1 holds the GUID. Each
                ' pass filters dvJobRecords to that GUID and makes a folder named after the first
                ' match's JobName. A GUID with no matching record makes dvJobRecords(0) throw into
                ' the outer handler. After the loop, the view stays filtered to the last job.
                For nCount = 1 To sBatchList.GenStrings.Rows.Count
                    Data.dvJobRecords.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(nCount - 1)("String") & "'"
                    My.Computer.FileSystem.CreateDirectory(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sBatchFolderName & "\" & Data.dvJobRecords(0)("JobName")))
                Next

                ''''Next Make Sure The Data View is Pointed To the First Record
                ''''And set the "Job Count" Field

                nCurrentJob = 1
                ' With three GUIDs, txtCount reads "Job 1 of 3".
                nJobCount = sBatchList.GenStrings.Rows.Count
                Me.lstEntries.Items.Clear()

                AddItemToLstEntries("This is the start of a Batch run", Color.Black)
                lstEntries.Items.Add("This is the start of a Batch run")
                AddItemToLstEntries("This Run has " & CStr(nJobCount) & " Jobs in it", Color.Black)
                lstEntries.Items.Add("This Run has " & CStr(nJobCount) & " Jobs in it.")
                Me.txtCount.Visible = True
                Me.txtCount.Text = "Job " & CStr(nCurrentJob) & " of " & CStr(nJobCount)
                ' JobList starts as an empty Collection before BatchProcessing takes over the run.
                JobList = New Collection
                BatchProcessing()
            Else
                ' The single-job path runs the same static-queue and out-queue cleanup, with the
                ' same close-and-exit on an IOException.
                Dim sFile As String
                'Delete all files in the Static Queue
                Try
                    For Each sFile In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults(0)("DefaultStaticQueue"))
                        If modStartUp.Utilities.GetPartNameFromPath(sFile.ToUpper) = "CONSHEET.DAT" Then
                            If Not Data.dvSystemDefaults.Item(0)("ContinuousJobId") Then
                                My.Computer.FileSystem.DeleteFile(sFile)
                            End If
                        Else
                            My.Computer.FileSystem.DeleteFile(sFile)
                        End If
                    Next

                    'Delete all files in the .Out folder
                    For Each sFile In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults(0)("DefaultOutQueue"))
                        My.Computer.FileSystem.DeleteFile(sFile)
                    Next
                Catch ex As System.IO.IOException
                    MessageBox.Show("An error occurred while attempting to delete " & sFile & "." & vbCrLf & vbCrLf & _
                        "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                    Exit Sub
                End Try

                Try
                    ' The job name comes from the first record of dvJobRecords as it stands, so
                    ' the view must already be on the job being run.
                    sJobName = Data.dvJobRecords(0)("JobName")
                    '+++//do only if you are doing anest processing
                    If Not bIsTouchAndCut Then
                        ' In this branch the folder is named after the job alone. Files in each
                        ' known subfolder are deleted one by one first. DeleteDirectory then
                        ' removes the whole tree, including anything not listed here.
                        sFolderJobName = sJobName
                        If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName)) = True Then

                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\Misc")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\Misc"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\Labels")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\Labels"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If

                            My.Computer.FileSystem.DeleteDirectory(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName), Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If
                        ' This branch passes an empty third argument to SingleProcessing. The
                        ' other branch passes sPartGUID.
                        SingleProcessing(Data.dvJobRecords(0)("JobName"), "Single Job", "")
                    Else
                        ' Here the folder name is the job name, an underscore, and the AllTrim
                        ' result of the same JobName. Cleanup then follows the same pattern as the
                        ' branch above.
                        sFolderJobName = sJobName & "_" & modStartUp.Utilities.AllTrim(Data.dvJobRecords(0)("JobName"), False)
                        If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName)) = True Then

                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\Misc")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\Misc"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\Labels")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\Labels"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If
                            If My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs")) = True Then
                                For Each sFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs"))
                                    My.Computer.FileSystem.DeleteFile(sFile)
                                Next
                            End If

                            My.Computer.FileSystem.DeleteDirectory(CStr(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & sFolderJobName), Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If
                        ' SingleProcessing starts only after the old folder tree is gone, so this
                        ' run's output cannot mix with earlier files.
                        SingleProcessing(Data.dvJobRecords(0)("JobName"), "Single Job", sPartGUID)
                    End If

                Catch ie As IOException
                    ' This message names the folder rather than a single file. There is no Exit
                    ' Sub after Close, so control still reaches the form-height code below.
                    MessageBox.Show("An error occurred while attempting to delete folder " & Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName & _
                        " because a file in the folder is opened." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that " & _
                        "has a file open related to an Automation job, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End Try

            End If

            'Set the size of the form and hide the trace window layer if necessary
            Dim sShowTraceWindow As String = GetSetting("Mac2Code", "AcadSettings", "ViewTraceWindow")
            If sShowTraceWindow = "1" Then
                Me.Height = 601
            Else
                Me.Height = 455
            End If

        Catch ex As Exception
            ' The message, stack trace and full exception text all go to ErrorWrapper. The form
            ' stays open unless one of the inner handlers has already closed it.
            modStartUp.ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

End Class
