' Holds a pair of strings behind two read-write properties. Each get and set is wrapped in a
' handler that reports any exception through the shared objExceptHandle instead of letting it
' reach the caller.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports rcGlobalExceptionHandler

Friend Class clsGenericString

#Region " Constants "

    '------------------------------------------------------------------
    ' Constants common to all classes.
    '------------------------------------------------------------------
    Private Const FILE_NAME As String = "clsGenericString.vb"

#End Region

    ''' <summary>
    ''' Backing fields for sString and sString1. Both start as Nothing, so a read before any set
    ''' returns Nothing rather than an empty string.
    ''' </summary>
    Private mvarsString As String
    Private mvarsString1 As String

    Public Property sString() As String
        Get
            Try
                ' In VB, assigning to the property name sets the getter's return value; if the
                ' catch ran instead, the getter would return Nothing.
                sString = mvarsString
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Get
        Set(ByVal value As String)
            Try
                mvarsString = value
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as sString, with its own backing field.
    ''' </summary>
    Public Property sString1() As String
        Get
            Try
                sString1 = mvarsString1
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Get
        Set(ByVal value As String)
            Try
                mvarsString1 = value
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Set
    End Property


End Class
