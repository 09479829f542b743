' Handles the engine form's status reporting and job event flow: it loads per-machine axis limits
' into ScanParms, appends label files, writes log lines to lstEntries and dgEntries from any
' thread, and reacts to MODEMACRO and HYPERLINKBASE system variable changes. Completion is
' signalled through shared flags (bComplete, bBatch, bBatchJobDone, bCutMade) and the job id in
' sTmpJobGUID. SysVarChanged starts tmModeMacro, whose tick polls SysVarChangedEntries and, once
' bComplete is set, stops itself and starts tmFinishJob, which calls FinishJob. FinalProcessing
' then lists any limit events and shows the results dialog only for a single job or the last job
' of a batch.
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports rcSecMonLib.clsDBConnection
Imports System.IO.File
Imports System.Math
Imports rcIWDataCollection.clsDataCollection
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.FileSystem


Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches dvMachines for the first row whose trimmed PostName equals the trimmed argument and
    ''' copies its enable flags and axis limits into ScanParms. Returns True only when a row
    ''' matched; with no match ScanParms is left as it was and False is returned.
    ''' </summary>
    Private Function LoadScanParms(ByVal psPostName As String) As Boolean
        Dim nRowCount As Integer
        Dim bScanParmsLoaded As Boolean

        With Data.dvMachines
            For nRowCount = 0 To .Count - 1
                If Utilities.AllTrim(psPostName, True) = Utilities.AllTrim(.Item(nRowCount)("PostName"), True) Then
                    ScanParms.bEnableScan = .Item(nRowCount)("LimitsChecking")

                    ScanParms.bCheckX = .Item(nRowCount)("XEnable")
                    ScanParms.bCheckY = .Item(nRowCount)("YEnable")
                    ScanParms.bCheckZ = .Item(nRowCount)("ZEnable")
                    ScanParms.nXLower = .Item(nRowCount)("XLower")
                    ScanParms.nXUpper = .Item(nRowCount)("XUpper")
                    ScanParms.nYLower = .Item(nRowCount)("YLower")
                    ScanParms.nYUpper = .Item(nRowCount)("YUpper")
                    ScanParms.nZLower = .Item(nRowCount)("ZLower")
                    ScanParms.nZUpper = .Item(nRowCount)("ZUpper")

                    ' Orders each axis pair so the lower limit never exceeds the upper one, even
                    ' if the table stores them reversed; for example XLower 500 and XUpper -10
                    ' give nXLower -10 and nXUpper 500.
                    If .Item(nRowCount)("XLower") > .Item(nRowCount)("XUpper") Then
                        ScanParms.nXLower = .Item(nRowCount)("XUpper")
                        ScanParms.nXUpper = .Item(nRowCount)("XLower")
                    Else
                        ScanParms.nXLower = .Item(nRowCount)("XLower")
                        ScanParms.nXUpper = .Item(nRowCount)("XUpper")
                    End If

                    If .Item(nRowCount)("YLower") > .Item(nRowCount)("YUpper") Then
                        ScanParms.nYLower = .Item(nRowCount)("YUpper")
                        ScanParms.nYUpper = .Item(nRowCount)("YLower")
                    Else
                        ScanParms.nYLower = .Item(nRowCount)("YLower")
                        ScanParms.nYUpper = .Item(nRowCount)("YUpper")
                    End If

                    If .Item(nRowCount)("ZLower") > .Item(nRowCount)("ZUpper") Then
                        ScanParms.nZLower = .Item(nRowCount)("ZUpper")
                        ScanParms.nZUpper = .Item(nRowCount)("ZLower")
                    Else
                        ScanParms.nZLower = .Item(nRowCount)("ZLower")

                        ScanParms.nZUpper = .Item(nRowCount)("ZUpper")
                    End If

                    bScanParmsLoaded = True
                    ' The first matching row wins, so any later rows with the same PostName are
                    ' ignored.
                    Exit For

                End If
            Next


        End With

        Return bScanParmsLoaded
    End Function
    ''' <summary>
    ''' Appends every line of psLabelFile to the end of psBatchLabelFile; the writer opens in append
    ''' mode and creates the batch file if it is missing.
    ''' </summary>
    Private Sub MergeLabels(ByVal psLabelFile As String, ByVal psBatchLabelFile As String)
        ' The writer is opened before the reader so that if opening the label file throws, the
        ' outer Finally still closes the batch file.
        Dim oBatchLabelStream As New StreamWriter(psBatchLabelFile, True)
        Try
            Dim oLabelFile As New StreamReader(psLabelFile)
            Try
                While Not oLabelFile.EndOfStream
                    ' WriteLine adds a line terminator to each line read, so a last line with no
                    ' terminator in the source gets one in the batch file.
                    oBatchLabelStream.WriteLine(oLabelFile.ReadLine)
                End While
            Finally
                oLabelFile.Close()
            End Try
        Finally
            oBatchLabelStream.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Matches the signature of AddItemToLstEntries so the method can marshal a call to itself onto
    ''' the UI thread.
    ''' </summary>
    Delegate Sub SetCallback(ByVal txt As String, ByVal col As Color)
    ''' <summary>
    ''' Adds txt to lstEntries and to a new dgEntries row coloured with col, then scrolls the grid
    ''' to that row. Calls from worker threads are passed back through Invoke, which blocks the
    ''' caller until the UI thread has added the entry.
    ''' </summary>
    Private Sub AddItemToLstEntries(ByVal txt As String, ByVal col As Color)
        If Me.lstEntries.InvokeRequired Then
            ' It's on a different thread so use invoke to Update the UI
            Dim callback As New SetCallback(AddressOf AddItemToLstEntries)
            Me.Invoke(callback, New Object() {txt, col})
        Else
            ' It's on the UI thread so no worries..  .:)
            Try
                ' Any exception while updating the controls is swallowed, so logging never throws
                ' back into its callers.
                Me.lstEntries.Items.Add(txt)
                'logging to the new datagrid
                Dim nRowIndex As Integer

                nRowIndex = Me.dgEntries.Rows.Add
                Me.dgEntries.Item("Entry", nRowIndex).Value = txt
                Me.dgEntries.Item("Entry", nRowIndex).Style.ForeColor = col


                ' Scrolling to the new row keeps the latest entry visible.
                Me.dgEntries.FirstDisplayedScrollingRowIndex = nRowIndex
            Catch ex As Exception

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Reacts to changes of two system variables. MODEMACRO text is logged and tracked for cut
    ''' activity. A HYPERLINKBASE value of "Quit" marks the job complete. Static locals keep
    ''' bCutFound and bWorkingOnPart across calls.
    ''' </summary>
    Private Sub SysVarChanged(ByVal SysvarName As String, ByVal newVal As Object)
        Static bCutFound, bWorkingOnPart As Boolean


        Try
            If SysvarName = "MODEMACRO" Then
                ' System messages arrive as " <&>..." with a leading space; trimming the first
                ' four characters leaves "<&>", and Mid(newVal, 5) later gives the text after the
                ' marker, for example "SYSTEM IS WORKING ON PART 3".
                If Utilities.AllTrim(Mid(newVal, 1, 4), False) = "<&>" Then
                    ' After a Sheet counter message the next system message is skipped only to
                    ' clear this flag, so it is neither logged nor checked for cuts.
                    If bWorkingOnPart = True Then
                        bWorkingOnPart = False
                    Else

                        ' Warns when a system message starts a new section but no "Cutting" or
                        ' "Parts w" line was seen since the previous one; bCutFound keeps this
                        ' from firing before the first such section.
                        If bCutMade = False And bCutFound = True Then
                            AddItemToLstEntries("No Cuts where made on this part. There may be a problem", Color.Red)
                            sLogEntry = sLogEntry & "No Cuts where made on this part. There may be a problem" & vbCrLf
                        End If
                        bCutMade = False

                        ' Any system message other than the working-on-part message arms
                        ' bCutFound.
                        If Not Strings.Left(newVal, 29) = " <&>SYSTEM IS WORKING ON PART" Then
                            bCutFound = True
                        End If

                        ' Sheet counter messages are not logged; they only set bWorkingOnPart.
                        If Not Strings.Left(newVal, 24) = " <&>SYSTEM Sheet counter" Then
                            AddItemToLstEntries(Mid(newVal, 5), Color.Red)
                            sLogEntry = sLogEntry & Mid(newVal, 5) & vbCrLf

                            ' The poll timer is started only if it is not already running, so its
                            ' current countdown is not reset.
                            If Not tmModeMacro.Enabled = True Then
                                tmModeMacro.Interval = 2000
                                tmModeMacro.Start()
                            End If
                        Else
                            bWorkingOnPart = True
                        End If

                    End If
                Else
                    ' Plain status lines starting with "Cutting" or "Parts w" count as proof that
                    ' a cut was made on the current part.
                    If Mid(newVal, 1, 7) = "Cutting" Or Mid(newVal, 1, 7) = "Parts w" Then
                        bCutMade = True
                    End If
                    AddItemToLstEntries(newVal, Color.Black)
                    sLogEntry = sLogEntry & newVal & vbCrLf
                    ' Each plain line restarts the two-second poll of SysVarChangedEntries.
                    tmModeMacro.Interval = 2000
                    tmModeMacro.Start()
                End If


            End If

            If SysvarName = "HYPERLINKBASE" Then
                If newVal = "Quit" Then
                    ' In batch mode an empty sBatchList.GenStrings means this was the last job, so
                    ' bBatchJobDone is raised as well. In every case bComplete is set and
                    ' tmModeMacro is started so its tick performs the hand-off to FinishJob.
                    If bBatch = True Then
                        'get next record from the list. raise flag to process next job
                        If sBatchList.GenStrings.Rows.Count > 0 Then
                            sTmpJobGUID = sJobGUID
                            bComplete = True
                            tmModeMacro.Interval = 2000
                            tmModeMacro.Start()

                        Else
                            'this is the last job. set up to finish this job and then go to limits check
                            sTmpJobGUID = sJobGUID
                            bBatchJobDone = True
                            bComplete = True
                            tmModeMacro.Interval = 2000
                            tmModeMacro.Start()
                        End If
                    Else
                        bComplete = True
                        tmModeMacro.Interval = 2000
                        tmModeMacro.Start()
                    End If
                End If


            End If
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' For each entry in ShapeDoneFileList, copies the nested .dwg over the shapedone file, copies
    ''' the .VEC and the part's .wmf picture beside it, and queues the shapedone file in BlockWash.
    ''' </summary>
    Private Sub ProcessNestedShapeDoneFiles()

        UpdateStatusBox("Started Processing Completed ShapeDone Files")
        Dim oShapeDoneFile As rcFileGen.clsShapeDoneFile
        Dim sPartName As String


        For Each oShapeDoneFile In ShapeDoneFileList
            'copy the nested file to its corresponding shapedone art file
            On Error Resume Next
            Dim bDwgCopyFailed As Boolean = False
            If My.Computer.FileSystem.FileExists(oShapeDoneFile.NestedName & ".dwg") Then
                ' Clearing Err first ensures that Err.Number reflects only the CopyFile that
                ' follows.
                Err.Clear()
                My.Computer.FileSystem.CopyFile(oShapeDoneFile.NestedName & ".dwg", oShapeDoneFile.ShapeDoneFileName, True)
                If Err.Number <> 0 Then
                    bDwgCopyFailed = True
                    UpdateStatusBox("Could not copy " & oShapeDoneFile.NestedName & ".dwg: " & Err.Description)
                End If
            End If
            If My.Computer.FileSystem.FileExists(oShapeDoneFile.NestedName & ".VEC") Then
                ' StripExt keeps the shapedone file's path and base name, so the .VEC lands next
                ' to it under the same name.
                My.Computer.FileSystem.CopyFile(oShapeDoneFile.NestedName & ".VEC", Utilities.StripExt(oShapeDoneFile.ShapeDoneFileName) & ".VEC", True)
            End If


            ' A file is queued in BlockWash only if the shapedone file exists and copying the
            ' nested dwg onto it did not fail.
            If Not bDwgCopyFailed AndAlso My.Computer.FileSystem.FileExists(oShapeDoneFile.ShapeDoneFileName) Then
                BlockWash.Add(oShapeDoneFile.ShapeDoneFileName)
            End If

            'copy the pictures over to the completed shapedone directory.
            'find the part name
            sPartName = Utilities.GetPartNameFromPath(oShapeDoneFile.NestedName)
            ' The picture is looked up by part name under RcimLoc\Automation\wmffiles and is
            ' skipped when absent.
            If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("RcimLoc") & "\Automation\wmffiles\" & sPartName & ".wmf") Then
                My.Computer.FileSystem.CopyFile(Data.dvSystemDefaults(0).Item("RcimLoc") & "\Automation\wmffiles\" & sPartName & ".wmf", Utilities.StripExt(oShapeDoneFile.ShapeDoneFileName) & ".wmf", True)
            End If
            ' Restores normal error handling at the end of each pass; the next pass turns Resume
            ' Next on again.
            On Error GoTo 0

        Next
        UpdateStatusBox("Finished Processing Completed ShapeDone Files")

    End Sub
    ''' <summary>
    ''' Each message is put in front of the existing text, so the box reads newest first.
    ''' </summary>
    Private Sub UpdateStatusBox(ByVal psDesc As String)

        txtStatusBox.Text = psDesc & vbCrLf & txtStatusBox.Text

    End Sub

    ''' <summary>
    ''' Rebuilds dgLimits on frmLimitsCheckResults from LimitEvents, one row per event. With no
    ''' events the grid is left empty and no dialog is shown.
    ''' </summary>
    Private Sub FinalProcessing()
        Dim objLimitEvent As New rcNCScan.clsLimitEvent 'ADDED THIS TO DECLARE OBJECT TYPE SO ENUMERATOR CAN WORK - 8/1/2013

        With frmLimitsCheckResults
            .dgLimits.Rows.Clear()
        End With

        If LimitEvents.Count > 0 Then
            frmLimitsCheckResults.EventList = LimitEvents

            If bBatch = True Then
                If bLimitFormLoaded = False Then
                    bLimitFormLoaded = True
                End If
            End If

            For Each objLimitEvent In LimitEvents

                With frmLimitsCheckResults

                    .dgLimits.Rows.Add()
                    If bBatch = True Then
                        ' Batch rows are prefixed with the job name so parts from different jobs
                        ' can be told apart; job "J1" and part "P7" show as "J1-P7".
                        .dgLimits.Item("CodeFile", .dgLimits.RowCount - 1).Value = objLimitEvent.JobName & "-" & Utilities.GetPartNameFromPath(objLimitEvent.NCCodeFile)
                    Else
                        .dgLimits.Item("CodeFile", .dgLimits.RowCount - 1).Value = Utilities.GetPartNameFromPath(objLimitEvent.NCCodeFile)
                    End If

                    .dgLimits.Item("LineNum", .dgLimits.RowCount - 1).Value = objLimitEvent.LineNumber
                    .dgLimits.Item("Axis", .dgLimits.RowCount - 1).Value = objLimitEvent.Axis
                    .dgLimits.Item("EffectiveValue", .dgLimits.RowCount - 1).Value = objLimitEvent.AxisValue
                    ' A limit equal to -999999 is shown as "Not Set" instead of the number.
                    If objLimitEvent.AxisUpperLimit = -999999 Then
                        .dgLimits.Item("UpperLimit", .dgLimits.RowCount - 1).Value = "Not Set"
                    Else
                        .dgLimits.Item("UpperLimit", .dgLimits.RowCount - 1).Value = objLimitEvent.AxisUpperLimit
                    End If
                    If objLimitEvent.AxisLowerLimt = -999999 Then
                        .dgLimits.Item("LowerLimit", .dgLimits.RowCount - 1).Value = "Not Set"
                    Else
                        .dgLimits.Item("LowerLimit", .dgLimits.RowCount - 1).Value = objLimitEvent.AxisLowerLimt
                    End If

                End With

            Next

            ' The elapsed-time timers are stopped before the modal dialog, so the time labels
            ' freeze while it is open. In batch mode the dialog appears only after the last job,
            ' when sBatchList.GenStrings is empty.
            If bBatch = False Then
                tmBatchElapsedTime.Enabled = False

                tmElapsedTime.Enabled = False

                frmLimitsCheckResults.ShowDialog()
            Else
                If sBatchList.GenStrings.Rows.Count = 0 Then
                    tmBatchElapsedTime.Enabled = False

                    tmElapsedTime.Enabled = False

                    frmLimitsCheckResults.ShowDialog()
                End If
            End If
        End If
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.Close()
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the job's output folder under GCodeFileDir in the shell, or reports that it does not
    ''' exist.
    ''' </summary>
    Private Sub btnOpenResultsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenResultsFolder.Click
        Try
            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName) Then
                ' A three-character setting is a drive root such as "c:\" that already ends in a
                ' backslash, so the job name is appended directly and the result is uppercased,
                ' giving "C:\JOB1" for job "Job1".
                If Len(Data.dvSystemDefaults(0).Item("GCodeFileDir")) = 3 Then
                    Process.Start(UCase(Data.dvSystemDefaults(0).Item("GCodeFileDir")) & sFolderJobName)
                Else
                    Process.Start(Data.dvSystemDefaults(0).Item("GCodeFileDir") & "\" & sFolderJobName)
                End If
            Else
                MsgBox("Data Output Folder does not exist. ", vbInformation, "Folder does not exist")
            End If

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' One-shot timer: it disables itself and stops the tmModeMacro poll.
    ''' </summary>
    Private Sub tmACADEventTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmACADEventTimer.Tick
        Try
            tmACADEventTimer.Enabled = False
            'disable elapse time on end
            tmModeMacro.Enabled = False
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Treats each tick as one second. Below 61 the label shows seconds; above that, whole minutes
    ''' come from integer division and the remainder from Mod, so 125 shows "2 minutes and 5
    ''' seconds".
    ''' </summary>
    Private Sub tmBatchElapsedTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmBatchElapsedTime.Tick
        Try
            nBatchElapsedTime = nBatchElapsedTime + 1

            ' if time is less then 60 seconds the display in seconds
            If nBatchElapsedTime <= 60 Then
                lblBatchTime.Text = (nBatchElapsedTime) & " Seconds"
            End If
            If nBatchElapsedTime > 60 Then
                lblBatchTime.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
                Dim mins As Single
                Dim secs As Integer
                mins = (nBatchElapsedTime \ 60)
                secs = nBatchElapsedTime Mod 60
                If secs = 0 Then
                    lblBatchTime.Text = (mins) & " minutes"
                Else
                    lblBatchTime.Text = (mins) & " minutes and " & (secs) & " seconds"
                End If
            End If

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' One-shot timer: disables itself before advancing the job counter and calling
    ''' BatchProcessing, so a slow call cannot be re-entered by the next tick.
    ''' </summary>
    Private Sub tmBatchTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmBatchTimer.Tick

        Try
            UpdateStatusBox("Batch Timer Fired. Starting up next batch job")
            tmBatchTimer.Enabled = False
            nCurrentJob = nCurrentJob + 1
            txtCount.Text = "Job " & nCurrentJob & " of " & nJobCount

            BatchProcessing()

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same display as the batch timer but with a singular form, so 61 shows "1 minute and 1
    ''' seconds" and 120 shows "2 minutes".
    ''' </summary>
    Private Sub tmElapsedTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmElapsedTime.Tick
        Try
            nElapsedTime = nElapsedTime + 1

            ' if time is less then 60 seconds the display in seconds
            If nElapsedTime <= 60 Then
                lblElapsedTime.Text = (nElapsedTime) & " Seconds"
            End If
            If nElapsedTime > 60 Then
                lblElapsedTime.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
                Dim mins As Single
                Dim secs As Integer
                mins = (nElapsedTime \ 60)
                secs = nElapsedTime Mod 60


                If secs = 0 Then
                    If mins = 1 Then
                        lblElapsedTime.Text = (mins) & " minute"
                    Else
                        lblElapsedTime.Text = (mins) & " minutes"
                    End If
                Else
                    If mins = 1 Then
                        lblElapsedTime.Text = (mins) & " minute and " & (secs) & " seconds"
                    Else
                        lblElapsedTime.Text = (mins) & " minutes and " & (secs) & " seconds"
                    End If

                End If
            End If

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Disables itself first so FinishJob runs once, using the id captured in sTmpJobGUID when
    ''' completion was detected.
    ''' </summary>
    Private Sub tmFinishJob_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmFinishJob.Tick
        Try
            tmFinishJob.Enabled = False
            FinishJob(sTmpJobGUID)
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only switches itself off.
    ''' </summary>
    Private Sub tmKillAcad_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmKillAcad.Tick
        Try
            tmKillAcad.Enabled = False
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Polls SysVarChangedEntries with a status handshake. New rows go from 0 to 1, rows with
    ''' status 1 are read into TEMP_LSPEngine, and then they are marked 2 so later ticks do not read
    ''' them again. Rows inserted after the first update stay at 0 until the next tick.
    ''' </summary>
    Private Sub tmModeMacro_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmModeMacro.Tick
        Dim nRowCount As Integer

        Try
            With Data.da.SelectCommand
                .CommandType = CommandType.Text
                .CommandText = "UPDATE SysVarChangedEntries SET Status = 1 WHERE Status = 0"
                Try
                Catch ex As Exception

                End Try

                Try
                    .ExecuteNonQuery()
                Catch ex As Exception

                End Try

                .CommandType = CommandType.Text
                .CommandText = "SELECT * FROM SysVarChangedEntries WHERE Status = 1"
                Try
                    ' Old rows are cleared so Fill does not pile up earlier results. On the first
                    ' tick the table does not exist yet, the indexer returns Nothing, and the
                    ' resulting exception is ignored.
                    Data.ds.Tables("TEMP_LSPEngine").Clear()
                Catch ex As Exception

                End Try

                Data.da.Fill(Data.ds, "TEMP_LSPEngine")
                .CommandType = CommandType.Text
                .CommandText = "UPDATE SysVarChangedEntries SET Status = 2 WHERE Status = 1"

                ' Marking rows as read is retried once. If both attempts fail, the rows keep
                ' status 1 and are read and logged again on the next tick.
                Try
                    .ExecuteNonQuery()
                Catch ex As Exception
                    Try
                        .ExecuteNonQuery()
                    Catch ex2 As Exception
                    End Try
                End Try

                For nRowCount = 0 To Data.ds.Tables("TEMP_LSPEngine").Rows.Count - 1
                    ' A "Done" row closes the connection and flags completion. Every other row is
                    ' logged in the colour named in its Color column.
                    If Data.ds.Tables("TEMP_LSPEngine").Rows(nRowCount).Item("Description") = "Done" Then
                        .Connection.Close()
                        bComplete = True
                    Else
                        AddItemToLstEntries(Data.ds.Tables("TEMP_LSPEngine").Rows(nRowCount).Item("Description"), Color.FromName(Data.ds.Tables("TEMP_LSPEngine").Rows(nRowCount).Item("Color")))
                    End If
                Next
            End With
            ' On completion the flag is reset and polling stops. The job id is captured, FinishJob
            ' is scheduled through tmFinishJob after 6000 ms, and tmACADEventTimer is started for
            ' 2000 ms.
            If bComplete = True Then
                bComplete = False
                If bBatch = True Then
                    If sBatchList.GenStrings.Rows.Count = 0 Then
                        bBatchJobDone = True
                    End If
                End If

                tmModeMacro.Enabled = False

                sTmpJobGUID = sJobGUID
                tmModeMacro.Enabled = False

                tmFinishJob.Interval = 6000
                tmFinishJob.Start()
                AddItemToLstEntries("Processing has completed", Color.Black)
                sLogEntry = sLogEntry & "Processing has completed" & vbCrLf
                tmACADEventTimer.Interval = 2000
                tmACADEventTimer.Start()
            Else
                ' The timer is never stopped on this path, so polling continues. nTimerCount
                ' alternates between 1 and 2, and only the ticks that see 1 reset the interval to
                ' 2000 ms.
                If nTimerCount = 1 Then
                    'still inprocess
                    tmModeMacro.Interval = 2000
                    tmModeMacro.Start()
                    nTimerCount = 2
                Else
                    nTimerCount = 1
                End If
            End If

        Catch ex As Exception
            ' Polling errors are logged in red and added to sLogEntry rather than being raised.
            AddItemToLstEntries(ex.Message, Color.Red)
            sLogEntry = sLogEntry & ex.Message & vbCrLf
        End Try
    End Sub
    ''' <summary>
    ''' Cancelling every edit keeps the log grid read-only for the user.
    ''' </summary>
    Private Sub dgEntries_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgEntries.CellBeginEdit
        e.Cancel = True
    End Sub

End Class
