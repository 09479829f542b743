Imports Microsoft.Win32

''' <summary>
''' Module-wide settings and flags for the component. It covers token state, lock and token file
''' locations, a serial number read from the current user's registry when the module is first used,
''' and the enums that classify serials.
''' </summary>
Module bsPublicVariables
    Public Const COMPONENT_NAME As String = "rcCloudHook.dll"
    Public ReturnApplicationNameAndBuildVersion As String = ""
    Friend HasToken As Boolean = False
    Public TokenDiag As Boolean = False
    Public TempTokenDiag As Boolean = False
    Public DefaultPermToken As New TorraRex.stTokenData
    Public DefaultTempToken As New TorraRex.stTokenData
    ''' <summary>
    ''' If the key is missing, Registry.GetValue returns Nothing and CStr turns that into an empty
    ''' string. If the key exists but the value does not, the default 0 becomes "0".
    ''' </summary>
    Public RCIMSerialNum As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RCIMSerial", 0))
    Public sLockSerial As String
    Public sTokenLocation As String
    Public sDeCryptTokenLocation As String
    Public CloudHookConnectionFailed As Boolean = False

    ''' <summary>
    ''' TEMP is implicitly numbered 1.
    ''' </summary>
    Public Enum SerialStatus
        PERM = 0
        TEMP
    End Enum


    ''' <summary>
    ''' Every member is numbered explicitly, so stored or compared integer values stay stable even
    ''' if members are reordered.
    ''' </summary>
    Public Enum SerialType
        R2014_PERM_ADVANCEDNEST_TPS = 0
        R2014_PERM_ADVANCEDNEST_NOTPS = 1
        R2014_PERM_NOADVANCEDNEST_TPS = 2
        R2014_PERM_NOADVANCEDNEST_NOTPS = 3
        R2014_TEMP_ADVANCEDNEST_TPS = 4
        R2014_TEMP_ADVANCEDNEST_NOTPS = 5
        R2014_TEMP_NOADVANCEDNEST_TPS = 6
        R2014_TEMP_NOADVANCEDNEST_NOTPS = 7
        R2013_PERM_ADVANCEDNEST_TPS = 8
        R2013_PERM_ADVANCEDNEST_NOTPS = 9
        R2013_PERM_NOADVANCEDNEST_TPS = 10
        R2013_PERM_NOADVANCEDNEST_NOTPS = 11
        R2013_TEMP_ADVANCEDNEST_TPS = 12
        R2013_TEMP_ADVANCEDNEST_NOTPS = 13
        R2013_TEMP_NOADVANCEDNEST_TPS = 14
        R2013_TEMP_NOADVANCEDNEST_NOTPS = 15
        R2012_PERM_TPS = 16
        R2012_PERM_NOTPS = 17
        R2012_TEMP_TPS = 18
        R2012_TEMP_NOTPS = 19
    End Enum

End Module
