''' <summary>
''' Reports whether a process with a given executable name is running, choosing the method by
''' Windows platform. GetVersion fills an OSVERSIONINFO through GetVersionExA and returns its
''' platform id. DetermineAppStatus switches on that id. On the NT platform it lists process IDs
''' with EnumProcesses, opens each process and compares the end of its first module's path. On the
''' Windows 95/98 platform it walks a Toolhelp process snapshot and compares executable names by
''' prefix. The structures and kernel32/psapi declarations serve those two paths.
''' </summary>
Friend Module bsAPILinks

    ' Win32 API Constants
    Public Const TH32CS_SNAPPROCESS = &H2
    Public Const MAX_PATH = 260

    Public Const hNull As Short = &H0
    Public Const PROCESS_QUERY_INFORMATION As Short = 1024
    Public Const PROCESS_VM_READ As Short = 16
    Public Const STANDARD_RIGHTS_REQUIRED = &HF0000
    Public Const SYNCHRONIZE = &H100000
    ''' <summary>
    ''' Evaluates to &amp;H1F0FFF: the standard rights, the synchronize bit and the low twelve
    ''' process-specific bits.
    ''' </summary>
    Public Const PROCESS_ALL_ACCESS = (STANDARD_RIGHTS_REQUIRED _
      Or SYNCHRONIZE Or &HFFF)

    ' Win32 API Structures
    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' Marshalled as an inline array of exactly 128 chars, so the field must already hold 128
        ''' elements before the call, as GetVersion ensures.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Dim szCSDVersion() As Char
    End Structure

    Public Structure PROCESSENTRY32
        Dim dwSize As Integer
        Dim cntUsage As Integer
        Dim th32ProcessID As Integer
        Dim th32DefaultHeapID As Integer
        Dim th32ModuleID As Integer
        Dim cntThreads As Integer
        Dim th32ParentProcessID As Integer
        Dim pcPriClassBase As Integer
        Dim dwFlags As Integer
        ''' <summary>
        ''' Inline array of MAX_PATH chars filled by Process32First/Next; the name ends at the first
        ''' null character.
        ''' </summary>
        <VBFixedString(260), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=260)> Dim szExeFile() As Char
    End Structure

    ' Win32 API Functions
    Public Declare Function CloseHandle Lib "kernel32" _
      (ByVal hObject As Integer) As Integer

    Public Declare Function CreateToolhelp32Snapshot Lib "kernel32" _
      (ByVal lFlags As Integer, ByVal lProcessID As Integer) As Integer

    ''' <summary>
    ''' uProcess.dwSize must equal the structure size before this call; the 95/98 branch sets it
    ''' first.
    ''' </summary>
    Public Declare Function ProcessFirst Lib "kernel32" _
      Alias "Process32First" (ByVal hSnapShot As Integer, ByRef uProcess _
      As PROCESSENTRY32) As Integer

    Public Declare Function ProcessNext Lib "kernel32" _
      Alias "Process32Next" (ByVal hSnapShot As Integer, ByRef uProcess _
      As PROCESSENTRY32) As Integer

    Public Declare Function GetVersionExA Lib "kernel32" _
      (ByRef lpVersionInformation As OSVERSIONINFO) As Short

    Public Declare Function OpenProcess Lib "Kernel32.dll" _
      (ByVal dwDesiredAccessas As Integer, _
       ByVal bInheritHandle As Integer, _
       ByVal dwProcId As Integer) As Integer

    ''' <summary>
    ''' Passing the first array element ByRef hands over the array's storage; cb is the buffer size
    ''' in bytes and cbNeeded returns the bytes actually written.
    ''' </summary>
    Public Declare Function EnumProcesses Lib "psapi.dll" (ByRef _
      lpidProcess As Integer, ByVal cb As Integer, ByRef _
      cbNeeded As Integer) As Integer

    ''' <summary>
    ''' ModuleName is a preallocated string buffer of nSize chars; the return value is the number of
    ''' characters copied.
    ''' </summary>
    Public Declare Function GetModuleFileNameExA Lib "psapi.dll" (ByVal _
      hProcess As Integer, ByVal hModule As Integer, ByVal _
      ModuleName As String, ByVal nSize As Integer) As Integer

    Public Declare Function EnumProcessModules Lib "psapi.dll" (ByVal _
      hProcess As Integer, ByRef lphModule As Integer, ByVal cb As Integer, _
      ByRef cbNeeded As Integer) As Integer

    ' Win32 Constants
    Public Const VER_PLATFORM_WIN32s As Short = 0
    Public Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
    Public Const VER_PLATFORM_WIN32_NT As Short = 2

    ' new constants for this program
    Public Const WINNT As String = "NT"
    Public Const WIN9X As String = "Win9X"
    Public Const ACAD_PROCESS As String = "ACAD.EXE"

    ' Win32 API Procedures
    Public Function GetVersion() As Integer
        Dim lpVersionInformation As OSVERSIONINFO
        Dim lRet As Short

        ' The API needs the structure size recorded in this field before it fills the rest.
        lpVersionInformation.dwOSVersionInfoSize = Len(lpVersionInformation)
        ' Converted to a 128-char array so the marshalled field matches SizeConst.
        lpVersionInformation.szCSDVersion = Space(128) ' allocate string buffer

        ' The result is not checked; if the call fails, dwPlatformId stays 0, which matches
        ' VER_PLATFORM_WIN32s and reaches Case Else.
        lRet = GetVersionExA(lpVersionInformation)

        ' return Windows Platform Id Constant
        Return lpVersionInformation.dwPlatformId

    End Function

    Public Function DetermineAppStatus(ByVal psAppName As String) As Boolean
        ' ********************************************************************
        ' Purpose      :   Lists all running applications and determines whether
        '                  a specific application is running or not. Logic for
        '                  Windows 95/98 is different than for Windows NT.
        ' Parameters   :   psAppName = name of process to be examined
        ' Returns      :   True if process is running, false if otherwise.
        ' ********************************************************************
        Dim bFound As Boolean
        Dim i As Integer, hkey As Integer
        Dim lResult As Integer, uProcess As PROCESSENTRY32
        Dim lSize As Integer
        Dim ProcessEnum(200) As Integer  ' for the NT version of process listing
        Dim lpcbNeeded As Integer        '       "
        Dim PEnum As Integer
        Dim lPos As Integer
        Dim sFirstAppName, sToken As String

        bFound = False

        ' Uppercased once here; both branches uppercase the candidate names too, so matching
        ' ignores case.
        psAppName = UCase(psAppName)
        Select Case GetVersion()

            Case VER_PLATFORM_WIN32_NT
                ' ********************
                ' Windows NT functions
                ' ********************
                Dim PID() As Integer
                Dim i1 As Integer, i2 As Short
                Dim BytesLng, BytesRtn As Integer

                ' Grows the buffer until it is larger than the bytes returned. Example with 50
                ' processes (200 bytes): sizes 16, 32, 64 and 128 each come back full, then 256
                ' returns 200 and the loop stops.
                BytesLng = 8
                BytesRtn = 12 * 8
                Do While BytesLng <= BytesRtn
                    BytesLng = BytesLng * 2
                    ' PID(BytesLng / 4) has BytesLng/4 + 1 elements; filling starts at PID(1), so
                    ' exactly BytesLng/4 IDs fit.
                    ReDim PID(BytesLng / 4)
                    lResult = EnumProcesses(PID(1), BytesLng, BytesRtn)
                Loop
                ' Converts the returned byte count to a count of IDs, read from PID(1) onward.
                lSize = BytesRtn / 4
                For i = 1 To lSize
                    ' Processes that cannot be opened with these rights return 0 and are skipped.
                    hkey = OpenProcess(PROCESS_VM_READ Or PROCESS_QUERY_INFORMATION, 0, PID(i))
                    If hkey Then
                        ' Room for 200 bytes, or 50 module handles; ProcessEnum(1) receives the
                        ' first module, the process's executable.
                        lResult = EnumProcessModules(hkey, ProcessEnum(1), 200, lpcbNeeded)
                        If lResult Then
                            sToken = Space(MAX_PATH)
                            lPos = MAX_PATH
                            lResult = GetModuleFileNameExA(hkey, ProcessEnum(1), sToken, lPos)
                            sFirstAppName = Left(sToken, lResult)
                            ' Compares the path tail including the backslash, so for "ACAD.EXE"
                            ' the last 9 characters must be "\ACAD.EXE" and "XACAD.EXE" does not
                            ' match.
                            If UCase(Right(sFirstAppName, Len(psAppName) + 1)) = ("\" & psAppName) Then
                                bFound = True
                            End If
                            i2 = i2 + 1
                            i1 = 1
                            Do
                                i1 = i1 + 1
                                sToken = Space(MAX_PATH)
                                lPos = MAX_PATH
                                lResult = GetModuleFileNameExA(hkey, ProcessEnum(i1), sToken, lPos)
                                sToken = Left(sToken, lResult)

                                If sToken = sFirstAppName Then Exit Do
                            Loop
                        End If
                    Else
                    End If
                    ' Runs for every PID, including those whose OpenProcess returned 0.
                    lResult = CloseHandle(hkey)
                Next
            Case VER_PLATFORM_WIN32_WINDOWS
                ' **********************************
                ' Windows 95/98 functions
                ' **********************************
                Dim AppLen As Short
                AppLen = Len(psAppName)
                ' Snapshot of all processes; the process-ID argument is 0.
                hkey = CreateToolhelp32Snapshot(TH32CS_SNAPPROCESS, hNull)
                ' -1 is the invalid-handle value returned on failure, in which case no process is
                ' examined.
                If hkey <> -1 Then
                    uProcess.dwSize = Len(uProcess)
                    PEnum = ProcessFirst(hkey, uProcess)
                    Do While PEnum
                        ' Only the first AppLen characters of the file name in szExeFile are
                        ' compared, so any name starting with psAppName also matches.
                        sToken = New String(uProcess.szExeFile)
                        If InStr(sToken, vbNullChar) > 0 Then sToken = Left(sToken, InStr(sToken, vbNullChar) - 1)
                        ' InStrRev returns 0 when there is no backslash, so Mid starts at 1 and
                        ' keeps the whole name.
                        sToken = Mid(sToken, InStrRev(sToken, "\") + 1)
                        If UCase(Mid(sToken, 1, AppLen)) = psAppName Then
                            bFound = True
                        End If
                        ' The loop ends when Process32Next returns 0 after the last entry.
                        PEnum = ProcessNext(hkey, uProcess)
                    Loop
                    Call CloseHandle(hkey)
                End If
            ' Win32s and any unknown platform id show this message and return False.
            Case Else
                MsgBox("Operating system not recognized!", MsgBoxStyle.Critical)
        End Select
        ' Once any process matches, bFound stays True while the rest of the enumeration finishes.
        Return bFound
    End Function

End Module
