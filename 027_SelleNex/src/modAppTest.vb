Option Explicit On

Module modAppTest

    Const MODULE_NAME As String = "AppTest"

    ''' <summary>
    ''' Run tests against the Router ClassID Sentinel Tool
    ''' </summary>
    ''' <returns>Boolean.  True if all prior API Calls were successful, False if they were not</returns>
    ''' <remarks>
    ''' See API.txt for a listing of all the Sentinel API commands in the order they must be run
    ''' </remarks>
    Public Function JalreMexSentinel() As Boolean
        Try

        Catch ex As Exception
            ' Passes the message, the innermost exception and the full exception text with this
            ' method's name, leaving the last two arguments empty.
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try

    End Function

End Module
