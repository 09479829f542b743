' Starts a single job run from the form. SingleProcessing starts the elapsed-time clock and hands
' the job to SubmitJobToProcessor for file generation, then calls RunLSPRoutine to launch the
' external drawing program. SubmitJobToProcessor rebuilds the helper objects and, for ordinary
' runs, calls ProcessShapeDoneLayers. That method refreshes the shapedone folder from the source
' drawing and DOIT file, then walks the job's parts and assembly members through
' GetShapeDoneFileInfo and ProcessShapeDoneStatus. RunLSPRoutine clears SysVarChangedEntries,
' writes job.txt, starts the program and arms the mode-check timer. State is shared through form
' fields such as Data's views, Utilities, FileGen, ShapeDoneFileList, WMFFileList and bBatch, so
' these calls must run in this order.
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failure before the launch jumps to the outer Catch and skips the remaining steps, such
    ''' as a failed delete or an unwritable job file. In that case the external program is not
    ''' started and the mode timer is not armed.
    ''' </summary>
    Private Sub RunLSPRoutine()
        Dim strmwrJob As StreamWriter

        Try
            Try
                ' The suite's folders are on drive C:, where the AutoCAD plug-in reads job.txt. If the
                ' call fails, the current directory is left unchanged.
                Directory.SetCurrentDirectory("C:\rseltevia_work")
            Catch exc As Exception

            End Try

            'Erase the SysVarChangedEntries table
            With Data.da.SelectCommand  'Added Sep. 15.
                ' The delete reuses the shared adapter's SelectCommand, so its CommandType and
                ' CommandText stay changed after this method. Anything that later runs that
                ' SelectCommand must set them again.
                .CommandType = CommandType.Text
                .CommandText = "DELETE FROM SysVarChangedEntries"
                Try
                    ' An exception from Open, for example because the connection is already open,
                    ' is ignored. If the connection is really closed, ExecuteNonQuery then throws
                    ' and the outer handler reports it.
                    .Connection.Open()
                Catch exc As Exception

                End Try
                .ExecuteNonQuery()
            End With  'Added Sep. 15.

            ' The StreamWriter opens in overwrite mode, so the file holds only this job's single
            ' line. That line is the job GUID, FileDia and CmdDia joined by commas, for example
            ' "g,x,y".
            strmwrJob = New StreamWriter("C:\Router-SELTEVIA\Automation\job.txt")
            ' Reads the first row of dvJobRecords, so the view must already be narrowed to the job
            ' being run.
            strmwrJob.WriteLine(Data.dvJobRecords.Item(0).Item("JobGUID") & "," & Data.Defaults.FileDia & "," & Data.Defaults.CmdDia)
            strmwrJob.Close()

            ' Process.Start returns without waiting for the program to finish, so the timer below
            ' is what follows its progress.
            Process.Start(AutoCADPath(), "C:/Router-SELTEVIA/Automation/startup.dwg /nologo")
            ' Blocks the calling thread for five seconds before the mode-check timer is armed; if
            ' this runs on the form's thread, the form does not respond during the pause.
            Thread.Sleep(5000)

            ' Checks every two seconds, with nTimerCount starting at 1 for the first check.
            tmModeMacro.Interval = 2000
            tmModeMacro.Start()      'Start the timer that checks for a change of AutoCAD mode to macro for the first time
            nTimerCount = 1
            ' Each message is posted twice, once through AddItemToLstEntries with a color and once
            ' added directly to lstEntries. It is also appended to sLogEntry.
            AddItemToLstEntries("Processing has started", Color.Black)
            lstEntries.Items.Add("Processing has started.")  'Add an entry to the listbox so it will show that it started
            sLogEntry = sLogEntry & "Processing has started." & vbNewLine  'Add the same message to be added to the log file when processing is done
            AddItemToLstEntries("Waiting for first part to start processing", Color.Black)
            lstEntries.Items.Add("Waiting for first part to start processing")  'Add an entry to the listbox so it will show that it started
            sLogEntry = sLogEntry & "Waiting for first part to start processing" & vbNewLine  'Add the same message to be added to the log file when processing is done
            ' bSetStartTime keeps the first start time shown; later calls leave lblStartTime
            ' unchanged until something clears the flag.
            If bSetStartTime = False Then
                lblStartTime.Text = DateTime.Now.ToString("h:mm:ss tt")
                bSetStartTime = True
            End If
        Catch exc As Exception
            ' ErrorWrapper receives this method's name through reflection, so the report names
            ' RunLSPRoutine.
            ErrorWrapper(exc.Message, exc.StackTrace, exc.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in order: clock and labels first, then file generation, then sActivePost from
    ''' the job row, then the launch. SubmitJobToProcessor catches its own errors, so RunLSPRoutine
    ''' still runs if generation fails.
    ''' </summary>
    Private Sub SingleProcessing(ByVal psJobName As String, ByVal psRuntype As String, Optional ByVal psPartGUID As String = "")
        'Purpose: To set up for a single job run that isn't part of a batch.

        Try
            nElapsedTime = 0  'Initialize nElapsedTime so it will start from 0
            tmDuration.Interval = 1000  'Set the timer to fire every second
            tmDuration.Start()  'Start the timer
            txtJobName.Text = psJobName  'Put the job name on the form
            sJobName = psJobName  'Store the job name in case we need it later (inside the dataset)
            txtJobType.Text = psRuntype  'Put the runtype on the form
            tStartTime = Now()  'Holds the start time of processing for the log file

            ' The GUID submitted is the sJobGUID field, not a parameter, so it must be set before
            ' this call. psPartGUID is passed only for touch-and-cut runs.
            If bIsTouchAndCut = False Then  'Not Touch-n-Cut
                SubmitJobToProcessor(sJobGUID)
            Else  'Touch-n-Cut
                SubmitJobToProcessor(sJobGUID, psPartGUID)
            End If

            sActivePost = Data.dvJobRecords(0).Item("PrimaryPost")  'Assign the active post to the sActivePost variable so we know what it is later

            RunLSPRoutine()
        Catch exc As Exception
            ErrorWrapper(exc.Message, exc.StackTrace, exc.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Both helpers are replaced by new instances on every submission, and InitClass must receive
    ''' Data before any generation call.
    ''' </summary>
    Private Sub SubmitJobToProcessor(ByVal psJobGUID As String, Optional ByVal psPartGUID As String = "")
        'Purpose: To submit the job for processing to the computer that has been assigned to process it
        Try
            Utilities = Nothing  'Need to reinstantiate it, or it will spit out extended call data, but only this time
            FileGen = Nothing  'Need to reinstantiate it, or it will spit out extended call data, but only this time
            ' Utilities has to exist before ProcessShapeDoneLayers, which uses it for every path
            ' and flag helper.
            Utilities = New rcMiscFunctions.clsUtility
            FileGen = New rcFileGen.clsMain
            FileGen.InitClass(Data)
            If bIsTouchAndCut = False Then
                ' A new list is created for each run and passed to GenerateSingleJobRun after the
                ' shapedone pass, so entries from an earlier job are not carried over.
                ShapeDoneFileList = New rcFileGen.clsShapeDoneFiles
                ProcessShapeDoneLayers(psJobGUID)  'Changes the shapedone layers at the correct times in the file
                FileGen.GenerateSingleJobRun(psJobGUID, ShapeDoneFileList)
            Else
                ' Touch-and-cut runs skip the shapedone folder refresh and the part walk entirely.
                FileGen.TouchAndCut(psJobGUID, psPartGUID)
            End If
        Catch exc As Exception
            ErrorWrapper(exc.Message, exc.StackTrace, exc.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the first row of dvJobRecords and dvSystemDefaults. On return, dvPartRecords is
    ''' left filtered to psJobGUID and sorted by PartNum, while dvMaterials has its filter cleared.
    ''' </summary>
    Private Sub ProcessShapeDoneLayers(ByVal psJobGUID As String)
        'Purpose: To input the correct status to look for in the shapedone layers
        Dim n As Integer
        Dim nAsm As Integer
        Dim sDWGPath As String
        Dim sPartName As String
        Dim sShapeDoneFileInfo() As String
        Dim sAsmFileInfo() As String
        Dim sAnestPartsLoc As String
        Dim nCounter As Integer = 0
        Dim sCutMat As String
        Dim sShapeDoneFolder As String
        Dim sWMFFolder As String
        Dim sFile As String
        Dim fiSource As FileInfo
        Dim fiDest As FileInfo
        Dim dvAssembly As DataView
        Dim nMaterialId As Long

        ' The folder is named after the primary drawing with StripExt applied and is created if
        ' missing, even when ShapeDone is off.
        sShapeDoneFolder = Data.dvSystemDefaults(0).Item("ShapeDoneFolder") & "\" & Utilities.StripExt(Data.dvJobRecords(0).Item("PrimaryDrawing"))
        ' Only batch runs get a new WMFFileList and a per-drawing WMF folder. GetShapeDoneFileInfo
        ' adds to that list under the same bBatch test, so the two must change together; outside
        ' batch mode sWMFFolder stays Nothing.
        If bBatch Then
            WMFFileList = New clsWMFFileLists
            sWMFFolder = sBatchWMFFolder & "\" & Utilities.StripExt(Data.dvJobRecords(0).Item("PrimaryDrawing"))
            If Not My.Computer.FileSystem.DirectoryExists(sWMFFolder) Then
                My.Computer.FileSystem.CreateDirectory(sWMFFolder)
            End If
        End If
        If Not My.Computer.FileSystem.DirectoryExists(sShapeDoneFolder) Then
            My.Computer.FileSystem.CreateDirectory(sShapeDoneFolder)
        End If

        ' Both the system-wide and the job's ShapeDone flags must be set before the folder is
        ' refreshed.
        If Data.dvSystemDefaults(0).Item("ShapeDone") AndAlso Data.dvJobRecords(0).Item("ShapeDone") Then
            'Copy the primary drawing into the shapedone folder if it is missing or out of date
            fiSource = My.Computer.FileSystem.GetFileInfo(Data.dvSystemDefaults(0).Item("KnwDwgDir") & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing"))
            ' If the copied drawing exists and is at least as new as the source, the folder is
            ' left as it is; only an older copy triggers a clean-out and fresh copy.
            If My.Computer.FileSystem.FileExists(sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing")) Then
                fiDest = My.Computer.FileSystem.GetFileInfo(sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing"))
                If fiDest.LastWriteTime < fiSource.LastWriteTime Then
                    fiDest = Nothing
                    Try
                        ' Deleting every file also removes the old drawing, so CopyFile below has
                        ' no existing target. On a locked file a message is shown and Close is
                        ' called, and the method carries on with the following steps.
                        For Each sFile In My.Computer.FileSystem.GetFiles(sShapeDoneFolder)
                            My.Computer.FileSystem.DeleteFile(sFile)
                        Next
                    Catch exc As IOException
                        MessageBox.Show("An error occurred while attempting to delete " & sFile & "." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Close()
                    End Try
                    Try
                        ' Subfolders are removed with their contents; a locked file ends the loop
                        ' at that folder, and the message names it.
                        For Each sFile In My.Computer.FileSystem.GetDirectories(sShapeDoneFolder)
                            My.Computer.FileSystem.DeleteDirectory(sFile, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        Next
                    Catch exc As IOException
                        MessageBox.Show("An error occurred while attempting to delete folder " & sFile & " because a file in the folder is opened." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has a file open related to an Automation job, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Try
                    My.Computer.FileSystem.CopyFile(fiSource.FullName, sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing"))
                End If
            Else
                ' With no copy yet, the folder is emptied the same way, except that subfolders
                ' whose path equals the job's DOITFile value are kept.
                Try
                    For Each sFile In My.Computer.FileSystem.GetFiles(sShapeDoneFolder)
                        My.Computer.FileSystem.DeleteFile(sFile)
                    Next
                Catch exc As IOException
                    MessageBox.Show("An error occurred while attempting to delete " & sFile & "." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Close()
                End Try
                Try
                    For Each sFile In My.Computer.FileSystem.GetDirectories(sShapeDoneFolder)
                        If sFile <> Data.dvJobRecords(0).Item("DOITFile") Then
                            My.Computer.FileSystem.DeleteDirectory(sFile, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If
                    Next
                Catch exc As IOException
                    MessageBox.Show("An error occurred while attempting to delete folder " & sFile & " because a file in the folder is opened." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has a file open related to an Automation job, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Try
                My.Computer.FileSystem.CopyFile(fiSource.FullName, sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing"))
            End If

            'Copy the DOIT file into the shapedone folder if it is missing or out of date
            fiSource = My.Computer.FileSystem.GetFileInfo(Data.dvSystemDefaults(0).Item("DOITFileDir") & "\" & Data.dvJobRecords(0).Item("DOITFile"))
            ' The DOIT file follows the same refresh rule, but every delete spares the primary
            ' drawing's path so the drawing copied above survives.
            If My.Computer.FileSystem.FileExists(sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("DOITFile")) Then
                fiDest = My.Computer.FileSystem.GetFileInfo(sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("DOITFile"))
                If fiDest.LastWriteTime < fiSource.LastWriteTime Then
                    fiDest = Nothing
                    Try
                        For Each sFile In My.Computer.FileSystem.GetFiles(sShapeDoneFolder)
                            If sFile <> sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing") Then
                                My.Computer.FileSystem.DeleteFile(sFile)
                            End If
                        Next
                    Catch exc As IOException
                        MessageBox.Show("An error occurred while attempting to delete " & sFile & "." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has this file open, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Close()
                    End Try
                    Try
                        For Each sFile In My.Computer.FileSystem.GetDirectories(sShapeDoneFolder)
                            If sFile <> sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing") Then
                                My.Computer.FileSystem.DeleteDirectory(sFile, FileIO.DeleteDirectoryOption.DeleteAllContents)
                            End If
                        Next
                    Catch exc As IOException
                        MessageBox.Show("An error occurred while attempting to delete folder " & sFile & " because a file in the folder is opened." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has a file open related to an Automation job, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Try
                    My.Computer.FileSystem.CopyFile(fiSource.FullName, sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("DOITFile"))
                End If
            Else
                ' This first delete loop has no Try, so an IOException here reaches
                ' SubmitJobToProcessor's handler instead of a message box.
                For Each sFile In My.Computer.FileSystem.GetFiles(sShapeDoneFolder)
                    If sFile <> sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing") Then
                        My.Computer.FileSystem.DeleteFile(sFile)
                    End If
                Next
                Try
                    For Each sFile In My.Computer.FileSystem.GetDirectories(sShapeDoneFolder)
                        If sFile <> sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("PrimaryDrawing") Then
                            My.Computer.FileSystem.DeleteDirectory(sFile, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        End If
                    Next
                Catch exc As IOException
                    MessageBox.Show("An error occurred while attempting to delete folder " & sFile & " because a file in the folder is opened." & vbCrLf & vbCrLf & "Please close Windows Explorer/My Computer or software that has a file open related to an Automation job, then run the job again.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Try
                My.Computer.FileSystem.CopyFile(fiSource.FullName, sShapeDoneFolder & "\" & Data.dvJobRecords(0).Item("DOITFile"))
            End If
        End If

        ' A missing key makes GetValue return Nothing and a missing value returns the empty
        ' default. Either way the result is a bare "\parts" path.
        sAnestPartsLoc = Registry.GetValue("HKEY_CURRENT_USER\Software\NC Microproducts\NC Polaris\8.4\Nesting", "anestLocation", "") & "\parts"

        With Data.dvPartRecords
            ' The -1 start makes the first part trigger a material lookup unless its own
            ' MaterialId is -1.
            nMaterialId = -1
            dvAssembly = New DataView
            ' The filter is cleared before ToTable so dvAssembly copies every part row, including
            ' assembly members whose JobGUID holds the assembly's GUID.
            .RowFilter = ""
            dvAssembly.Table = .ToTable()
            .RowFilter = "JobGUID = '" & psJobGUID & "'"
            .Sort = "PartNum"
            For n = 0 To .Count - 1
                ' The lookup runs only when a part's material differs from the last one found; if
                ' no material row matches, sCutMat and nMaterialId keep their previous values.
                ' Because parts are ordered by PartNum, only consecutive parts of one material
                ' skip the lookup.
                If .Item(n).Item("MaterialId") <> nMaterialId Then
                    Data.dvMaterials.RowFilter = "MaterialId = " & .Item(n).Item("MaterialId")
                    If Data.dvMaterials.Count > 0 Then
                        sCutMat = Data.dvMaterials(0).Item("MatCode").ToString.Trim
                        nMaterialId = Data.dvMaterials(0).Item("MaterialId")
                    End If
                End If
                ' Called for every part, even ones the test below skips, so their old files in the
                ' parts folder are deleted and batch WMF entries added regardless.
                sShapeDoneFileInfo = GetShapeDoneFileInfo(.Item(n).Item("PartName"), .Item(n).Item("PassedPartName"), sShapeDoneFolder, sAnestPartsLoc, sWMFFolder, sCutMat).Split("|"c)
                sDWGPath = sShapeDoneFileInfo(0)
                sPartName = sShapeDoneFileInfo(1)
                ' A part is processed only when both global flags and its own ShapeDone are set,
                ' its PartType is not SCN and its Backside is not 2.
                If Data.dvSystemDefaults(0).Item("ShapeDone") = True AndAlso Data.dvJobRecords(0).Item("ShapeDone") = True AndAlso (.Item(n).Item("ShapeDone") = True And .Item(n).Item("PartType") <> "SCN" And .Item(n).Item("Backside") <> 2) Then
                    If Utilities.CheckBooleanNull(.Item(n).Item("IsAssembly")) Then
                        'Process each part in the assembly
                        dvAssembly.RowFilter = "JobGUID = '" & .Item(n).Item("AssemblyGUID") & "'"
                        dvAssembly.Sort = "PartNum"
                        ' nCounter counts every assembly member looped over, including skipped
                        ' ones. Plain parts pass the current value without incrementing it.
                        For nAsm = 0 To dvAssembly.Count - 1
                            nCounter += 1
                            ' Members are filtered on their own PartType and Backside, while the
                            ' ShapeDone test reads the parent row.
                            If .Item(n).Item("ShapeDone") = True And dvAssembly(nAsm).Item("PartType") <> "SCN" And dvAssembly(nAsm).Item("Backside") <> 2 Then
                                If dvAssembly(nAsm).Item("MaterialId") <> nMaterialId Then
                                    Data.dvMaterials.RowFilter = "MaterialId = " & dvAssembly(nAsm).Item("MaterialId")
                                    If Data.dvMaterials.Count > 0 Then
                                        sCutMat = Data.dvMaterials(0).Item("MatCode").ToString.Trim
                                        nMaterialId = Data.dvMaterials(0).Item("MaterialId")
                                    End If
                                End If
                                ' Member results replace the parent's sDWGPath and sPartName,
                                ' which are not used again for the parent.
                                sAsmFileInfo = GetShapeDoneFileInfo(dvAssembly(nAsm).Item("PartName"), dvAssembly(nAsm).Item("PassedPartName"), sShapeDoneFolder, sAnestPartsLoc, sWMFFolder, sCutMat).Split("|"c)
                                sDWGPath = sAsmFileInfo(0)
                                sPartName = sAsmFileInfo(1)
                                ProcessShapeDoneStatus(dvAssembly(nAsm).Item("PartGUID"), dvAssembly(nAsm).Item("PartName"), dvAssembly(nAsm).Item("PassedPartName"), sDWGPath, sAnestPartsLoc, sPartName, True, nCounter, sCutMat)
                            End If
                        Next
                    Else
                        ProcessShapeDoneStatus(.Item(n).Item("PartGUID"), .Item(n).Item("PartName"), .Item(n).Item("PassedPartName"), sDWGPath, sAnestPartsLoc, sPartName, False, nCounter, sCutMat)
                    End If
                End If
            Next
            ' Clearing the material filter leaves dvMaterials showing all rows after the walk.
            Data.dvMaterials.RowFilter = ""
        End With
    End Sub

    ''' <summary>
    ''' Returns the drawing path and part name joined by "|", which callers split into index 0 and
    ''' 1, so neither may contain "|". For example, folder "F", material code "M" and a part file
    ''' reduced to "P" give "F\M\P.dwg|" followed by the passed part name.
    ''' </summary>
    Private Function GetShapeDoneFileInfo(ByVal psPartName As String, ByVal psPassedPartName As String, ByVal psShapeDoneFolder As String, ByVal psAnestPartsLoc As String, ByVal psWMFFolder As String, ByVal psMatcode As String) As String
        'Purpose: To build the shapedone drawing path and the part name for a part, and clear out its old files in the anest parts folder
        Dim sShapeDonePath As String
        Dim sPartName As String

        sShapeDonePath = Utilities.GetPartNameFromPath(psPartName)
        sShapeDonePath = Utilities.StripExt(sShapeDonePath) & ".dwg"
        sShapeDonePath = Utilities.AllTrim(sShapeDonePath, False)
        sShapeDonePath = psMatcode & "\" & sShapeDonePath
        sShapeDonePath = psShapeDoneFolder & "\" & sShapeDonePath
        ' The part name comes from PassedPartName, not PartName. It names the .dwg and .vec files
        ' deleted below and the WMF target file.
        sPartName = Utilities.GetPartNameFromPath(Utilities.AllTrim(psPassedPartName, False))
        If bBatch Then
            ' Each entry pairs the shapedone drawing's base name plus .wmf with the part name plus
            ' .wmf, in the WMF folder.
            WMFFileList.Add(Utilities.StripExt(Utilities.GetPartNameFromPath(sShapeDonePath)) & ".wmf", sPartName & ".wmf", psWMFFolder, "")
        End If
        ' Old .dwg and .vec files for the part are deleted so none from an earlier run remain
        ' under that name; a locked file throws to the caller.
        If My.Computer.FileSystem.FileExists(psAnestPartsLoc & "\" & sPartName & ".dwg") Then
            My.Computer.FileSystem.DeleteFile(psAnestPartsLoc & "\" & sPartName & ".dwg")
        End If
        If My.Computer.FileSystem.FileExists(psAnestPartsLoc & "\" & sPartName & ".vec") Then
            My.Computer.FileSystem.DeleteFile(psAnestPartsLoc & "\" & sPartName & ".vec")
        End If
        Return sShapeDonePath & "|" & sPartName
    End Function

    ''' <summary>
    ''' Runs once per second after SingleProcessing starts it. Up to 60 ticks the label shows
    ''' seconds only, so 60 reads "60 Seconds"; above that, whole minutes come from integer division
    ''' and the rest from Mod. For example, 125 gives "2 minutes and 5 seconds", 120 gives "2
    ''' minutes" and 61 gives "1 minute and 1 seconds".
    ''' </summary>
    Private Sub tmDuration_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmDuration.Tick
        Try
            nElapsedTime = nElapsedTime + 1

            ' if time is less then 60 seconds the display in seconds
            If nElapsedTime <= 60 Then
                lblDuration.Text = (nElapsedTime) & " Seconds"
            End If
            If nElapsedTime > 60 Then
                Dim mins As Single
                Dim secs As Integer
                mins = (nElapsedTime \ 60)
                secs = nElapsedTime Mod 60

                If secs = 0 Then
                    If mins = 1 Then
                        lblDuration.Text = (mins) & " minute"
                    Else
                        lblDuration.Text = (mins) & " minutes"
                    End If
                Else
                    If mins = 1 Then
                        lblDuration.Text = (mins) & " minute and " & (secs) & " seconds"
                    Else
                        lblDuration.Text = (mins) & " minutes and " & (secs) & " seconds"
                    End If
                End If
            End If

        Catch ex As Exception
            ' This handler passes the base exception text in the stack-trace argument, unlike the
            ' other handlers in this class.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
End Class
