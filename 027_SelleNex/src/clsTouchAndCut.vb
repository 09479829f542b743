' Checks that the input, knowledge-drawing and DOIT files exist and, for macro editing, writes two
' hand-off files before starting an external program. LoadDocument and EditMacro both stop at the
' first missing file, show a message and raise IsDone(True). EditMacro writes editGeo.txt, then
' calls WriteDOITLOCDAT, which reports its outcome through mbDOITLocWritten. The program starts
' only if that flag is set, so both files exist before it runs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic

Public Class clsTouchAndCut
    Private Const MODULE_NAME As String = "clsTouchAndCut"

    Public Event IsDone(ByVal bComplete As Boolean)

    Private oFile As IO.StreamWriter
    ''' <summary>
    ''' Set by WriteDOITLOCDAT: False on entry, and True only after DOITLoc.dat has been fully
    ''' written and closed.
    ''' </summary>
    Private mbDOITLocWritten As Boolean



    Public Sub LoadDocument(ByVal psFileName As String, ByVal psKnowDraw As String, ByVal psDOITFile As String)
        Dim sExecuteDOIT As String
        Dim strKnowDrawName As String
        Dim sCommand As String

        Try
            strKnowDrawName = Replace(psKnowDraw, "\", "\\")
            sExecuteDOIT = "(command ""insert"" (strcat ""*"" " & Chr(34) & strKnowDrawName & Chr(34) & ")" & " ""0,0"" """" """") "
            sCommand = "(command ""-layer"" ""set"" ""0"" """") "


            ' The three checks run in a fixed order, so only the first missing file is reported.
            If Not Utilities.DoesExist(psFileName) Then
                MsgBox(psFileName & " does not exist. Touch and Cut ending", MsgBoxStyle.Critical, "File does not exist.")
                RaiseEvent IsDone(True)
                Exit Sub
            End If
            If Not Utilities.DoesExist(psKnowDraw) Then
                MsgBox("Knowledge Drawing " & psKnowDraw & " does not exist. Touch and Cut ending", MsgBoxStyle.Critical, "Knowledge Drawing does not exist.")
                RaiseEvent IsDone(True)
                Exit Sub
            End If

            If Not Utilities.DoesExist(psDOITFile) Then
                MsgBox("DOIT file " & psDOITFile & " does not exist. Touch and Cut ending", MsgBoxStyle.Critical, "DOIT file does not exist.")
                RaiseEvent IsDone(True)
                Exit Sub
            End If

            Select Case Data.Defaults.AcadVersion
                Case 4 '2004
                Case 5 '2005
                Case 6 '2006
            End Select

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub WriteDOITLOCDAT(ByVal psDOITFile As String)
        ' Reset first so that a failure in this call is not masked by an earlier success.
        mbDOITLocWritten = False
        Try

            ' Any earlier DOITLoc.dat is removed first, so the file holds only this call's path.
            If My.Computer.FileSystem.FileExists(Data.Defaults.zalnenixPath & "\DOITLoc.dat") Then
                My.Computer.FileSystem.DeleteFile(Data.Defaults.zalnenixPath & "\DOITLoc.dat")
            End If
            Dim strFile As String = Data.Defaults.zalnenixPath & "\DOITLoc.dat"
            oFile = New System.IO.StreamWriter(strFile)
            ' Backslashes become forward slashes, so dir\sub\a.dat becomes dir/sub/a.dat.
            psDOITFile = Replace(psDOITFile, "\", "/")
            oFile.WriteLine(psDOITFile)
            oFile.Close()
            oFile.Dispose()
            mbDOITLocWritten = True
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Public Sub EditMacro(ByVal psFileName As String, ByVal psKnowDraw As String, ByVal psDOITFile As String)
        Dim strKnowDrawName As String
        Dim sExecuteDOIT As String
        ' This local writer shadows the field, so this call does not touch the writer that
        ' WriteDOITLOCDAT uses.
        Dim oFile As IO.StreamWriter
        Try
            If Not Utilities.DoesExist(psFileName) Then
                MsgBox(psFileName & " does not exist. Macro Edit Process Ending", MsgBoxStyle.Critical, "File does not exist.")
                RaiseEvent IsDone(True)
                Exit Sub
            End If
            If Not Utilities.DoesExist(psKnowDraw) Then
                MsgBox("Knowledge Drawing " & psKnowDraw & " does not exist. Macro Edit Process Ending", MsgBoxStyle.Critical, "Knowledge Drawing does not exist.")
                RaiseEvent IsDone(True)
                Exit Sub
            End If

            If Not Utilities.DoesExist(psDOITFile) Then
                MsgBox("DOIT file " & psDOITFile & " does not exist. Macro Edit Process Ending", MsgBoxStyle.Critical, "DOIT file does not exist.")
                RaiseEvent IsDone(True)
                Exit Sub
            End If

            strKnowDrawName = Replace(psKnowDraw, "\", "\\")
            sExecuteDOIT = "(command ""insert"" " & Chr(34) & strKnowDrawName & Chr(34) & " ""0,0"" """" """" """") "
            oFile = New System.IO.StreamWriter("C:\Router-SELTEVIA\Automation\" & "editGeo.txt")
            ' The file holds one line: the path of the file to edit.
            oFile.WriteLine(psFileName)
            oFile.Close()
            WriteDOITLOCDAT(psDOITFile)
            ' A failed DOITLoc.dat write ends the method quietly; the error was already logged,
            ' and IsDone is not raised.
            If Not mbDOITLocWritten Then Exit Sub
            ' Starts the configured executable with /nologo, and the method does not wait for it
            ' to finish.
            Process.Start(AutoCADPath(), " /nologo")

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
End Class
