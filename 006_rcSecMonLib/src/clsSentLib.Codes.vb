''' <summary>
''' The codes the host programs compare DetermineLockLocation and GetLock results against.
''' </summary>
Partial Public Class clsSentLib

    ''' <summary>
    ''' DetermineLockLocation: 0 local key, 1 key on a server.
    ''' </summary>
    Public Enum LockLocations
        LocalLock = 0
        NetworkLock = 1
    End Enum

    ''' <summary>
    ''' GetLock results and DetermineLockLocation's failures: 3 no key found, 4 location not chosen.
    ''' </summary>
    Public Enum LockReturnCodes
        LockCheckOK = 0
        LockNotFound = 3
        LockNotSelected = 4
    End Enum

    Partial Public Structure LockReturnStatus
        ''' <summary>
        ''' GetLock's Result: 0 the key answered, 3 no key attached.
        ''' </summary>
        Public Enum LockRequestResult
            SUCCESS = 0
            FAIL_NO_LOCK_ATTACHED = 3
        End Enum
    End Structure

End Class
