Imports System.IO
Imports System.Data.SqlClient
Imports System.IO.Compression
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Manages a licence token that is stored as an encrypted, one-line, pipe-delimited file and held
''' in memory as CurrentTokenData. SetLocalVariables must run first, because it sets the file paths,
''' the diagnostic flags and the default temporary and permanent tokens that the other methods rely
''' on. Token data enters memory in three ways: by decrypting the file (ReadTokenFile), by fetching
''' from the authorization server through TBWebAuth (RefreshTokenFile, CheckForValidToken), or from
''' a supplied token (CreateTokenFile). UpdateTokenFile and CreateTokenFile persist it by writing
''' plaintext to the decrypt location and then encrypting that into the token location. The expiry,
''' disabled, anchoring, poll-day and program checks read CurrentTokenData, some after asking the
''' server first, and most results come back in a DefaultReturnValue.
''' </summary>
Public Class clsToken
    ''' <summary>
    ''' Shared result carrier; the methods in this class fill only ReturnStatus,
    ''' ReturnStatusMessage, ReturnValue and ReturnBooleanValue, and leave the other members at
    ''' their defaults.
    ''' </summary>
    Public Structure DefaultReturnValue
        Dim ReturnStatus As Boolean
        Dim ReturnStatusMessage As String
        Dim ReturnValue As Integer
        Dim ReturnDataset As DataSet
        Dim ReturnDateValue As Date
        Dim ReturnStringValue As String
        Dim ReturnStringValue1 As String
        Dim ReturnStringValue2 As String
        Dim ReturnStringValue3 As String
        Dim ReturnBooleanValue As Boolean
        Dim ReturnByteValue() As Byte
    End Structure
    ''' <summary>
    ''' The single in-memory token that every check reads; ReadTokenFile, RefreshTokenFile and
    ''' CreateTokenFile each replace or overwrite it.
    ''' </summary>
    Public CurrentTokenData As New TorraRex.stTokenData
    Public bUpdateTokenFile As Boolean = False
    Public bSuccessfulContactWithServer = False
    Public bContinue As Boolean = True
    ''' <summary>
    ''' Server client used for the server time, token lookups and lock logging.
    ''' </summary>
    Public TBWebAuth As New TorraRex.clsNewData
    ''' <summary>
    ''' Stays 9999 until ExpireDateIsClose finds the end date within ten days and stores the real
    ''' day count here.
    ''' </summary>
    Public DaysToEnd As Integer = 9999
    Public bAdvancedNestingOn As Boolean = False
    Public Sub SetHasTokenOn()
        HasToken = True
    End Sub
    ''' <summary>
    ''' Besides storing paths and flags, this rebuilds both default tokens relative to the current
    ''' clock, so their dates depend on when it is called. For example, the permanent default ends
    ''' two years from now, renews every 7 days and allows 36 before dropping, while the temporary
    ''' default ends in 10 days and renews daily. Both carry RCIMSerialNum as it stands at call time
    ''' and ProgramID 32.
    ''' </summary>
    Public Sub SetLocalVariables(sTokenLoc As String, sDecryptTokenLoc As String, psLockSerial As String, psTokenDiag As Boolean, psTempTokenDiag As Boolean)
        sTokenLocation = sTokenLoc
        sDeCryptTokenLocation = sDecryptTokenLoc
        sLockSerial = psLockSerial
        TokenDiag = psTokenDiag
        TempTokenDiag = psTempTokenDiag
        With DefaultPermToken
            .SerialNumber = RCIMSerialNum
            .Anchor = False
            .DateTamper = Now
            .DateTamperCount = 0
            .DayCountSinceLastPoll = 0
            .Disabled = False
            .EndDate = Now.AddYears(2)
            .LastPoleDate = Now
            .LockSerial = ""
            .NoContactDropLimit = 36
            .Perpetual = True
            .ProgramID = 32
            .RenewalInterval = 7
            .StartDate = Now.AddDays(-1)
            .FailedConnectionCount = 0
        End With
        With DefaultTempToken
            .SerialNumber = RCIMSerialNum
            .Anchor = False
            .DateTamper = Now
            .DateTamperCount = 0
            .DayCountSinceLastPoll = 0
            .Disabled = False
            .EndDate = Now.AddDays(10)
            .LastPoleDate = Now
            .LockSerial = ""
            .NoContactDropLimit = 10
            .Perpetual = False
            .ProgramID = 32
            .RenewalInterval = 1
            .StartDate = Now.AddDays(-1)
            .FailedConnectionCount = 0
        End With
    End Sub

    ''' <summary>
    ''' Any failure to reach or parse the server time silently falls back to the local clock, so the
    ''' caller cannot tell which source it got.
    ''' </summary>
    Public Function GetServerDateTime() As Date
        Try
            Return CType(TBWebAuth.ReturnCurrentServerTime.ToString, Date)
        Catch ex As Exception
            Return Now
        End Try
    End Function
    Public Function ReadTokenFile() As DefaultReturnValue
        Dim oEncrypt As New clsEncryption
        Dim sfd As System.IO.StreamReader
        Dim vArr() As String
        Dim DefaultReturnFlag As New DefaultReturnValue
        DefaultReturnFlag.ReturnStatus = True
        DefaultReturnFlag.ReturnStatusMessage = ""

        ' Removing any old plaintext first means that if decryption produces no file, the
        ' existence check below reports "Token Not Found" instead of reading stale data.
        If My.Computer.FileSystem.FileExists(sDeCryptTokenLocation) = True Then
            My.Computer.FileSystem.DeleteFile(sDeCryptTokenLocation)
        End If
        Try
            oEncrypt.DecryptFile(sTokenLocation, sDeCryptTokenLocation)
            If IO.File.Exists(sDeCryptTokenLocation) = True Then
                sfd = New StreamReader(sDeCryptTokenLocation)
                ' Each line overwrites CurrentTokenData, so with several lines only the last one
                ' is kept.
                Do While sfd.EndOfStream = False
                    vArr = Split(sfd.ReadLine, "|")
                    With CurrentTokenData
                        ' Text fields are converted implicitly to Boolean, Date and Integer; a
                        ' malformed value throws and is reported through the outer Catch as
                        ' ReturnStatus False with the exception text.
                        .SerialNumber = vArr(0)
                        .ProgramID = vArr(1)
                        .Disabled = vArr(2)
                        .Perpetual = vArr(3)
                        .EndDate = vArr(4)
                        .StartDate = vArr(5)
                        .NoContactDropLimit = vArr(6)
                        .RenewalInterval = vArr(7)
                        .LastPoleDate = vArr(8)
                        .DayCountSinceLastPoll = vArr(9)
                        .Anchor = vArr(10)
                        .LockSerial = vArr(11)
                        .DateTamper = vArr(12)
                        ' Files written by CreateTokenFile have only 13 fields (indices 0 to 12),
                        ' so indices 13 and 14 throw here and DateTamperCount and
                        ' FailedConnectionCount keep their previous in-memory values.
                        Try
                            .DateTamperCount = vArr(13)
                        Catch ex As Exception

                        End Try
                        Try
                            .FailedConnectionCount = vArr(14)
                        Catch ex As Exception

                        End Try
                    End With
                Loop
                sfd.Close()

                Dim frcnTokenDiagnostic = New x_TokenDiagnostic
                ' The diagnostic form is constructed every time but shown only when either
                ' diagnostic flag set by SetLocalVariables is on.
                If TokenDiag = True Or TempTokenDiag = True Then frcnTokenDiagnostic.ShowMe(CurrentTokenData)
                Return DefaultReturnFlag
            Else
                DefaultReturnFlag.ReturnStatus = False
                DefaultReturnFlag.ReturnStatusMessage = "Token Not Found"
            End If
        Catch ex As Exception
            DefaultReturnFlag.ReturnStatus = False
            DefaultReturnFlag.ReturnStatusMessage = ex.Message
        End Try
        Return DefaultReturnFlag
    End Function
    Public Function UpdateTokenFile() As DefaultReturnValue
        Dim sw As StreamWriter
        Dim DefaultReturnFlag As New DefaultReturnValue
        DefaultReturnFlag.ReturnStatus = True
        DefaultReturnFlag.ReturnStatusMessage = ""
        Try


            If My.Computer.FileSystem.FileExists(sDeCryptTokenLocation) = True Then
                My.Computer.FileSystem.DeleteFile(sDeCryptTokenLocation)
            End If
            sw = New StreamWriter(sDeCryptTokenLocation)
            With CurrentTokenData
                ' Field order must match the indices ReadTokenFile reads, 15 fields in all. The
                ' tamper slot receives the current time, so on the next read DateTamper holds the
                ' time of this save, and the start and end dates are written date-only.
                Dim tWrite = .SerialNumber & "|" & .ProgramID & "|" & .Disabled.ToString() & "|" & .Perpetual & "|" & _
                             .EndDate.Date.ToString & "|" & .StartDate.Date.ToString() & "|" & .NoContactDropLimit.ToString() & "|" & _
                                .RenewalInterval & "|" & .LastPoleDate & "|" & .DayCountSinceLastPoll & "|" & .Anchor & "|" & .LockSerial & "|" & Now.ToString() & "|" & .DateTamperCount & "|" & .FailedConnectionCount
                sw.WriteLine(tWrite)
            End With
            sw.Close()

            Dim oEncrypt As New clsEncryption
            ' The plaintext written above is the source for the encrypted token file that
            ' ReadTokenFile later decrypts.
            oEncrypt.EncryptFile(sDeCryptTokenLocation, sTokenLocation)
        Catch ex As Exception
            DefaultReturnFlag.ReturnStatus = False
            DefaultReturnFlag.ReturnStatusMessage = ex.Message
        End Try
        Return DefaultReturnFlag
    End Function
    Public Function RefreshTokenFile(ByVal psSerial As String) As DefaultReturnValue
        Dim Temp As TorraRex.stTokenData
        Dim tRet As clsToken.DefaultReturnValue
        Dim DefaultReturnFlag As New DefaultReturnValue
        DefaultReturnFlag.ReturnStatus = True
        DefaultReturnFlag.ReturnValue = 0
        Try
            DefaultReturnFlag.ReturnStatus = True
            DefaultReturnFlag.ReturnStatusMessage = ""

            Temp = TBWebAuth.GetTokenizedDataBySerial(RCIMSerialNum) 'the only reason we use the RCIMSerialNum in this function is to protect against intentional partial code alterations/replacements.
            If Temp.ReturnStatus = False Then
                MsgBox(Temp.ReturnStatusMessage)
                DefaultReturnFlag.ReturnStatus = False
                DefaultReturnFlag.ReturnStatusMessage = "Original calling function at the server failed with following exception: " & Temp.ReturnStatusMessage
                Return DefaultReturnFlag
            End If
            ' ReturnValue is the server's result code: 0 adopts the server token, 1 means the
            ' serial is unknown and 2 or more a server-side error. Negative codes match no branch
            ' and return success with the token unchanged.
            If Temp.ReturnValue = 0 Then    'This serial exists and there are no exceptions.  
                Me.CurrentTokenData = Temp
                ' Stamping today as the last poll date restarts the RenewalInterval countdown used
                ' by IsTodayPollDay.
                Me.CurrentTokenData.LastPoleDate = Now.Date
                tRet = UpdateTokenFile()
                If tRet.ReturnStatus = False Then ' we could not save the token information in a local file
                    MsgBox(tRet.ReturnStatusMessage)
                End If
            ElseIf Temp.ReturnValue = 1 Then    'There was no match for this serial number on the server.  
                MsgBox("It appears that the serial number used to install this copy of the software is not registered on our authorization servers. This could simply be a mistake on our part. Please contact Northwind Tooling Support at (555) 010-0199 for assistance.", MsgBoxStyle.Critical, "Serial Number Discrepancy")
                DefaultReturnFlag.ReturnStatus = False
            ElseIf Temp.ReturnValue >= 2 Then   'Serious database error
                MsgBox("An attempt to contact the authorization server failed with the following exception: " & vbCr & Temp.ReturnStatusMessage & vbCr & "Please contact Northwind Tooling Support at (555) 010-0199 for assistance.", MsgBoxStyle.Critical, "Serial Number Discrepancy")
                DefaultReturnFlag.ReturnStatus = False
            End If
            Return DefaultReturnFlag
        Catch ex As Exception
            With DefaultReturnFlag
                .ReturnStatus = False
                ' 8888 marks an exception raised locally inside this method, as distinct from a
                ' failure reported by the server.
                .ReturnValue = 8888
                .ReturnStatusMessage = ex.Message
            End With
        End Try
        ' Only the exception path reaches this line, because every path through the Try block
        ' returns earlier.
        If TokenDiag = True Or TempTokenDiag = True Then DisplayDiagnostic()
        Return DefaultReturnFlag
    End Function
    Public Sub DisplayDiagnostic()
        Dim diagFrm As New x_TokenDiagnostic
        diagFrm.ShowMe(Me.CurrentTokenData)
    End Sub
    ''' <summary>
    ''' Writes the temporary default built by SetLocalVariables, which therefore has to have been
    ''' called first.
    ''' </summary>
    Public Function CreateDefaultTempTokenFile() As Boolean
        Return CreateTokenFile(DefaultTempToken)
    End Function
    Public Function CreateDefaultPermTokenFile() As Boolean
        Return CreateTokenFile(DefaultPermToken)
    End Function
    Public Function CreateTokenFile(ByVal psSerialData As TorraRex.stTokenData) As Boolean
        Dim sw As StreamWriter
        CreateTokenFile = True
        Try
            If My.Computer.FileSystem.FileExists(sDeCryptTokenLocation) = True Then
                My.Computer.FileSystem.DeleteFile(sDeCryptTokenLocation)
            End If
            sw = New StreamWriter(sDeCryptTokenLocation)
            With psSerialData
                ' Only 13 fields are written. The last poll date is a fixed early placeholder and
                ' the day count is 0, so after a ReadTokenFile the poll date plus any
                ' RenewalInterval is long past and IsTodayPollDay returns True.
                Dim tWrite = .SerialNumber & "|" & .ProgramID & "|" & .Disabled.ToString() & "|" & .Perpetual & "|" & _
                             .EndDate.ToShortDateString & "|" & .StartDate.ToShortDateString() & "|" & .NoContactDropLimit.ToString() & "|" & _
                                .RenewalInterval & "|" & "01/01/1900|0|" & .Anchor & "|" & .LockSerial & "|" & Now.ToString()
                sw.WriteLine(tWrite)
            End With
            sw.Close()

            Dim oEncrypt As New clsEncryption
            oEncrypt.EncryptFile(sDeCryptTokenLocation, sTokenLocation)
            ' Memory takes the supplied token only after the encrypted file was written; on
            ' failure CurrentTokenData keeps its old value and False is returned.
            CurrentTokenData = psSerialData
        Catch ex As Exception
            MsgBox("Attempt to write Token file failed with the following exception: " & ex.Message, MsgBoxStyle.Critical, "Error occured")
            CreateTokenFile = False
        End Try
    End Function
    ''' <summary>
    ''' Only a token that is already disabled triggers a server refresh, and only when the caller
    ''' says it has not refreshed yet. The returned ReturnBooleanValue reflects the token after that
    ''' refresh, while ReturnStatus stays True even when the refresh itself fails.
    ''' </summary>
    Public Function IsSerialDisabled(ByVal psHasBeenRefreshedAlready As Boolean) As DefaultReturnValue
        Dim DefaultReturnFlag As New DefaultReturnValue
        DefaultReturnFlag.ReturnStatus = True
        Try
            If CurrentTokenData.Disabled = True Then
                If psHasBeenRefreshedAlready = False Then
                    Dim lking = RefreshTokenFile(RCIMSerialNum)
                    If lking.ReturnStatus = True Then
                        Dim tData = UpdateTokenFile()
                        If tData.ReturnStatus = False Then
                            MsgBox(tData.ReturnStatusMessage)
                        End If
                    End If
                End If
            End If
            DefaultReturnFlag.ReturnBooleanValue = CurrentTokenData.Disabled
            Return DefaultReturnFlag
        Catch ex As Exception
            DefaultReturnFlag.ReturnBooleanValue = CurrentTokenData.Disabled
            DefaultReturnFlag.ReturnStatus = False
            DefaultReturnFlag.ReturnStatusMessage = ex.Message
            Return DefaultReturnFlag
        End Try
    End Function
    Public Function IsTodayPollDay() As Boolean
        IsTodayPollDay = False
        Try


            With CurrentTokenData
                Dim LastpoleDate = .LastPoleDate
                Dim RenewalInterval As Integer = .RenewalInterval
                ' The comparison is strictly greater, so with RenewalInterval 7 a poll made 7 days
                ' ago returns False and one made 8 days ago returns True.
                If Now.Date > .LastPoleDate.AddDays(RenewalInterval) Then
                    IsTodayPollDay = True
                End If
                If .Perpetual = False Then
                    If DateDiff(DateInterval.Day, .EndDate.Date, Now.Date) < 10 Then        'or if it is getting ready to expire
                        IsTodayPollDay = True
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox("Error in Function IsTodayPollDay: " & ex.Message & "")
            ' Any error counts as a poll day, so a broken token makes the caller contact the
            ' server instead of skipping it.
            Return True
        End Try

    End Function
    Public Function IsExpired() As Boolean
        IsExpired = False
        ' When the end date is today or later, the server is asked for a fresh token and the
        ' comparison is repeated on the refreshed data; if that fetch fails, a message is shown
        ' and the local end date decides. An end date already before today skips the server and
        ' returns the default False.
        If CurrentTokenData.EndDate >= Now.Date Then
            Dim tData = RefreshTokenFile(RCIMSerialNum)
            If tData.ReturnStatus = True Then
                If CurrentTokenData.EndDate >= Now.Date Then
                    Return True
                Else
                    Return False
                End If
            Else
                MsgBox("Attempt to determine Expired status failed at the server with the following error: " & tData.ReturnStatusMessage)
                If CurrentTokenData.EndDate >= Now.Date Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function
    Public Function RegressiveDateAndTimeChangeDetected(ByVal nCount As Integer) As Boolean
        RegressiveDateAndTimeChangeDetected = False
        ' The limit is exclusive: a count of 10 only shows the warning and returns False, while 11
        ' shows the final message and returns True.
        If nCount > 10 Then
            MsgBox("The number of backwards date and time changes has exceeded the allowable limit. Router-SELTEVIA and Router-SELTEVIA Automation Suite will no longer function. Please contact Northwind Tooling Support at 555-010-0199 for assistance.", MsgBoxStyle.Critical, "Date change warning")
            RegressiveDateAndTimeChangeDetected = True
        Else
            MsgBox("A backwards date and time change was detected on this computer. Router-SELTEVIA and Router-SELTEVIA Automation Suite will not run properly with incorrect date and time values. Only a certain number of backward date and time changes will be allowed before this program will cease to function.", MsgBoxStyle.Critical, "Date change warning")
        End If

    End Function
    Public Function HasTokenExpired() As Boolean
        HasTokenExpired = False
        With CurrentTokenData
            ' Disabled takes priority over every other field, so a disabled perpetual token still
            ' counts as expired.
            If .Disabled = True Then
                Return True
            End If
            If .Perpetual = True And .Disabled = False Then
                Return False
            Else
                ' The end day itself counts as expired; an EndDate of today at midnight compares
                ' as equal to Now.Date and returns True.
                If .EndDate <= Now.Date Then
                    Return True
                Else
                    Return False
                End If
            End If
        End With
    End Function
    Public Function DisplayAuthWarning(ByVal psSerialNumber As String, ByVal psLockNum As String, ByVal psDaysToEnd As Integer) As Boolean
        Dim oFrm = New x_frmTokenExpireWarning
        ' The form receives one more than the given count; for example, a DaysToEnd of 0 is passed
        ' as 1.
        Return oFrm.ShowMe(psSerialNumber, psLockNum, psDaysToEnd + 1, Me)
    End Function
    Public Function DisplayExpireAlert(ByVal psSerialNumber As String, ByVal psLockNum As String, ByVal psDaysToEnd As Integer) As Boolean
        Dim oFrm = New x_frmTokenHasExpired
        Return oFrm.ShowMe(psSerialNumber, psLockNum, psDaysToEnd, Me)
    End Function

    Public Function CheckForValidToken() As DefaultReturnValue
        Dim DefaultReturnFlag As New DefaultReturnValue
        DefaultReturnFlag.ReturnStatusMessage = ""
        DefaultReturnFlag.ReturnStatus = True
        Try
            ' An existing token file is accepted as is, returning status True with ReturnValue 0
            ' and no server contact or content check.
            If My.Computer.FileSystem.FileExists(sTokenLocation) = False Then
                ' A "1" in this registry value means a token was created here before, so a missing
                ' file returns the special code 9999 without contacting the server. When the value
                ' is absent the comparison fails and the server lookup runs.
                If CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "VeriLoft", 0), String) = "1" Then
                    DefaultReturnFlag.ReturnValue = 9999
                    Return DefaultReturnFlag
                End If
                Try

                    ' Codes returned from this block are 6666 when the server reports a failure or
                    ' an unknown serial, and -1 when an exception is raised here. Exit Try skips
                    ' the rest of the block but still returns the code that was set.
                    Dim tData As TorraRex.stTokenData = TBWebAuth.GetTokenizedDataBySerial(RCIMSerialNum)
                    If tData.ReturnStatus = False Then
                        DefaultReturnFlag.ReturnValue = 6666
                        DefaultReturnFlag.ReturnStatus = False
                        DefaultReturnFlag.ReturnStatusMessage = tData.ReturnStatusMessage
                        Exit Try
                    End If
                    If tData.ReturnValue = 0 Then    'This serial exists and there are no exceptions.  
                        CreateTokenFile(tData)
                        ' The flag is set only after a successful server lookup, and it is what
                        ' lets a later call with the file missing return 9999.
                        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "VeriLoft", 1)
                    ElseIf tData.ReturnValue = 1 Then    'There was no match for this serial number on the server.  
                        MsgBox("It appears that the serial number used to install this copy of the software is not registered on our authorization servers. This could simply be a mistake on our part. Please contact Northwind Tooling Support at (555) 010-0199 for assistance.", MsgBoxStyle.Critical, "Serial Number Discrepancy")
                        DefaultReturnFlag.ReturnStatus = False
                        DefaultReturnFlag.ReturnValue = 6666
                    ElseIf tData.ReturnValue >= 2 Then   'Serious database error
                        MsgBox("An attempt to contact the authorization server failed with the following exception: " & vbCr & tData.ReturnStatusMessage & vbCr & "Please contact Northwind Tooling Support at (555) 010-0199 for assistance.", MsgBoxStyle.Critical, "Serial Number Discrepancy")
                        DefaultReturnFlag.ReturnStatus = False
                        DefaultReturnFlag.ReturnValue = 6666
                    End If
                Catch ex As Exception
                    DefaultReturnFlag.ReturnStatus = False
                    DefaultReturnFlag.ReturnValue = -1
                End Try
            End If
        Catch ex As Exception
            DefaultReturnFlag.ReturnStatus = False
            DefaultReturnFlag.ReturnStatusMessage = ex.Message
        End Try
        Return DefaultReturnFlag
    End Function
    Public Function IsProperlyAnchored(ByVal psLockSerial As String) As Boolean
        IsProperlyAnchored = False
        ' An unanchored token passes regardless of the lock serial. An anchored one needs a match
        ' that ignores case and surrounding spaces, so " ab12 " matches "AB12".
        If CurrentTokenData.Anchor = False Then
            Return True
        End If

        If CurrentTokenData.Anchor = True Then
            If CurrentTokenData.LockSerial.ToUpper.Trim() = psLockSerial.ToUpper.Trim() Then
                Return True
            Else
                Return False
            End If

        End If

    End Function
    Public Function ExpireDateIsClose() As Boolean
        ExpireDateIsClose = False
        Dim expireDateDiff As Integer = 0
        ' The difference is end date minus today. For example, an end 7 days ahead gives 7, so
        ' DaysToEnd becomes 7 and the result is True, while an end 3 days past gives -3, which is
        ' also below 11 and returns True.
        expireDateDiff = DateDiff(DateInterval.Day, Now.Date, CurrentTokenData.EndDate.Date)
        If expireDateDiff < 11 Then
            DaysToEnd = expireDateDiff
            ExpireDateIsClose = True
        End If
    End Function
    Public Function MissingToken(ByVal psProdSerial As String, ByVal psLockSerial As String) As Boolean
        Dim tFrm = New x_frmTokenMissingWarning
        Return tFrm.ShowMe(RCIMSerialNum, sLockSerial, Me)
    End Function
    Public Function NearingNoContactDropLimit(ByVal nRemainingAttempts As Integer) As Boolean
        Dim tFrm = New x_frmNearDropLimit

        tFrm.ShowMe(nRemainingAttempts)
    End Function
    Public Function ReachedNoContactDropLimit() As Boolean
        Dim fFrm As New x_frmReachDropLimit
        fFrm.ShowDialog()
        Return False
    End Function
    Public Sub SendLockData(ByVal psLockSerial As String, ByVal psProdSerial As String)
        Dim sta As New TorraRex.stLockLog
        Dim StaR As New TorraRex.stLockLog
        Try
            With sta
                .AccessDate = Now.Date
                ' An empty or missing lock serial is logged as an empty string, so the log entry
                ' never carries Nothing.
                If psLockSerial Is Nothing Then
                    psLockSerial = ""
                End If

                If psLockSerial.ToString.Length = 0 Then
                    psLockSerial = ""
                End If
                .LockSerial = psLockSerial
                .ProdSerial = psProdSerial
                .Status = TorraRex.enuLockStatus.ConnectAttempt
                ' Each log entry gets a fresh identifier from GetGUID before it is sent to the
                ' server.
                .primGUID = GetGUID()
                StaR = TBWebAuth.InsertLockLog(sta)
                ' A server rejection is shown to the user, but exceptions from building or sending
                ' the entry are swallowed and the caller gets no signal.
                If StaR.ReturnStatus = False Then

                    MsgBox(StaR.ReturnStatusMessage)
                End If
            End With

        Catch ex As Exception
        End Try
    End Sub
    Public Function IsAdvancedNestAuthorized() As Boolean

        IsAdvancedNestAuthorized = False
        ' Only the first character of the program ID is tested, so the defaults' ProgramID 32
        ' authorizes while 4 or 41 does not.
        If CurrentTokenData.ProgramID.ToString.Substring(0, 1) = "3" Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
