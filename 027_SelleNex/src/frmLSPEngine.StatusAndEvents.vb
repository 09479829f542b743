' Status and event side of the engine form. System-variable notifications (MODEMACRO messages and
' a HYPERLINKBASE "Quit") are written to the entry list, the grid and the sLogEntry log, and they
' start tmModeMacro. On each tick, tmModeMacro drains the SysVarChangedEntries table by moving
' rows from status 0 to 1 to 2. When bComplete is set, it schedules FinishJob through tmFinishJob
' after 7 seconds, with sTmpJobGUID carrying the job id. The flags bComplete, bBatch,
' bBatchJobDone and bCutMade are shared with the rest of the form, and the remaining rows in
' sBatchList decide whether a batch has more jobs. Other helpers load axis limits for a post name,
' append label files, copy nested output files beside their ShapeDone files and fill the
' limit-check results form.
Imports System.Windows.Forms
Imports System.Threading
Imports System.IO
Imports System.Drawing

Imports rcNCScan
Imports rcSecMonLib
Imports alraLio
Imports rcIWPackAndGo
Imports rcFileGen

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region

    '******************************************************************************
    ' Function     : LoadScanParms
    ' Object,Method : 
    ' Called by :
    ' 
    ' Calls        :
    '       
    ' Arguments    
    ' Parm             Type        I/O         Use
    'None
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Function LoadScanParms(ByVal psPostName As String) As Boolean

        ' Walks the machines view and stops at the first row whose trimmed PostName equals the
        ' trimmed argument. It fills ScanParms from that row and returns True. With no match it
        ' returns False and leaves ScanParms as it was.
        Dim i As Integer
        Dim Found As Boolean

        Dim dv As DataView = Data.dvMachines
        For i = 0 To dv.Count - 1
            If Utilities.AllTrim(psPostName, True) = Utilities.AllTrim(dv.Item(i)("PostName"), True) Then
                ScanParms.bEnableScan = CBool(dv.Item(i)("LimitsChecking"))
                ScanParms.bCheckX = CShort(dv.Item(i)("XEnable"))
                ScanParms.bCheckY = CShort(dv.Item(i)("YEnable"))
                ScanParms.bCheckZ = CShort(dv.Item(i)("ZEnable"))
                ScanParms.nXLower = CDbl(dv.Item(i)("XLower"))
                ScanParms.nXUpper = CDbl(dv.Item(i)("XUpper"))
                ScanParms.nYLower = CDbl(dv.Item(i)("YLower"))
                ScanParms.nYUpper = CDbl(dv.Item(i)("YUpper"))
                ScanParms.nZLower = CDbl(dv.Item(i)("ZLower"))
                ScanParms.nZUpper = CDbl(dv.Item(i)("ZUpper"))

                ' The limits were already copied above; each pair is set again here in ascending
                ' order, so a row with XLower 500 and XUpper 0 ends with nXLower 0 and nXUpper
                ' 500. The comparison is made on the raw column values, before conversion.
                If dv.Item(i)("XLower") > dv.Item(i)("XUpper") Then
                    ScanParms.nXLower = CDbl(dv.Item(i)("XUpper"))
                    ScanParms.nXUpper = CDbl(dv.Item(i)("XLower"))
                Else
                    ScanParms.nXLower = CDbl(dv.Item(i)("XLower"))
                    ScanParms.nXUpper = CDbl(dv.Item(i)("XUpper"))
                End If

                If dv.Item(i)("YLower") > dv.Item(i)("YUpper") Then
                    ScanParms.nYLower = CDbl(dv.Item(i)("YUpper"))
                    ScanParms.nYUpper = CDbl(dv.Item(i)("YLower"))
                Else
                    ScanParms.nYLower = CDbl(dv.Item(i)("YLower"))
                    ScanParms.nYUpper = CDbl(dv.Item(i)("YUpper"))
                End If

                If dv.Item(i)("ZLower") > dv.Item(i)("ZUpper") Then
                    ScanParms.nZLower = CDbl(dv.Item(i)("ZUpper"))
                    ScanParms.nZUpper = CDbl(dv.Item(i)("ZLower"))
                Else
                    ScanParms.nZLower = CDbl(dv.Item(i)("ZLower"))
                    ScanParms.nZUpper = CDbl(dv.Item(i)("ZUpper"))
                End If

                Found = True
                Exit For
            End If
        Next

        ' Only the local reference is dropped; the shared Data.dvMachines view is untouched.
        dv = Nothing

        ' Found is still False, its default, when the loop ends without a match.
        LoadScanParms = Found

    End Function

#Region "Subs"

    '******************************************************************************
    ' Function     : MergeLabels
    ' Object,Method : 
    ' Called by :
    ' 
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub MergeLabels(ByVal psLabelFile As String, ByVal psBatchLabelFile As String)
        ' Appends every line of the job label file to the end of the batch label file. The writer
        ' opens in append mode, so the batch file is created if it does not exist yet.
        Dim swBatch As StreamWriter
        Dim srJob As StreamReader

        ' The nested Try/Finally blocks close the writer even when opening or reading the job file
        ' throws, and close the reader on a failed write; the exception itself still reaches the
        ' caller.
        swBatch = New StreamWriter(psBatchLabelFile, True)
        Try
            srJob = New StreamReader(psLabelFile)
            Try
                ' ------- Do merge -------
                While Not srJob.EndOfStream
                    ' Lines are copied with ReadLine/WriteLine, so every copied line, including
                    ' the last one, ends with the writer's newline.
                    swBatch.WriteLine(srJob.ReadLine())
                End While
            Finally
                srJob.Close()
            End Try
        Finally
            swBatch.Close()
        End Try

    End Sub

#Region "Thread Delegates"

    'this delegate enables asynchronous calls for adding 
    'entries to the list controls.
    Delegate Sub SetCallback(ByVal txt As String, ByVal col As Color)

#End Region

#Region "Thread Methods"
    '******************************************************************************
    ' Function     : AddItemToLstEntries
    ' Object,Method : Invoke,SetCallBack
    ' Called by : 
    ' 
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub AddItemToLstEntries(ByVal txt As String, ByVal col As Color)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If lstEntries.InvokeRequired Then
            ' Called from a thread other than the form's own: the same method is passed to
            ' Me.Invoke, which runs it on the UI thread with the same text and colour and waits
            ' for it. There InvokeRequired is False and the else branch does the work.
            Dim callback As New SetCallback(AddressOf AddItemToLstEntries)
            Me.Invoke(callback, New Object() {txt, col})
        Else
            Try

                ' The entry goes to both the list box and the grid. Only the grid row takes the
                ' colour, and the grid scrolls so the newest row is the first one shown.
                lstEntries.Items.Add(txt)
                Dim nIndex As Integer = dgEntries.Rows.Add()
                dgEntries("Entry", nIndex).Value = txt
                dgEntries("Entry", nIndex).Style.ForeColor = col
                dgEntries.FirstDisplayedScrollingRowIndex = nIndex
            Catch ex As Exception

            End Try
        End If


    End Sub
#End Region

    '******************************************************************************
    ' Procedure    : SysVarChanged
    ' DateTime     : 11/8/2006 14:25
    ' Object,Method : 
    ' Called by :
    ' 
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub SysVarChanged(ByVal SysvarName As String, ByVal newVal As Object)

        ' Handles a change to a named system variable. MODEMACRO values are progress text, and
        ' HYPERLINKBASE set to "Quit" marks the end of the run; any other name is ignored. Every
        ' path that shows text also appends it to sLogEntry.
        Try
            ' Static locals keep their values between calls. bParse records that a part has
            ' started to be parsed, and bDone marks that the last system message was a sheet
            ' counter.
            Static bParse As Boolean
            Static bDone As Boolean


            If SysvarName = "MODEMACRO" Then
                ' The first four characters are trimmed before the test, so a value such as "
                ' <&>SYSTEM Sheet counter" counts as a marked system message. Unmarked text takes
                ' the else branch.
                If Utilities.AllTrim(Mid(newVal, 1, 4), False) = "<&>" Then
                    ' After a sheet-counter message, the next marked message only clears bDone and
                    ' is otherwise skipped.
                    If bDone = True Then
                        bDone = False
                    Else
                        ' A new marked message closes the previous part: if parsing had begun and
                        ' no "Cutting"/"Parts w" line came in between, a red warning is logged.
                        ' bCutMade is then reset for the next part.
                        If bCutMade = False And bParse = True Then
                            AddItemToLstEntries("No Cuts where made on this part. There may be a problem", Color.Red)
                            sLogEntry = sLogEntry & "No Cuts where made on this part. There may be a problem" & vbNewLine
                        End If
                        bCutMade = False

                        If Microsoft.VisualBasic.Left(newVal, 29) <> " <&>SYSTEM IS WORKING ON PART" Then
                            bParse = True
                        End If

                        ' Every marked message other than the sheet counter is shown in red
                        ' without its four-character prefix. For example, " <&>Loading part" shows
                        ' as "Loading part".
                        If Microsoft.VisualBasic.Left(newVal, 24) <> " <&>SYSTEM Sheet counter" Then
                            AddItemToLstEntries(Mid(newVal, 5), Color.Red)
                            sLogEntry = sLogEntry & Mid(newVal, 5) & vbNewLine

                            ' The polling timer is started here only if it is stopped, so one
                            ' already running keeps its current interval.
                            If tmModeMacro.Enabled = False Then
                                tmModeMacro.Interval = 2000
                                tmModeMacro.Start()
                            End If
                        Else
                            bDone = True
                        End If
                    End If
                Else
                    ' An unmarked line that begins with "Cutting" or "Parts w" counts as a cut for
                    ' the current part.
                    If Mid(newVal, 1, 7) = "Cutting" Or Mid(newVal, 1, 7) = "Parts w" Then
                        bCutMade = True
                    End If

                    AddItemToLstEntries(newVal, Color.Black)
                    sLogEntry = sLogEntry & newVal & vbNewLine

                    tmModeMacro.Interval = 2000
                    tmModeMacro.Start()
                End If
            End If

            ' "Quit" ends the current job. Every branch sets bComplete and starts the polling
            ' timer, whose next tick sees the flag and schedules FinishJob.
            If SysvarName = "HYPERLINKBASE" Then
                If newVal = "Quit" Then
                    If bBatch = True Then

                        ' In a batch, rows still waiting in sBatchList mean more jobs follow. With
                        ' none left, bBatchJobDone is set as well. In both cases the current job
                        ' GUID is saved into sTmpJobGUID for tmFinishJob.
                        If sBatchList.GenStrings.Rows.Count > 0 Then
                            sTmpJobGUID = sJobGUID
                            bComplete = True


                            tmModeMacro.Interval = 2000
                            tmModeMacro.Start()


                        Else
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
            ' Any exception here is passed to ErrorWrapper together with this method's name
            ' instead of being raised to the event source.
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")

        End Try

    End Sub

    '******************************************************************************
    ' Function     : ProcessNestedShapeDoneFiles
    ' Object,Method : 
    ' Called by : 
    ' 
    '
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub ProcessNestedShapeDoneFiles()
        ' For each ShapeDone entry, copies the nested .dwg onto the ShapeDone file name and copies
        ' the .VEC and the part's .wmf beside it under the same base name. A source file that is
        ' missing is skipped.
        Dim sTmpPartName As String

        UpdateStatusBox("Started Processing Completed ShapeDone Files")

        ' On Error Resume Next lets every failed step be skipped without stopping the loop. Only a
        ' failed .dwg copy is reported, and that failure also keeps the entry out of BlockWash.
        For Each shapeDoneFile As clsShapeDoneFile In ShapeDoneFileList
            'Copy dwg file for ShapeDone file
            'Turn off error checking
            On Error Resume Next

            Dim bDwgCopyFailed As Boolean = False
            If My.Computer.FileSystem.FileExists(shapeDoneFile.NestedName & ".dwg") Then
                ' Err is cleared first so that an error left over from an earlier step or entry is
                ' not taken as a failure of this copy.
                Err.Clear()
                My.Computer.FileSystem.CopyFile(shapeDoneFile.NestedName & ".dwg", shapeDoneFile.ShapeDoneFileName, True)
                If Err.Number <> 0 Then
                    bDwgCopyFailed = True
                    UpdateStatusBox("Could not copy " & shapeDoneFile.NestedName & ".dwg: " & Err.Description)
                End If
            End If

            'Copy vec file for ShapeDone file
            If My.Computer.FileSystem.FileExists(shapeDoneFile.NestedName & ".VEC") Then
                My.Computer.FileSystem.CopyFile(shapeDoneFile.NestedName & ".VEC", Utilities.StripExt(shapeDoneFile.ShapeDoneFileName) & ".VEC", True)
            End If

            'Add 8 byte message to Blockwash
            If Not bDwgCopyFailed AndAlso My.Computer.FileSystem.FileExists(shapeDoneFile.ShapeDoneFileName) Then
                BlockWash.Add(shapeDoneFile.ShapeDoneFileName)
            End If

            'Copy wmf file for ShapeDone file

            ' Pointed at new part directory
            sTmpPartName = Utilities.GetPartNameFromPath(shapeDoneFile.NestedName)
            ' The .wmf is looked up by part name under the RcimLoc path's Automation\wmffiles
            ' folder rather than beside the nested file.
            If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults.Item(0)("RcimLoc") & "\Automation\wmffiles\" & sTmpPartName & ".wmf") Then
                My.Computer.FileSystem.CopyFile(Data.dvSystemDefaults.Item(0)("RcimLoc") & "\Automation\wmffiles\" & sTmpPartName & ".wmf", Utilities.StripExt(shapeDoneFile.ShapeDoneFileName) & ".wmf", True)
            End If
            'Turn error checking back on
            On Error GoTo 0

        Next

        UpdateStatusBox("Finished Processing Completed ShapeDone Files")
    End Sub

    '******************************************************************************
    ' Function     : UpdateStatusBox
    ' Object,Method : 
    ' Called by :
    ' 
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    ' psDesc       String       I          
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub UpdateStatusBox(ByVal psDesc As String)
        ' New text goes in front, so the box reads newest first. The change raises
        ' txtStatusBox_TextChanged, which copies that first line into txtStatus.
        txtStatusBox.Text = psDesc & vbNewLine & txtStatusBox.Text
    End Sub

    '******************************************************************************
    ' Function     : FinalProcessing
    ' Object,Method : 
    ' Called by :
    '             
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '         
    ' Returns      
    ' Type         Descrption
    '******************************************************************************

    Private Sub FinalProcessing()
        ' Fills the limit-check results form with one grid row per entry in LimitEvents and shows
        ' it modally. With no events, the grid is only cleared and nothing is shown.
        Dim LimitEvent As New clsLimitEvent
        Dim LimitResultsForm As frmLimitsCheckResults

        ' This is the form's default instance, so the grid keeps its rows between calls; clearing
        ' them first stops results from an earlier job from showing again.
        LimitResultsForm = frmLimitsCheckResults
        LimitResultsForm.dgLimits.Rows.Clear()

        If LimitEvents.Count > 0 Then

            LimitResultsForm.EventList = LimitEvents

            If bBatch = True And bLimitFormLoaded = False Then
                bLimitFormLoaded = True
            End If

            For Each LimitEvent In LimitEvents
                LimitResultsForm.dgLimits.Rows.Add()

                ' In a batch the job name is put in front of the part name, for example
                ' "JobA-Part1", so rows from different jobs can be told apart.
                If bBatch = True Then
                    LimitResultsForm.dgLimits.Item("CodeFile", LimitResultsForm.dgLimits.RowCount - 1).Value = LimitEvent.JobName & "-" & Utilities.GetPartNameFromPath(LimitEvent.NCCodeFile)
                Else
                    LimitResultsForm.dgLimits.Item("CodeFile", LimitResultsForm.dgLimits.RowCount - 1).Value = Utilities.GetPartNameFromPath(LimitEvent.NCCodeFile)
                End If
                LimitResultsForm.dgLimits.Item("LineNum", LimitResultsForm.dgLimits.RowCount - 1).Value = LimitEvent.LineNumber
                LimitResultsForm.dgLimits.Item("Axis", LimitResultsForm.dgLimits.RowCount - 1).Value = LimitEvent.Axis
                LimitResultsForm.dgLimits.Item("EffectiveValue", LimitResultsForm.dgLimits.RowCount - 1).Value = LimitEvent.AxisValue
                ' A limit equal to -999999 is shown as "Not Set" rather than as a number; the
                ' lower limit below is handled the same way.
                If LimitEvent.AxisUpperLimit = -999999 Then
                    LimitResultsForm.dgLimits.Item("UpperLimit", LimitResultsForm.dgLimits.RowCount - 1).Value = "Not Set"
                Else
                    LimitResultsForm.dgLimits.Item("UpperLimit", LimitResultsForm.dgLimits.RowCount - 1).Value = LimitEvent.AxisUpperLimit
                End If
                If LimitEvent.AxisLowerLimt = -999999 Then
                    LimitResultsForm.dgLimits.Item("LowerLimit", LimitResultsForm.dgLimits.RowCount - 1).Value = "Not Set"
                Else
                    LimitResultsForm.dgLimits.Item("LowerLimit", LimitResultsForm.dgLimits.RowCount - 1).Value = LimitEvent.AxisLowerLimt
                End If
            Next

            'If batch call, display form only on last batched event.
            If bBatch = False Then
                frmLimitsCheckResults.ShowDialog()
            Else
                ' In a batch the dialog opens only once no rows are left in sBatchList. Because
                ' the grid is cleared at the start of each call, it shows the rows added in this
                ' call.
                If sBatchList.GenStrings.Rows.Count = 0 Then
                    frmLimitsCheckResults.ShowDialog()
                End If
            End If

        End If

        LimitResultsForm = Nothing

    End Sub

#End Region

#Region "Events"

    '******************************************************************************
    ' Function     : btnOk_Click
    ' Object,Method : 
    ' Called by : 
    '             
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '    
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Closing raises the form's own closing handlers. Errors from them are reported
            ' through ErrorWrapper.
            Me.Close()
        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Cancels an automated run (the only runs that show the button): the polling, finish, batch
    ''' and run-time timers stop, so nothing more of the job is done, and Showme returns True.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            bCancelAutomated = True
            tmModeMacro.Enabled = False
            tmFinishJob.Enabled = False
            tmBatchTimer.Enabled = False
            tmACADEventTimer.Enabled = False
            tmDuration.Enabled = False
            Me.Close()
        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The end time shows the time of day; a click shows the day too, for runs that end on a later
    ''' day than they started.
    ''' </summary>
    Private Sub lblEndTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEndTime.Click
        ' A Date still equal to Nothing is DateTime.MinValue, so an unset end time leaves the
        ' label as it is. "g" is the current culture's short date plus short time.
        If tEndTime <> Nothing Then lblEndTime.Text = tEndTime.ToString("g")
    End Sub

    ''' <summary>
    ''' The trace window shows only when chosen in the settings; the newest of its lines
    ''' (UpdateStatusBox puts it first) also goes into the status line under the times.
    ''' </summary>
    Private Sub txtStatusBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStatusBox.TextChanged
        ' Split on a string with no newline, or on an empty string, returns a one-element array,
        ' so element 0 is always present.
        txtStatus.Text = Split(txtStatusBox.Text, vbNewLine)(0)
    End Sub

    ''' <summary>
    ''' Opens the job's output folder, GCodeFileDir plus sFolderJobName, in the shell, or reports
    ''' that the folder does not exist.
    ''' </summary>
    Private Sub btnOpenResultsFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenResultsFolder.Click
        Try
            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName) Then
                ' A three-character GCodeFileDir is treated as a drive root such as "c:\", which
                ' already ends in a separator. The job name is joined directly, giving "C:\Job1"
                ' rather than "c:\\Job1".
                If Len(Data.dvSystemDefaults.Item(0)("GCodeFileDir")) = 3 Then
                    System.Diagnostics.Process.Start(UCase(Data.dvSystemDefaults.Item(0)("GCodeFileDir")) & sFolderJobName)
                Else
                    System.Diagnostics.Process.Start(Data.dvSystemDefaults.Item(0)("GCodeFileDir") & "\" & sFolderJobName)
                End If
            Else
                MsgBox("Data Output Folder does not exist. ", MsgBoxStyle.Information, "Folder does not exist")
            End If
        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    '******************************************************************************
    ' Function     : tmACADEventTimer_Tick
    ' Object,Method : 
    ' Called by : 
    '             
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '  
    ' Returns      
    ' Type         Descrption
    ' tmACADEventTimer           Timer
    '********************************************************************************

    Private Sub tmACADEventTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmACADEventTimer.Tick
        ' Fires once, 2 seconds after completion has been handled in tmModeMacro_Tick. It stops
        ' itself and makes sure the polling timer is stopped too.
        Try
            tmACADEventTimer.Enabled = False
            tmModeMacro.Enabled = False

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    '******************************************************************************
    ' Function     : tmBatchTimer_Tick
    ' Object,Method : 
    ' Called by : 
    '             
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    ' tmBatchTimer           Timer
    '  
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub tmBatchTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmBatchTimer.Tick


        ' Starts the next batch job. The timer is disabled first, so each start gives one tick.
        Try
            UpdateStatusBox("Batch Timer Fired. Starting up next batch job")
            tmBatchTimer.Enabled = False

            ' The counter is moved on before BatchProcessing, so the label shows the job being
            ' started, for example "Job 2 of 5".
            nCurrentJob = nCurrentJob + 1
            txtCount.Text = "Job " & CStr(nCurrentJob) & " of " & CStr(nJobCount)

            BatchProcessing()

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    '******************************************************************************
    ' Sub     : tmFinishJob_Tick
    ' Object,Method : 
    ' Called by : 
    '             
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    '
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub tmFinishJob_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFinishJob.Tick
        ' Fires once, 7 seconds after completion, and calls FinishJob with the GUID saved in
        ' sTmpJobGUID when completion was seen.
        Try
            tmFinishJob.Enabled = False
            FinishJob(sTmpJobGUID)

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    '******************************************************************************
    ' Function     : tmKillAcad_Tick
    ' Object,Method : 
    ' Called by : 
    '            
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    ' 
    ' Returns      
    ' Type         Descrption
    '********************************************************************************

    Private Sub tmKillAcad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmKillAcad.Tick
        ' The tick only turns this timer off, so it acts once for each start.
        Try
            tmKillAcad.Enabled = False

        Catch ex As Exception

        End Try
    End Sub


    '******************************************************************************
    ' Function     : tmModeMacro_Tick
    ' Object,Method : 
    ' Called by :
    ' 
    ' Calls        :
    '       
    ' Arguments    
    ' Parm         Type        I/O         Use
    ' 
    ' Returns      
    ' Type         Descrption
    ' tmModeMacro         Timer
    '********************************************************************************

    Private Sub tmModeMacro_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmModeMacro.Tick


        ' Polls the SysVarChangedEntries table. New rows (status 0) are claimed as 1, read into
        ' TEMP_LSPEngine and marked 2, so each one is handled once. Rows written after the first
        ' update stay at 0 until the next tick.
        Try
            Dim Index As Integer


            With Data.da.SelectCommand


                .CommandType = CommandType.Text
                .CommandText = "UPDATE SysVarChangedEntries SET Status = 1 WHERE Status = 0"
                Try
                Catch ex As Exception
                End Try

                Try
                    ' A failed claim is ignored. Rows already at status 1 from an earlier tick are
                    ' still read below.
                    .ExecuteNonQuery()
                Catch ex As Exception
                End Try

                .CommandType = CommandType.Text
                .CommandText = "SELECT * FROM SysVarChangedEntries WHERE Status = 1"
                Try
                    ' Clearing leaves only this tick's rows in the table. On the first tick the
                    ' table may not exist yet; that failure is ignored, and Fill then creates it.
                    Data.ds.Tables("TEMP_LSPEngine").Clear()
                Catch ex As Exception

                End Try

                Data.da.Fill(Data.ds, "TEMP_LSPEngine")

                .CommandType = CommandType.Text
                .CommandText = "UPDATE SysVarChangedEntries SET Status = 2 WHERE Status = 1"
                ' The update to status 2 is tried a second time if the first attempt fails. If
                ' that also fails, the rows stay at 1 and are read and shown again on the next
                ' tick.
                Try
                    .ExecuteNonQuery()
                Catch ex As Exception
                    Try
                        .ExecuteNonQuery()
                    Catch
                    End Try
                End Try


                For Index = 0 To Data.ds.Tables("TEMP_LSPEngine").Rows.Count - 1
                    ' A "Done" row closes the command's connection and marks the job complete.
                    ' Other rows are shown using the colour named in their Color column.
                    If Data.ds.Tables("TEMP_LSPEngine").Rows(Index).Item("Description") = "Done" Then
                        .Connection.Close()
                        bComplete = True
                    Else
                        AddItemToLstEntries(Data.ds.Tables("TEMP_LSPEngine").Rows(Index).Item("Description"), Color.FromName(Data.ds.Tables("TEMP_LSPEngine").Rows(Index).Item("Color")))

                    End If
                Next


            End With


            ' On completion the flag is reset and polling stops. In a batch with no rows left, the
            ' batch is marked done. FinishJob is scheduled 7000 ms out and tmACADEventTimer 2000
            ' ms out.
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
                tmFinishJob.Interval = 7000
                tmFinishJob.Start()

                AddItemToLstEntries("Processing has completed", Color.Black)
                sLogEntry += "Processing has completed" & vbNewLine

                tmACADEventTimer.Interval = 2000
                tmACADEventTimer.Start()

            Else
                ' The timer stays running on this path. nTimerCount alternates between 1 and 2,
                ' and the interval is set again and the timer restarted only on the ticks where it
                ' is 1.
                If nTimerCount = 1 Then
                    tmModeMacro.Interval = 2000
                    tmModeMacro.Start()
                    nTimerCount = 2
                Else
                    nTimerCount = 1
                End If

            End If
        Catch ex As Exception
            ' Failures anywhere in the poll are shown in red and written to the log instead of
            ' going to ErrorWrapper.
            AddItemToLstEntries(ex.Message, Color.Red)
            sLogEntry += ex.Message & vbNewLine
        End Try

    End Sub

    ''' <summary>
    ''' Every edit is cancelled, so users cannot change the entry grid; rows are only added through
    ''' AddItemToLstEntries.
    ''' </summary>
    Private Sub dgEntries_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgEntries.CellBeginEdit
        e.Cancel = True
    End Sub
#End Region


End Class
