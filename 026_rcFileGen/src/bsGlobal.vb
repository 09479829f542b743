' Holds process-wide shared state: one settings object, one exception handler, a list of strings,
' and the application folder read from the current user's registry. The folder is cached on first
' read in two separate forms, one with backslashes and one with forward slashes. A structure
' groups eight label strings with part and job identifiers and an emptiness flag.
Option Strict Off
Option Explicit On

Imports rcFileGen.DatalayerCore

Imports rc_wcf_RemoteCommAPI
Imports rcGlobalExceptionHandler


Imports Microsoft.Win32

Module bsGlobal

#Region "Public Declarations"

    Public objCommonSettings As New clsSettings
    Public objErrorHandler As New clsExceptionHandler

    Friend MatList As New List(Of String)

    Friend _RCIMROOT As String = ""
    Friend _RCIMROOT_Slash As String = ""
    ''' <summary>
    ''' Lazily cached: an empty cache triggers a registry read, and a missing key or value yields
    ''' "", so the read repeats on each call until a non-empty path is found.
    ''' </summary>
    Public ReadOnly Property RCIMROOT As String
        Get
            If _RCIMROOT.Length = 0 Then
                _RCIMROOT = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""), "").ToString()

                ' Normalizes separators, e.g. "C:/App/" becomes "C:\App\".
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
            End If
            Return _RCIMROOT
        End Get
    End Property
    ''' <summary>
    ''' Reads the same registry value as RCIMROOT but caches it in its own field with forward
    ''' slashes, e.g. "C:\App\" becomes "C:/App/".
    ''' </summary>
    Public ReadOnly Property RCIMROOT_Slash As String
        Get
            If _RCIMROOT_Slash.Length = 0 Then
                _RCIMROOT_Slash = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""), "").ToString()

                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
            End If
            Return _RCIMROOT_Slash
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Being a value type, a copy taken from a list is independent, so changing its fields does not
    ''' update the stored entry.
    ''' </summary>
    Friend Structure LabelData
        Public bIsEmpty As Boolean
        Public sLabel1 As String
        Public sLabel2 As String
        Public sLabel3 As String
        Public sLabel4 As String
        Public sLabel5 As String
        Public sLabel6 As String
        Public sLabel7 As String
        Public sLabel8 As String

        Public PartGUID As String
        Public JobGUID As String

    End Structure
End Module
