' Reads the application's install folder from the current user's registry key and hands it out in
' two slash styles, caching each one on first use. It also keeps the serial number and application
' name that clsPackAndGo's constructor passes in. The two folder properties cache separately, so
' each does its own registry read once. clsPackAndGo builds its automation folder path from
' RCIMROOT.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports Microsoft.Win32

Module bsPublicProperties

#Region " Constants "

    '------------------------------------------------------------------
    ' Constants common to all component Modules.
    '------------------------------------------------------------------
    Private Const FILE_NAME As String = "bsPublicProperties.vb"

#End Region

    ' Backing property variables.
    Friend _RCIMROOT As String = ""
    ''' <summary>
    ''' These are Friend, so other code in the component can clear these caches; an empty string
    ''' makes the next read go back to the registry.
    ''' </summary>
    Friend _RCIMROOT_Slash As String = ""
    Private _RCIMSerialNum As String = ""
    Private _ReturnApplicationNameAndBuildVersion As String = ""

    Public ReadOnly Property RCIMROOT() As String
        Get
            If _RCIMROOT.Length = 0 Then
                ' Registry.GetValue yields Nothing when the key is missing, and the supplied ""
                ' when only the value is missing; the If turns both into an empty string. If the
                ' folder is unset, the cache stays empty and every later read queries the registry
                ' again.
                _RCIMROOT = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""), "").ToString()
                ' Example: a stored "C:/Apps/Main" becomes "C:\Apps\Main" here, while
                ' RCIMROOT_Slash returns "C:/Apps/Main".
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
            End If

            Return _RCIMROOT
        End Get
    End Property

    Public ReadOnly Property RCIMROOT_Slash() As String
        Get
            If _RCIMROOT_Slash.Length = 0 Then
                _RCIMROOT_Slash = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""), "").ToString()
                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
            End If

            Return _RCIMROOT_Slash
        End Get
    End Property

    ''' <summary>
    ''' Filled from the serial argument of clsPackAndGo's constructor, which overwrites it on every
    ''' new instance.
    ''' </summary>
    Friend Property RCIMSerialNum() As String
        Get
            Try
                RCIMSerialNum = _RCIMSerialNum
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Get
        Set(ByVal value As String)
            Try
                _RCIMSerialNum = value
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Set
    End Property

    Friend Property ReturnApplicationNameAndBuildVersion() As String
        Get
            Try
                ReturnApplicationNameAndBuildVersion = _ReturnApplicationNameAndBuildVersion
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Get
        Set(ByVal value As String)
            Try
                _ReturnApplicationNameAndBuildVersion = value
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Set
    End Property

End Module
