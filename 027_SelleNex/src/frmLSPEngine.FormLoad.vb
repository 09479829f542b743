' Runs when the engine form loads. It lays out the status grid, resets run flags, and can read a
' continuous job id from consheet.dat. It then empties the static and out queues and prepares
' output folders under the configured GCodeFileDir. Finally it hands off to BatchProcessing or
' SingleProcessing. Batch mode builds a time-stamped batch folder holding Labels and WMF
' subfolders, an empty Labels.txt and one folder per job GUID listed in sBatchList.GenStrings.
' Single mode empties the files of an existing job folder, or of a job-plus-part folder for
' touch-and-cut parts, one subfolder at a time. Every setting is read from the first row of
' Data.dvSystemDefaults, and an IOException while deleting files shows a message and closes the
' form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.io
Imports System.Reflection
Imports System.Environment
Imports System.Threading
Imports System.Math
Imports ADODB
Imports Microsoft.Win32

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Load handler and the single entry point for a run. The processing call at its end depends on
    ''' the queues being emptied, the folders being prepared and the shared fields set, in that
    ''' order. Any exception that no inner handler catches is passed to ErrorWrapper instead of
    ''' escaping the Load event.
    ''' </summary>
    Private Sub frmLSPEngine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In automated runs the form is placed at a fixed screen position (500, 50). StartPosition
        ' must be Manual first, or the Left and Top values would be overridden by the default
        ' placement.
        If bAutomated Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Left = 500
            Me.Top = 50
        End If

        ' The Cancel button is shown only for automated runs and hidden for interactive ones.
        btnCancel.Visible = bAutomated

        ' The outer Try wraps the whole load. Any exception that the IOException handlers below do
        ' not catch ends up at ErrorWrapper, and the form height is then left unset.
        Try
            ' The status grid gets a single column that is 635 pixels wide. Row headers, the
            ' user-add row, sorting and cell borders are all turned off, so the grid reads as a
            ' plain list of status lines.
            With dgEntries
                Dim EntryColumn As New DataGridViewTextBoxColumn
                With EntryColumn
                    .HeaderText = "Status Entry"
                    .Name = "Entry"
                    .Width = 635
                    .ValueType = GetType(Integer)
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                .RowHeadersVisible = False
                .RowTemplate.Height = 20
                .Columns.Add(EntryColumn)
                .AllowUserToAddRows = False
                .AdvancedCellBorderStyle.All = DataGridViewAdvancedCellBorderStyle.None
            End With

            ' Run state is reset before either processing path starts, so batch and single runs
            ' begin from the same flag values.
            bBatchJobDone = False

            ' A new post-processing object is created on every load, so nothing carried over from
            ' a previous run is reused.
            PostProcess = New clsPostProcessing

            bCutMade = True

            ' The ContinuousJobId default is used directly as a condition. With Option Strict Off
            ' it is converted to Boolean at run time. The same test decides below whether
            ' consheet.dat survives the queue cleanup.
            If Data.dvSystemDefaults.Item(0).Item("ContinuousJobId") Then
                ' Reads the first line of consheet.dat in the static queue as a Long. If the file
                ' is missing or the line is not numeric, the empty Catch swallows the error and
                ' lngContinuousJobId keeps whatever value it already had.
                Try
                    Dim ConsheetReader As StreamReader
                    ConsheetReader = New StreamReader(Data.dvSystemDefaults.Item(0).Item("DefaultStaticQueue").ToString + "\consheet.dat")
                    ' Using disposes the reader after the single ReadLine, so the file is not held
                    ' open when the queue cleanup below tries to delete files.
                    Using ConsheetReader
                        lngContinuousJobId = CLng(ConsheetReader.ReadLine)
                    End Using
                Catch ex As Exception

                End Try
            End If

            ' Batch mode first. Both branches empty the same two queues before any output folders
            ' are touched.
            If bBatch = True Then
                '' Delete the file from the active and out queues
                Dim sActQueStr As String
                ' Static queue cleanup. Every file is deleted except consheet.dat, which is kept
                ' only while ContinuousJobId is on. The path is uppercased before the comparison,
                ' so the match with CONSHEET.DAT ignores case. Every file in the out queue is then
                ' deleted without exception.
                Try

                    For Each sActQueStr In My.Computer.FileSystem.GetFiles( _
                        Data.dvSystemDefaults.Item(0).Item("DefaultStaticQueue"))
                        If Utilities.GetPartNameFromPath(sActQueStr.ToUpper) = "CONSHEET.DAT" Then
                            If Not Data.dvSystemDefaults.Item(0).Item("ContinuousJobId") Then My.Computer.FileSystem.DeleteFile(sActQueStr)
                        Else
                            My.Computer.FileSystem.DeleteFile(sActQueStr)
                        End If
                    Next

                    For Each sActQueStr In My.Computer.FileSystem.GetFiles( _
                        Data.dvSystemDefaults.Item(0).Item("DefaultOutQueue"))
                        My.Computer.FileSystem.DeleteFile(sActQueStr)
                    Next

                Catch VBError As IOException
                    ' If a file is locked, sActQueStr still holds the path that failed, so the
                    ' message names that file. The form is closed and Load exits before any batch
                    ' folder is created.
                    MessageBox.Show("An error occurred while attempting to delete " + sActQueStr + "." + vbCrLf + vbCrLf + "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", _
                    MSGBOX_CAPTION, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
                    Me.Close()
                    Exit Sub
                End Try

                '' Should we start a new batch folder? Yes

                Dim sNowDate As String
                ' Builds the batch folder name from the current date and time. The short date
                ' string follows the current culture, and its slashes become dashes. The time
                ' parts are plain integers without zero padding, so 14:05:09 becomes 14-5-9. The
                ' Replace calls on sTime change nothing in that format.
                sNowDate = Now.Date.ToShortDateString

                Dim sTime As String
                sTime = CStr(Now.TimeOfDay.Hours) + "-" + CStr(Now.TimeOfDay.Minutes) + "-" + CStr(Now.TimeOfDay.Seconds)

                '' MM/DD/YYYY becomes MM-DD-YYYY then
                sNowDate = Replace(sNowDate, "/", "-")
                '' then HH:MM:SS becomes HH-MM-SS
                sTime = Replace(sTime, ":", "-")
                '' then remove all spaces
                sTime = Replace(sTime, " ", "")
                ' The resulting name has the form Batch_<date>_<H-M-S>, which is unique only to
                ' the second.
                sBatchFolderName = "Batch_" + sNowDate + "_" + sTime
                ' The batch folder is created under GCodeFileDir when it does not exist yet. If a
                ' folder with the same name already exists (two runs in the same second), it is
                ' deleted with all its contents and then recreated.
                If Not My.Computer.FileSystem.DirectoryExists( _
                       (CStr(Data.dvSystemDefaults.Item(0).Item( _
                       "GCodeFileDir") & "\" & sBatchFolderName))) Then
                    My.Computer.FileSystem.CreateDirectory(CStr( _
                    Data.dvSystemDefaults.Item(0).Item( _
                    "GCodeFileDir") & "\" & sBatchFolderName))
                Else
                    My.Computer.FileSystem.DeleteDirectory(CStr(Data.dvSystemDefaults.Item(0).Item( _
                    "GCodeFileDir") & "\" & sBatchFolderName), Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                    ' DoEvents lets pending messages run between the delete and the existence
                    ' check. The folder is recreated only if the check no longer finds it.
                    Application.DoEvents()
                    If Not My.Computer.FileSystem.DirectoryExists( _
                     (CStr(Data.dvSystemDefaults.Item(0).Item( _
                     "GCodeFileDir") & "\" & sBatchFolderName))) Then
                        My.Computer.FileSystem.CreateDirectory(CStr( _
                        Data.dvSystemDefaults.Item(0).Item( _
                        "GCodeFileDir") & "\" & sBatchFolderName))
                    End If
                End If
                ' sLabelFolder, sBatchWMFFolder and sLabelFile are shared fields that the batch
                ' processing code can use for output paths. CreateDirectory does nothing when the
                ' folder already exists.
                sLabelFolder = CStr(Data.dvSystemDefaults.Item(0).Item( _
                "GCodeFileDir") & "\" & sBatchFolderName & "\Labels")
                My.Computer.FileSystem.CreateDirectory(CStr( _
                Data.dvSystemDefaults.Item(0).Item( _
                "GCodeFileDir") & "\" & sBatchFolderName & "\Labels"))
                My.Computer.FileSystem.CreateDirectory(CStr( _
                Data.dvSystemDefaults.Item(0).Item( _
                "GCodeFileDir") & "\" & sBatchFolderName & "\WMF"))
                sBatchWMFFolder = CStr(Data.dvSystemDefaults.Item(0).Item( _
                "GCodeFileDir") & "\" & sBatchFolderName & "\WMF")
                sLabelFile = CStr(Data.dvSystemDefaults.Item(0).Item( _
                "GCodeFileDir") & "\" & sBatchFolderName & "\Labels\Labels.txt")
                ' Opening with append set to False creates Labels.txt, or truncates an existing
                ' one, to zero length. The writer is closed at once so later code can open the
                ' file itself.
                Dim labelwriter As New StreamWriter(CStr( _
                Data.dvSystemDefaults.Item(0).Item( _
                "GCodeFileDir") & "\" & sBatchFolderName & "\Labels\Labels.txt"), False)
                labelwriter.Close()


                ' Creates one folder per job in the batch, named after the job. Rows are indexed
                ' from zero, so i - 1 is used, and an empty list skips the loop entirely. For each
                ' GUID the RowFilter narrows dvJobRecords to that job. Item(0) is the first match,
                ' so a GUID with no job record throws and falls through to ErrorWrapper. The
                ' filter left on dvJobRecords after the loop is the one for the last job.
                For i As Integer = 1 To sBatchList.GenStrings.Rows.Count
                    'for each job in the batch

                    'get each job
                    Data.dvJobRecords.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(i - 1).Item("String") & "'"
                    '''add jobname
                    My.Computer.FileSystem.CreateDirectory(CStr(
                            Data.dvSystemDefaults.Item(0).Item( _
                            "GCodeFileDir") & "\" & sBatchFolderName & "\" & Data.dvJobRecords.Item(0).Item("JobName")))
                Next
                ' Job counters and the progress text start at "Job 1 of N". Each status message
                ' goes both to the grid through AddItemToLstEntries and to lstEntries.
                nCurrentJob = 1
                nJobCount = sBatchList.GenStrings.Rows.Count
                lstEntries.Items.Clear()
                AddItemToLstEntries("This is the start of a Batch run", Color.Black)
                lstEntries.Items.Add("This is the start of a Batch run")
                AddItemToLstEntries("This Run has " & CStr(nJobCount) & " Jobs in it", Color.Black)
                lstEntries.Items.Add("This Run has " & CStr(nJobCount) & " Jobs in it.")
                txtCount.Visible = True
                txtCount.Text = "Job " & CStr(nCurrentJob) & " of " & CStr(nJobCount)
                ' JobList is replaced with an empty Collection just before BatchProcessing runs,
                ' so the run starts with no jobs recorded from earlier loads.
                JobList = New Collection
                BatchProcessing()
            Else '' Single part Mode
                '' Delete the file from the active and out queues
                Dim sSourceFile As String
                ' Single mode performs the same cleanup of the static and out queues as batch
                ' mode. It keeps consheet.dat only while ContinuousJobId is on, and a locked file
                ' closes the form before any job folder is touched.
                Try

                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                        Data.dvSystemDefaults.Item(0).Item("DefaultStaticQueue"))
                        If Utilities.GetPartNameFromPath(sSourceFile.ToUpper) = "CONSHEET.DAT" Then
                            If Not Data.dvSystemDefaults.Item(0).Item("ContinuousJobId") Then My.Computer.FileSystem.DeleteFile(sSourceFile)
                        Else
                            My.Computer.FileSystem.DeleteFile(sSourceFile)
                        End If
                    Next

                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                        Data.dvSystemDefaults.Item(0).Item("DefaultOutQueue"))
                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                    Next

                Catch VBError As IOException
                    MessageBox.Show("An error occurred while attempting to delete " + sSourceFile + "." + vbCrLf + vbCrLf + "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", _
                        MSGBOX_CAPTION, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
                    Me.Close()
                    Exit Sub
                End Try
                '' Should we Delete existing directory stuff? Yes, if needed.
                '' Should we start a new batch folder? No

                Try

                    ' The job name is taken from the first row of dvJobRecords under whatever
                    ' filter that view currently has.
                    sJobName = Data.dvJobRecords.Item(0).Item("JobName")

                    '' not a touch-n-cut part. Let's start cleaning out the existing data.
                    If Not bIsTouchAndCut Then
                        sFolderJobName = sJobName

                        '' Delete ALL existing JOB-related folders
                        If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName))) Then
                            Try
                                '' Delete existing PARTS
                                If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                                        CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "AnestParts"
                                End If
                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing TASKS
                                If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                                        CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "AnestTasks"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing single layer art

                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\Misc"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Misc"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "Misc"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing labels
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\Labels"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Labels"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "Labels"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing NESTED DWG files
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "NestedDWGs"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing Summary Reports
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "SummaryReport"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing single layer art DWG files
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "CodeSingleDWGs"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            ' Runs last. GetFiles lists only top-level files, so this step leaves
                            ' the subfolders emptied above in place.
                            Try
                                '' Delete existing FOLDER
                                If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                                       CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next

                                    sSourceFile = sFolderJobName
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub

                            End Try

                        End If

                        ' Processing starts only after cleanup has finished without a locked file.
                        ' The third argument is an empty part GUID here, unlike the touch-and-cut
                        ' call.
                        SingleProcessing(Data.dvJobRecords.Item(0).Item("JobName"), "Single Job", "")

                    Else '' we ARE a touch-n-cut part, which dictates which folder we should be deleting.

                        'now create the part based folder name for nested touch and cut parts
                        sFolderJobName = sJobName & "_" & Utilities.AllTrim(Data.dvPartRecords.Table.Select("PartGUID = '" & sPartGUID & "'")(0).Item("PassedPartName"), False)
                        '' Delete ALL existing JOB-related folders
                        If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName))) Then
                            Try
                                '' Delete existing PARTS
                                If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                                        CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestParts"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next
                                    sSourceFile = "AnestParts"
                                End If
                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing TASKS
                                If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                                        CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\AnestTasks"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next
                                    sSourceFile = "AnestTasks"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing single layer art

                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\Misc"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Misc"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next
                                    sSourceFile = "Misc"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing labels
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\Labels"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\Labels"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next
                                    sSourceFile = "Labels"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing NESTED DWG files
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\NestedDWGs"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next
                                    sSourceFile = "NestedDWGs"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing Summary Reports
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\SummaryReport"))
                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)
                                    Next
                                    sSourceFile = "SummaryReport"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try

                            Try
                                '' Delete existing single layer art DWG files
                                If (My.Computer.FileSystem.DirectoryExists( _
                                CStr(Data.dvSystemDefaults.Item(0).Item( _
                                "GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs"))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & "\CodeSingleDWGs"))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next
                                    sSourceFile = "CodeSingleDWGs"
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub
                            End Try


                            ' As in the normal branch, only the top-level files of the
                            ' job-plus-part folder are removed. Its subfolders stay in place.
                            Try
                                '' Delete existing FOLDER
                                If (My.Computer.FileSystem.DirectoryExists(CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName))) Then
                                    For Each sSourceFile In My.Computer.FileSystem.GetFiles( _
                                       CStr(Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName))

                                        '' Now Delete the file.
                                        My.Computer.FileSystem.DeleteFile(sSourceFile)

                                    Next

                                    sSourceFile = sFolderJobName
                                End If

                            Catch VBError As IOException
                                MessageBox.Show(sSourceFile & " could not be deleted because it is in use.", _
                                MSGBOX_CAPTION, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                                Me.Close()
                                Exit Sub

                            End Try

                        End If
                        ' sPartGUID is passed so processing works on the single touch-and-cut part
                        ' whose folder was just cleaned.
                        SingleProcessing(Data.dvJobRecords.Item(0).Item("JobName"), "Single Job", sPartGUID)

                    End If
                Catch VBError As IOException
                    ' An IOException from this block that the per-folder handlers did not catch
                    ' shows the folder path and closes the form. Examples are the job-name lookup
                    ' and SingleProcessing itself. No Exit Sub follows, so execution continues to
                    ' the height setting below.
                    MessageBox.Show("An error occurred while attempting to delete folder " & Data.dvSystemDefaults.Item(0).Item("GCodeFileDir") & "\" & sFolderJobName & " because a file in the folder is opened." & vbNewLine & vbNewLine & "Please close Windows Explorer/My Computer or software that has a file open related to an Automation job, then run the job again.",
                    MSGBOX_CAPTION, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
                    Me.Close()
                End Try
            End If

            ' GetSetting reads the ViewTraceWindow value from the VB application settings in the
            ' registry, with an empty string when the value is absent. Only the value "1" gives
            ' the taller 601-pixel form that shows the trace area. Anything else gives 455.
            If GetSetting("Mac2Code", "AcadSettings", "ViewTraceWindow", "") = "1" Then
                Me.Height = 601
            Else
                Me.Height = 455
            End If
        Catch ex As Exception
            ' ErrorWrapper is given the message, the base exception text, the full exception text
            ' and this method's name, found through reflection. The two empty strings fill its
            ' remaining arguments.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

End Class
