Namespace My

    ' The members of My.Application that the program's files use.
    Partial Friend Class MyApplication

        ''' <summary>Local hardware-lock access (the lock gate in modStartUp, the job-run check).</summary>
        Public SentLoc As New rcSecMonLib.clsSentLib

        ''' <summary>Network lock access (lock location "server").</summary>
        Public NetworkLock As New rcNetLock.clsNetLock

        ''' <summary>The AutoCAD front end; frmSplashScreen creates it once Data is loaded.</summary>
        Public objAcad As clsObjectDBX

        ''' <summary>Id of the AutoCAD process clsObjectDBX started (0 when none).</summary>
        Public nACADProcessID As Integer

        ''' <summary>
        ''' The comma-split first command-line argument, as Sub Main stores it (Nothing when the
        ''' program was started without one).
        ''' </summary>
        Public Shadows Property CommandLineArgs As String()

        ''' <summary>
        ''' Id of the most recently started process named "acad" (the one clsObjectDBX's InitACAD
        ''' has just started), or 0 when none runs.
        ''' </summary>
        Public Function GetACADProcessID() As Integer
            Dim nId As Integer = 0
            Dim dStart As Date = Date.MinValue
            For Each proc As Process In Process.GetProcessesByName("acad")
                Try
                    If proc.StartTime > dStart Then
                        dStart = proc.StartTime
                        nId = proc.Id
                    End If
                Catch ex As Exception
                End Try
            Next
            Return nId
        End Function

    End Class

End Namespace
