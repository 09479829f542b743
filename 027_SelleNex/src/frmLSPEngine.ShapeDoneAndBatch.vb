' Sorts parts by shape-done status, copies the files generated next to a shape-done file into the
' nest parts folder, and records each part in ShapeDoneFileList with a status code and an output
' path. Batch processing takes the first job GUID queued in sBatchList and filters the job, part
' and dynamic-variable views to it. It then runs single processing for that job and removes its
' row from the queue. Once the queue is empty, it runs final processing instead.
Imports System.IO.Path
Imports System.Diagnostics.FileVersionInfo
Imports System.Reflection.MethodBase
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Data.SqlClient

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    Private Sub ProcessShapeDoneStatus(ByVal psPartGUID As String, ByVal psPartName As String, _
                                      ByVal psPassedPartName As String, ByVal psShapeDoneFile As String, _
                                      ByVal psAnestPartsLoc As String, ByVal psAnestPartName As String, _
                                      ByVal pbIsAssembly As Boolean, ByVal pintPartCntr As Integer, ByVal psMatCode As String)
        Dim lsVECName As String
        Dim lsDWGName As String
        Dim lsOutputPath As String
        Dim lsWMFName As String
        Dim lbFound As Boolean = False

        ' Status code added to ShapeDoneFileList: 2 when the companion .dat file's first line
        ' reads True, 1 for any other result of case 1, and 0 when the check returns anything but
        ' 1.
        Select Case Utilities.CheckShapeDoneStatus(psPartName, psShapeDoneFile)
            Case 1
                ' Companion names come from the shape-done path with StripExt applied, so
                ' "C:\x\P1.SDF" would give "C:\x\P1.VEC".
                lsVECName = Utilities.StripExt(psShapeDoneFile) & ".VEC"
                lsDWGName = Utilities.StripExt(psShapeDoneFile) & ".DWG"
                lsWMFName = Utilities.StripExt(psShapeDoneFile) & ".WMF"
                ' Assembly instances get the counter as a suffix, e.g. "BRKT" with counter 3
                ' becomes "BRKT_3". Both names are changed so the output path matches the copied
                ' files. The parameters are ByVal, so the caller's strings stay unchanged.
                If pbIsAssembly = True Then
                    psAnestPartName = psAnestPartName & "_" & pintPartCntr
                    psPassedPartName = psPassedPartName & "_" & pintPartCntr
                End If
                ' The DWG is copied only under the VEC existence check; both copies overwrite
                ' files already in the target.
                If My.Computer.FileSystem.FileExists(lsVECName) = True Then
                    My.Computer.FileSystem.CopyFile(lsVECName, psAnestPartsLoc & "\" & psAnestPartName & ".VEC", True)
                    My.Computer.FileSystem.CopyFile(lsDWGName, psAnestPartsLoc & "\" & psAnestPartName & ".DWG", True)
                End If
                If My.Computer.FileSystem.FileExists(lsWMFName) = True Then
                    My.Computer.FileSystem.CopyFile(lsWMFName, Data.dvSystemDefaults(0).Item("RcimLoc") & "\Automation\wmffiles\" & psAnestPartName & ".wmf", True)
                End If
                lsOutputPath = psAnestPartsLoc & "\" & Utilities.AllTrim(psPassedPartName, False)
                ' Any failure, such as a missing .dat file or a first line that is not True/False,
                ' leaves lbFound False and gives status 1.
                Try
                    Using objItemToCheck As New IO.StreamReader(IO.Path.GetDirectoryName(psShapeDoneFile) & "\" & IO.Path.GetFileNameWithoutExtension(psShapeDoneFile) & ".dat")
                        lbFound = Convert.ToBoolean(objItemToCheck.ReadLine)
                    End Using
                Catch ex As Exception
                End Try
                If lbFound = True Then
                    ShapeDoneFileList.Add(psPartGUID, 2, psShapeDoneFile, lsOutputPath, psMatCode, "")
                Else
                    ShapeDoneFileList.Add(psPartGUID, 1, psShapeDoneFile, lsOutputPath, psMatCode, "")
                End If
            Case Else
                lsOutputPath = psAnestPartsLoc & "\" & Utilities.AllTrim(psPassedPartName, False)
                ShapeDoneFileList.Add(psPartGUID, 0, psShapeDoneFile, lsOutputPath, psMatCode, "")
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when no entry already has this exact file name. String equality is
    ''' case-sensitive, so paths differing only in case count as different files.
    ''' </summary>
    Private Function AddShapeDoneFile(ByVal psShapeDoneFile As String) As Boolean
        Dim lbAddFile As Boolean
        Dim lobjShapeDoneFile As rcFileGen.clsShapeDoneFile

        lbAddFile = True
        For Each lobjShapeDoneFile In ShapeDoneFileList
            If lobjShapeDoneFile.ShapeDoneFileName = psShapeDoneFile Then
                lbAddFile = False
                Exit For
            End If
        Next
        Return lbAddFile
    End Function
    Private Sub BatchProcessing()

        Try
            ' Each call handles only the first queued job, so repeated calls drain the queue; the
            ' call after the last job runs FinalProcessing.
            If sBatchList.GenStrings.Rows.Count > 0 Then
                JobList.Add(Data.GetJobName(sBatchList.GenStrings.Rows(0).Item("String")))
                sJobGUID = sBatchList.GenStrings.Rows(0).Item("String")
                ' All three views are narrowed to the same GUID so SingleProcessing sees only that
                ' job's rows.
                Data.dvJobRecords.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(0).Item("String") & "'"
                Data.dvPartRecords.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(0).Item("String") & "'"
                Data.dvDynVars.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(0).Item("String") & "'"
                SingleProcessing(Data.GetJobName(sBatchList.GenStrings.Rows(0).Item("String")), "Batch", "")
                ' The row is removed only after SingleProcessing returns. If it throws, the job
                ' stays queued and the error goes to ErrorWrapper.
                sBatchList.GenStrings.Rows.RemoveAt(0)
            Else
                FinalProcessing()
            End If
        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, GetCurrentMethod.Name, "", "")
        End Try
    End Sub


End Class
