' Collects a knowledge drawing and a DOIT file for one part, writes instruction files and launches
' the CAD program. ShowMe fills both combo boxes, preselects the given names and shows the form
' modally. The Touch and Cut button builds full paths and calls LoadDocument, which checks that
' all three files exist, writes tac.txt with LISP layer and insert commands, writes DOITLoc.dat
' through WriteDOITLOCDAT, closes both files and only then starts the CAD process. IsDone is
' raised with True when a required file is missing.
Option Explicit On 

Public Class frmTouchAndCut
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Part path saved by ShowMe and read again by the Touch and Cut button click.
    ''' </summary>
    Dim strFileName As String
    Const MODULE_NAME As String = "frmTouchAndCut"
    Public Event IsDone(ByVal bComplete As Boolean)

    ''' <summary>
    ''' The lists are loaded before Text is assigned. Text is set directly, so a name that is not in
    ''' the list still appears in the box. ShowDialog blocks until the form closes.
    ''' </summary>
    Sub ShowMe(ByVal pstrFileName As String, ByVal pstrKnowledgeDrawing As String, ByVal pstrDOITFile As String)
        strFileName = pstrFileName
        Call LoadKnowledges()
        Call LoadDoits()
        cboKnowledgeDrawings.Text = pstrKnowledgeDrawing
        cboDOITFiles.Text = pstrDOITFile
        Me.ShowDialog()
    End Sub

    Private Sub LoadKnowledges()
        Dim iRows As Integer
        Try
            cboKnowledgeDrawings.Items.Clear()
            ' An empty data view leaves the combo box empty.
            For iRows = 0 To Data.dvKnowledges.Count - 1
                cboKnowledgeDrawings.Items.Add(Data.dvKnowledges.Item(iRows).Item("Name"))
            Next iRows
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' No Try here, so a failure while reading the view goes up to the caller of ShowMe.
    ''' </summary>
    Private Sub LoadDoits()
        Dim iRows As Integer
        cboDOITFiles.Items.Clear()
        For iRows = 0 To Data.dvDOITs.Count - 1
            cboDOITFiles.Items.Add(Data.dvDOITs.Item(iRows).Item("Name"))
        Next iRows
    End Sub


    Public Sub LoadDocument(ByVal psFileName As String, ByVal psKnowDraw As String, ByVal psDOITFile As String)
        Dim strInsKnowDraw As String
        Dim strTouchAndCutMacro As String
        Dim strLayer As String
        Dim sw As System.IO.StreamWriter
        Dim strSCNFileName As String

        Try
            'have to write doitloc.dat
            strInsKnowDraw = Replace(psKnowDraw, "\", "\\")
            ' Builds (command "insert" (strcat "*" "path") "0,0" "" "") with a trailing space. The
            ' two empty strings answer the remaining prompts with Enter.
            strTouchAndCutMacro = "(command " & Chr(34) & "insert" & Chr(34)
            strTouchAndCutMacro = strTouchAndCutMacro & " (strcat " & Chr(34) & "*" & Chr(34)
            strTouchAndCutMacro = strTouchAndCutMacro & " " & Chr(34) & strInsKnowDraw & Chr(34) & ")"
            strTouchAndCutMacro = strTouchAndCutMacro & " " & Chr(34) & "0,0" & Chr(34)
            strTouchAndCutMacro = strTouchAndCutMacro & " " & Chr(34) & Chr(34)
            strTouchAndCutMacro = strTouchAndCutMacro & " " & Chr(34) & Chr(34)
            strTouchAndCutMacro = strTouchAndCutMacro & ") "

            ' Builds (command "-layer" "set" "0" ""). The final empty string ends the layer
            ' command.
            strLayer = "(command " & Chr(34) & "-layer" & Chr(34)
            strLayer = strLayer & " " & Chr(34) & "set" & Chr(34) & " " & Chr(34) & "0" & Chr(34) & " " & Chr(34) & Chr(34)
            strLayer = strLayer & ") "
            ' All three checks run before tac.txt is opened, so a missing file leaves the previous
            ' tac.txt as it was.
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

            ' The writer replaces any existing content of tac.txt.
            sw = New System.IO.StreamWriter("C:\JalreMex\Automation\tac.txt")

            ' The first line of tac.txt marks the mode. It is "---" for an ordinary part, or "SCN"
            ' followed by the name of the new drawing to create.
            If Utilities.GetPartType(psFileName) <> "SCN" Then
                'Open AutoCAD here
                sw.WriteLine("---")
                sw.WriteLine(strLayer)
                sw.WriteLine(strTouchAndCutMacro)
                WriteDOITLOCDAT(psDOITFile)
                sw.Close()
                ' Ordinary parts are opened directly, the path quoted as one argument; the SCN
                ' branch starts CAD with no drawing and passes the name through tac.txt.
                System.Diagnostics.Process.Start(AutoCADPath, Chr(34) & psFileName & Chr(34) & " /nologo")
            Else
                Dim strFileNameNoExt As String
                Dim strFileDate As String
                Dim strFileTime As String
                strFileNameNoExt = Utilities.StripExt(psFileName)
                ' The date string depends on the current culture, and its slashes become dashes. A
                ' time of 14:05:09.1234567 becomes 140509.1234567, fraction included.
                strFileDate = Replace(Now.Date, "/", "-")
                strFileTime = Replace(Now.TimeOfDay.ToString, ":", "")
                strSCNFileName = strFileNameNoExt & strFileDate & strFileTime & ".dwg"
                sw.WriteLine("SCN")
                sw.WriteLine(strSCNFileName)
                sw.WriteLine(strLayer)
                sw.WriteLine(strTouchAndCutMacro)
                WriteDOITLOCDAT(psDOITFile)
                sw.Close()
                System.Diagnostics.Process.Start(AutoCADPath, " /nologo")
            End If
        Catch ex As Exception
            ' The error goes to ErrorWrapper with the method name. IsDone is not raised on this
            ' path.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes and recreates DOITLoc.dat, so it holds one line. Backslashes become forward slashes,
    ''' for example D:\Doit\x.dit becomes D:/Doit/x.dit. Errors are reported and not rethrown, so
    ''' LoadDocument still starts the CAD process.
    ''' </summary>
    Private Sub WriteDOITLOCDAT(ByVal psDOITFile As String)
        Dim sFileName As String
        Dim sw As System.IO.StreamWriter
        Try
            If My.Computer.FileSystem.FileExists(Data.Defaults.zalnenixPath & "\DOITLoc.dat") Then
                My.Computer.FileSystem.DeleteFile(Data.Defaults.zalnenixPath & "\DOITLoc.dat")
            End If
            sFileName = Data.Defaults.zalnenixPath & "\DOITLoc.dat"
            sw = New System.IO.StreamWriter(sFileName)
            psDOITFile = Replace(psDOITFile, "\", "/")
            sw.WriteLine(psDOITFile)
            sw.Close()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same three existence checks as LoadDocument, with this process named in the
    ''' messages.
    ''' </summary>
    Public Sub EditMacro(ByVal psFileName As String, ByVal psKnowDraw As String, ByVal psDOITFile As String)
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

            Select Case Data.Defaults.AcadVersion
                Case 4
                Case 5
                Case 6
            End Select

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub btnTouchAndCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTouchAndCut.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Collapses doubled backslashes in the saved part path and joins the trimmed combo texts
        ' to the default knowledge drawing and DOIT directories.
        Call LoadDocument(strFileName.Replace("\\", "\"), Data.Defaults.KnwDwgDir & "\" & Trim(cboKnowledgeDrawings.Text), Data.Defaults.DOITFileDir & "\" & Trim(cboDOITFiles.Text))
        ' The form closes after LoadDocument returns, whether or not the CAD program was started.
        Me.Close()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmTouchAndCut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
