Imports System.IO
Partial Public Class frmLSPEngine

#Region "Thread Delegates"

    'this delegate enables asynchronous calls for adding 
    'entries to the list controls.
    Delegate Sub SetCallback(ByVal txt As String, ByVal col As Color)

    ''' <summary>
    ''' Handler type of the DoneProcessing event.
    ''' </summary>
    Public Delegate Sub DoneProcessingEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region

    ''' <summary>
    ''' Sorts what the nesting engine left in the code folder into the subfolders a job folder
    ''' holds (the ones Load clears before a rerun): nested sheet drawings (.dwg) into NestedDWGs,
    ''' the engine's sheet files (.sym) into Misc. NC programs, the schedule and the label files
    ''' stay where they are.
    ''' </summary>
    Private Sub OrganizeCodeFolderFiles(ByVal psFolder As String)
        Dim sFile As String
        For Each sFile In My.Computer.FileSystem.GetFiles(psFolder)
            Select Case Path.GetExtension(sFile).ToUpper
                Case ".DWG"
                    My.Computer.FileSystem.MoveFile(sFile, psFolder & "\NestedDWGs\" & Path.GetFileName(sFile), True)
                Case ".SYM"
                    My.Computer.FileSystem.MoveFile(sFile, psFolder & "\Misc\" & Path.GetFileName(sFile), True)
            End Select
        Next
    End Sub

End Class
