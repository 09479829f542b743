' Shares one SqlDataAdapter whose SelectCommand and its connection serve every query, plus
' connection-string and identity fields. A new adapter has no SelectCommand, so one with a
' connection must be assigned before these routines run. OpenConnection must precede ExecuteQuery,
' which runs text SQL on the shared command without opening anything. CloseConnection disposes the
' connection and detaches it from the command, so a new connection must be assigned before
' OpenConnection is called again.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports Infragistics.Win

Imports rcGlobalExceptionHandler

Imports rcFileGen.DatalayerCore


Imports System.Data.SqlClient

Module bsGlobalFunctions

    Friend Const COMPONENT_NAME As String = "alraLio.dll"
    Const FILE_NAME As String = "bsGlobalFunctions.vb"

    Public objExceptHandle As New clsExceptionHandler
    Friend da As New SqlClient.SqlDataAdapter

    Friend RCIMSerialNum As String

    Friend ReturnApplicationNameAndBuildVersion As String

    Friend Conn As String

    Friend strConn As String = ""

    ''' <summary>
    ''' Overwrites the shared command's type and text, so earlier query text on the adapter is lost;
    ''' any failure is swallowed and reported only as False, with nothing logged.
    ''' </summary>
    Friend Function ExecuteQuery(ByVal strSQL As String) As Boolean
        Dim Comm As SqlCommand = da.SelectCommand
        Dim success As Boolean = True
        Comm.CommandType = CommandType.Text
        Comm.CommandText = strSQL
        Try
            Comm.ExecuteNonQuery()
        Catch ex As Exception
            success = False
        End Try
        Return success
    End Function
    ''' <summary>
    ''' Opens only when the connection is not already open, so repeated calls do not fail; errors
    ''' are logged through the exception handler and not rethrown, so the caller gets no signal.
    ''' </summary>
    Public Sub OpenConnection()
        Try
            If da.SelectCommand.Connection.State <> ConnectionState.Open Then
                da.SelectCommand.Connection.Open()
            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError( _
                    objExceptHandle.ReportErrorToGlobalHandler(ex, "", _
                                        MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                        MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on an open connection; one that is already closed stays attached to the command.
    ''' </summary>
    Public Sub CloseConnection()
        Try
            If da.SelectCommand.Connection.State = ConnectionState.Open Then
                da.SelectCommand.Connection.Close()
                da.SelectCommand.Connection.Dispose()
                ' After this, Connection is Nothing, so a later OpenConnection raises a null
                ' reference, which its catch logs.
                da.SelectCommand.Connection = Nothing
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError( _
                        objExceptHandle.ReportErrorToGlobalHandler(ex, "", _
                                            MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                            MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub
    'end routines to open/close connections
End Module
