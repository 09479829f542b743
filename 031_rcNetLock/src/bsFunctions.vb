''' <summary>
''' What clsNetLock reaches through bsFunctions: the query table and its filling, the developer ID,
''' the error text, and the SuperPro library (the vendor's Superpro class).
''' </summary>
Friend Module bsFunctions

    Public Class Superpro
        Inherits Global.Sentinel.Superpro
    End Class

    Public Structure QueryEntry
        Dim Query As String
        Dim Response As String
    End Structure

    ''' <summary>
    ''' Entries 1 to 10 are filled by InitQueryTable; entry 0 is unused.
    ''' </summary>
    Public QueryTable(10) As QueryEntry

    ''' <summary>
    ''' The developer ID programmed into the product's keys. Its value is not in the repo.
    ''' </summary>
    Public DevID As Integer = 0

    ''' <summary>
    ''' The same query and response pairs as rcSecMonLib's clsSentLib.InitQueryTable: both libraries
    ''' check the same product keys.
    ''' </summary>
    Public Sub InitQueryTable()
        Dim pairs() As String = {"CF8A9F41", "083EAFF5", "AE9E9AF3", "1CC6F1BA", "EE19B43C", "F3F94CE6", "8B1A683E", "3A598C0D", "6FF58615", "FBE1445F", _
                                 "93CB7B0C", "A0E0CE7F", "675FD311", "8C8D964E", "7424FC67", "15B9BBCF", "3F9B4D9B", "5D3AC3F6", "71DB46B9", "681207DD"}
        For i As Integer = 1 To 10
            QueryTable(i).Query = pairs(2 * i - 2)
            QueryTable(i).Response = pairs(2 * i - 1)
        Next
    End Sub

    Public Function ErrorHandler(ByVal psLibrary As String, ByVal psModule As String, ByVal psSubRoutine As String, ByVal psExMessage As String) As String
        Return "An Error occured in " & psLibrary & ":" & psModule & ":" & psSubRoutine & ". The description for this error is: " & psExMessage
    End Function

End Module
