' Wraps the Win32 registry API so that callers work with one open key at a time: OpenKey opens or
' creates a key and stores its handle, section and path in instance fields. ReadValue,
' DoesValueExist, WriteValue and DeleteValue then work on that stored handle, and they raise an
' error while no key is selected. The read-only key-information properties each call
' RefreshKeyInfo first, so their results reflect the key at the moment they are read. CloseKey
' releases the handle, and DeleteKey closes the key before it removes it by path. DoesKeyExist
' hands off to the module function, which opens and then closes its own handle.
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The ProgId attribute gives this class its COM name, so COM clients can create it as
''' CRegistry_NET.CRegistry.
''' </summary>
<ProgId("CRegistry_NET.CRegistry")> _
Public Class CRegistry

#Region "Code to Read and Write to the Registry"
    'Code to Read and Write to the Registry
    '-----------------------------------------------------------------------------------
    ':Declares
    '-----------------------------------------------------------------------------------
    Const ERROR_SUCCESS As Short = 0

    Const KEY_CREATE_SUB_KEY As Short = &H4S

    Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S

    Const KEY_QUERY_VALUE As Short = &H1S

    Const KEY_SET_VALUE As Short = &H2S

    Const KEY_NOTIFY As Short = &H10S

    Const KEY_CREATE_LINK As Short = &H20S

    Const REG_OPTION_NON_VOLATILE As Short = 0

    Const REG_SZ As Short = 1

    Const STANDARD_RIGHTS_ALL As Integer = &H1F0000
    Const SYNCHRONIZE As Integer = &H100000

    Const REG_CREATED_NEW_KEY As Short = &H1S
    Const REG_OPENED_EXISTING_KEY As Short = &H2S

    ''' <summary>
    ''' The value is worked out at compile time: the six key rights ORed together give &amp;H3F, and
    ''' adding STANDARD_RIGHTS_ALL gives &amp;H1F003F. Masking out SYNCHRONIZE (&amp;H100000) then
    ''' leaves &amp;H0F003F, which is the access mask that OpenKey requests.
    ''' </summary>
    Const KEY_ALL_ACCESS As Integer = ((STANDARD_RIGHTS_ALL Or KEY_QUERY_VALUE Or KEY_SET_VALUE Or KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or KEY_CREATE_LINK) And (Not SYNCHRONIZE))

    ''' <summary>
    ''' These conversions run in LastWriteTime, first turning the key's UTC FILETIME into local file
    ''' time and then into calendar fields.
    ''' </summary>
    Private Declare Function FileTimeToSystemTime Lib "kernel32" (ByRef lpFileTime As FILETIME, ByRef lpSystemTime As SYSTEMTIME) As Integer
    Private Declare Function FileTimeToLocalFileTime Lib "kernel32" (ByRef lpFileTime As FILETIME, ByRef lpLocalFileTime As FILETIME) As Integer

    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

    ''' <summary>
    ''' The "A" aliases select the ANSI entry points, so strings are marshalled with one byte per
    ''' character. WriteValue's byte count depends on this.
    ''' </summary>
    Private Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As Object, ByRef hKeyHandle As Integer, ByRef lpdwDisposition As Integer) As Integer

    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    Private Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As Integer, ByVal lpValueName As String) As Integer
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef hKeyHandle As Integer) As Integer
    Private Declare Function RegQueryInfoKey Lib "advapi32.dll" Alias "RegQueryInfoKeyA" (ByVal hKey As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByVal lpReserved As Integer, ByRef lpcSubKeys As Integer, ByRef lpcbMaxSubKeyLen As Integer, ByRef lpcbMaxClassLen As Integer, ByRef lpcValues As Integer, ByRef lpcbMaxValueNameLen As Integer, ByRef lpcbMaxValueLen As Integer, ByRef lpcbSecurityDescriptor As Integer, ByRef lpftLastWriteTime As FILETIME) As Integer
    ''' <summary>
    ''' lpData is a preallocated string buffer that the API fills. lpcbData goes in as the buffer
    ''' size and comes back as the byte count written.
    ''' </summary>
    Private Declare Function RegQueryValueExString Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer

    ''' <summary>
    ''' Holds the two 32-bit halves of the 64-bit timestamp that RegQueryInfoKey returns.
    ''' </summary>
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' The field order follows the Win32 SYSTEMTIME layout, because the API writes into this
    ''' structure by reference.
    ''' </summary>
    Private Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure

    'Added here are a few variable definitions
    Dim m_blnSelected As Boolean
    ''' <summary>
    ''' Holds the open key handle, or 0 when none is held. CloseKey tests it for nonzero.
    ''' </summary>
    Dim m_hCurrentKey As Integer
    ''' <summary>
    ''' CloseKey does not clear this section, so DeleteKey can still use it after closing the
    ''' handle.
    ''' </summary>
    Dim m_lngCurrentSection As RegistrySection
    Dim m_strCurrentKey As String
    ''' <summary>
    ''' All of the fields from here down are overwritten together by each RefreshKeyInfo call.
    ''' </summary>
    Dim m_strKeyClass As String
    Dim m_lngSubKeyCount As Integer
    Dim m_lngMaxSubKeyLen As Integer
    Dim m_lngMaxClassLen As Integer
    Dim m_lngNumOfValues As Integer
    Dim m_lngMaxValueNameLen As Integer
    Dim m_lngMaxValueLen As Integer
    Dim m_lngSecurityDescriptor As Integer
    Dim m_typLastWriteTime As FILETIME

    '-----------------------------------------------------------------------------------
    ':Constants
    '-----------------------------------------------------------------------------------
    'NB: RegistySection options are
    '
    '* ClassesRoot
    '* CurrentConfig
    '* CurrentUser
    '* DynamicData
    '* LocalMachine
    '* PerformaceData
    '* Users

    Enum RegistrySection
        ''' <summary>
        ''' These hex values match the ROOTKEY entries by meaning, for example CurrentUser and
        ''' HKEY_CURRENT_USER are both &amp;H80000001. Either enum can therefore be passed as a root
        ''' handle.
        ''' </summary>
        ClassesRoot = &H80000000
        CurrentConfig = &H80000005
        CurrentUser = &H80000001
        DynamicData = &H80000006
        LocalMachine = &H80000002
        PerformaceData = &H80000004
        Users = &H80000003
    End Enum

    ''' <summary>
    ''' Used by DoesKeyExist and by the module function, which takes this type directly.
    ''' </summary>
    Enum ROOTKEY
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
        HKEY_CURRENT_CONFIG = &H80000005
        HKEY_DYN_DATA = &H80000006
    End Enum

    '-----------------------------------------------------------------------------------
    ':OpenKey
    '-----------------------------------------------------------------------------------
    Public Sub OpenKey(ByRef Section As RegistrySection, ByRef strKey As String, Optional ByRef blnCreateNew As Boolean = False)
        Dim lngResult As Integer
        Dim lngDis As Integer
        ' Only one handle is held at a time, so any key that is already open is released before
        ' the new open is attempted.
        If m_blnSelected Then Me.CloseKey()
        ' Since strKey is passed ByRef, stripping the leading backslash and the slash replacement
        ' below also change the caller's variable. For example, "/Software/App" becomes
        ' "Software\App".
        If Left(strKey, 1) = "\" Then strKey = Mid(strKey, 2)

        'Replace "/" with "\"
        strKey = Replace(strKey, "/", "\")

        ' On success the API writes the new handle straight into m_hCurrentKey.
        lngResult = RegOpenKeyEx(CInt(Section), strKey, 0, (KEY_ALL_ACCESS), m_hCurrentKey)

        If lngResult = ERROR_SUCCESS Then
            m_blnSelected = True
            m_strCurrentKey = strKey
            m_lngCurrentSection = Section
        Else
            ' Creation is only tried when the caller asked for it. Otherwise a failed open raises
            ' an error straight away.
            If blnCreateNew Then
                ' RegCreateKeyEx also opens the key if it already exists, and it reports which
                ' case happened in lngDis. That result is not examined here.
                lngResult = RegCreateKeyEx(CInt(Section), strKey, 0, vbNullString, 0, (KEY_ALL_ACCESS), 0, m_hCurrentKey, lngDis)

                If lngResult = ERROR_SUCCESS Then
                    m_blnSelected = True
                    m_strCurrentKey = strKey
                    m_lngCurrentSection = Section
                Else
                    Err.Raise(-2147221502, "CRegistry:OpenKey", "Failed to create key " & strKey & ".")
                End If
            Else
                Err.Raise(-2147221502, "CRegistry:OpenKey", "Failed to open key " & strKey & ".")
            End If
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ':DeleteKey
    '-----------------------------------------------------------------------------------
    Public Sub DeleteKey()
        Dim lngResult As Integer
        Dim strKey As String
        ' The path is copied first because CloseKey clears m_strCurrentKey. The handle is released
        ' before deletion, and the key is then deleted by section and path.
        strKey = m_strCurrentKey
        Me.CloseKey()
        lngResult = RegDeleteKey(CInt(m_lngCurrentSection), strKey)

        If Not lngResult = ERROR_SUCCESS Then
            Err.Raise(-2147221502, "CRegistry:DeleteKey", "Failed to delete key " & strKey & ".")
        Else
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ':CloseKey
    '-----------------------------------------------------------------------------------
    Public Sub CloseKey()
        ' A nonzero handle counts as True, so calling this when nothing is open does nothing.
        If m_hCurrentKey Then
            RegCloseKey(m_hCurrentKey)
            m_hCurrentKey = 0
            m_blnSelected = False
            m_strCurrentKey = ""
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ':ReadValue
    '-----------------------------------------------------------------------------------
    Public Function ReadValue(Optional ByRef strValueName As String = "") As String
        Dim lngResult As Integer
        Dim strTmp As String
        Dim lngLeng As Integer
        If Not m_blnSelected Then
            Err.Raise(-2147221502, "CRegistry:ReadValue", "No key is currently open.")
            ReadValue = ""
        Else
            ' The buffer holds 255 characters, and lngLeng tells the API how large it is.
            strTmp = Space(255)
            lngLeng = 255
            lngResult = RegQueryValueExString(m_hCurrentKey, strValueName, 0, 0, strTmp, lngLeng)
            If lngResult = ERROR_SUCCESS Then
                ' On success lngLeng holds the byte count including the terminating null, so one
                ' is subtracted. For example, "abc" returns 4 and gives "abc".
                ReadValue = Left(strTmp, lngLeng - 1)
            Else
                Err.Raise(-2147221502, "CRegistry:ReadValue", "Failed to read value " & strValueName & " from Registry.")
                ReadValue = ""
            End If
        End If
    End Function

    '-----------------------------------------------------------------------------------
    ':DoesValueExist
    '-----------------------------------------------------------------------------------
    Public Function DoesValueExist(Optional ByRef strValueName As String = "") As Boolean
        Dim lngResult As Integer
        Dim strTmp As String
        Dim lngLeng As Integer
        If Not m_blnSelected Then
            Err.Raise(-2147221502, "CRegistry:ReadValue", "No key is currently open.")
        Else
            strTmp = Space(255)
            lngLeng = 255
            ' No data buffer is passed, so the call only checks for the value. Success means the
            ' named value is present.
            lngResult = RegQueryValueExString(m_hCurrentKey, strValueName, 0, 0, vbNullString, lngLeng)
            If lngResult = ERROR_SUCCESS Then
                DoesValueExist = True
            Else
                DoesValueExist = False
            End If
        End If
    End Function

    '-----------------------------------------------------------------------------------
    ':WriteValue
    '-----------------------------------------------------------------------------------
    Public Sub WriteValue(ByRef strValueName As String, ByRef strNewValue As String)
        Dim lngResult As Integer
        If Not m_blnSelected Then
            Err.Raise(-2147221502, "CRegistry:WriteValue", "No key is currently open.")
        Else
            ' The value is always stored as REG_SZ. The byte count adds one for the terminating
            ' null, so "abc" is written as 4 bytes.
            lngResult = RegSetValueEx(m_hCurrentKey, strValueName, 0, REG_SZ, strNewValue, Len(strNewValue) + 1)
            If Not lngResult = ERROR_SUCCESS Then
                Err.Raise(-2147221502, "CRegistry:WriteValue", "Failed to write new value to " & strValueName & " from Registry.")
            Else
            End If
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ':DeleteValue
    '-----------------------------------------------------------------------------------
    Public Sub DeleteValue(ByRef strValueName As String)
        Dim lngResult As Integer
        If Not m_blnSelected Then
            Err.Raise(-2147221502, "CRegistry:DeleteValue", "No key is currently open.")
        Else
            lngResult = RegDeleteValue(m_hCurrentKey, strValueName)
            If Not lngResult = ERROR_SUCCESS Then
                Err.Raise(-2147221502, "CRegistry:DeleteValue", "Failed to delete value " & strValueName & " from Registry.")
            Else
            End If
        End If
    End Sub

    Private Sub Class_Terminate_Renamed()
        CloseKey()
    End Sub

    Private Sub RefreshKeyInfo()

        ' lngKeyClassSize is an in/out argument: it carries the buffer size of 255 in and the
        ' class length out.
        Dim lngResult As Integer, lngKeyClassSize As Integer

        lngKeyClassSize = 255
        m_strKeyClass = Space(lngKeyClassSize)

        ' A single call fills every cached key-information field and the last-write time for the
        ' current handle.
        lngResult = RegQueryInfoKey(m_hCurrentKey, m_strKeyClass, lngKeyClassSize, 0, m_lngSubKeyCount, m_lngMaxSubKeyLen, m_lngMaxClassLen, m_lngNumOfValues, m_lngMaxValueNameLen, m_lngMaxValueLen, m_lngSecurityDescriptor, m_typLastWriteTime)

        If Not lngResult = ERROR_SUCCESS Then
            Err.Raise(-2147221502, "CRegistry:RefreshKeyInfo", "Failed to retrieve key information.")
            Exit Sub
        End If

        ' Guards Left against a negative length; the returned size excludes the terminating null.
        If lngKeyClassSize >= 0 Then
            m_strKeyClass = Left(m_strKeyClass, lngKeyClassSize)
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ':CurrentKey
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property CurrentKey() As String
        Get
            CurrentKey = m_strCurrentKey
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':KeyClass
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property KeyClass() As String
        Get
            ' Each property getter refreshes the values first, so every read queries the registry
            ' again.
            RefreshKeyInfo()
            KeyClass = m_strKeyClass
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':LastWriteTime
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property LastWriteTime() As DateTime
        Get
            RefreshKeyInfo()

            ' Errors after RefreshKeyInfo do not reach the caller.
            On Error Resume Next

            Dim lngResult As Integer, typSysTime As SYSTEMTIME, typLocalTime As FILETIME

            ' The raw time is UTC. It is converted to local time before being split into calendar
            ' fields.
            lngResult = FileTimeToLocalFileTime(m_typLastWriteTime, typLocalTime)
            lngResult = FileTimeToSystemTime(typLocalTime, typSysTime)

            ' Milliseconds and the day of week are dropped, so the result is accurate to the
            ' second.
            LastWriteTime = New DateTime(typSysTime.wYear, _
                typSysTime.wMonth, _
                typSysTime.wDay, _
                typSysTime.wHour, _
                typSysTime.wMinute, _
                typSysTime.wSecond)
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':NumOfSubKeys
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NumOfSubKeys() As Integer
        Get
            RefreshKeyInfo()
            NumOfSubKeys = m_lngSubKeyCount
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':MaxSubkeyNameLength
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property MaxSubkeyNameLength() As Integer
        Get
            RefreshKeyInfo()
            MaxSubkeyNameLength = m_lngMaxSubKeyLen
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':MaxClassNameLength
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property MaxClassNameLength() As Integer
        Get
            RefreshKeyInfo()
            MaxClassNameLength = m_lngMaxClassLen
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':NumOfValues
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NumOfValues() As Integer
        Get
            RefreshKeyInfo()
            NumOfValues = m_lngNumOfValues
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':MaxValueNameLength
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property MaxValueNameLength() As Integer
        Get
            RefreshKeyInfo()
            MaxValueNameLength = m_lngMaxValueNameLen
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':MaxValueLength
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property MaxValueLength() As Integer
        Get
            RefreshKeyInfo()
            MaxValueLength = m_lngMaxValueLen
        End Get
    End Property

    '-----------------------------------------------------------------------------------
    ':SecurityDescriptor
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property SecurityDescriptor() As Integer
        Get
            RefreshKeyInfo()
            SecurityDescriptor = m_lngSecurityDescriptor
        End Get
    End Property

#End Region

    Public Function ReturnVersion() As String
        ReturnVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
    End Function

    Public Function DoesKeyExist(ByVal lngRootKey As ROOTKEY, ByVal strRegKeyPath As String) As Boolean
        ' This is independent of any open key and does not change the instance state.
        DoesKeyExist = regDoes_Key_Exist(lngRootKey, strRegKeyPath)
    End Function

End Class
