Namespace NetLocking

    ''' <summary>
    ''' Where the key is, in rcSecMonLib's DetermineLockLocation terms: 0 on this machine, 1 on a
    ''' key server.
    ''' </summary>
    Public Enum ServerLoc
        Local = 0
        Net = 1
    End Enum

    Public NotInheritable Class NetLockSys
        ''' <summary>
        ''' ConcurrentAll: licences shared from a key server, DetermineLockLocation's 1.
        ''' </summary>
        Public Enum DefineApp
            ConcurrentAll = 1
        End Enum
    End Class

End Namespace
