' Holds the module-wide objects that every class here shares: the exception handler that all catch
' blocks report through, the data layer that clsPackAndGo assigns, and a settings instance.
Option Strict Off
Option Explicit On

Imports rcGlobalExceptionHandler
Imports rcNewDataLayer
Imports rc_wcf_RemoteCommAPI

Module bsPublicVariables

#Region " Constants "

    '------------------------------------------------------------------
    ' Constants common to all component Modules.
    '------------------------------------------------------------------
    Friend Const COMPONENT_NAME As String = "rcIWPackAndGo.dll"

#End Region

    Public objExceptHandle As New clsExceptionHandler
    Public dbData As clsInterface
    Friend objCommonSettings As New clsSettings

End Module
