' Wraps the Superpro hardware-key calls for one application: it prepares the shared
' Superpro.packet, finds attached key units, checks each with a fixed challenge-response table,
' counts the license handles they allow, and reads, writes or overwrites key cells. Setup runs in
' the order InitQueryTable, FormatPacket, InitializeSentinel, SetProtocol, SetContactService, and
' only then come the unit search, query and cell calls, all on the same Superpro.packet.
' InitializeLocks runs every step and folds the results into an InitResult, which GetLock turns
' into one status code and description. DetectLock stops at the first failing step, and MCUSec
' reduces its result to True or False. DetermineLockLocation keeps a LockType choice in the
' current user's registry and, when none is stored, probes the key through GetLock and shows
' frmLockLocation.
Option Strict Off
Option Explicit On

Imports System.Text
Imports Microsoft.Win32

Public Class clsSentLib
    ''' <summary>
    ''' Module name passed with every ErrorHandler call, so logged errors identify this class.
    ''' </summary>
    Private Const MODULENAME As String = "RemoteLib"
    Private AE As New ASCIIEncoding
    ''' <summary>
    ''' Maximum number of hex digits isValidData accepts for a data word in WriteOut and OverWrite;
    ''' "12345" is refused with status 2.
    ''' </summary>
    Public Const VALIDDATA_LENGTH As Integer = 4
    ''' <summary>
    ''' Maximum number of hex digits for a cell address string passed to isValidData.
    ''' </summary>
    Public Const CELLADDRESS_LENGTH As Integer = 2
    ''' <summary>
    ''' Access codes outside 0 to 3 are refused by WriteOut and OverWrite.
    ''' </summary>
    Public Const MIN_ACCESSCODE_RANGE As Integer = &H0
    Public Const MAX_ACCESSCODE_RANGE As Integer = &H3
    Public Const MIN_QUERYDATA_LENGTH As Integer = 8
    ''' <summary>
    ''' Upper bound of GetKeyInfo's monitor buffer; VB array bounds make that buffer 205 bytes,
    ''' indices 0 through 204.
    ''' </summary>
    Public Const NSPRO_MONITOR_MAX_BUFFER_SIZE As Integer = 204
    ''' <summary>
    ''' Backing field of TotalLocks; InitializeLocks sets it to the summed hard limits from
    ''' CountAvailableLockHandles.
    ''' </summary>
    Private mTotalLocks As Integer
    ''' <summary>
    ''' Shared gate flags: WriteOut proceeds when either is True, and OverWrite proceeds only when
    ''' Key_OWritePW is True. This class reads them but never sets them.
    ''' </summary>
    Public Shared Key_WritePW As Boolean = False
    Public Shared Key_OWritePW As Boolean = False
    ''' <summary>
    ''' Shared password values sent to the key. WritePW goes with every write and overwrite, and the
    ''' two overwrite values go only with OverWrite. All start at 0.
    ''' </summary>
    Public Shared WritePW As Integer = 0
    Public Shared OverWritePW1 As Integer = 0
    Public Shared OverWritePW2 As Integer = 0
    ''' <summary>
    ''' Form used by DetermineLockLocation to show whether a key was detected; its ShowMe result
    ''' decides the next step.
    ''' </summary>
    Private frmLockLocation As New frmLockLocation
    ''' <summary>
    ''' Hex serial of the first unit found, set by CountAvailableLockHandles and copied into
    ''' GetLock's result.
    ''' </summary>
    Private nSerial As String

    'Decides where to locate the lock here in SELTEVIA instead of the physical port
    Public Function DetermineLockLocation() As Integer
        ' Returns 0 or 1 for a stored or chosen location, 3 when a probe found no usable key, and
        ' 4 when the form's ShowMe returns 2.
        Dim rc As clsSentLib.LockReturnStatus
        ' Registry.GetValue returns Nothing only when the named key is missing; a missing value
        ' under an existing key returns the "" default instead.
        If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE", "Bravinor", "") Is Nothing Then
            Err.Raise(-2147221502, "DetermineLockLocation", "Base Registry entry for Router-SELTEVIA does not exist", Nothing, Nothing)
        Else
            Dim nLockReturn As Integer
            Dim nLockLocation As Integer
            Dim sSerial As String
            ' A missing or empty LockType compares equal to Nothing under late binding, so it
            ' means the location is unknown (2).
            If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "") = Nothing Then
                nLockLocation = 2
            Else
                sSerial = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "")
                ' Only the exact strings "0" and "1" are recognised; anything else, such as "2" or
                ' " 1", leads to probing.
                Select Case sSerial
                    Case "0"
                        nLockLocation = 0
                    Case "1"
                        nLockLocation = 1
                    Case Else
                        nLockLocation = 2
                End Select
            End If

            'Do we know where the lock is yet?  If not, then try to figure it out.
            Select Case nLockLocation
                Case 0
                    Return 0

                Case 1
                    Return 1

                ' With no stored choice, the key is probed first so the form can say whether one
                ' was found. The outcome is then stored, so later calls return at once.
                Case 2
                    Dim dsRC As String
                    rc = GetLock(dsRC)
                    ' Result is 0 when a verified key with handles was found and 3 when none was
                    ' counted.
                    nLockReturn = rc.Result
                    If nLockReturn = 0 Then
                        frmLockLocation.sLockDetected = True
                    Else
                        frmLockLocation.sLockDetected = False
                    End If
                    ' A ShowMe result of 2 returns 4 and writes nothing to the registry, so the
                    ' next call probes again.
                    Select Case frmLockLocation.ShowMe
                        Case 2
                            Return 4

                        Case Else
                            ' nHardwareLockStatus, read after the form closes, picks the stored
                            ' value: 0 stores "0", and every other value stores "1".
                            Select Case nHardwareLockStatus
                                Case 0
                                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "0")
                                    ' The location is stored even when the probe returned 3. This
                                    ' call reports 3, but the next call returns the stored
                                    ' location without probing.
                                    If nLockReturn = 3 Then
                                        Return 3
                                    Else
                                        Return 0
                                    End If
                                Case 1
                                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "1")
                                    If nLockReturn = 3 Then
                                        Return 3
                                    Else
                                        Return 1
                                    End If
                                Case Else
                                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "1")
                                    If nLockReturn = 3 Then
                                        Return 3
                                    Else
                                        Return 1
                                    End If

                            End Select

                    End Select
                Case Else
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "1")
                    Return 1

            End Select

        End If
    End Function

    ''' <summary>
    ''' Initialises the key library and turns the InitResult into one status. It gives 3 when no
    ''' lock handles are counted, and 0 plus the serial on success. Otherwise it gives the library
    ''' error code with text in psDesc, or 9999 for codes GetErrorInfo does not name.
    ''' </summary>
    Public Function GetLock(ByRef psDesc As String) As LockReturnStatus
        Dim rc As InitResult
        Dim sDesc As String
        Dim sReturn As LockReturnStatus

        ' An exception inside InitializeLocks zeroes both lock counts, so it surfaces here as 3
        ' rather than 9999.
        rc = InitializeLocks(True)
        If rc.TotalAvailableLocks = 0 Then
            sReturn.Result = 3
        Else
            ' InitializeLocks copies the same TotalLocks into both counts, so this test agrees
            ' with the one above.
            If rc.TotalLocks = 0 Then
                sReturn.Result = 3
            Else
                ' FinalResult is the sum of four step codes. With only SetProtocol returning 2, it
                ' is 2 and is reported as "Invalid Packet"; with every step at 0, it is 0.
                If rc.FinalResult = 0 Then
                    sReturn.Result = 0
                    sReturn.Serial = nSerial
                Else
                    sDesc += GetErrorInfo(rc.FinalResult)
                    Select Case rc.FinalResult
                        ' These ranges match the codes GetErrorInfo names, except 3. Code 3 is
                        ' handled below without a description and leaves psDesc unchanged.
                        Case 1, 2, 4 To 13, 15 To 21, 29 To 32, 39, 42, 44 To 54, 56 To 76
                            psDesc = sDesc
                            sReturn.Result = rc.FinalResult
                        Case 3
                            sReturn.Result = 3
                        ' Codes with no text, such as 14 or 55, and sums above 76 end here.
                        Case Else
                            psDesc = "Unknown Error Encountered"
                            sReturn.Result = 9999

                    End Select
                End If
            End If
        End If

        Return sReturn
    End Function

    ''' <summary>
    ''' Total lock handles from the last InitializeLocks call; it is 0 before any call.
    ''' </summary>
    Public Property TotalLocks() As Integer
        Get
            Return mTotalLocks
        End Get
        Set(ByVal Value As Integer)
            mTotalLocks = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills entries 1 to 10 of bsSentAPI.QueryTable with fixed query and expected-response hex
    ''' strings, each 8 digits or 4 bytes. Query checks the first eight of these against the key.
    ''' </summary>
    Private Sub InitQueryTable()
        Try
            bsSentAPI.QueryTable(1).Query = "CF8A9F41"
            bsSentAPI.QueryTable(1).Response = "083EAFF5"

            bsSentAPI.QueryTable(2).Query = "AE9E9AF3"
            bsSentAPI.QueryTable(2).Response = "1CC6F1BA"

            bsSentAPI.QueryTable(3).Query = "EE19B43C"
            bsSentAPI.QueryTable(3).Response = "F3F94CE6"

            bsSentAPI.QueryTable(4).Query = "8B1A683E"
            bsSentAPI.QueryTable(4).Response = "3A598C0D"

            bsSentAPI.QueryTable(5).Query = "6FF58615"
            bsSentAPI.QueryTable(5).Response = "FBE1445F"

            bsSentAPI.QueryTable(6).Query = "93CB7B0C"
            bsSentAPI.QueryTable(6).Response = "A0E0CE7F"

            bsSentAPI.QueryTable(7).Query = "675FD311"
            bsSentAPI.QueryTable(7).Response = "8C8D964E"

            bsSentAPI.QueryTable(8).Query = "7424FC67"
            bsSentAPI.QueryTable(8).Response = "15B9BBCF"

            bsSentAPI.QueryTable(9).Query = "3F9B4D9B"
            bsSentAPI.QueryTable(9).Response = "5D3AC3F6"

            bsSentAPI.QueryTable(10).Query = "71DB46B9"
            bsSentAPI.QueryTable(10).Response = "681207DD"

        Catch ex As Exception
            ' A failure, such as an index beyond the table's bounds, is only logged; entries
            ' filled before it stay set.
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "InitQuery", _
                    ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the key cell through ReadCell and formats it as uppercase hex, so a cell value of 6699
    ''' becomes "1A2B". A failed read leaves nResult at 0 and gives "0".
    ''' </summary>
    Public Function GetSerial() As String
        Dim nResult As Integer = 0
        Return CInt(ReadCell(0, nResult)).ToString("X")
    End Function

    ''' <summary>
    ''' Walks every attached unit with FindFirstUnit and FindNextUnit and sums the hard limits of
    ''' units whose key info and query both succeed. For example, two passing units with limits 5
    ''' and -1 (reported as 65535) give 65540. Any exception returns 0.
    ''' </summary>
    Friend Function CountAvailableLockHandles(ByVal psInitialStart As Boolean) As Integer
        Dim nResult As Long
        Dim nNextResult As Long = 0
        Dim nKeyInfoResult As Long
        ' The KeyID for GetKeyInfo starts at 1 and advances only after a unit passes, so the unit
        ' after a failing one is read with the same KeyID.
        Dim nKeyCount As Long = 1
        Dim nQueryReturn As Integer
        Dim sKey As String = ""
        Dim sHardLimit As String = "0"
        Dim nTotalHandles As Integer = 0
        Dim sHighestUse As String = "0"
        Dim sLicenseUse As String = "0"
        Dim sNumTimeOut As String = "0"
        Dim nProKey As Long

        Try
            nResult = FindFirstUnit()
            If nResult = 0 Then
                nKeyInfoResult = GetKeyInfo(nKeyCount, sKey, sHardLimit, sLicenseUse, sNumTimeOut, sHighestUse)
                ' The serial is read once, from the first unit, before that unit is verified;
                ' later units never change nSerial.
                nSerial = GetSerial()
                If nKeyInfoResult = 0 Then
                    nQueryReturn = Query()
                    ' Only units that pass all eight challenges add their handles.
                    If nQueryReturn = 0 Then
                        nTotalHandles += CInt(sHardLimit)
                        nKeyCount += 1
                    End If
                End If
                ' Runs until FindNextUnit returns a nonzero status, which the loop treats as no
                ' more units.
                Do Until nNextResult <> 0
                    nNextResult = FindNextUnit()
                    If nNextResult = 0 Then
                        nKeyInfoResult = GetKeyInfo(nKeyCount, sKey, sHardLimit, sLicenseUse, sNumTimeOut, sHighestUse)
                        If nKeyInfoResult = 0 Then
                            nQueryReturn = Query()
                            If nQueryReturn = 0 Then
                                nProKey = ReadCell(0, 12)
                                nTotalHandles += CInt(sHardLimit)
                                nKeyCount += 1
                            End If
                        End If
                    End If
                Loop
            End If

            Return nTotalHandles
        Catch ex As Exception
            Dim sErrorMsg As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "CountAvailableLockHandles", ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Per-step status codes from InitializeLocks, plus its combined FinalResult and handle counts;
    ''' 9999 in every code marks an exception.
    ''' </summary>
    Public Structure InitResult
        Dim FormatPacketResult As Long
        Dim InitializeSentinelResult As Long
        Dim SetProtocolResult As Long
        Dim SetContactService As Long
        Dim FinalResult As Long
        Dim TotalLocks As Long
        Dim TotalAvailableLocks As Long
        Dim SerialNumber As String
    End Structure
    ''' <summary>
    ''' GetLock's result. Result is 0, 3, a library error code or 9999, and Serial is filled only
    ''' when Result is 0.
    ''' </summary>
    Public Structure LockReturnStatus
        Dim Result As Long
        Dim Serial As String
    End Structure

    ''' <summary>
    ''' Runs the full setup sequence in a fixed order, running every step even after one fails, and
    ''' then counts handles. Step codes are only summed into FinalResult, so a nonzero sum shows
    ''' that some step failed but not which one.
    ''' </summary>
    Public Function InitializeLocks(ByVal psInitialStart As Boolean) As InitResult
        Dim nInit As Short = 0
        Dim rc As New InitResult
        Dim sErrorMsg As String
        Try
            ' The query table must be filled before CountAvailableLockHandles runs Query.
            InitQueryTable()
            ' Formatting, initialisation, protocol and contact server are set in this order on the
            ' shared Superpro.packet before any unit is searched.
            rc.FormatPacketResult = FormatPacket(psInitialStart)
            rc.InitializeSentinelResult = InitializeSentinel(psInitialStart)
            rc.SetProtocolResult = SetProtocol(PROTOCOL_FLAG.NSPRO_TCP_PROTOCOL, psInitialStart)
            rc.SetContactService = SetContactService(SERVERMODE.STANDALONE, psInitialStart)
            ' Also sets nSerial from the first unit found.
            Me.TotalLocks = CountAvailableLockHandles(psInitialStart)
            ' Reads the cell again; the returned serial is discarded.
            GetSerial()
            rc.FinalResult = rc.FormatPacketResult + rc.InitializeSentinelResult + rc.SetContactService + rc.SetProtocolResult
            rc.TotalAvailableLocks = Me.TotalLocks
            rc.TotalLocks = Me.TotalLocks

        Catch ex As Exception
            sErrorMsg = ErrorHandler("zalnenixSecMonLib", MODULENAME, "InitializeLocks", ex.Message)
            ' Shows the error to the user, then sets every code to 9999 and both counts to 0.
            MsgBox(sErrorMsg)
            rc.FinalResult = 9999
            rc.FormatPacketResult = 9999
            rc.InitializeSentinelResult = 9999
            rc.SetContactService = 9999
            rc.SetProtocolResult = 9999
            rc.TotalAvailableLocks = 0
            rc.TotalLocks = 0
        End Try
        Return rc
    End Function

    ''' <summary>
    ''' Formats Superpro.packet through the library and returns its status. If the call throws, the
    ''' error is logged and the function ends without a Return, so the caller gets Long's default of
    ''' 0.
    ''' </summary>
    Friend Function FormatPacket(ByVal psInitialStart As Boolean) As Long
        Try
            Dim nResult As Long = Superpro.RNBOsproFormatPacket(Superpro.packet, 4112)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "FormatPacket", _
                    ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Initialises the library on the packet and is called after FormatPacket in both setup paths.
    ''' An exception is logged and yields the default 0.
    ''' </summary>
    Friend Function InitializeSentinel(ByVal psInitialStart As Boolean) As Long
        Try
            Dim nResult As Long = Superpro.RNBOsproInitialize(Superpro.packet)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "InitializeSentinel", _
                    ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Sets the network protocol on the packet and returns the library status; an exception is
    ''' logged and yields 0.
    ''' </summary>
    Friend Function SetProtocol(ByVal psProtocol As bsSentAPI.PROTOCOL_FLAG, ByVal psInitialStart As Boolean) As Long
        Try
            ' The flag sent is not the one passed in. Each case maps its value to the flag on the
            ' next line, the first matching case wins, and a value matched by no case passes
            ' through unchanged.
            Select Case psProtocol
                Case 0
                    psProtocol = PROTOCOL_FLAG.NSPRO_TCP_PROTOCOL
                Case PROTOCOL_FLAG.NSPRO_TCP_PROTOCOL
                    psProtocol = PROTOCOL_FLAG.NSPRO_IPX_PROTOCOL
                Case PROTOCOL_FLAG.NSPRO_IPX_PROTOCOL
                    psProtocol = PROTOCOL_FLAG.NSPRO_NETBEUI_PROTOCOL
                Case 3
                    psProtocol = PROTOCOL_FLAG.NSPRO_SAP_PROTOCOL
            End Select
            Dim nResult As Long = Superpro.RNBOsproSetProtocol(Superpro.packet, psProtocol)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "SetProtocol", _
                    ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Maps the SERVERMODE to the contact-server name the library takes and sets it on the packet.
    ''' Unknown modes use "RNBO_STANDALONE", and an exception yields 0.
    ''' </summary>
    Friend Function SetContactService(ByVal psService As SERVERMODE, ByVal psInitialStart As Boolean) As Long
        Try
            Dim sContServ As String
            Select Case psService
                Case SERVERMODE.ALLMODES
                    sContServ = "RNBO_SPN_ALL_MODES"
                Case SERVERMODE.BROADCAST
                    sContServ = "RNBO_SPN_BROADCAST"
                Case SERVERMODE.DRIVER
                    sContServ = "RNBO_SPN_DRIVER"
                Case SERVERMODE.LOCAL
                    sContServ = "RNBO_SPN_LOCAL"
                Case SERVERMODE.NONET
                    sContServ = "NO-NET"
                Case SERVERMODE.SERVERMODES
                    sContServ = "RNBO_SPN_SERVER_MODES"
                Case SERVERMODE.STANDALONE
                    sContServ = "RNBO_STANDALONE"
                Case Else
                    sContServ = "RNBO_STANDALONE"
            End Select
            Dim nResult As Long = Superpro.RNBOsproSetContactServer(Superpro.packet, sContServ)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "SetContactService", _
                    ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Parses thisString as hex through the "&amp;H" literal prefix, so "1A" puts 26 in OutData. It
    ''' returns -1 if the conversion throws, leaving OutData unchanged, and 0 otherwise.
    ''' </summary>
    Private Shared Function ConvHexData(ByRef thisString As String, ByRef OutData As Integer) As Short
        Dim nStatus As Short
        nStatus = 0
        Try
            OutData = CInt("&H" & (thisString))
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "ConvHexData", ex.Message)
            nStatus = -1
            Return nStatus
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns 1 for an empty string, 2 when the string is longer than length, 3 when it is not
    ''' hex, and 0 with OutData set. With length 4, "12345" gives 2 and "12G4" gives 3. A Nothing
    ''' string throws on Length, is logged, and returns the default 0.
    ''' </summary>
    Private Shared Function isValidData(ByRef thisString As String, ByVal length As Integer, ByRef OutData As Integer) As Short
        Try
            If (thisString.Length <= 0) Then Return 1
            If (thisString.Length > length) Then Return 2
            If (ConvHexData(thisString, OutData) = -1) Then Return 3
            Return 0

        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "IsValidData", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Searches for the first unit with developer ID DevID; the status passes through a Short
    ''' before widening to Long. Callers treat 0 as found.
    ''' </summary>
    Friend Function FindFirstUnit() As Long
        Try
            Dim nResult As Short = Superpro.RNBOsproFindFirstUnit(Superpro.packet, DevID)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "FindFirstUnit", _
                    ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Moves to the next unit on the same packet and is called after FindFirstUnit.
    ''' </summary>
    Friend Function FindNextUnit() As Long
        Try
            Dim nResult As Long = Superpro.RNBOsproFindNextUnit(Superpro.packet)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "FindNextUnit", _
                    ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Asks the library for the packet's contact server, using a 65-element buffer (bounds 0 to 64)
    ''' while declaring 64 bytes; only the status is returned.
    ''' </summary>
    Friend Function GetContactServer() As Long
        Dim pbyContSer(64) As Byte
        Try
            Dim nResult As Long = Superpro.RNBOsproGetContactServer(Superpro.packet, pbyContSer, 64)
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "GetContactServer", _
                    ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads one key cell and returns its value as text, also stored in nReturnData. The address
    ''' sent is nAddress, which stays 0 because isValidData returns 1 for the empty tempString
    ''' before converting; nCellAddress is not consulted. On a failed read, nReturnData keeps the
    ''' caller's value.
    ''' </summary>
    Friend Function ReadCell(ByVal nCellAddress As Long, ByRef nReturnData As Integer) As String
        Dim tempString As String = ""
        Dim nResult As Short
        Dim nAddress As Integer = 0
        Dim nData As Integer = 0
        Dim nStatus As Short
        'Convert data to integer
        nStatus = isValidData(tempString.Trim, CELLADDRESS_LENGTH, nAddress)
        nResult = Superpro.RNBOsproRead(Superpro.packet, nAddress, nData)
        If (nResult = 0) Then
            nReturnData = nData
        End If
        Return nReturnData

    End Function

    ''' <summary>
    ''' Reads a cell together with its access code, sending nAddress, which is always 0 here. The
    ''' outputs change only when the library returns 0, and any exception is swallowed, returning 0.
    ''' </summary>
    Friend Function ExtendedRead(ByVal nCellAddress As Integer, ByRef nReturnData As Integer, ByRef nReturnAccessCode As Byte) As Long
        Dim tempString As String = ""
        Dim nAddress As Integer = 0
        Dim nData As Integer = 0
        Dim nAccessCode As Byte = 0
        Try
            Dim nResult As Short = Superpro.RNBOsproExtendedRead(Superpro.packet, nAddress, nData, nAccessCode)
            If nResult = 0 Then
                nReturnData = nData
                nReturnAccessCode = nAccessCode
            End If
            Return nResult
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Writes a data word to a cell with access code 0 to 3 using WritePW. It returns the library
    ''' status, or 0 when the access code is not hex, is out of range, or neither write flag is set.
    ''' </summary>
    Friend Function WriteOut(ByVal sAccessCode As String, ByVal nCellAddress As Integer, ByVal sData As String) As Long
        Dim tempString As String = ""
        Dim nData As Integer = 0
        Dim nAccessCode As Byte = 0
        Dim nStatus As Short

        ' isValidData returns 1 for the empty tempString without touching nCellAddress, so the
        ' caller's address is used as given.
        nStatus = isValidData(tempString.Trim, CELLADDRESS_LENGTH, nCellAddress)
        ' The status is not checked, so an empty, too long or non-hex data string leaves nData at
        ' 0 and the write still proceeds.
        nStatus = isValidData(sData.Trim, VALIDDATA_LENGTH, nData)

        Try
            ' Converts the code with CByte after an "&H" prefix, so "3" gives 3. Text above FF or
            ' text that is not hex throws, and the function returns Nothing (0).
            nAccessCode = CByte("&H" & sAccessCode)
        Catch
            Return Nothing
        End Try
        ' A Byte can't be negative, so only values above 3 are refused. That empty branch lets the
        ' function end with the default 0.
        If (nAccessCode < MIN_ACCESSCODE_RANGE) Or (nAccessCode > MAX_ACCESSCODE_RANGE) Then
        Else
            If (Key_WritePW = False) And (Key_OWritePW = False) Then Return Nothing
            Dim nResult As Short = Superpro.RNBOsproWrite(Superpro.packet, WritePW, nCellAddress, nData, nAccessCode)
            Return nResult
        End If
    End Function

    ''' <summary>
    ''' Overwrites a cell using the write password and both overwrite passwords, and only
    ''' Key_OWritePW unlocks it. Every refusal returns Nothing, which reaches the caller as 0.
    ''' </summary>
    Friend Function OverWrite(ByVal sAccessCode As String, ByVal nCellAddress As Integer, ByVal sData As String) As Long
        Dim tempString As String = ""
        Dim nAccessCode As Short = 0
        Dim nStatus As Short
        Dim nData As Integer = 0
        'Convert data to integer
        nStatus = isValidData(sData.Trim, VALIDDATA_LENGTH, nData)
        ' Status 1, an empty data string, is let through, and 0 is written.
        Select Case nStatus
            Case 2
                Return Nothing
                'errormsg: "Length is greater than allowed"
            Case 3
                Return Nothing
                'errormsg: "Data did not convert to integer"
        End Select

        If (sAccessCode = "") Then
            Return Nothing
        Else
            Try
                ' For example, "2" gives 2. Values above 3 that still fit the Short are refused by
                ' the range check below.
                nAccessCode = CInt("&H" & sAccessCode)
            Catch

                Return Nothing
            End Try
        End If
        If (nAccessCode < MIN_ACCESSCODE_RANGE) Or (nAccessCode > MAX_ACCESSCODE_RANGE) Then
            Return Nothing
        Else
            If (Key_OWritePW = False) Then Return Nothing
            Dim nResult As Long = Superpro.RNBOsproOverwrite(Superpro.packet, WritePW, OverWritePW1, OverWritePW2, nCellAddress, nData, nAccessCode)
            Return nResult
        End If
    End Function

    ''' <summary>
    ''' Runs the first eight QueryTable challenges against cell 60 and sums their results, so 0
    ''' means every response matched. One mismatch gives 9999, a library error adds its own code,
    ''' and any exception returns 9999.
    ''' </summary>
    Public Function Query() As Long
        Dim objCount As Short
        Dim objResult As Long = 0
        Try
            For objCount = 1 To 8
                objResult += QueryKey(60, bsSentAPI.QueryTable(objCount).Query, bsSentAPI.QueryTable(objCount).Response)
            Next
            Return objResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "Query", ex.Message)
            Return 9999
        End Try
    End Function


    ''' <summary>
    ''' Sends one hex challenge to the key at nCellAddress and compares the returned bytes, rendered
    ''' as uppercase hex, with sResponseData. It returns 0 on a match, 9999 on a mismatch, or the
    ''' library's status when the query call fails; an exception is logged and leaves the default 0.
    ''' </summary>
    Friend Function QueryKey(ByVal nCellAddress As Integer, ByVal sQueryData As String, ByVal sResponseData As String) As Long
        Dim nResult As Long = 0
        Dim pnAData As Long
        Dim npLen As Long = 0
        Dim pbyCompare() As Byte
        Dim pbyData() As Byte
        ' The / operator is floating division, converted back under Option Strict Off; an 8-digit
        ' query gives bounds 0 to 3, which is 4 bytes.
        ReDim pbyCompare((sQueryData.Length / 2) - 1)
        ReDim pbyData((sQueryData.Length / 2) - 1)
        Try
            pbyData = ConvertQueryData(sQueryData)
            pnAData = Superpro.RNBOsproQuery(Superpro.packet, nCellAddress, pbyData, pbyCompare, npLen, sQueryData.Length / 2)
            If (pnAData = 0) Then
                ' The comparison is case-sensitive, so expected responses must be uppercase hex,
                ' as ConvertResponse produces.
                If ConvertResponse(pbyCompare) = sResponseData Then
                    nResult += 0
                Else
                    nResult += 9999
                End If
            Else
                Return pnAData
            End If
            QueryKey = nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "QueryKey", _
                ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Builds hex digits least significant first, padding with '0' up to length digits, so the
    ''' string comes out reversed. With length 2, 58 gives "A3" and 5 gives "50". Zero with length 0
    ''' returns an empty string.
    ''' </summary>
    Public Function IntToHex(ByVal decValue As Integer, ByVal length As Short) As String
        Dim retVal As String
        Dim c As Char
        Dim convSB As New System.Text.StringBuilder
        Dim tempVal As Integer = decValue
        Dim tempStore As Integer = 0
        Dim count As Integer = 0
        Try
            Do While ((tempVal > 0) Or (count < length))
                tempStore = tempVal Mod 16
                If (tempStore <= 9) Then
                    c = Chr(tempStore + 48)
                Else
                    c = Chr(tempStore + 55)
                End If
                convSB.Append(c)
                tempVal = tempVal \ 16
                count += 1
            Loop
            retVal = convSB.ToString
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "IntToHex", _
                    ex.Message)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Turns key response bytes into uppercase hex in byte order. Each byte gives two reversed
    ''' digits from IntToHex, and the pair swap restores them: bytes 58 and 5 give "A350", then
    ''' "3A05".
    ''' </summary>
    Public Function ConvertResponse(ByRef charString() As Byte) As String
        Dim tempString As New StringBuilder
        Dim i As Short
        Dim j As Short
        Dim interString As New StringBuilder
        Try
            For i = 0 To charString.Length - 1
                tempString.Append(IntToHex(charString(i), 2))
            Next i
            ' Each byte adds exactly two digits, so j + 1 is always in range.
            For j = 0 To tempString.Length - 1 Step 2
                interString.Append(tempString(j + 1))
                interString.Append(tempString(j))
            Next j
            ConvertResponse = interString.ToString
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "ConvertResponse", _
                    ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Checks a query string. It returns 1 if the string is empty, 2 if it is shorter than 8,
    ''' longer than 112 or of odd length, 3 if any character isn't a hex digit, and 0 otherwise. For
    ''' example, "ABC" gives 2 and "ABCDEFGH" gives 3.
    ''' </summary>
    Private Function isValidQueryData(ByRef input As String) As Short
        Dim thisString As String = ""
        Dim fword As Short = 0
        Dim index As Short = 0
        thisString = input.ToUpper
        fword = thisString.Length
        index = 0
        Try
            If thisString.Length <= 0 Then Return 1
            If (thisString.Length > 112) Or (thisString.Length < 8) Or (Not Int(thisString.Length Mod 2) = 0) Then Return 2

            Do While (index < thisString.Length)
                Dim compChar As Char = thisString(index)
                Dim tempConv As Short = 0
                Try
                    tempConv = CInt("&H" & (compChar))
                Catch ex As Exception
                    Return 3
                End Try
                index += 1
            Loop
            isValidQueryData = 0

        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "IsValidQueryData", ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Turns each pair of hex digits into one byte, high digit first. After uppercasing, digits
    ''' subtract &amp;H30 and letters &amp;H37, so "3A" gives 3*16+10 = 58. An odd length, or a
    ''' character that drives a value past 255, throws, and the function then returns Nothing.
    ''' </summary>
    Private Function ConvertQueryData(ByVal input As String) As Byte()
        Dim tempInt As Short = 0
        Dim indexB As Short = 0
        Dim iVal As Short
        Dim intCopy As Short
        Dim bytCopy() As Byte
        Dim ch1, ch2 As Char
        Dim copyString As String
        Try
            copyString = input.ToUpper
            intCopy = copyString.Length
            ReDim bytCopy((intCopy / 2) - 1)

            For tempInt = 0 To (copyString.Length - 1) Step 2
                ch1 = copyString.Chars(tempInt)
                ch2 = copyString.Chars(tempInt + 1)

                If ch1 >= "0" And ch1 <= "9" Then
                    iVal = (Asc(ch1) - &H30S) * 16
                Else
                    iVal = (Asc(ch1) - &H37S) * 16
                End If

                If ch2 >= "0" And ch2 <= "9" Then
                    ' intCopy is reused here to hold the low digit.
                    intCopy = (Asc(ch2) - &H30S)
                Else
                    intCopy = (Asc(ch2) - &H37S)
                End If

                bytCopy(indexB) = CByte(iVal + intCopy)
                indexB += 1
            Next tempInt
            ConvertQueryData = bytCopy
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "ConvertQueryData", ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Reads monitor information for KeyID of developer DevID into a byte buffer and parses it with
    ''' MonitorInfo. On status 0 it fills in the developer ID as hex and the hard limit, in-use,
    ''' time-out and highest-use counts as text. A hard limit of -1 is reported as "65535". The
    ''' outputs are untouched on failure, and an exception returns 9999.
    ''' </summary>
    Public Function GetKeyInfo(ByVal KeyID As Short, ByRef sKeyID As String, ByRef sHardLimit As String, ByRef sLicUse As String, ByRef sNumTimeOut As String, ByRef sHighUse As String) As Long
        Dim byBuf(NSPRO_MONITOR_MAX_BUFFER_SIZE) As Byte
        Try
            Dim nResult As Long = Superpro.RNBOsproGetKeyInfo(Superpro.packet, DevID, KeyID, byBuf)
            If (nResult = 0) Then ' Monitor information successfully retrieved.
                Dim monInfo As Superpro.MonitorInfo
                monInfo = New Superpro.MonitorInfo
                monInfo.GetMonitorInfo(byBuf)
                sKeyID = Hex(monInfo.sproKeyMonitorInfo.developerId)
                If (monInfo.sproKeyMonitorInfo.hardLimit = -1) Then
                    sHardLimit = "65535"
                Else
                    sHardLimit = CStr(CInt(monInfo.sproKeyMonitorInfo.hardLimit))
                End If
                sLicUse = monInfo.sproKeyMonitorInfo.inUse
                sNumTimeOut = monInfo.sproKeyMonitorInfo.numTimeOut
                sHighUse = monInfo.sproKeyMonitorInfo.highestUse
            End If
            Return nResult
        Catch ex As Exception
            Dim sErrorMessage As String = ErrorHandler("zalnenixSecMonLib", MODULENAME, "GetKeyInfo", ex.Message)
            Return 9999
        End Try
    End Function

    ''' <summary>
    ''' Maps a library status code to text. Gaps such as 14, 22 to 28 and 55, and anything above 76,
    ''' give "Unknown Error"; GetLock's case list follows the same codes.
    ''' </summary>
    Private Function GetErrorInfo(ByVal psErrorNum As Long) As String
        Dim sErrorDesc As String
        Select Case psErrorNum
            Case 1
                sErrorDesc = "Invalid Function Code"
            Case 2
                sErrorDesc = "Invalid Packet"
            Case 3
                sErrorDesc = "Unit Not Found"
            Case 4
                sErrorDesc = "Access Denied"
            Case 5
                sErrorDesc = "Invalid Memory Address"
            Case 6
                sErrorDesc = "Invalid Access Code"
            Case 7
                sErrorDesc = "Port is Busy"
            Case 8
                sErrorDesc = "Write not Ready"
            Case 9
                sErrorDesc = "No Port Found"
            Case 10
                sErrorDesc = "Already Zero"
            Case 11
                sErrorDesc = "Driver Open Error"
            Case 12
                sErrorDesc = "Driver is not Installed"
            Case 13
                sErrorDesc = "IO Communications Error"
            Case 15
                sErrorDesc = "Packet Too Small"
            Case 16
                sErrorDesc = "Invalid Parameter"
            Case 17
                sErrorDesc = "Memory Access Error"
            Case 18
                sErrorDesc = "Version not Supported"
            Case 19
                sErrorDesc = "Operating System is not Supported"
            Case 20
                sErrorDesc = "Query is too Long"
            Case 21
                sErrorDesc = "Invalid Command"
            Case 29
                sErrorDesc = "Memory Alignment Error"
            Case 30
                sErrorDesc = "Driver is Busy"
            Case 31
                sErrorDesc = "Port Allocation Failure"
            Case 32
                sErrorDesc = "Port Release Failure"
            Case 39
                sErrorDesc = "Aquire Port Timeout"
            Case 42
                sErrorDesc = "Signal not Supported"
            Case 44
                sErrorDesc = "Unknown Machine"
            Case 45
                sErrorDesc = "System API Error"
            Case 46
                sErrorDesc = "Unit is Busy"
            Case 47
                sErrorDesc = "Invalid Port Type"
            Case 48
                sErrorDesc = "Invalid Machine Type"
            Case 49
                sErrorDesc = "Invalid IRQ Mask"
            Case 50
                sErrorDesc = "Invalid Cont Method"
            Case 51
                sErrorDesc = "Invalid Port Flags"
            Case 52
                sErrorDesc = "Invalid Log Port Configuration"
            Case 53
                sErrorDesc = "Invalid OS Type"
            Case 54
                sErrorDesc = "Invalid Log Port Number"
            Case 56
                sErrorDesc = "Invalid Router Flags"
            Case 57
                sErrorDesc = "Initialization not called"
            Case 58
                sErrorDesc = "Driver Type not Supported"
            Case 59
                sErrorDesc = "Failure on Driver Communication"
            Case 60
                sErrorDesc = "Server Probably not Up"
            Case 61
                sErrorDesc = "Unknown Host"
            Case 62
                sErrorDesc = "Send To Failed"
            Case 63
                sErrorDesc = "Socket Creation Failed"
            Case 64
                sErrorDesc = "No Resources Available"
            Case 65
                sErrorDesc = "Broadcast not Supported"
            Case 66
                sErrorDesc = "Bad Server Message"
            Case 67
                sErrorDesc = "No Server Running"
            Case 68
                sErrorDesc = "No Network"
            Case 69
                sErrorDesc = "No Server Response"
            Case 70
                sErrorDesc = "No Licenses Available"
            Case 71
                sErrorDesc = "Invalid License"
            Case 72
                sErrorDesc = "Invalid Operation"
            Case 73
                sErrorDesc = "Buffer too Small"
            Case 74
                sErrorDesc = "Internal Error"
            Case 75
                sErrorDesc = "Packet Already Initialized"
            Case 76
                sErrorDesc = "Protocol not Installed"
            Case Else
                sErrorDesc = "Unknown Error"
        End Select
        GetErrorInfo = sErrorDesc
    End Function


    ''' <summary>
    ''' Runs the same setup sequence as InitializeLocks, then finds the first unit and queries it.
    ''' It stops at the first nonzero status, naming that step in ModuleName with its code in
    ''' Result. With every step at 0 it returns "Success" and 0, without counting handles or reading
    ''' the serial.
    ''' </summary>
    Private Function DetectLock() As bsGlobalFunctions.ExecutionStatus
        Dim rcFirstUnit As Long
        Dim rcQuery As Long
        Dim rcFormatPacket As Long
        Dim rcInitializeSentinel As Long
        Dim rcSetProtocol As Long
        Dim rcSetContactServer As Long
        Dim es As ExecutionStatus

        es.ModuleName = "Success"
        es.Result = 0

        InitQueryTable()

        rcFormatPacket = FormatPacket(False)
        If rcFormatPacket <> 0 Then
            es.ModuleName = "Format Packet"
            es.Result = rcFormatPacket
            DetectLock = es
        Else
            rcInitializeSentinel = InitializeSentinel(False)
            If rcInitializeSentinel <> 0 Then
                es.ModuleName = "Initialize Sentinel"
                es.Result = rcInitializeSentinel
                DetectLock = es
            Else
                rcSetProtocol = SetProtocol(PROTOCOL_FLAG.NSPRO_TCP_PROTOCOL, False)
                If rcSetProtocol <> 0 Then
                    es.ModuleName = "Set Protocol"
                    es.Result = rcSetProtocol
                    DetectLock = es
                Else
                    rcSetContactServer = SetContactService(SERVERMODE.STANDALONE, False)
                    If rcSetContactServer <> 0 Then
                        es.ModuleName = "Set Contact Server"
                        es.Result = rcSetContactServer
                        DetectLock = es
                    Else
                        ' Only the first unit is found and queried; later units are not searched.
                        rcFirstUnit = FindFirstUnit()
                        If rcFirstUnit <> 0 Then
                            es.ModuleName = "Find First Unit"
                            es.Result = rcFirstUnit
                            DetectLock = es
                        Else
                            rcQuery = Query()
                            If rcQuery <> 0 Then
                                es.ModuleName = "Query Unit"
                                es.Result = rcQuery
                                DetectLock = es
                            Else
                                DetectLock = es
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns True only when DetectLock finishes every step with 0; any nonzero step or exception
    ''' gives False.
    ''' </summary>
    Public Function MCUSec() As Boolean
        Try
            Dim es As rcSecMonLib.bsGlobalFunctions.ExecutionStatus = DetectLock()
            If es.Result = 0 Then
                Return True
            Else
                Return False
            End If

        Catch Exp As Exception
            Return False
        End Try

    End Function
End Class
