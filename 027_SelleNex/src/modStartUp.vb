' Startup and shared helpers for a desktop automation suite. Main checks a hardware lock through
' DoesLockExist and exits if none is found, then splits the first command-line argument on commas.
' It refuses to start when another copy of the same executable is running, and otherwise runs the
' main MDI form until it closes. The module also holds app-wide objects and flags that other forms
' read, including Data, whose defaults row and tables several helpers index directly, so Data must
' be assigned before those helpers run. The helpers cover a session log, launching external
' processes, an error report that parses stack traces and writes a text file, a once-a-day archive
' prompt, queue folder creation, and finding, locating and stopping acad processes.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.IO
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Net.Mime.DispositionTypeNames
Imports System.Windows.Forms
Imports System.ServiceProcess
Imports rcSecMonLib.clsSentLib


Module modStartUp
    ''' <summary>
    ''' Module fields are initialised when the module is first touched, which happens when Main is
    ''' entered and before the lock check, so these constructors run even when no lock is found.
    ''' </summary>
    Public objWebData As New TorraRex.clsNewData

    ''' <summary>
    ''' Must stay declared above RCIM_VERSION and RCIM_BUILD_VERSION: shared field initialisers run
    ''' in textual order, so moving it below them would leave it Nothing when they read it.
    ''' </summary>
    Private rcRCIMVer As New rcVersion.clsVersionInfo

    Public RCIM_VERSION As String = CType(rcRCIMVer.RCIMVersion, String)
    ''' <summary>
    ''' Holds display text, not a bare number: the build value follows the "Binary Build Version: "
    ''' prefix.
    ''' </summary>
    Public RCIM_BUILD_VERSION As String = "Binary Build Version: " & (rcRCIMVer.RCIMBuildVersion).ToString

    Public SQL As New telvoDex.clsSQLFunc
    Public Cloudhook As New rcCloudHook.clsCloudHook

    ''' <summary>
    ''' Used as the title of this module's message boxes and inside the single-instance warning
    ''' text; the trailing space is part of the value.
    ''' </summary>
    Public MSGBOX_CAPTION As String = "Router-SELTEVIA Automation Suite "

    ''' <summary>
    ''' Becomes the log file name in WriteLog, so it needs a value before logging is switched on.
    ''' </summary>
    Public sSessionID As String
    Public b64 As Boolean
    Public bNoDefaults As Boolean

    ''' <summary>
    ''' Filled by DoesLockExist on success, from the local lock's Serial or the network lock's
    ''' hLockSerial; typed Object so it can take either value.
    ''' </summary>
    Public sLockSerial As Object

    Public TiaraSS As Boolean
    Public EltavexSS As Boolean
    Public TeakSS As Boolean
    Public SparSS As Boolean
    Public bLoggingOff As Boolean = True
    ''' <summary>
    ''' Utilities, Data and FileGen are declared without New, so they stay Nothing until assigned.
    ''' Data is read by MaterialIntegrityCheck, VerifyFoldersExist, ErrorWrapper,
    ''' DetermineACADVersion and AutoCADPath.
    ''' </summary>
    Public Utilities As rcMiscFunctions.clsUtility
    Public Data As alraLio.clsData
    Public FileGen As rcFileGen.clsMain

    'sImportFileName is the name of the file that is being imported
    Public sImportFileName As String

    Public bJobShowing As Boolean
    Public bMaterialsShowing As Boolean
    ''' <summary>
    ''' Main disposes this after the message loop ends, so it has to refer to a form by then.
    ''' </summary>
    Public newFrmMain As frmMainExpert
    Public newFrmSplash As frmSplashScreen
    Public pubJobGUID As String

    ''' <summary>The command-line list and message form as the import wizard (001's modImportWiz) names them.</summary>
    Public ReadOnly Property CommandLineArgs As String()
        Get
            ' Main replaces this list with the comma-split pieces of its first argument, so
            ' callers see those pieces and not the raw process arguments.
            Return My.Application.CommandLineArgs
        End Get
    End Property
    Public ReadOnly Property newMainMessage As frmMainMessage
        Get
            ' Returns the VB default instance of frmMainMessage, so every caller of this property
            ' gets the same form object.
            Return frmMainMessage
        End Get
    End Property

    Const MODULE_NAME As String = "modStartUp"

    Public bFirstTime As Boolean = True

    ''' <summary>
    ''' Running call counter for WriteLog, reset to 1 on the first call through bFirstTime.
    ''' </summary>
    Private d As Integer

    ''' <summary>
    ''' Appends "counter | class | procedure|time" to c:\Router-SELTEVIA\&lt;session&gt;.log. bLoggingOff
    ''' starts True, so nothing is written until it is cleared.
    ''' </summary>
    Public Sub WriteLog(ByVal sClass As String, ByVal sProc As String)
        Dim sLogFilePath As String = "c:\Router-SELTEVIA\" & sSessionID & ".log"

        ' The counter advances on every call, including calls made while logging is off. Example:
        ' three calls while off, then one while on, writes a line starting "4 | ".
        If bFirstTime Then
            bFirstTime = False
            d = 1
        Else
            d = d + 1
        End If

        If bLoggingOff Then
            Exit Sub
        End If

        ' True opens the file in append mode. The folder must already exist; otherwise the
        ' StreamWriter constructor throws, and nothing here catches it, so the exception reaches
        ' the caller.
        Using newStreamW As StreamWriter = New StreamWriter(sLogFilePath, True)
            newStreamW.WriteLine(CStr(d) & " | " & sClass & " | " & sProc & "|" & Now.ToLongTimeString())
            newStreamW.Close()
        End Using
    End Sub
    Public Function StartProcess(ByVal sProcName As String, ByVal sArgList As String, ByVal Wait As Boolean) As Boolean
        'This function starts an executable or batch file the developer passes in
        'If the Wait parameter is true then the function will wait for the external process to end
        'If it is a batch file then the batch file will wait for all its processes to end before
        'it returns control back to this function that ends with the batch

        Dim p As New System.Diagnostics.Process
        Dim startInfo As System.Diagnostics.ProcessStartInfo

        Try
            ' sProcName may be an executable or a file the shell can open; sArgList is passed as a
            ' single argument string.
            startInfo = New System.Diagnostics.ProcessStartInfo(sProcName, sArgList)
            p.StartInfo = startInfo

            p.Start()
            ' Without Wait the function returns as soon as the process has started. With Wait it
            ' blocks the calling thread until the process exits, then pauses another 500 ms.
            If Wait Then
                p.WaitForExit()
                System.Threading.Thread.Sleep(500)
            End If
            ' Lets the UI process pending messages, since a long wait above can leave windows
            ' unpainted.
            Application.DoEvents()
            ' True means only that the process started; the exit code is not examined.
            StartProcess = True
        Catch ex As Exception
            MsgBox("StartProcess failed with the following error: " & sProcName & " failed with: " & ex.Message.ToString & vbCrLf & vbCrLf & _
                    "Parameters passed are " & sProcName & " and " & sArgList)
            StartProcess = False
        Finally
            ' Dispose releases this Process object's handle only; a child process that was not
            ' waited on keeps running.
            p.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Order matters: the lock is checked before visual styles, arguments or any form, so a missing
    ''' lock exits without creating a window.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        'Checks status of Lock in USB port
        'If not connected, application will not run
        If DoesLockExist() = False Then
            Application.Exit()
            Exit Sub
        End If

        Try

        Catch ex As Exception
            Try
                Dim MyEventLog As New System.Diagnostics.EventLog
                MyEventLog.Source = "RCIM"
                MyEventLog.WriteEntry("CADViewX failed to register. " & vbCrLf & "Description: " & vbCrLf & ex.ToString, EventLogEntryType.Information, 1000, CShort(1))
            Catch
            End Try
        End Try
        ' Must run before any control is created so that forms pick up the visual styles.
        System.Windows.Forms.Application.EnableVisualStyles()
        Application.DoEvents()

        ' Clearing the VB default instance means the next use of frmMDIMain below creates a fresh
        ' form for Application.Run.
        frmMDIMain = Nothing
        Try
            ' Only args(0) is used. For example, "a,b,c" becomes {"a","b","c"}. With no arguments,
            ' args(0) throws, the Catch swallows it, and CommandLineArgs keeps its previous value.
            My.Application.CommandLineArgs = args(0).Split(","c)
        Catch e As Exception
        End Try

        ' Nothing means no other copy of this executable was found.
        Dim currentInstance As Process = checkInstance()
        If currentInstance Is Nothing Then
            ' Blocks until the main form closes. The Dispose calls and Exit below run only after
            ' that.
            Application.Run(frmMDIMain)
            newFrmMain.Dispose()
            frmMDIMain.Dispose()
            System.Windows.Forms.Application.Exit()
        Else
            ' Main returns here without creating the main form.
            MessageBox.Show("Only one instance of " & MSGBOX_CAPTION & " can be running at a time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    ''' <summary>
    ''' Runs the same location and lock checks as DoesLockExist and shows the same kinds of
    ''' messages, but stores no serial. The language setting is consulted only in the local-lock
    ''' branch, so the server, missing and unselected messages appear in English only.
    ''' </summary>
    Public Function GetLockInfo() As Object
        Dim bAns As Boolean
        Dim tNetLockInfo As rcNetLock.clsNetLock.LockRequestStatus
        Dim sLockErrorMsg As String
        Dim iLocation As Object
        Dim oService As ServiceController
        bAns = True

        ' The codes handled below are 0 for local, 1 for server, 3 for no lock attached and 4 for
        ' location not selected; any other value goes to the final Else. iLocation is Object, so
        ' these comparisons are late-bound under Option Strict Off.
        iLocation = My.Application.SentLoc.DetermineLockLocation

        If iLocation = 0 Then
            'Lock Location is Local
            ' Sentinel may have stopped already, stop it again just to be safe.
            Try
                ' A missing service, or lacking the rights to stop it, throws; the empty Catch
                ' lets the lock request below go ahead regardless.
                oService = New ServiceController("Sentinel Protection Server")
                If oService.CanStop Then
                    oService.Stop()
                End If
            Catch eX As Exception

            End Try

            Dim tAns As LockReturnStatus
            tAns = My.Application.SentLoc.GetLock(sLockErrorMsg)
            Select Case tAns.Result
                Case LockReturnStatus.LockRequestResult.SUCCESS

                Case LockReturnStatus.LockRequestResult.FAIL_NO_LOCK_ATTACHED
                    bAns = False
                    ' Reads the VB registry setting Mac2Code\Language\val, defaulting to "1". A
                    ' value of 2 selects the alternate-language text and any other number selects
                    ' English. A non-numeric stored value makes CInt throw, and nothing in this
                    ' method catches that.
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case 1
                            MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case 2
                            MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case Else
                            MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Select

                Case Else
                    bAns = False
                    ' changed from Lib. to SentLoc. because lib is now protected
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case 1
                            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION)
                        Case 2
                            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION)
                        Case Else
                            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION)
                    End Select
            End Select
        ElseIf iLocation = 1 Then
            'Lock Location is Server
            tNetLockInfo.ErrorStatus = 0
            tNetLockInfo.Success = True

            ' The returned structure replaces the values preset just above, so the branches below
            ' depend only on what LocateRCIMLock reports.
            tNetLockInfo = My.Application.NetworkLock.LocateRCIMLock

            If tNetLockInfo.ErrorStatus = 0 And tNetLockInfo.Success = True Then
            ElseIf tNetLockInfo.ErrorStatus = 10 Then
                'No Locks available on the server
                bAns = False
                MessageBox.Show("There are not any Router-SELTEVIA Automation hardware locks available on the server at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                bAns = False
                MessageBox.Show("A Router-SELTEVIA Automation Hardware Lock is not available.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        ElseIf iLocation = 3 Then
            'No Lock attached
            bAns = False
            MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ElseIf iLocation = 4 Then
            'Lock not selected
            bAns = False
            MessageBox.Show("The Router-SELTEVIA Hardware Lock location was not selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Else
            bAns = False
            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
    End Function
    ''' <summary>
    ''' Main relies on this result. bAns starts True, and each branch that fails to obtain a lock
    ''' sets it False before showing one message. On success the lock's serial is copied into
    ''' sLockSerial for the rest of the application.
    ''' </summary>
    Public Function DoesLockExist() As Boolean
        Dim bAns As Boolean
        Dim tNetLockInfo As rcNetLock.clsNetLock.LockRequestStatus
        Dim sLockErrorMsg As String
        Dim iLocation As Object
        bAns = True

        iLocation = My.Application.SentLoc.DetermineLockLocation

        If iLocation = 0 Then

            'Lock Location is Local
            Dim oService As ServiceController

            ' Sentinel may have stopped already, stop it again just to be safe.
            Try
                oService = New ServiceController("Sentinel Protection Server")
                If oService.CanStop Then
                    oService.Stop()
                End If
            Catch eX As Exception

            End Try

            Dim tAns As LockReturnStatus
            ' sLockErrorMsg is handed to GetLock, and the Case Else branch below shows it as the
            ' error text.
            tAns = My.Application.SentLoc.GetLock(sLockErrorMsg)
            Select Case tAns.Result
                Case LockReturnStatus.LockRequestResult.SUCCESS
                    'Lock Returns successfully
                    sLockSerial = tAns.Serial

                Case LockReturnStatus.LockRequestResult.FAIL_NO_LOCK_ATTACHED

                    bAns = False
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case 1
                            MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case 2
                            MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case Else
                            MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Select

                Case Else
                    bAns = False
                    ' changed from Lib. to SentLoc. because lib is now protected
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case 1
                            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION)
                        Case 2
                            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION)
                        Case Else
                            MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION)
                    End Select
            End Select
        ElseIf iLocation = 1 Then
            'Lock Location is Server  **
            tNetLockInfo.ErrorStatus = 0
            tNetLockInfo.Success = True

            tNetLockInfo = My.Application.NetworkLock.LocateRCIMLock
            ' An exception here is shown as its raw message, and bAns keeps whatever value it had
            ' reached.
            Try
                If tNetLockInfo.ErrorStatus = 0 And tNetLockInfo.Success = True Then
                    sLockSerial = tNetLockInfo.hLockSerial
                ElseIf tNetLockInfo.ErrorStatus = 10 Then
                    'No Locks available on the server
                    bAns = False
                    ' Language 1 shows separate English messages for ErrorStatus 10 and for other
                    ' server failures, while language 2 shows one alternate-language message for
                    ' both.
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case 1
                            MessageBox.Show("There are not any Router-SELTEVIA Automation hardware locks available on the server at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case 2
                            MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case Else
                            MessageBox.Show("There are not any Router-SELTEVIA Automation hardware locks available on the server at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Select
                Else
                    bAns = False
                    Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                        Case 1
                            MessageBox.Show("A Router-SELTEVIA Automation Hardware Lock is not available.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case 2
                            MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Case Else
                            MessageBox.Show("A Router-SELTEVIA Automation Hardware Lock is not available.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Select
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        ElseIf iLocation = 3 Then
            'No Lock attached
            bAns = False
            Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                Case 1
                    MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 2
                    MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show("A Router-SELTEVIA Hardware Lock was not found on this computer.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        ElseIf iLocation = 4 Then
            'Lock not selected
            bAns = False
            ' This is the only branch whose alternate-language text differs from the missing-lock
            ' text.
            Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                Case 1
                    MessageBox.Show("The Router-SELTEVIA Hardware Lock location was not selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 2
                    MessageBox.Show("Router-SELTEVIA 硬件锁地点没有被选择。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show("The Router-SELTEVIA Hardware Lock location was not selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select

        Else
            bAns = False
            Select Case CInt(GetSetting("Mac2Code", "Language", "val", "1"))
                Case 1
                    MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 2
                    MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show("Error encountered: " & sLockErrorMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        End If
        Return bAns
    End Function
    ''' <summary>
    ''' MaterialIntegCheck returns a description of the problems it finds; an empty result means
    ''' nothing to report, and the form is then created but never shown.
    ''' </summary>
    Public Sub MaterialIntegrityCheck()

        Dim frmIntegChk As New frmDataIntegrityCheck
        Dim sErrMat As String

        sErrMat = Data.MaterialIntegCheck(Data.dvMaterials)
        If Len(sErrMat) > 0 Then
            'Missing Materials must be present and paired together
            'with their production operations in order for proper loading
            frmIntegChk.ShowMe(sErrMat)
        End If

    End Sub

    ''' <summary>
    ''' Needs row 0 of dvSystemDefaults with an ZALNENIXPath value, or the first Item call throws.
    ''' CreateDirectory also makes any missing parents, so the four checks do not depend on each
    ''' other's order. Example: ZALNENIXPath "D:\ZALNENIX" gives D:\ZALNENIX\Queues\In.
    ''' </summary>
    Public Sub VerifyFoldersExist()
        'Check to see if ZALNENIX folder exists.
        If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues") = False Then
            'ZALNENIX Folder does not exist create it
            My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues")
        End If

        If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues\In") = False Then
            'ZALNENIX Folder does not exist create it
            My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues\In")
        End If

        If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues\Out") = False Then
            'ZALNENIX Folder does not exist create it
            My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues\Out")
        End If

        If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues\Static") = False Then
            'ZALNENIX Folder does not exist create it
            My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults.Item(0).Item("ZALNENIXPath") & "\Queues\Static")
        End If
    End Sub

    ''' <summary>
    ''' Matches other processes by process name and executable path, skipping its own Id, and
    ''' returns the first one found. Nothing means no other copy is running.
    ''' </summary>
    Public Function checkInstance() As Process
        Dim currentProc As Process = Process.GetCurrentProcess()
        ' Lookup by name also returns this process itself, which is why the loop compares Ids.
        Dim procs() As Process = Process.GetProcessesByName((currentProc.ProcessName))
        For Each p As Process In procs
            If (p.Id <> currentProc.Id) Then
                'Verify
                ' A process whose module cannot be read (another user's, or one that has just
                ' ended) is not taken for this copy.
                Try
                    ' The paths must be equal, so a copy with the same process name started from
                    ' another folder is not matched and can run alongside this one.
                    If (System.Reflection.Assembly.GetExecutingAssembly().Location = p.MainModule.FileName) Then
                        Return p
                    End If
                Catch ex As Exception
                End Try
            End If
        Next p
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks the string from its last character to its first. For example, "putratSdom" gives
    ''' "modStartUp", and an empty string gives "". ErrorWrapper uses it to flip a name it collected
    ''' backwards.
    ''' </summary>
    Private Function Reverse(ByVal sText As String)
        Dim i As Integer
        Reverse = ""
        i = sText.Length
        Do While i >= 1
            Reverse = Reverse & Mid(sText, i, 1)
            i = i - 1
        Loop
    End Function

    ''' <summary>
    ''' Fills frmError from an exception's text, works out the module and line number, writes the
    ''' same details to a text report, then shows the form modally. A psLineNum given by the caller
    ''' overrides the parsed line number in both the form and the file.
    ''' </summary>
    Public Sub ErrorWrapper(ByVal psErrorMessage As String, ByVal psStackTrace As String, _
                            ByVal psFullErrorMessage As String, ByVal psProcedure As String, _
                            Optional ByVal psLineNum As String = "", Optional ByVal psMyMessage As String = "")
        Dim frmErr As New frmError
        Dim sErrTextFile As String = "RCIMErrorReport"
        Dim sSavePath As String
        ' The timestamp is appended in the current culture's text form, with spaces, "/" and ":"
        ' removed so it can be used in a file name. Any other separator the culture uses is left
        ' in place.
        sErrTextFile = sErrTextFile & Now
        sErrTextFile = Replace(sErrTextFile, " ", "")
        sErrTextFile = Replace(sErrTextFile, "/", "")
        sErrTextFile = Replace(sErrTextFile, ":", "")

        With frmErr
            .txtMessage.Text = IIf(psMyMessage <> "", psMyMessage & vbCrLf & psErrorMessage, psErrorMessage)
            Dim sLineNum As String = ""
            Dim i As Integer
            For i = 6 To psStackTrace.Length
                If Mid(psStackTrace, i - 5, 5).ToUpper = ":LINE" Then
                    sLineNum = ""
                    i += 1
                    While i <= psStackTrace.Length
                        If IsNumeric(Mid(psStackTrace, i, 1)) Then
                            sLineNum = sLineNum & Mid(psStackTrace, i, 1)
                        Else
                            Exit While
                        End If
                        i += 1
                    End While
                    ' Leaves i on the first character after the digits, or just past the end of
                    ' the text; the Else branch below counts back from there.
                    Exit For
                End If
            Next i
            ' No ":line" was found in the trace, so the last "\" segment of the full message is
            ' split on ":". Its first piece becomes the module and its second piece the line. With
            ' fewer than two pieces, both labels are left unchanged.
            If sLineNum = "" Then
                Dim aErrMsg() As String = psFullErrorMessage.Split("\")
                Dim aErrTextSplit() As String = aErrMsg(aErrMsg.Length - 1).Split(":")
                If aErrTextSplit.Length >= 2 Then
                    .lblModule.Text = aErrTextSplit(0) & " -> " & psProcedure
                    .lblLineNum.Text = aErrTextSplit(1)
                End If
            Else
                .lblLineNum.Text = sLineNum
                ' Steps back to the "." before the file extension. In the example above, going
                ' back from after "88" passes "enil:bv" and stops on the dot in "modStartUp.vb".
                i -= 1
                While i > 0
                    If Mid(psStackTrace, i, 1) = "." Then
                        Exit While
                    End If
                    i -= 1
                End While
                Dim sModuleName As String = ""
                ' From the character before that dot, characters are collected back to the
                ' preceding "\". That gives "putratSdom", which Reverse turns into "modStartUp".
                ' With no "\", collection runs to the start of the trace.
                i -= 1
                While i > 0
                    If Mid(psStackTrace, i, 1) = "\" Then
                        Exit While
                    End If
                    sModuleName = sModuleName & Mid(psStackTrace, i, 1)
                    i -= 1
                End While
                .lblModule.Text = Reverse(sModuleName)
                ' When no module name was recovered, only the procedure name is shown.
                If .lblModule.Text.Trim = "" Then
                    .lblModule.Text = psProcedure
                Else
                    .lblModule.Text = .lblModule.Text & " -> " & psProcedure
                End If
            End If
            .lblLineNum.Text = IIf(psLineNum = "", .lblLineNum.Text, psLineNum)
            .lblFullErrorMessage.Text = psFullErrorMessage
            Dim newStreamW As StreamWriter
            ' The report goes to RcimLoc\Automation. If building that path or opening the file
            ' fails, for instance with no defaults row or a missing folder, it falls back to
            ' C:\Router-SELTEVIA\Automation. A failure there is not caught and leaves this method
            ' before the dialog appears.
            Try
                'Write Error Text File
                sSavePath = Data.dvSystemDefaults.Item(0).Item("RcimLoc") & "\Automation\" & sErrTextFile & ".txt"
                newStreamW = New StreamWriter(sSavePath)
            Catch ex As Exception
                sSavePath = "C:\Router-SELTEVIA\Automation\" & sErrTextFile & ".txt"
                newStreamW = New StreamWriter(sSavePath)
            End Try
            ' The report repeats the form's message, module and line so that it can be read
            ' without the dialog.
            newStreamW.WriteLine("Message:   " & .txtMessage.Text)
            newStreamW.WriteLine("Module:    " & .lblModule.Text)
            newStreamW.WriteLine("Procedure: " & psProcedure)
            newStreamW.WriteLine("Line Num:  " & IIf(psLineNum = "", .lblLineNum.Text, psLineNum))
            newStreamW.WriteLine("Date:      " & Now.Date.ToShortDateString)
            newStreamW.WriteLine("Time:      " & Now.ToLongTimeString)
            newStreamW.WriteLine("Error:     " & psFullErrorMessage)
            ' The file is closed before the modal dialog opens, so the report is complete while
            ' the dialog is still showing.
            newStreamW.Close()
            .ShowDialog()
            frmErr = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Prompts for an archive at most once per calendar day. The first call ever stores Status
    ''' "TRUE"; after that, only the exact value "TRUE" lets the check run, so any other stored
    ''' value turns the prompt off.
    ''' </summary>
    Public Function BackupDatabaseDir1(ByVal psPath As String, ByVal psDate As Date) As Boolean

        Try
            If CBool(Len(GetSetting("Mac2Code", "AutoArchive", "Status", ""))) = False Then
                SaveSetting("Mac2Code", "AutoArchive", "Status", "TRUE")
            End If
            Dim sTemp As String = GetSetting("Mac2Code", "AutoArchive", "Status", "")
            If sTemp = "TRUE" Then
                'Scan Last Date Archived and compare with Current Date
                'If the Last Day Archived is Less Than Today's Date
                'Zip Database and Show Cloud Hook Screen for Conclusion
                ' No date stored yet, or the empty one that Force Database Compression stores,
                ' counts as never archived.
                Dim sDate As String = GetSetting("Mac2Code", "AutoArchive", "CurrentArchiveDate", "")
                ' A stored value that CDate cannot parse throws, and the Catch reports it through
                ' ErrorWrapper.
                Dim dDate As Date = If(sDate = "", Date.MinValue, CDate(sDate))
                ' Under Option Strict Off, today's short-date text is converted back to a Date at
                ' midnight for this comparison. A stored date of today or later exits; yesterday's
                ' date falls through to the archive form.
                If dDate >= Now.Date.ToShortDateString Then
                    Exit Try
                End If
                'Zip Database
                Dim newARchive As New frmAutoArchive
                ' Today's date is saved before the dialog opens, so cancelling or failing the
                ' archive still counts as done for today.
                SaveSetting("Mac2Code", "AutoArchive", "CurrentArchiveDate", Now.Date.ToShortDateString)
                newARchive.sPath = psPath
                newARchive.ShowDialog()
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                         Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function

    Public Sub ReleaseLicense()

    End Sub

    Public Sub CloseAllForms()

    End Sub

    Public Function DetermineACADVersion() As Integer

        ' Takes the Id of the last row in the Acad table as the current version, so rows are
        ' expected in ascending order. If that table does not exist, Tables("Acad") is Nothing and
        ' this line throws.
        If Data.ds.Tables("Acad").Rows.Count > 0 Then
            'Choose Latest Version
            DetermineACADVersion = CType(Data.ds.Tables("Acad").Rows(Data.ds.Tables("Acad").Rows.Count - 1).Item("Id"), Integer)
        Else
            'No AutoCAD Version detected in the Registry
            'Return N/A Value
            DetermineACADVersion = 99
        End If

        ' Leaving here keeps the empty table from being indexed in the Select below.
        If DetermineACADVersion = 99 Then Exit Function

        ' Ids 5 through 10 are stored both in the registry setting Mac2Code\ACADVersion\CurVer and
        ' in Data.Defaults.AcadVersion. Any other Id returns 99 and stores nothing. For example, a
        ' last row with Id 8 returns 8 and saves "8".
        Select Case Data.ds.Tables("Acad").Rows(Data.ds.Tables("Acad").Rows.Count - 1).Item("Id")
            Case 5
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "5")
                Data.Defaults.AcadVersion = "5"
            Case 6
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "6")
                Data.Defaults.AcadVersion = "6"
            Case 7
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "7")
                Data.Defaults.AcadVersion = "7"
            Case 8
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "8")
                Data.Defaults.AcadVersion = "8"
            Case 9
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "9")
                Data.Defaults.AcadVersion = "9"
            Case 10
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "10")
                Data.Defaults.AcadVersion = "10"
            Case Else
                'No AutoCAD Version detected in the Registry
                'Return N/A Value
                DetermineACADVersion = 99
        End Select
    End Function
    ''' <summary>
    ''' Maps Data.Defaults.AcadVersion 5 through 10 to the release keys R17.0, R17.1, R17.2, R18.0,
    ''' R18.1 and R18.2 under HKEY_CURRENT_USER. The first product subkey that has an AcadLocation
    ''' value supplies the folder, and "\acad.exe" is appended to it. Any other version value
    ''' returns an empty string.
    ''' </summary>
    Public Function AutoCADPath() As String
        Dim strAcadPath As String = ""
        Dim sAcadPath As String
        Dim bFoundIt As Boolean = False
        Dim astrAcadSubKeys() As String
        ' DetermineACADVersion stores the version as text such as "8"; under Option Strict Off it
        ' is converted for comparison against these integer cases.
        Select Case Data.Defaults.AcadVersion
            Case 5
                ' The version key is opened read-only. A missing key gives no subkeys, so the
                ' message below reports it.
                Using oAcadKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R17.0", False)
                    astrAcadSubKeys = If(oAcadKey Is Nothing, New String() {}, oAcadKey.GetSubKeyNames())
                End Using
                Dim i As Integer
                ' Subkeys are tried in the order GetSubKeyNames returns them, and the loop stops
                ' at the first one with an AcadLocation value.
                For i = 0 To astrAcadSubKeys.Length - 1
                    If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.0\" & astrAcadSubKeys(i), "AcadLocation", Nothing) IsNot Nothing Then
                        strAcadPath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.0\" & astrAcadSubKeys(i), "AcadLocation", Nothing)) & "\acad.exe"
                        If strAcadPath.Length = 0 Then
                            MsgBox("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.0\" & astrAcadSubKeys(i) & " either did not have an AcadLocation value name, or that value name was empty")
                        End If
                        bFoundIt = True
                        Exit For
                    End If
                Next i
                Microsoft.Win32.Registry.CurrentUser.Close()
                If Not bFoundIt Then
                    MsgBox("AutoCAD 2007 was selected as the active version of AutoCAD, but an appropriate Registry entry in HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.0 was not found.")
                End If
            Case 6
                Using oAcadKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R17.1", False)
                    astrAcadSubKeys = If(oAcadKey Is Nothing, New String() {}, oAcadKey.GetSubKeyNames())
                End Using
                Dim i As Integer
                For i = 0 To astrAcadSubKeys.Length - 1
                    If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.1\" & astrAcadSubKeys(i), "AcadLocation", Nothing) IsNot Nothing Then
                        strAcadPath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.1\" & astrAcadSubKeys(i), "AcadLocation", Nothing)) & "\acad.exe"
                        If strAcadPath.Length = 0 Then
                            MsgBox("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.1\" & astrAcadSubKeys(i) & " either did not have an AcadLocation value name, or that value name was empty")
                        End If
                        bFoundIt = True
                        Exit For
                    End If
                Next i
                Microsoft.Win32.Registry.CurrentUser.Close()
                If Not bFoundIt Then
                    MsgBox("AutoCAD 2008 was selected as the active version of AutoCAD, but an appropriate Registry entry in HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.1 was not found.")
                End If
            Case 7
                Using oAcadKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R17.2", False)
                    astrAcadSubKeys = If(oAcadKey Is Nothing, New String() {}, oAcadKey.GetSubKeyNames())
                End Using
                Dim i As Integer
                For i = 0 To astrAcadSubKeys.Length - 1
                    If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.2\" & astrAcadSubKeys(i), "AcadLocation", Nothing) IsNot Nothing Then
                        strAcadPath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.2\" & astrAcadSubKeys(i), "AcadLocation", Nothing)) & "\acad.exe"
                        If strAcadPath.Length = 0 Then
                            MsgBox("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.2\" & astrAcadSubKeys(i) & " either did not have an AcadLocation value name, or that value name was empty")
                        End If
                        bFoundIt = True
                        Exit For
                    End If
                Next i
                Microsoft.Win32.Registry.CurrentUser.Close()
                If Not bFoundIt Then
                    MsgBox("AutoCAD 2009 was selected as the active version of AutoCAD, but an appropriate Registry entry in HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.2 was not found.")
                End If
            Case 8
                Using oAcadKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R18.0", False)
                    astrAcadSubKeys = If(oAcadKey Is Nothing, New String() {}, oAcadKey.GetSubKeyNames())
                End Using
                Dim i As Integer
                For i = 0 To astrAcadSubKeys.Length - 1
                    If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.0\" & astrAcadSubKeys(i), "AcadLocation", Nothing) IsNot Nothing Then
                        strAcadPath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.0\" & astrAcadSubKeys(i), "AcadLocation", Nothing)) & "\acad.exe"
                        If strAcadPath.Length = 0 Then
                            MsgBox("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.0\" & astrAcadSubKeys(i) & " either did not have an AcadLocation value name, or that value name was empty")
                        End If
                        bFoundIt = True
                        Exit For
                    End If
                Next i
                Microsoft.Win32.Registry.CurrentUser.Close()
                If Not bFoundIt Then
                    MsgBox("AutoCAD 2010 was selected as the active version of AutoCAD, but an appropriate Registry entry in HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.0 was not found.")
                End If
            Case 9
                Using oAcadKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R18.1", False)
                    astrAcadSubKeys = If(oAcadKey Is Nothing, New String() {}, oAcadKey.GetSubKeyNames())
                End Using
                Dim i As Integer
                For i = 0 To astrAcadSubKeys.Length - 1
                    If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.1\" & astrAcadSubKeys(i), "AcadLocation", Nothing) IsNot Nothing Then
                        strAcadPath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.1\" & astrAcadSubKeys(i), "AcadLocation", Nothing)) & "\acad.exe"
                        If strAcadPath.Length = 0 Then
                            MsgBox("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.1\" & astrAcadSubKeys(i) & " either did not have an AcadLocation value name, or that value name was empty")
                        End If
                        bFoundIt = True
                        Exit For
                    End If
                Next i
                Microsoft.Win32.Registry.CurrentUser.Close()
                If Not bFoundIt Then
                    MsgBox("AutoCAD 2011 was selected as the active version of AutoCAD, but an appropriate Registry entry in HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.1 was not found.")
                End If
            Case 10
                Using oAcadKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R18.2", False)
                    astrAcadSubKeys = If(oAcadKey Is Nothing, New String() {}, oAcadKey.GetSubKeyNames())
                End Using
                Dim i As Integer
                For i = 0 To astrAcadSubKeys.Length - 1
                    If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.2\" & astrAcadSubKeys(i), "AcadLocation", Nothing) IsNot Nothing Then
                        strAcadPath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.2\" & astrAcadSubKeys(i), "AcadLocation", Nothing)) & "\acad.exe"
                        If strAcadPath.Length = 0 Then
                            MsgBox("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.2\" & astrAcadSubKeys(i) & " either did not have an AcadLocation value name, or that value name was empty")
                        End If
                        bFoundIt = True
                        Exit For
                    End If
                Next i
                Microsoft.Win32.Registry.CurrentUser.Close()
                If Not bFoundIt Then
                    MsgBox("AutoCAD 2012 was selected as the active version of AutoCAD, but an appropriate Registry entry in HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R18.2 was not found.")
                End If
        End Select

        sAcadPath = strAcadPath
        ' Every backslash is doubled before returning. For example, C:\A\acad.exe becomes
        ' C:\\A\\acad.exe, so callers that need a plain file path must undo this.
        sAcadPath = sAcadPath.Replace("\", "\\")
        Return sAcadPath
    End Function

    ''' <summary>
    ''' True as soon as a process named "acad" is found whose Id differs from nProcessID. Passing
    ''' the Id of an instance you started therefore asks whether some other instance is open.
    ''' </summary>
    Public Function IsACADProcessStillRunning(ByVal nProcessID As Integer) As Boolean

        Dim bStillRunning As Boolean = False
        Dim proc As Process
        Dim prog As Diagnostics.Process()
        Dim iResult As DialogResult = DialogResult.None

        'Check whether ACAD is running
        prog = System.Diagnostics.Process.GetProcesses

        'Check whether ACAD is running
        prog = System.Diagnostics.Process.GetProcesses
        For Each proc In prog
            If proc.ProcessName = "acad" AndAlso proc.Id <> nProcessID Then
                bStillRunning = True
                Exit For
            End If
        Next

        Return bStillRunning

    End Function

    ''' <summary>
    ''' With bSpawned True, only the acad process whose Id equals nProcessID is killed. With
    ''' bSpawned False, the first acad process with a different Id is killed. At most one process is
    ''' killed per call, and nothing happens when none matches.
    ''' </summary>
    Public Sub KillAcadByProcessID(ByVal nProcessID As Integer, ByVal bSpawned As Boolean)

        Dim proc As Process
        Dim prog As Diagnostics.Process()
        Dim iResult As DialogResult = DialogResult.None

        'Check whether ACAD is running
        prog = System.Diagnostics.Process.GetProcesses

        'section will close only processes once ProcID check is performed
        prog = System.Diagnostics.Process.GetProcesses
        For Each proc In prog

            'With Batch.com execution you must force a kill of AutoCAD NOT check for the process ID
            If proc.ProcessName = "acad" Then
                If bSpawned Then
                    'This is to not close other open AutoCAD Instances
                    If proc.Id = nProcessID Then proc.Kill() : Exit For
                Else
                    'The NOT handles the situation when the focus.dwg does NOT open before AutoCAD load
                    If proc.Id <> nProcessID Then proc.Kill() : Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the same test as IsACADProcessStillRunning, so for the same Id at the same moment both
    ''' return the same answer.
    ''' </summary>
    Public Function IsAutoCADStillActive(ByVal nProcessID As Integer) As Boolean

        Dim bStillActive As Boolean = False
        Dim proc As Process
        Dim prog As Diagnostics.Process()
        Dim iResult As DialogResult = DialogResult.None

        'Check whether ACAD is running
        prog = System.Diagnostics.Process.GetProcesses

        'Check whether ACAD is running
        prog = System.Diagnostics.Process.GetProcesses
        For Each proc In prog
            If proc.ProcessName = "acad" AndAlso proc.Id <> nProcessID Then
                bStillActive = True
                Exit For
            End If
        Next

        Return bStillActive

    End Function

End Module
