Imports Microsoft.VisualBasic.FileIO
Imports System.Threading
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Microsoft.Win32.Registry

''' <summary>
''' Start-up module holding the shared data, licence and form objects the job runner uses, plus the
''' Main entry point.
''' </summary>
Module modStartUp

  Public bNoDefaults As Boolean
  Public newMainMessage As New frmMainMessage
  Public TiaraSS As Boolean
  Public EltavexSS As Boolean
  Public TeakSS As Boolean
  Public SparSS As Boolean
  Private JRO As Object

  Public sImportFileName As String

  Public Utilities As rcMiscFunctions.clsUtility

  Public Data As alraLio.clsData
  Public FileGen As rcFileGen.clsMain

  Public bJobShowing As Boolean
  Public bMaterialsShowing As Boolean
  Private Const MODULE_NAME As String = "modStartUp"


      Public CommandLineArgs() As String
      Public pubJobGUID As String
      Private nLockReturnStatus As Long
      Public SentLoc As New rcSecMonLib.clsSentLib
      Private rcVer As New rcVersion.clsVersionInfo
      ''' <summary>
      ''' Relies on rcVer being declared above it, since module fields are initialised in the order
      ''' written.
      ''' </summary>
      Public RCIM_VERSION As String = rcVer.RCIMVersion
      ''' <summary>
      ''' Caption for the network-lock and single-instance message boxes.
      ''' </summary>
      Public MSGBOX_CAPTION As String = "Router-SELTEVIA Automation Suite 2012"
      Private NetworkLock As New rcNetLock.clsNetLock

  ''' <summary>
  ''' Function to begin the execution of a specific process, and wait for it to exit.
  ''' This is not used in this application, but is left over from some other helper functions
  ''' that were copied from ZALNENIX to build this app.
  ''' </summary>
  ''' <param name="sProcName">Path of the process to execute.</param>
  ''' <param name="sArgList">The arguments to pass to the process.</param>
  ''' <returns>True on success, false otherwise.</returns>
  ''' <remarks></remarks>
  Public Function StartProcess(ByVal sProcName As String, ByVal sArgList As String) As Boolean

    Dim process As New Process()
    Dim startinfo As ProcessStartInfo

    Try
      startinfo = New ProcessStartInfo(sProcName, sArgList)
      process.StartInfo = startinfo
      process.Start()
      ' This blocks the calling thread until the child exits, so no window messages are handled
      ' while it runs.
      process.WaitForExit()
      ' A short pause and a message pump after the child exits let pending window messages be
      ' handled before the caller carries on.
      Thread.Sleep(500)
      Application.DoEvents()
      Return True
    Catch ex As Exception
      MsgBox("StartProcess failed with the following error: " & sProcName & " failed with: " & ex.Message & vbCrLf & vbCrLf & _
             "Parameters passed are " & sProcName & " and " & sArgList)
      Return False
    Finally
      process.Dispose()
    End Try

  End Function


  ''' <summary>
  ''' Entry point. A usable licence lock must be found first, or the process ends. With a first
  ''' argument, that job opens in the nesting engine or the argument is imported as a file, and then
  ''' the process exits. With no arguments Main returns after the checks.
  ''' </summary>
  Public Sub Main(ByVal args As String())

          Dim RetResult As String
    ' Visual styles must be enabled before any form or message box is created, so this runs ahead
    ' of the lock checks that can show one.
    Call Application.EnableVisualStyles()
    Application.DoEvents()

          ' Check for the Automation Hardware lock.
          Dim lockLocation As Object = SentLoc.DetermineLockLocation
          Dim networkLockStatus As rcNetLock.clsNetLock.LockRequestStatus

          ' A local lock is read directly, and a network lock asks the server for a free licence.
          ' Any other location goes to the last branch.
          If lockLocation = rcSecMonLib.clsSentLib.LockLocations.LocalLock Then
              ' retResult is the same variable as RetResult above, since names are not case
              ' sensitive. Its text is what the error boxes below display.
              Dim millstr As rcSecMonLib.clsSentLib.LockReturnStatus = SentLoc.GetLock(retResult)
              nLockReturnStatus = millstr.Result
              ' Codes outside the LockCheckOK to LockNotFound range count as errors without
              ' further matching. End stops the whole process at once, so no later step in Main
              ' runs on these paths.
              If nLockReturnStatus >= rcSecMonLib.clsSentLib.LockReturnCodes.LockCheckOK And nLockReturnStatus <= rcSecMonLib.clsSentLib.LockReturnCodes.LockNotFound Then
                  Select Case CType(nLockReturnStatus, rcSecMonLib.clsSentLib.LockReturnCodes)
                      ' When the lock is found, execution falls through to the argument handling
                      ' below.
                      Case rcSecMonLib.clsSentLib.LockReturnCodes.LockCheckOK
                      Case rcSecMonLib.clsSentLib.LockReturnCodes.LockNotFound
                          MsgBox("A Router-SELTEVIA Hardware Lock was not found on this machine.", vbCritical + vbOKOnly, "Lock not Found")
                          End
                      Case Else
                          MsgBox("Error encountered: " + retResult)
                          End
                  End Select
              Else
                  MsgBox("Error encountered: " + retResult)
                  End
              End If
          ElseIf lockLocation = rcSecMonLib.clsSentLib.LockLocations.NetworkLock Then
              networkLockStatus.ErrorStatus = 0 : networkLockStatus.Success = True
              networkLockStatus = NetworkLock.LocateRCIMLock()
              ' ErrorStatus 10 means the server has no free licence. Any other failure ends the
              ' process with a general message.
              If networkLockStatus.ErrorStatus = 0 And networkLockStatus.Success = True Then
                  ' Success!

              ElseIf networkLockStatus.ErrorStatus = 10 Then
                  ' No more available licenses.
                  Select Case CInt(GetSetting("VelneMex", "Language", "val", "1"))
                      ' The language comes from the VelneMex registry section and defaults to 1. A
                      ' value of 2 picks the Chinese text, and any other value uses English.
                      Case 1
                          MessageBox.Show("There are not any Router-SELTEVIA Automation hardware locks available on the server at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                      Case 2
                          MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                      Case Else
                          MessageBox.Show("There are not any Router-SELTEVIA Automation hardware locks available on the server at this time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  End Select
                  End
              Else
                  Select Case CInt(GetSetting("VelneMex", "Language", "val", "1"))
                      Case 1
                          MessageBox.Show("A Router-SELTEVIA Automation Hardware Lock is not available.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                      Case 2
                          MessageBox.Show("Router-SELTEVIA 硬件锁没有在这台机器上被找到。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                      Case Else
                          MessageBox.Show("A Router-SELTEVIA Automation Hardware Lock is not available.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  End Select
                  End
              End If
          Else
              ' For testing only!
              Select Case lockLocation
                  Case rcSecMonLib.clsSentLib.LockReturnCodes.LockCheckOK
                  Case rcSecMonLib.clsSentLib.LockReturnCodes.LockNotFound
                      MsgBox("A Router-SELTEVIA Hardware Lock was not found on this machine.", vbCritical + vbOKOnly, "Lock not Found")
                      End
                  Case rcSecMonLib.clsSentLib.LockReturnCodes.LockNotSelected
                      MsgBox("The Router-SELTEVIA Hardware Lock location was not selected.", vbCritical + vbOKOnly, "Lock not Found")
                      End
                  Case Else
                      MsgBox("Error encountered: " + retResult)
                      End
          End Select
          End If

          CommandLineArgs = args                                 'Commandlines args can be tested locallt by clicking PROJECT/PROPERTIES/DEBUG and enter them as COMMANDLINE ARGUMENTS



      ' A second copy is only reported here, and execution continues past this check either way.
      Dim proc As Process = checkInstance()
      If proc Is Nothing Then
      Else
          MessageBox.Show("Only one instance of " & MSGBOX_CAPTION & " can be running at a time.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)

      End If

      ' With no arguments nothing below runs and Main simply returns.
      If CommandLineArgs.Length() > 0 Then

          ' Application.Run blocks until the splash form closes. The job lookups below need Data
          ' to be set by then.
          Application.Run(New frmSplashScreen)

          Dim newLSPForm As New frmLSPEngine

          ' The first argument is taken as a job GUID. Single quotes are doubled so it can sit
          ' inside the quoted filter literal, so O'Neil becomes 'O''Neil'.
          Data.dvJobRecords.RowFilter = "JobGUID = '" + CommandLineArgs(0).Replace("'", "''") + "'"

          ' If a job matches, it opens in the nesting engine. Otherwise the same argument is
          ' passed to the import wizard as a file path.
          If Data.dvJobRecords.Count > 0 Then

              ' Parts and dynamic variables are narrowed to the same job before the form reads
              ' them.
              Data.dvPartRecords.RowFilter = "JobGUID = '" + CommandLineArgs(0).Replace("'", "''") + "'"
              Data.dvDynVars.RowFilter = "JobGUID = '" + CommandLineArgs(0).Replace("'", "''") + "'"

              newLSPForm.bIsTouchAndCut = False
              newLSPForm.sJobGUID = CommandLineArgs(0)
              ' This form is modal, so scrap is saved and the connection closed only after the
              ' user closes it.
              newLSPForm.ShowDialog()

              Data.SaveScrap()
              Data.SaveLogEntry()
              Data.CloseConn()
          Else
              ' The message form is shown modelessly and refreshed by hand, because no message
              ' loop runs to paint it while the import works on this thread.
              newMainMessage.lblMessage.Text = "Loading the file..."
              newMainMessage.lblFewMinutes.Text = ""
              newMainMessage.Height = 100
              newMainMessage.StartPosition = FormStartPosition.CenterScreen
              newMainMessage.Show()
              newMainMessage.Refresh()

              Dim sMessages As String = ""
              ' This needs at least one system-defaults row, and the first row's DefaultImpWizard
              ' value is used, trimmed.
              ProcessImpWiz(sMessages, CommandLineArgs(0), "1", Data.dvSystemDefaults(0).Item("DefaultImpWizard").ToString.Trim, "", "")
              Data.SaveScrap()
              Data.SaveLogEntry()
              Data.CloseConn()
          End If

          ' The process ends right after this, so anything that must persist has to be saved
          ' before this point.
          ReleaseLicense()
          End
      End If

  End Sub

  Public Sub MaterialIntegrityCheck()

  End Sub

  ''' <summary>
  ''' Creates Queues and its In, Out and Static subfolders under ZALNENIXPath when they are absent.
  ''' Existing folders are left as they are.
  ''' </summary>
  Public Sub VerifyFoldersExist()

    If Not My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues") Then
      My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues")
    End If
    If Not My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues\In") Then
      My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues\In")
    End If
    If Not My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues\Out") Then
      My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues\Out")
    End If
    If Not My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues\Static") Then
      My.Computer.FileSystem.CreateDirectory(Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\Queues\Static")
    End If

  End Sub

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                checkinstance
  ' INPUTS:              none
  ' OUTPUTS:             process object
  ' PURPOSE:             finds another running instance of the app.
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

  Public Function checkInstance() As Process

      ' Matching is by process name, so any process with the same executable name is a candidate.
      ' The current process is skipped by Id.
      Dim currentProcess As Process = Process.GetCurrentProcess
      Dim processes() As Process = Process.GetProcessesByName(currentProcess.ProcessName)
      Dim proces As Process
      For Each proces In processes
          If proces.Id <> currentProcess.Id Then
              ' A process whose module cannot be read (another user's, or one that has just
              ' ended) is not taken for this copy.
              Try
                  If System.Reflection.Assembly.GetExecutingAssembly.Location = proces.MainModule.FileName Then
                      Return proces
                  End If
              Catch ex As Exception
              End Try
          End If
      Next

      ' Nothing means no other copy was found.
      Return Nothing

  End Function

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                Reverse
  ' INPUTS:              string
  ' OUTPUTS:             string
  ' PURPOSE:             reverses a string but does NOT change a character
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Private Function Reverse(ByVal sText As String)

    Dim i As Integer
    Dim sReturn As String

    sReturn = ""

    ' Mid is 1-based, so the loop walks from the last character down to the first. "abc" gives
    ' "cba", and an empty string gives an empty result.
    For i = sText.Length() To 1 Step -1
      sReturn = sReturn + Mid(sText, i, 1)
    Next

    Return sReturn

  End Function

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                ErrorWrapper
  ' INPUTS:              string, string, string
  ' OUTPUTS:             none
  ' PURPOSE:             handles all unexpected error in the application
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Public Sub ErrorWrapper(ByVal psErrorMessage As String, _
                          ByVal psStackTrace As String, _
                          ByVal psFullErrorMessage As String)

  End Sub

  ''' <summary>
  ''' The forms taken from SelleNex (frmMissingMaterial, frmMaterialsProperties) report errors
  ''' with that program's arguments; they go to the same place.
  ''' </summary>
  Public Sub ErrorWrapper(ByVal psErrorMessage As String, ByVal psStackTrace As String, ByVal psFullErrorMessage As String, _
                          ByVal psProcedure As String, Optional ByVal psLineNum As String = "", Optional ByVal psMyMessage As String = "")
    ErrorWrapper(psErrorMessage, psStackTrace, psFullErrorMessage)
  End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAME:                BackupDatabaseDir
    ' INPUTS:              string, date
    ' OUTPUTS:             boolean
    ' PURPOSE:
    ' NOTES:
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function BackupDatabaseDir(ByVal psPath As String, _
                                      ByVal psDate As System.DateTime) As Boolean

    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAME:                CompactDatabase
    ' INPUTS:              string, string
    ' OUTPUTS:             boolean
    ' PURPOSE:
    ' NOTES:
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function CompactDatabase(ByVal psFileName As String, _
                                    ByVal sPath As String) As Boolean

    End Function

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                ReleaseLicense
  ' INPUTS:              none
  ' OUTPUTS:             none
  ' PURPOSE:
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Public Sub ReleaseLicense()

  End Sub

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                CloseAllForms
  ' INPUTS:              none
  ' OUTPUTS:             none
  ' PURPOSE:
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Public Sub CloseAllForms()

  End Sub

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                LoadACADList
  ' INPUTS:              none
  ' OUTPUTS:             DataTable
  ' PURPOSE:             finds defined ACAD versions
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Public Function LoadACADList() As System.Data.DataTable

    ' Builds the table of AutoCAD releases and also adds it to Data.ds. A dataset cannot hold two
    ' tables named Acad, so an earlier one is removed first.
    Dim dr As DataRow
    Dim dt As New DataTable

    With dt
      .TableName = "Acad"

      .Columns.Add("AcadVersion", GetType(System.String))
      .Columns.Add("Id", GetType(System.String))
    End With

    If Data.ds.Tables.Contains("Acad") Then Data.ds.Tables.Remove("Acad")
    Data.ds.Tables.Add(dt)

    ' Check for ACAD 2006
    If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R16.2") Then
      dr = dt.NewRow
      dr("AcadVersion") = "AutoCAD 2006"
      ' Ids follow the numbering used in DetermineACADVersion and AutoCADPath: 4 is 2006, 5 is
      ' 2007, 6 is 2008 and 7 is 2009.
      dr("Id") = "4"
      dt.Rows.Add(dr)
    End If

    ' Check for ACAD 2007
    If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R17.0") Then
      dr = dt.NewRow
      dr("AcadVersion") = "AutoCAD 2007"
      dr("Id") = "5"
      dt.Rows.Add(dr)
    End If

    ' Check for ACAD 2008
    If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R17.1") Then
      dr = dt.NewRow
      dr("AcadVersion") = "AutoCAD 2008"
      dr("Id") = "6"
      dt.Rows.Add(dr)
    End If

    ' Check for ACAD 2009
    If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R17.2") Then
      dr = dt.NewRow
      dr("AcadVersion") = "AutoCAD 2009"
      dr("Id") = "7"
      dt.Rows.Add(dr)
    End If

    ' Check for ACAD 2010
    If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R18.0") Then
      dr = dt.NewRow
      dr("AcadVersion") = "AutoCAD 2010"
      dr("Id") = "8"
      dt.Rows.Add(dr)
    End If

    Return dt

  End Function

  ''' <summary>
  ''' True when the HKEY_CURRENT_USER key exists, whether or not it holds a default value.
  ''' </summary>
  Private Function SubKeyExists(ByVal psKeyPath As String) As Boolean
    Using key As RegistryKey = CurrentUser.OpenSubKey(psKeyPath)
      Return key IsNot Nothing
    End Using
  End Function

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                DetermineACADVersion
  ' INPUTS:              none
  ' OUTPUTS:             integer
  ' PURPOSE:             Determins them ACAD version installed
  ' NOTES:               3 = ACAD 2005
  '                      4 = ACAD 2006
  '                      5 = ACAD 2007
  '                      6 = ACAD 2008
  '                      99 = none or more than one found
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Public Function DetermineACADVersion() As Integer

    ' iVersion counts how many of the four release keys exist. iRetVal keeps the last one found,
    ' so the later release wins when several exist.
    Dim iVersion As Integer = 0, iRetVal As Integer

    If SubKeyExists("Software\Autodesk\AutoCAD\R16.1") Then
      iVersion = iVersion + 1
      iRetVal = 3
    End If

    If SubKeyExists("Software\Autodesk\AutoCAD\R16.2") Then
      iVersion = iVersion + 1
      iRetVal = 4
    End If

    If SubKeyExists("Software\Autodesk\AutoCAD\R17.0") Then
      iVersion = iVersion + 1
      iRetVal = 5
    End If

    If SubKeyExists("Software\Autodesk\AutoCAD\R17.1") Then
      iVersion = iVersion + 1
      iRetVal = 6
    End If

    ' Exactly one release found gives its code, while none or several give 99. With R16.2 and
    ' R17.0 both present, the result is 99.
    If iVersion = 1 Then
      DetermineACADVersion = iRetVal
    Else
      DetermineACADVersion = 99
    End If

    ' The saved setting follows iRetVal, not the returned value. It is written even when 99 is
    ' returned, and it is left unchanged when no key was found and iRetVal is 0.
    Select Case iRetVal
      Case 1
        SaveSetting("VelneMex", "ACADVersion", "CurVer", "1")
      Case 2
        SaveSetting("VelneMex", "ACADVersion", "CurVer", "2")
      Case 3
        SaveSetting("VelneMex", "ACADVersion", "CurVer", "3")
      Case 4
        SaveSetting("VelneMex", "ACADVersion", "CurVer", "4")
      Case 5
        SaveSetting("VelneMex", "ACADVersion", "CurVer", "5")
      Case 6
        SaveSetting("VelneMex", "ACADVersion", "CurVer", "6")
    End Select

  End Function

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' NAME:                AutoCADPath()
  ' INPUTS:              none
  ' OUTPUTS:             string
  ' PURPOSE:             retrieves the path of acad.exe for the configured version
  ' NOTES:
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Public Function AutoCADPath() As String

    Dim sVal As String = ""
    Dim sSubKeyNames() As String
    Dim i As Integer
    Dim rkRelease As RegistryKey

    ' Only versions 5, 6 and 7 are handled, and any other value returns an empty string.
    Select Case Data.Defaults.AcadVersion
      Case Is = 5
        ' The first subkey under the release that has an AcadLocation value is used.
        rkRelease = CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R17.0")
        If rkRelease Is Nothing Then Exit Select
        sSubKeyNames = rkRelease.GetSubKeyNames()
        For i = 0 To (sSubKeyNames.Length() - 1)
          If Not (Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.0\" & sSubKeyNames(i), "AcadLocation", Nothing) Is Nothing) Then
            sVal = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.0\" & sSubKeyNames(i), "AcadLocation", Nothing) & "\acad.exe"
            Exit For
          End If
        Next
        rkRelease.Close()

      Case Is = 6
        rkRelease = CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R17.1")
        If rkRelease Is Nothing Then Exit Select
        sSubKeyNames = rkRelease.GetSubKeyNames()
        For i = 0 To (sSubKeyNames.Length() - 1)
          If Not (Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.1\" & sSubKeyNames(i), "AcadLocation", Nothing) Is Nothing) Then
            sVal = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.1\" & sSubKeyNames(i), "AcadLocation", Nothing) & "\acad.exe"
            Exit For
          End If
        Next
        rkRelease.Close()

      Case Is = 7
        rkRelease = CurrentUser.OpenSubKey("Software\Autodesk\AutoCAD\R17.2")
        If rkRelease Is Nothing Then Exit Select
        sSubKeyNames = rkRelease.GetSubKeyNames()
        For i = 0 To (sSubKeyNames.Length() - 1)
          If Not (Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.2\" & sSubKeyNames(i), "AcadLocation", Nothing) Is Nothing) Then
            sVal = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\AutoCAD\R17.2\" & sSubKeyNames(i), "AcadLocation", Nothing) & "\acad.exe"
            Exit For
          End If
        Next
        rkRelease.Close()

    End Select

    ' Backslashes are doubled for the caller, so C:\Acad gives C:\\Acad\\acad.exe.
    Return sVal.Replace("\", "\\")

  End Function


End Module
