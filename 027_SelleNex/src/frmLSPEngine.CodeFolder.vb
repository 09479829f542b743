Imports System.IO

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sorts the finished job's code folder into the subfolders that System Settings, "Create
    ''' Subfolders for the following files", asks for (the ones Load empties before a rerun):
    ''' drawings named after a part of the job (its PassedPartName, as the nesting program names
    ''' single-part output) go into CodeSingleDWGs, the other drawings (the nested sheets) into
    ''' NestedDWGs, the printed reports (.pdf) into SummaryReport; a setting that is off leaves
    ''' those files in the code folder. The engine's sheet files (.sym), once read for scrap, go
    ''' into Misc. Labels are placed by clsPostProcessing.CreateLabelFile; NC
    ''' programs and the schedule stay where they are.
    ''' </summary>
    Private Sub OrganizeCodeFolderFiles(ByVal psFolder As String)
        Dim bSingle As Boolean = Utilities.CheckBooleanNull(Data.dvSystemDefaults(0).Item("SubfolderCodeSingleDWGs"))
        Dim bNested As Boolean = Utilities.CheckBooleanNull(Data.dvSystemDefaults(0).Item("SubfolderNestedDWGs"))
        Dim bReports As Boolean = Utilities.CheckBooleanNull(Data.dvSystemDefaults(0).Item("SubfolderReports"))
        ' A view of its own, so the shared dvPartRecords keeps its filter.
        Dim dvParts As New DataView(Data.dvPartRecords.Table, "JobGUID = '" & Data.dvJobRecords(0).Item("JobGUID").ToString.Replace("'", "''") & "'", "", DataViewRowState.CurrentRows)
        Dim colPartNames As New List(Of String)
        For Each drv As DataRowView In dvParts
            colPartNames.Add(Utilities.AllTrim(drv.Item("PassedPartName").ToString, True))
        Next

        Dim sSubfolder As String
        For Each sFile As String In My.Computer.FileSystem.GetFiles(psFolder)
            sSubfolder = ""
            Select Case Path.GetExtension(sFile).ToUpper
                Case ".DWG"
                    If colPartNames.Contains(Path.GetFileNameWithoutExtension(sFile).ToUpper) Then
                        If bSingle Then sSubfolder = "CodeSingleDWGs"
                    ElseIf bNested Then
                        sSubfolder = "NestedDWGs"
                    End If
                Case ".PDF"
                    If bReports Then sSubfolder = "SummaryReport"
                Case ".SYM"
                    sSubfolder = "Misc"
            End Select
            If sSubfolder <> "" Then
                My.Computer.FileSystem.MoveFile(sFile, psFolder & "\" & sSubfolder & "\" & Path.GetFileName(sFile), True)
            End If
        Next
    End Sub

End Class
