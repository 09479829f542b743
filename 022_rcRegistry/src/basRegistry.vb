' Provides a check for whether a registry key exists: it tries to open the path under the given
' root, closes any handle it gets, and returns whether the open succeeded.
Option Explicit On

Module basRegistry
    Private Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S

    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef hKeyHandle As Integer) As Integer

#Region "Public routine for checking ability to connect"
    Public Function regDoes_Key_Exist(ByVal lngRootKey As CRegistry.ROOTKEY, ByVal strRegKeyPath As String) As Boolean

        'Private variables for storing registry information
        Dim lngKeyHandle As Integer
        Dim lngResult As Integer

        ' Only enumerate rights are requested, which is enough to confirm that the key exists.
        lngResult = RegOpenKeyEx(lngRootKey, strRegKeyPath, 0, _
                          KEY_ENUMERATE_SUB_KEYS, lngKeyHandle)

        Select Case lngResult
            Case 0
                regDoes_Key_Exist = True
                'close the keys
                RegCloseKey(lngKeyHandle)
            Case Else
                regDoes_Key_Exist = False
        End Select
    End Function

#End Region

End Module
