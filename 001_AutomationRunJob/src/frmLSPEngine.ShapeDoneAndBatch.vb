Imports rcIWPackAndGo
Imports rcFileGen
Imports System.IO
Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    '*** Given Information in Shapedone.Bat file, update ShapeDone collection
    Private Sub ProcessShapeDoneStatus( _
            ByVal psPartGUID As String _
            , ByVal psPartName As String _
            , ByVal psPassedPartName As String _
            , ByVal psShapeDoneFile As String _
            , ByVal psAnestPartsLoc As String _
            , ByVal psAnestPartName As String _
            , ByVal pbIsAssembly As Boolean _
            , ByVal pintPartCntr As Integer _
            , ByVal psMatCode As String _
    )

        Dim vecFileName As String
        Dim dwgFileName As String
        Dim wmfFileName As String
        Dim shapeDoneDataFile As String
        Dim bBeamShape As Boolean = False
        '*** Determines if we have a special case condition where BT proc. generated a vec 
        '*** file because a bulge was present in a glass part.  We need this information
        '*** because frmIWImportFiles can be driven by GoToShapeDoneFile needing to know
        '*** how to handle deleting vec/dwg/bmp files dependent on part type.
        Dim lngStatus As Integer
        ' Only a status of 1 copies files and reads the .dat file. Any other status is recorded as
        ' 0 further down.
        lngStatus = Utilities.CheckShapeDoneStatus(psPartName, psShapeDoneFile)
        If lngStatus = 1 Then
            vecFileName = Utilities.StripExt(psShapeDoneFile) & ".VEC" 'capture vec name for later reference if done file exists
            dwgFileName = Utilities.StripExt(psShapeDoneFile) & ".DWG" 'capture dwg name for later reference if done file exists
            wmfFileName = Utilities.StripExt(psShapeDoneFile) & ".WMF"

            If pbIsAssembly Then
                ' Assembly parts get the counter as a suffix, so "Bracket" with counter 3 becomes
                ' "Bracket_3". The parameters are ByVal, so the caller's names stay unchanged.
                psAnestPartName = psAnestPartName & "_" & pintPartCntr
                psPassedPartName = psPassedPartName & "_" & pintPartCntr
            End If
            ' The DWG copy is tied to the VEC file being present, not to the DWG's own presence.
            If My.Computer.FileSystem.FileExists(vecFileName) Then
                My.Computer.FileSystem.CopyFile(vecFileName, psAnestPartsLoc & "\" & psAnestPartName & ".VEC", True)
                My.Computer.FileSystem.CopyFile(dwgFileName, psAnestPartsLoc & "\" & psAnestPartName & ".DWG", True)
            End If
            '*** Ship WMF to Anet
            If My.Computer.FileSystem.FileExists(wmfFileName) Then
                ' Uses the RcimLoc of the first system-defaults row. An existing WMF with the same
                ' name is overwritten.
                My.Computer.FileSystem.CopyFile(wmfFileName, modStartUp.Data.dvSystemDefaults(0)("RcimLoc") & "\Automation\wmffiles\" & psAnestPartName & ".wmf", True)
            End If

            '*** Read local part info from ShapeDone.Dat file if it exists
            shapeDoneDataFile = Path.GetDirectoryName(psShapeDoneFile) & "\" & Path.GetFileNameWithoutExtension(psShapeDoneFile) & ".dat"
            ' Any failure here keeps bBeamShape False and the part is recorded with status 1.
            ' That covers a missing .dat file, an empty first line or text that is not a boolean.
            Try
                Using shapeDoneDataStream As New StreamReader(shapeDoneDataFile)
                    bBeamShape = Convert.ToBoolean(shapeDoneDataStream.ReadLine())
                End Using
            Catch ex As Exception
            End Try
            '*** Update ShapeDone information
            If bBeamShape = True Then
                ' Status 2 marks a beam shape, 1 a plain shape-done part, 0 a part with no done
                ' file.
                ShapeDoneFileList.Add(psPartGUID, 2, psShapeDoneFile, psAnestPartsLoc & "\" & Utilities.AllTrim(psPassedPartName, False), psMatCode, "")
            Else
                ShapeDoneFileList.Add(psPartGUID, 1, psShapeDoneFile, psAnestPartsLoc & "\" & Utilities.AllTrim(psPassedPartName, False), psMatCode, "")
            End If
        Else
            '*** No ShapeDone file found, just update ShapeDone collection structure
            ShapeDoneFileList.Add(psPartGUID, 0, psShapeDoneFile, psAnestPartsLoc & "\" & Utilities.AllTrim(psPassedPartName, False), psMatCode, "")
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when no entry already has this exact file name. It checks every entry, so
    ''' cost grows with the list.
    ''' </summary>
    Private Function AddShapeDoneFile(ByVal psShapeDoneFile As String) As Boolean
        Dim bAddDonefile As Boolean = True
        For Each sdFile As clsShapeDoneFile In ShapeDoneFileList
            If sdFile.ShapeDoneFileName = psShapeDoneFile Then
                bAddDonefile = False
                Exit For
            End If
        Next
        Return bAddDonefile
    End Function

    ''' <summary>
    ''' Runs one batch per call. If SingleProcessing throws, row 0 is not removed and the next call
    ''' runs the same job again.
    ''' </summary>
    Private Sub BatchProcessing()
        Try
            If sBatchList.GenStrings.Rows.Count > 0 Then
                JobList.Add(modStartUp.Data.GetJobName(sBatchList.GenStrings.Rows(0)("String")))
                sJobGUID = sBatchList.GenStrings.Rows(0)("String")
                ' All three views are filtered to the same job before SingleProcessing runs.
                modStartUp.Data.dvJobRecords.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(0)("String") & "'"
                modStartUp.Data.dvPartRecords.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(0)("String") & "'"
                modStartUp.Data.dvDynVars.RowFilter = "JobGUID = '" & sBatchList.GenStrings.Rows(0)("String") & "'"
                SingleProcessing(modStartUp.Data.GetJobName(sBatchList.GenStrings.Rows(0)("String")), "Batch", "")
                sBatchList.GenStrings.Rows.RemoveAt(0)
            Else
                ' An empty batch list finishes the run and stops both timers, so no further calls
                ' come from them.
                FinalProcessing()
                tmBatchElapsedTime.Enabled = False
                tmElapsedTime.Enabled = False
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
        End Try

    End Sub


End Class
