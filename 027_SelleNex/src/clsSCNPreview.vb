' Builds the input files for previewing one part, then starts an external program on them.
' UpdatePreview_Click narrows the shared part view to that part and calls GenStartUpFile,
' GenPrnFile and GenDYNFile in that order, each writing one file under PREVIEW_DIR. Any of them
' that fails clears the shared bSuccess flag, which blocks the launch. The paths and the file
' generator set up in the constructor must exist before UpdatePreview_Click runs.
Option Strict Off
Option Explicit On
Public Class clsSCNPreview
    Private oFile As System.IO.StreamWriter
    Private Const MODULE_NAME As String = "clsSCNPreview"

    ''' <summary>
    ''' Cleared by any generator that fails. UpdatePreview_Click returns it and launches only while
    ''' it is True.
    ''' </summary>
    Private bSuccess As Boolean
    Private GenPrn As rcFileGen.clsGenPRN
    Private PREVIEW_DIR As String
    Private PREVIEW_JOB As String
    Private PREVIEW_DYN As String
    Private M2CSTARTUP As String

    Public Function UpdatePreview_Click(ByVal psFileName As String, ByVal psJobGUID As String, ByVal psPartGUID As String, ByVal psIsEditSCN As Boolean) As Boolean
        Try
            ' This result is overwritten by the True below, so a failed delete of the old job file
            ' does not stop the preview.
            bSuccess = Utilities.KillFile(PREVIEW_DIR & PREVIEW_JOB)
            Data.dvPartRecords.RowFilter = "PartGUID = '" & psPartGUID & "'"
            bSuccess = True
            ' When no part matches, no files are written and nothing is launched, but the method
            ' still returns True.
            If Data.dvPartRecords.Count > 0 Then
                GenStartUpFile()
                GenPrnFile(psPartGUID)
                GenDYNFile(psJobGUID)
                If Not psIsEditSCN AndAlso bSuccess Then
                    Process.Start(AutoCADPath(), " /nologo")
                End If
            End If

            ' Restores the job-wide filter on the shared part view after the generators narrowed
            ' it to one part.
            Data.dvPartRecords.RowFilter = "JobGUID = '" & psJobGUID & "'"
            UpdatePreview_Click = bSuccess
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Function

    Private Sub GenStartUpFile()
        Try
            oFile = New System.IO.StreamWriter(PREVIEW_DIR & M2CSTARTUP)
            ' The second line is the full job file path, PREVIEW_DIR joined with PREVIEW_JOB.
            oFile.WriteLine("RUN MAC2CODE JOB")
            oFile.WriteLine(PREVIEW_DIR & PREVIEW_JOB)
            oFile.Close()
            oFile.Dispose()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
            bSuccess = False
        End Try
    End Sub

    Private Sub GenPrnFile(ByVal psPartGUID As String)
        'This routine writes the customer .prn file for the current job from the .scn data
        Dim i As Integer
        Dim strVariable As String
        Dim lngVarCount As Integer
        Try

            Data.dvTagVars.RowFilter = "PartGUID = '" & psPartGUID & "'"
            ' Counted first because the count is passed into the part record, which is written
            ' ahead of the variable records it counts.
            lngVarCount = Data.dvTagVars.Count
            If Not GenPrn.OpenOutputFile(PREVIEW_DIR & PREVIEW_JOB) Then
                bSuccess = False
                Exit Sub
            End If
            With Data.dvPartRecords
                .RowFilter = "PartGUID= '" & psPartGUID & "'"
                If .Count > 0 Then
                    GenPrn.WritePartPreviewRecord(.Item(0).Item("PartName"), .Item(0).Item("PartMaterial"), .Item(0).Item("XDIM"), .Item(0).Item("YDim"), .Item(0).Item("ZDim"),
                            .Item(0).Item("Qty"), .Item(0).Item("Description"), Utilities.ConvertBoolean(.Item(0).Item("IgnorePanel")), .Item(0).Item("BackSide"), .Item(0).Item("LabelInfo1"),
                            .Item(0).Item("LabelInfo2"), .Item(0).Item("LabelInfo3"), .Item(0).Item("LabelInfo4"), lngVarCount)
                Else
                    Exit Sub
                End If
            End With

            Data.dvTagVars.RowFilter = "PartGUID = '" & psPartGUID & "'"
            For i = 0 To Data.dvTagVars.Count - 1
                ' Only the name is upper-cased: VarName width with formula a+2 gives WIDTH=a+2.
                strVariable = UCase(Data.dvTagVars(i).Item("VarName")) & "=" & Data.dvTagVars(i).Item("VarFormula")
                GenPrn.WriteVariableRecord(strVariable)
            Next
            GenPrn.CloseOutputFile()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
            bSuccess = False
            GenPrn.CloseOutputFile()
        End Try

    End Sub

    Private Sub GenDYNFile(ByVal psJobGUID As String)
        'This routine writes out the customer .dyn file for the current job from the .scn data 
        Dim i As Integer
        Try

            oFile = New System.IO.StreamWriter(PREVIEW_DIR & PREVIEW_DYN)

            With Data.dvDynVars
                ' Rows go out in SortID order. The job is matched row by row rather than through
                ' RowFilter, and the sort stays on the shared view.
                .Sort = "SortID"

                For i = 0 To .Count - 1
                    If .Item(i).Item("JobGUID") = psJobGUID Then
                        ' Each matching row gives two lines, name then value, so two variables
                        ' give four lines.
                        oFile.WriteLine(.Item(i).Item("DynVarName"))
                        oFile.WriteLine(.Item(i).Item("VarValue"))
                    End If
                Next
            End With
            oFile.Close()
            oFile.Dispose()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
            bSuccess = False
            ' Releases the file handle if the writer was opened before the error.
            If oFile IsNot Nothing Then oFile.Dispose()
        End Try

    End Sub

    Public Sub New()
        Try
            ' The file names start with a backslash because PREVIEW_DIR has none at its end, e.g.
            ' zalnenixPath & "\partpreview" & "\Previewjob.prn".
            PREVIEW_DIR = Data.Defaults.zalnenixPath & "\partpreview"
            PREVIEW_JOB = "\Previewjob.prn"
            PREVIEW_DYN = "\previewjob.dyn"
            M2CSTARTUP = "\_zalnenixStartup.dat"
            GenPrn = New rcFileGen.clsGenPRN
            ' Hands the shared Data object to the generator before any preview file is written.
            GenPrn.ClassInit(Data)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

End Class
