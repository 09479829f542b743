''' <summary>
''' Holds state shared across the library, including the hardware lock status that the lock-location
''' dialog sets and reads. It also provides a formatted error-message builder and a braced GUID
''' generator.
''' </summary>
Friend Module bsGlobalFunctions

    Public Const PROJECTNAME As String = "zalnenixSecMonLib"

    ''' <summary>
    ''' Holds 0 for local, 1 for shared or 2 for cancelled, as set by frmLockLocation.
    ''' </summary>
    Public nHardwareLockStatus As Integer

    Public bFormatPacket As Boolean

    Public bInitializeSentinel As Boolean
    Public bSetContactServer As Boolean
    Public bSetProtocol As Boolean
    Public bFindFirstUnit As Boolean

    Public Function ErrorHandler(ByVal psLibrary As String, ByVal psModule As String, ByVal psSubRoutine As String, ByVal psExMessage As String) As String
        Return "An Error occured in " & psLibrary & ":" & psModule & ":" & psSubRoutine & ". The description for this error is: " & psExMessage
    End Function

    Public Structure ExecutionStatus
        Dim ModuleName As String
        Dim Result As Long
    End Structure

    Public Function getGUID() As String
        Dim lguidMyGuid As System.Guid = System.Guid.NewGuid
        ' Guid.ToString gives the hyphenated form without braces, so the braces are added here,
        ' e.g. {0f8fad5b-d9cb-469f-a165-70867728950e}.
        Return "{" & lguidMyGuid.ToString & "}"
    End Function

End Module
