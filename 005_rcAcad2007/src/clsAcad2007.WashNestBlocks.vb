Partial Public Class clsACAD2007

    Private Utilities As New rcMiscFunctions.clsUtility

    ''' <summary>
    ''' Gives every block of each existing drawing in the list, except NCPP_KNW_NIL and the model and
    ''' paper space blocks, a new GUID name and saves the drawing over itself (as the 2011 wrapper does).
    ''' </summary>
    Public Function WashNestBlocks(ByVal psFileNames As Collection) As Boolean
        InitObjectDBX()
        For Each strFileName In psFileNames
            If My.Computer.FileSystem.FileExists(strFileName) Then
                oDBXDoc.Open(strFileName)
                For Each acadBlk As Autodesk.AutoCAD.Interop.Common.AcadBlock In oDBXDoc.Blocks
                    Select Case Utilities.AllTrim(acadBlk.Name, True)
                        Case "NCPP_KNW_NIL", "*MODEL_SPACE", "*PAPER_SPACE"
                        Case Else
                            ' A failed rename is skipped and that block keeps its name.
                            Try
                                acadBlk.Name = Utilities.ReturnGUID
                            Catch ex As Exception
                            End Try
                    End Select
                Next acadBlk
                oDBXDoc.SaveAs(strFileName)
            End If
        Next strFileName
        KillObjectDBX()
    End Function

End Class
