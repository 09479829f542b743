' Form class whose working code, GetPath, cuts a file path back to its containing folder.
Imports System.Data.SqlClient
Imports ADODB
Imports telvoDex.SQLFunctions
Imports rcFileGen.FileGeneration
Imports rcNCScan.NCScan
Imports rcMiscFunctions.MiscFunctions
Imports rcIWDataCollection.IWDataCollection

Public Class frmAutoArchive

    Public sPath As String
    Public sDate As String
    Private Const MODULE_NAME As String = "frmAutoArchive"


    ''' <summary>
    ''' Scans from the end for the last backslash and returns everything up to and including it,
    ''' e.g. "C:\a\b.txt" gives "C:\a\"; with no backslash the result stays Nothing.
    ''' </summary>
    Function GetPath(ByVal psPath As String) As String


        Try


            Dim npos As Integer
            Dim nIndex As Integer
            Dim sChar As String


            With psPath
                For nIndex = Len(psPath) To 1 Step -1
                    sChar = Mid(psPath, nIndex, 1)
                    If sChar = "\" Then
                        npos = Len(psPath) - nIndex
                        GetPath = Mid(psPath, 1, Len(psPath) - npos)
                        ' Zeroing the counter ends the loop at the first match from the right.
                        nIndex = 0
                    End If
                Next


            End With


        Catch ex As Exception
            ' Errors go to ErrorWrapper with this method's name rather than being rethrown.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString(), ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Function

    Private Sub frmAutoArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
