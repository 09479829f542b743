' Finds a hardware license key through the bsFunctions.Superpro API, claims it and keeps checking
' it. LocateRCIMLock runs each step on one shared packet in a fixed order: format, initialize, set
' protocol, choose a contact server, find a unit, read its serial, set the heartbeat, read key
' info and run the query check. It logs every step to one frmLockStatus window. On a failure it
' releases the license and returns a numbered ErrorStatus. On success it starts tmHeartbeat, which
' reruns Query every 90 seconds and sets LockValid from the result.
Imports System.Threading
Imports System.Configuration
Imports System.Text
Imports PE_Error
Imports System.Timers
Imports System.Threading.Monitor


Public Class clsNetLock
    ''' <summary>
    ''' Status from the last GetKeyInfo call in LocateRCIMLock; zero means the key info was read and
    ''' the ByRef strings below were filled.
    ''' </summary>
    Dim nGetKeyInfo As Int64
    Dim nFindNextUnit As Int64 = 0
    ''' <summary>
    ''' Key ID passed to GetKeyInfo; it starts at 1 and goes up by one after each successful
    ''' acquire, so a later LocateRCIMLock on the same instance asks for the next key ID.
    ''' </summary>
    Dim nKeyID As Int64 = 1
    Dim sKeyID As String = ""
    ''' <summary>
    ''' sHardLimit through sHighUse receive GetKeyInfo's output as text and are overwritten on each
    ''' successful GetKeyInfo call.
    ''' </summary>
    Dim sHardLimit As String = "0"
    ''' <summary>
    ''' Running total of the hard limits parsed from sHardLimit after each successful acquire.
    ''' </summary>
    Dim nHardLimit As Integer = 0
    Dim sLicUse As String = "0"
    Dim sNumTimeOut As String = "0"
    Dim sHighUse As String = "0"
    ''' <summary>
    ''' Sum returned by the last Query; zero means every query table entry matched.
    ''' </summary>
    Dim nQueryResult As Integer
    ''' <summary>
    ''' One status window is reused by every LocateRCIMLock call on this instance, and UpdateStatus
    ''' appends to its txtStatus box.
    ''' </summary>
    Dim frmStatusLog As New frmLockStatus()
    ''' <summary>
    ''' StartHeartbeat sets the interval and starts this timer; as a System.Timers.Timer its Elapsed
    ''' handler runs on a thread pool thread, not the UI thread.
    ''' </summary>
    Public WithEvents tmHeartbeat As New System.Timers.Timer
    Private Const MODULENAME As String = "RemoteLib"
    Dim AE As New System.Text.ASCIIEncoding

    'Constants
    Public Const VALIDDATA_LENGTH As Integer = 4
    Public Const CELLADDRESS_LENGTH As Integer = 2
    Public Const MIN_ACCESSCODE_RANGE As Integer = 0
    Public Const MAX_ACCESSCODE_RANGE As Integer = 3
    Public Const MIN_QUERYDATA_LENGTH As Integer = 8
    ''' <summary>
    ''' Upper bound of the MonitorInfo buffer in GetKeyInfo; VB array bounds are inclusive, so that
    ''' buffer holds 205 bytes.
    ''' </summary>
    Public Const NSPRO_MONITOR_MAX_BUFFER_SIZE As Integer = 204

    'Public Structures
    Public Structure LockRequestStatus
        Public Success As Boolean
        Public ErrorStatus As Integer
        Public hLockSerial As String
    End Structure

    'Module Variables
    Private mTotalLocks As Long
    Private mSendCount As Long

    'Properties
    Private bLockValid As Boolean
    ''' <summary>
    ''' StartHeartbeat sets this True, and each later heartbeat sets it according to whether Query
    ''' returned zero.
    ''' </summary>
    Public Property LockValid() As Boolean
        Get
            Return bLockValid
        End Get
        Set(ByVal Value As Boolean)
            bLockValid = Value
        End Set
    End Property

    Private sSerial As String = ""

    Public Shared Key_WritePW As Boolean = False
    Public Shared Key_OWritePW As Boolean = False
    Public Shared WritePW As Integer = 0
    Public Shared OverWritePW1 As Integer = 0
    Public Shared OverWritePW2 As Integer = 0


    'Validate Data
    Private Shared Function isValidData(ByRef thisString As String, ByVal length As Integer, ByRef OutData As Integer) As Short
        ' Returns 1 for an empty string, 2 when it is longer than length, 3 when ConvHexData
        ' cannot parse it, and otherwise 0 with OutData set; "3C" with length 2 gives 0 and
        ' OutData 60, while "3C0" gives 2.
        Try
            If (thisString.Length <= 0) Then Return 1
            If (thisString.Length > length) Then Return 2
            If ConvHexData(thisString, OutData) = -1 Then Return 3
            isValidData = 0
        Catch ex As Exception
            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "IsValidData", ex.Message)

        End Try
    End Function

    'This procedure reads a memory cell of the hardware key and returns its value.

    Friend Function ReadCell(ByVal nCellAddress As Long, ByRef nReturnData As Integer) As String

        Dim nStatus As Short
        Dim Result As Integer
        Dim OutPutData As Integer
        Dim sErrorText As String = ""
        Dim dev_id As Integer

        'Call the read function passing in the Read-Only cell address

        Result = 0
        OutPutData = 0
        Dim st As String = sErrorText.Trim()

        nStatus = isValidData(st, 2, Result)
        ' Uses the same shared packet that LocateRCIMLock formats, initializes and points at a
        ' found unit, with Result as the address argument.
        nStatus = bsFunctions.Superpro.RNBOsproRead(bsFunctions.Superpro.packet, Result, OutPutData)

        ' On a nonzero status nReturnData keeps the value the caller passed in; either way it
        ' comes back as decimal text through the implicit String conversion.
        If nStatus = 0 Then
            nReturnData = OutPutData
        End If
        Return nReturnData


    End Function

    ''' <summary>
    ''' Heartbeat count: SendHeartbeat writes it and StartHeartbeat resets it to zero.
    ''' </summary>
    Public Property SendCount() As Long
        Get
            Return mSendCount
        End Get
        Set(ByVal value As Long)
            mSendCount = value
        End Set
    End Property

    ''' <summary>
    ''' Reads cell 0 through ReadCell and formats the value as uppercase hex, so 4660 becomes
    ''' "1234"; ReadCell's decimal text is converted back to Integer on assignment.
    ''' </summary>
    Public Function GetSerial() As String

        Dim nSerial As Integer

        nSerial = ReadCell(CType(0, Long), nSerial)
        Return nSerial.ToString("X")

    End Function

    Public Sub SendHeartbeat()
        ' Static, so the count persists across calls on this instance and SendCount shows the
        ' running number of heartbeats.
        Static lCount As Integer = 0
        lCount = lCount + 1
        SendCount = lCount
        nQueryResult = CType(Query(), Integer)

        ' A nonzero sum, from a mismatch or an API status, marks the lock invalid until a later
        ' heartbeat returns zero.
        If nQueryResult = 0 Then
            bLockValid = True

        Else
            bLockValid = False

        End If
    End Sub

    ''' <summary>
    ''' Called only at the end of a successful LocateRCIMLock; from then on the timer calls
    ''' SendHeartbeat every 90000 ms until EndHeartbeat stops it.
    ''' </summary>
    Private Sub StartHeartbeat()
        bLockValid = True
        SendCount = 0
        tmHeartbeat.Interval = 90000
        tmHeartbeat.Start()

    End Sub

    ''' <summary>
    ''' ReleaseLock calls this, so every failure path in LocateRCIMLock also stops the timer.
    ''' </summary>
    Private Sub EndHeartbeat()
        tmHeartbeat.Stop()

    End Sub

    ''' <summary>
    ''' Parses thisString as hex through VB's &amp;H prefix, so "FF" gives 255; when CInt throws, as
    ''' for an empty string or a non-hex character, it logs the error and returns -1, and otherwise
    ''' it returns 0.
    ''' </summary>
    Private Shared Function ConvHexData(ByRef thisString As String, ByRef OutData As Integer) As Short
        Dim result As Short = 0
        Try
            OutData = CInt("&H" + thisString)
        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "ConvHexData", ex.Message)
            Return -1

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Releases the license on the shared packet with 0 as the license argument, stops the
    ''' heartbeat, and returns the API status.
    ''' </summary>
    Public Function ReleaseLock() As Short

        Dim nStatus As Short
        Dim ReturnData As Integer = 0

        nStatus = bsFunctions.Superpro.RNBOsproReleaseLicense(bsFunctions.Superpro.packet, 0, ReturnData)
        EndHeartbeat()

        Return nStatus

    End Function

    ''' <summary>
    ''' Appends one line ending in a carriage return and refreshes the window so the text shows
    ''' while the calling thread is still busy with key calls.
    ''' </summary>
    Private Function UpdateStatus(ByVal psString As String) As Boolean
        frmStatusLog.txtStatus.Text = frmStatusLog.txtStatus.Text & psString & vbCr
        frmStatusLog.Refresh()

    End Function

    ''' <summary>
    ''' Each step runs only when the previous one returned status 0. A failure sets ErrorStatus: 1
    ''' format, 2 initialize, 3 set protocol, 4 set contact server, 5 query mismatch, 6 key info, 9
    ''' when the find step ends with status 3, and 10 for any other find status. It then calls
    ''' ReleaseLock, closes the status window and returns.
    ''' </summary>
    Public Function LocateRCIMLock() As LockRequestStatus

        Dim nDevID As Integer
        Dim sServers As String
        Dim MyStatus As New LockRequestStatus
        ' Receives the server list from RNBOsproEnumServer; only its first 15 bytes are used
        ' below.
        Dim servers(4000) As Byte

        Dim ResponseData As Integer = 0
        Dim response(63) As Byte

        frmStatusLog.Show()

        UpdateStatus("Starting search for available hardware locks")

        frmStatusLog.Refresh()
        MyStatus.ErrorStatus = 0
        MyStatus.Success = True

        UpdateStatus("Initializing query table")

        bsFunctions.InitQueryTable()

        UpdateStatus("Formating packet")

        'Format Packet
        Dim lStatus As Short

        ' Formats the shared packet that every later key call in this class uses.
        lStatus = bsFunctions.Superpro.RNBOsproFormatPacket(bsFunctions.Superpro.packet, 4112)
        If lStatus = 0 Then
            UpdateStatus("Initializing API")
            'Initialize API
            lStatus = bsFunctions.Superpro.RNBOsproInitialize(bsFunctions.Superpro.packet)
        Else
            UpdateStatus("Initialization of API failed with a status code of " & lStatus.ToString)
            MyStatus.ErrorStatus = 1
            MyStatus.Success = False
            ReleaseLock()
            frmStatusLog.Close()
            Return MyStatus
        End If

        If lStatus = 0 Then
            UpdateStatus("Setting search protocol")
            'Set Search Protocol
            lStatus = bsFunctions.Superpro.RNBOsproSetProtocol(bsFunctions.Superpro.packet, 1)
        Else
            UpdateStatus("Setting of search protocol failed with a status code of " & lStatus)
            MyStatus.ErrorStatus = 2
            MyStatus.Success = False
            ReleaseLock()
            frmStatusLog.Close()
            Return MyStatus
        End If

        sServers = ""

        If lStatus = 0 Then
            UpdateStatus("Compiling list of located servers")
            'Enumerate Devices

            bsFunctions.Superpro.RNBOsproEnumServer(2, bsFunctions.DevID, servers, 10)

            Try
                ' Takes bytes 0 through 14 as one character each; zero bytes after the name stay
                ' in the string as Chr(0) characters and are passed to RNBOsproSetContactServer
                ' with it.
                sServers = Chr(servers(0))
                sServers = sServers & Chr(servers(1))
                sServers = sServers & Chr(servers(2))
                sServers = sServers & Chr(servers(3))
                sServers = sServers & Chr(servers(4))
                sServers = sServers & Chr(servers(5))
                sServers = sServers & Chr(servers(6))
                sServers = sServers & Chr(servers(7))
                sServers = sServers & Chr(servers(8))
                sServers = sServers & Chr(servers(9))
                sServers = sServers & Chr(servers(10))
                sServers = sServers & Chr(servers(11))
                sServers = sServers & Chr(servers(12))
                sServers = sServers & Chr(servers(13))
                sServers = sServers & Chr(servers(14))
            Catch ex As Exception

            End Try

            UpdateStatus("Contacting servers")
            'Contact Server
            lStatus = bsFunctions.Superpro.RNBOsproSetContactServer(bsFunctions.Superpro.packet, sServers)
        Else
            UpdateStatus("Failed in attempt to contact server with a status code of " & lStatus)

            MyStatus.ErrorStatus = 3
            MyStatus.Success = False
            frmStatusLog.Close()
            ReleaseLock()
            Return MyStatus
        End If

        If lStatus = 0 Then
            UpdateStatus("Locating first hardware lock unit")
            'Find First Unit

            lStatus = bsFunctions.Superpro.RNBOsproFindFirstUnit(bsFunctions.Superpro.packet, bsFunctions.DevID)
            ' The serial is read right after the find call, before its status is checked.
            sSerial = GetSerial()
            MyStatus.hLockSerial = sSerial


        Else

            MyStatus.ErrorStatus = 4
            MyStatus.Success = False
            ReleaseLock()
            frmStatusLog.Close()
            Return MyStatus
        End If
        ' Status 70 from the first find leads to up to 11 FindNextUnit attempts (nFindAttempts 0
        ' to 10). The first attempt that returns 0 replaces the serial and ends the loop;
        ' otherwise lStatus keeps the last attempt's status for the checks below.
        If lStatus = 70 Then

            UpdateStatus("First hardware lock found is in use. Searching for others")

            For nFindAttempts As Integer = 0 To 10
                lStatus = CType(FindNextUnit(), Short)
                If lStatus = 0 Then
                    sSerial = GetSerial()
                    MyStatus.hLockSerial = sSerial

                    UpdateStatus("Another hardware lock has been found")
                    Exit For
                End If


            Next

        End If
        If lStatus = 0 Then
            UpdateStatus("Setting hardware lock timeout parameters")
            'Set Timeout
            lStatus = bsFunctions.Superpro.RNBOsproSetHeartBeat(bsFunctions.Superpro.packet, 150)
            ' Reads key info for nKeyID into the class fields; only a zero status lets the query
            ' check run.
            nGetKeyInfo = GetKeyInfo(CType(nKeyID, Short), sKeyID, sHardLimit, sLicUse, sNumTimeOut, sHighUse)
            If nGetKeyInfo = 0 Then
                nQueryResult = CType(Query(), Integer)
                If nQueryResult = 0 Then
                    ' On success the hard limit is added to the running total, so 0 plus "10"
                    ' gives 10, and nKeyID moves on so the next acquire asks for the next key.
                    nHardLimit = nHardLimit + CType(sHardLimit, Integer)
                    nKeyID = nKeyID + 1
                    UpdateStatus("Hardware lock successfully acquired")
                    ' Every outcome from here pauses two seconds while the status window is still
                    ' open.
                    System.Threading.Thread.Sleep(2000)
                Else
                    UpdateStatus("Hardware lock was not successfully acquired")
                    System.Threading.Thread.Sleep(2000)
                    MyStatus.ErrorStatus = 5
                    MyStatus.Success = False
                    ReleaseLock()
                    frmStatusLog.Close()
                    Return MyStatus
                End If
            Else
                UpdateStatus("Hardware lock was not successfully acquired")
                System.Threading.Thread.Sleep(2000)
                MyStatus.ErrorStatus = 6
                MyStatus.Success = False
                ReleaseLock()
                frmStatusLog.Close()
                Return MyStatus
            End If

        ElseIf lStatus = 3 Then
            UpdateStatus("Hardware lock was not successfully acquired")
            System.Threading.Thread.Sleep(2000)
            MyStatus.ErrorStatus = 9
            MyStatus.Success = False
            ReleaseLock()
            frmStatusLog.Close()
            Return MyStatus
        Else
            UpdateStatus("Hardware lock was not successfully acquired")
            System.Threading.Thread.Sleep(2000)
            MyStatus.ErrorStatus = 10
            MyStatus.Success = False
            ReleaseLock()
            frmStatusLog.Close()
            Return MyStatus
        End If
        ' Reached only on success; the heartbeat starts before the window closes, and MyStatus
        ' still holds Success True and ErrorStatus 0 from the start.
        StartHeartbeat()
        frmStatusLog.Close()
        System.Threading.Thread.Sleep(2000)
        Return MyStatus


    End Function

    ''' <summary>
    ''' Wraps RNBOsproFindFirstUnit for bsFunctions.DevID and returns its status widened to Long;
    ''' LocateRCIMLock calls the API directly.
    ''' </summary>
    Friend Function FindFirstUnit() As Long

        Try

            Dim lStatus As Short


            lStatus = bsFunctions.Superpro.RNBOsproFindFirstUnit(bsFunctions.Superpro.packet, bsFunctions.DevID)
            Return CType(lStatus, Long)

        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "FindFirstUnit", ex.Message)


        End Try

    End Function

    ''' <summary>
    ''' Moves the shared packet on to the next unit and returns the API status, which LocateRCIMLock
    ''' narrows back to Short.
    ''' </summary>
    Friend Function FindNextUnit() As Long

        Try
            Dim lStatus As Long
            lStatus = bsFunctions.Superpro.RNBOsproFindNextUnit(bsFunctions.Superpro.packet)
            Return CType(lStatus, Long)

        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "FindNextUnit", ex.Message)


        End Try

    End Function

    'This function performs the query that will verify that the object code is being run with access to the hardware key
    Public Function Query() As Long

        ' Runs QueryKey at cell address 60 for table entries 1 through 8 and sums the results. A
        ' match adds 0, a mismatch 9999 and an API failure its status, so seven matches and one
        ' mismatch give 9999, while all eight matching give 0.
        Dim nLoop As Short = 1
        Dim nResult As Long

        'Perform a series of queries using the entries of the query table
        Do Until nLoop > 8 'This number is a constant set for the current expected size of the key info packet.  It can be scaled upwards later
            nResult += QueryKey(60, bsFunctions.QueryTable(nLoop).Query, bsFunctions.QueryTable(nLoop).Response)
            nLoop += 1
        Loop

        'When we get out of the loop, we will know if we have received the correct response to the key's query
        Return nResult

    End Function

    ''' <summary>
    ''' Converts the hex query to bytes, sends it with RNBOsproQuery and compares the reply,
    ''' rendered by ConvertResponse, with sResponseData. It returns 0 on a match, 9999 on a mismatch
    ''' or the nonzero API status.
    ''' </summary>
    Friend Function QueryKey(ByVal nCellAddress As Integer, ByVal sQueryData As String, ByVal sResponseData As String) As Long
        Dim ThisVar As Long
        Dim nStatus As Int64 = 0
        ThisVar = 0
        ' Buffers hold one byte per two hex characters, so a 16-character query gives 8 bytes with
        ' bounds 0 to 7, and that same byte count is passed as the length argument.
        Dim RealResponse(CInt((sQueryData.Length / 2) - 1)) As Byte
        Dim arrQueryData((CInt((sQueryData.Length / 2) - 1))) As Byte
        Try

            arrQueryData = ConvertQueryData(sQueryData)

            nStatus = bsFunctions.Superpro.RNBOsproQuery(bsFunctions.Superpro.packet, CType(nCellAddress, Short), arrQueryData, RealResponse, 0, CType((sQueryData.Length / 2), Short))

            If nStatus = 0 Then
                ' The comparison is exact, so table responses must be uppercase hex with two
                ' characters per byte.
                If ConvertResponse(RealResponse) = sResponseData Then
                    ThisVar += 0
                Else
                    ThisVar += 9999
                End If
            Else
                ThisVar = nStatus
            End If
            Return ThisVar

        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "QueryKey", ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Emits hex digits least significant first and pads with '0' to at least length digits: 58
    ''' with length 2 gives "A3", and 5 gives "50".
    ''' </summary>
    Public Function IntToHex(ByVal decValue As Integer, ByVal length As Short) As String

        Dim hexString As StringBuilder = New StringBuilder()
        Dim num As Integer
        Dim currentBit As Integer = 0
        Dim currentChar As Char
        Dim positionIndex As Integer = 0
        Dim returnValue As String

        num = decValue
        currentBit = 0


        Try
            ' Continues while digits remain or fewer than length digits have been written, so zero
            ' still yields length zeros.
            While (num > 0 Or (currentBit < length))
                positionIndex = num Mod &H10
                If (positionIndex <= 9) Then
                    ' 48 is the ASCII code of '0', and adding 55 maps 10 to 65, 'A'.
                    currentChar = Chr(positionIndex + 48)
                Else
                    currentChar = Chr(positionIndex + 55)
                End If

                hexString.Append(currentChar)
                num = num \ &H10
                currentBit = currentBit + 1
            End While
            returnValue = hexString.ToString()

        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "IntToHex", ex.Message)

        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Each byte gives exactly two reversed digits from IntToHex, and swapping every pair restores
    ''' normal order: bytes &amp;H3A and &amp;H05 build "A350", which comes out as "3A05".
    ''' </summary>
    Public Function ConvertResponse(ByRef charString As Byte()) As String
        Dim working As StringBuilder = New StringBuilder()
        Dim x As Short
        Dim y As Short
        Dim returnValue As StringBuilder = New StringBuilder()
        Try
            For x = 0 To charString.Length - 1

                working.Append(IntToHex(charString(x), 2))

            Next
            For y = 0 To working.Length - 1 Step 2

                returnValue.Append(working(y + 1))
                returnValue.Append(working(y))
            Next
            Return returnValue.ToString()
        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "ConvertResponse", ex.Message)

        End Try

    End Function
    ''' <summary>
    ''' Returns 1 for empty input, 2 when the length is outside 8 to 112 or odd, 3 at the first
    ''' non-hex character, and 0 otherwise; "ABC" gives 2 and "ABCDEFGZ" gives 3.
    ''' </summary>
    Private Function isValidQueryData(ByRef input As String) As Short
        Dim workingString As String = ""
        Dim index As Short = 0

        Dim myLength As Short = 0

        workingString = input.ToUpper()
        myLength = workingString.Length
        Dim myChar As Char
        Dim myShort As Short
        index = 0
        Try
            If workingString.Length <= 0 Then
                isValidQueryData = 1
                Exit Function
            End If
            If ((workingString.Length > 112) Or (workingString.Length < 8) Or (Int(workingString.Length Mod 2) <> 0)) Then
                isValidQueryData = 2
                Exit Function
            End If
            While index < workingString.Length
                myChar = workingString.Chars(index)
                myShort = 0
                Try
                    myShort = CInt("&H" & myChar)
                Catch
                    isValidQueryData = 3
                    Exit Function
                End Try

                index = index + 1
            End While

            isValidQueryData = 0


        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "IsValidQueryData", ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Uppercases the input and turns each pair of hex characters into one byte: "3a" gives
    ''' (51-48)*16 + (65-55) = 58.
    ''' </summary>
    Private Function ConvertQueryData(ByVal input As String) As Byte()

        Dim workingString As String
        Dim index As Short = 0

        Dim myLength As Short = 0
        Dim msb As Short = 0
        Dim lsb As Short = 0

        Dim count As Short = 0

        Dim msbChar, lsbChar As Char

        Try
            workingString = input.ToUpper()
            myLength = workingString.Length
            Dim myArray(CInt((myLength / 2) - 1)) As Byte

            ' Expects an even number of hex digits, since each step reads Chars(index + 1).
            While index < workingString.Length

                msbChar = workingString.Chars(index)
                lsbChar = workingString.Chars(index + 1)
                If ((msbChar >= "0") And (msbChar <= "9")) Then
                    msb = CType((Asc(msbChar) - 48) * 16, Short)    'convert the msb to a short.  48 is the ASCII start for 0-9, 16 is the multiplier for the msb
                Else
                    msb = CType((Asc(msbChar) - 55) * 16, Short)    'for A-F
                End If
                If ((lsbChar >= "0") And (lsbChar <= "9")) Then
                    lsb = CType(Asc(lsbChar) - 48, Short)       'convert the lsb to a short. 48 is the ASCII start for 0-9
                Else
                    lsb = CType(Asc(lsbChar) - 55, Short)       'for the A-F range
                End If
                myArray(count) = CType(msb + lsb, Byte)

                index = index + 2
                count = CType(count + 1, Short)
            End While
            ConvertQueryData = myArray
        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "ConvertQueryData", ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Reads the monitor record for KeyID, decodes it with MonitorInfo.GetMonitorInfo and fills the
    ''' ByRef strings only on status 0. It returns the API status, or 9999 after logging an
    ''' exception.
    ''' </summary>
    Public Function GetKeyInfo(ByVal KeyID As Short, ByRef sKeyID As String, ByRef sHardLimit As String, ByRef sLicUse As String, ByRef sNumTimeOut As String, ByRef sHighUse As String) As Long
        Dim MonitorInfo(NSPRO_MONITOR_MAX_BUFFER_SIZE) As Byte

        Try
            Dim nStatus As Long
            nStatus = bsFunctions.Superpro.RNBOsproGetKeyInfo(bsFunctions.Superpro.packet, bsFunctions.DevID, KeyID, MonitorInfo)
            If nStatus = 0 Then
                Dim KeyInfo As bsFunctions.Superpro.MonitorInfo
                KeyInfo = New bsFunctions.Superpro.MonitorInfo()
                KeyInfo.GetMonitorInfo(MonitorInfo)

                ' The developer ID is written as hex; the other values become decimal text through
                ' implicit conversion.
                sKeyID = Hex(KeyInfo.sproKeyMonitorInfo.developerId)
                ' &HFFFFS is the Short literal -1, so a limit with all bits set is written
                ' explicitly as "65535" instead of going through the implicit conversion.
                If KeyInfo.sproKeyMonitorInfo.hardLimit = &HFFFFS Then
                    sHardLimit = "65535"
                Else
                    sHardLimit = KeyInfo.sproKeyMonitorInfo.hardLimit
                End If
                sLicUse = KeyInfo.sproKeyMonitorInfo.inUse
                sNumTimeOut = KeyInfo.sproKeyMonitorInfo.numTimeOut
                sHighUse = KeyInfo.sproKeyMonitorInfo.highestUse

            End If
            Return nStatus
        Catch ex As Exception

            Dim sMessage As String
            sMessage = bsFunctions.ErrorHandler("zalnenixSecMonLib", MODULENAME, "GetKeyInfo", ex.Message)
            Return 9999

        End Try

    End Function

    ''' <summary>
    ''' Fires on each tick after StartHeartbeat, on a thread pool thread, until EndHeartbeat stops
    ''' the timer.
    ''' </summary>
    Private Sub tmHeartbeat_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmHeartbeat.Elapsed
        SendHeartbeat()
    End Sub
End Class
