Option Strict Off
Option Explicit On

Imports System.Reflection
Imports rcGlobalExceptionHandler

Module basFunctions

#Region " Constants "

    '------------------------------------------------------------------
    ' Constants common to all component Modules.
    '------------------------------------------------------------------
    Private Const FILE_NAME As String = "basFunctions.vb"

#End Region

    ''' <summary>
    ''' Any error while listing drives is reported to the shared handler, and the function returns
    ''' what it found before the failure. An error therefore reads as False unless a match came
    ''' first.
    ''' </summary>
    Public Function DoesDriveExist(psDriveLetter As String) As Boolean

        '------------------------------------------------------------------
        ' Description: Determines if drive exists.
        '
        ' Parameters: psDriveLetter: Drive letter: e.g. "C:"
        '
        ' Returns: True if drive exists, False if it does not.
        '
        ' Variables passed from Module.
        '------------------------------------------------------------------
        ' Dimension variables.
        '------------------------------------------------------------------
        Dim bDriveExists As Boolean
        '------------------------------------------------------------------
        ' Initialize variables.
        '------------------------------------------------------------------
        bDriveExists = False
        '------------------------------------------------------------------
        ' Check the drives to see if it exists.
        '------------------------------------------------------------------
        Try
            For Each dDrive In My.Computer.FileSystem.Drives
                ' The first character of each drive name, such as "C" from "C:\", is compared
                ' with the argument, alone or followed by a colon. The loop keeps going after a match.
                If dDrive.Name.Substring(0, 1) = psDriveLetter OrElse dDrive.Name.Substring(0, 1) & ":" = psDriveLetter Then
                    bDriveExists = True
                End If
            Next
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return bDriveExists

    End Function

End Module
