Imports Microsoft.Win32

Public Class clsCloudHook
    Private Const FILE_NAME As String = "clsCloudHook.vb"

    '*******************************************************************************
    '*  RegStatus - HKEY_CURRENT_USER\software\BRAVINOR.COM\Applications\Router-SELTEVIA\
    '*     TRUE if Router was registered. False if not
    '*  RCIMSerial -  HKEY_CURRENT_USER\software\BRAVINOR.COM\Applications\Router-SELTEVIA\
    '*     Stores the current serial number
    '*  HKEY_CURRENT_USER\Software\Microsoft\SubVeriAuth
    '*     RSDAD - Regkey value written when the tracking values are created
    '*     RSKey - The cypher value stored when the tracking values are created
    '*     RSTrack - Regkey value that tracks the length of time since last server check.
    '*             will count up one day for every 24 hours between RCIM launches
    '*             When the value is above 29, the cloud server contact is made.
    '*     RSInit - Ticks counter of the last RCIM launch, used to update the RSTrack counter.
    '*
    '*******************************************************************************

    Private Structure Auth
        Dim Authorized As Boolean
        Dim DaysLeft As Integer
        Dim Message As String
        Dim ContactMade As Boolean
    End Structure

    Public Structure CloudHookReturnStatus
        Dim ReturnValue As Boolean
        Dim MakeDefaultToken As Boolean
        Dim CloudHookConnectionFailed As Boolean
    End Structure

    Private objWebData As New TorraRex.clsNewData
    Public RegistrationStatus As Boolean = False
    Private CurrentSerialNumber As String = ""

    '*******************************************************************************
    '*  CheckAuthStatus(string psRCIMSerialNumber) - as CloudHookReturnStatus
    '*
    '*  Returns: Boolean - True if Authorized, false if not
    '*           Boolean - True if a default to a perm token is required.
    '*******************************************************************************
    Function CheckAuthStatus(ByVal psRCIMSerialNumber As String) As CloudHookReturnStatus

        Dim loAuth As New Auth
        Dim loReturnStatus As New CloudHookReturnStatus
        CurrentSerialNumber = psRCIMSerialNumber
        If psRCIMSerialNumber.Length >= 2 Then
            'by default only 30 days lock security check will actually proceed.
            If psRCIMSerialNumber.Substring(0, 2) = "82" Or psRCIMSerialNumber.Substring(0, 2) = "83" Or _
                psRCIMSerialNumber.Substring(0, 2) = "92" Or psRCIMSerialNumber.Substring(0, 2) = "93" Or _
                psRCIMSerialNumber.Substring(0, 2) = "12" Or psRCIMSerialNumber.Substring(0, 2) = "13" Or _
                psRCIMSerialNumber.Substring(0, 2) = "22" Or psRCIMSerialNumber.Substring(0, 2) = "23" Then
                loAuth = CheckAuthorization()
                loReturnStatus.CloudHookConnectionFailed = Not loAuth.ContactMade
                If loAuth.Authorized = False Then
                    MsgBox("This computer is not Authorized to run Router-SELTEVIA. Please call BRAVINOR.COM at (555) 010-0199 to re-Authorize this seat of Router-SELTEVIA", MsgBoxStyle.Information, "Router-seltevia Authorization Expired")
                    loReturnStatus.ReturnValue = False
                    loReturnStatus.MakeDefaultToken = False
                Else
                    loReturnStatus.ReturnValue = True
                    loReturnStatus.MakeDefaultToken = False
                End If
            Else
                loReturnStatus.ReturnValue = True
                loReturnStatus.MakeDefaultToken = True
            End If
        End If
        Return loReturnStatus

    End Function

    ''' <summary>
    ''' The Run Job check: CheckAuthStatus of the serial this seat was installed with (RCIMSerial).
    ''' </summary>
    Function CheckAuthStatus() As Boolean
        Return CheckAuthStatus(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RCIMSerial", 0))).ReturnValue
    End Function

    Private Sub CheckRegStatus()
        Try
            If CurrentSerialNumber.Length > 3 Then
                RegistrationStatus = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RegStatus", 0))
                If Not RegistrationStatus Then
                    'not registered so lets register this client
                    objWebData.GetRemoteAuthBySerial(CurrentSerialNumber)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChangeSerial()
        CurrentSerialNumber = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RCIMSerial", 0))
        Dim liSerialHead As Integer = CurrentSerialNumber.ToString.Substring(0, 2)
        liSerialHead = liSerialHead + 20
        Dim lsSerial As String = liSerialHead.ToString & CurrentSerialNumber.Substring(2)

        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RCIMSerial", lsSerial)
    End Sub

    Private Function CheckAuthorization() As Auth
        Dim loAuth As New Auth
        Dim loReturnValue As New TorraRex.stRemoteAuth
        loAuth.Authorized = True
        loAuth.ContactMade = False
        Dim lDate As Long

        Dim lsCypher As String = ""
        Dim liStart As Integer = Now.DayOfYear + 45
        Dim llInit As Long = 0
        'Lets make sure Registry setting exists
        Dim liTrack As Integer = 0
        Dim lData As String = Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\SubVeriAuth", "RSInit", Nothing)
        Dim lk As Microsoft.Win32.RegistryKey
        lk = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\SubVeriAuth")
        If lData Is Nothing Then
            lsCypher = bsGlobal.GenerateCypher()
            liStart = loAuth.DaysLeft
            'There is no data so we will create the registry values for delta contact
            lk.SetValue("RSInit", Now.Ticks.ToString, RegistryValueKind.String)
            lk.SetValue("RSTrack", "1", RegistryValueKind.String)
            lk.SetValue("RSNext", "5", RegistryValueKind.String)
            lk.SetValue("RSDAD", CStr(liStart), RegistryValueKind.String)
            lk.SetValue("RSKey", lsCypher, RegistryValueKind.String)
        Else
            'Alright we have the data so now just update the RSTrack Value
            lDate = CLng(lk.GetValue("RSInit", 0))
            llInit = Now.Ticks - lDate 'checks for Delta change
            Dim generated As Integer = CInt((llInit) / (1000L * 10000 * 60 * 60 * 24)) 'Converts to days
            Dim Progress As Double = (1000L * 10000 * 60 * 60 * 24) / llInit
            liTrack = CInt(lk.GetValue("RSTrack", 1))
            Dim liNext As Integer = CInt(lk.GetValue("RSNext", 1))
            liStart = CInt(lk.GetValue("RSDAD", 45))
            If generated = 0 Then
                'do nothing change is zero days not valid.  days change must be one day or more
            ElseIf generated > 0 Then  'generated is +++ change in time since last launch
                liTrack = liTrack + generated
            ElseIf generated < 0 Then  'generated is -- change in time since last launch
                liTrack = liTrack + (generated * -1)
            End If
            lk.SetValue("RSTrack", CStr(liTrack), RegistryValueKind.String)
            lk.SetValue("RSInit", Now.Ticks.ToString, RegistryValueKind.String)
            If (liTrack > 29) Then
                'This is the check window
                'lets check the server to see if the player is still active
                loReturnValue = Nothing
                Try
                    'check to see if the serial is active and not used up
                    loReturnValue = objWebData.GetRemoteAuthBySerial(CurrentSerialNumber)
                Catch ex As Exception
                    CloudHookConnectionFailed = True
                End Try

                If loReturnValue Is Nothing Then
                    Dim loResponse As New x_frmAuthCodeRequest
                    Select Case loResponse.ShowMe
                        Case 1 'Get 30 day authorization
                            lk.SetValue("RSTrack", CStr(3 * 5), RegistryValueKind.String)
                            loAuth.Authorized = True
                            loAuth.ContactMade = True
                            loAuth.DaysLeft = 0
                            loAuth.Message = "30 days authorized"
                        Case 2 'get permanent authorization
                            ChangeSerial()
                            loAuth.Authorized = True
                            loAuth.ContactMade = True
                            loAuth.DaysLeft = 0
                            loAuth.Message = "Permanently Authorized"
                        Case 3
                            loAuth.Authorized = False
                            loAuth.ContactMade = True
                            loAuth.DaysLeft = 0
                            loAuth.Message = "Authorization has expired for this serial number"
                        Case Else
                            loAuth.Authorized = False
                            loAuth.ContactMade = True
                            loAuth.DaysLeft = 0
                            loAuth.Message = "Authorization has expired for this serial number"
                    End Select
                Else
                    'Client serial info was found on server now lets process the results.
                    If loReturnValue.PermAuth Then
                        ChangeSerial()
                        loAuth.Authorized = True
                        loAuth.ContactMade = True
                        loAuth.DaysLeft = 0
                        loAuth.Message = "Permanently Authorized"
                    Else
                        If loReturnValue.Active = False Then
                            'client app has been disabled
                            'Make sure that RCIM is locked into 30 day deactivation
                            loAuth.Authorized = False
                            loAuth.ContactMade = True
                            loAuth.DaysLeft = 0
                            loAuth.Message = "Authorization has expired for this serial number"
                        Else
                            If loReturnValue.DeActivateDate >= Now Then
                                'They still are licensed for RCIM use for another 30 days
                                loAuth.Authorized = True
                                loAuth.ContactMade = True
                                loAuth.DaysLeft = 45 - loAuth.DaysLeft
                                loAuth.Message = ""
                                'fix the track day to indicate days left
                                lk.SetValue("RSTrack", CStr(loAuth.DaysLeft), RegistryValueKind.String)
                            ElseIf loReturnValue.DeActivateDate <= Now Then
                                'lets deactivate the current session and we will reactivate on load if they buy for another 30 days
                                'Make sure that RCIM is locked into 30 day deactivation
                                loAuth.Authorized = False
                                loAuth.ContactMade = True
                                loAuth.DaysLeft = 0
                                loAuth.Message = "Authorization has expired for this serial number"
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return loAuth
    End Function

End Class
