' Keeps module-wide state shared by the macro loader: a list of file paths that could not be
' found, with the next slot to fill, and the application folder. The folder is read once from the
' current user's registry and cached in two forms, one using backslashes and one using forward
' slashes.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Public Module bsMisc
    ''' <summary>
    ''' GetSCNVersion stores each path it cannot find here, at the slot given by intArrayIndex, and
    ''' then advances the index.
    ''' </summary>
    Public MissingFiles() As String
    Public intArrayIndex As Integer

    Friend Structure SheetList

        Dim nIndex As Integer
        Dim Name As String

    End Structure

    'made changes to macro file read/write from fixed length to comma delimited.
    Friend _RCIMROOT As String = ""
    Public objCommonSettings As rc_wcf_RemoteCommAPI.clsSettings = New rc_wcf_RemoteCommAPI.clsSettings()
    Public ReadOnly Property RCIMROOT() As String
        Get
            ' An empty cache triggers a registry read. A missing key or value falls back to "", so
            ' the read repeats on every access until a non-empty folder is found. For example,
            ' "C:/App/Data" is cached as "C:\App\Data".
            If _RCIMROOT.Length = 0 Then
                _RCIMROOT = CStr(If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""), ""))
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
            End If
            Return _RCIMROOT

        End Get

    End Property
    Friend _RCIMROOT_Slash As String = ""
    Public ReadOnly Property RCIMROOT_Slash() As String
        Get
            ' This cache is filled separately from RCIMROOT, so "C:\App" becomes "C:/App".
            If _RCIMROOT_Slash.Length = 0 Then
                _RCIMROOT_Slash = CStr(If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""), ""))
                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
            End If
            Return _RCIMROOT_Slash

        End Get

    End Property

End Module
