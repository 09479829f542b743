Imports System.IO
Imports System.Globalization

''' <summary>
''' What FinishJob does with the nesting engine's output once it sits in the job's code folder:
''' takes the scrap pieces the nests used out of the scrap stock, and puts the job's label file
''' where the SubfolderLabels setting wants it.
''' </summary>
Public Class clsPostProcessing

    ''' <summary>
    ''' Reads the engine's sheet files (*.sym) in psFolder. Each starts its material with a line
    ''' "JOB = &lt;MatCode&gt;" and lists the sheets cut as "Stock Sheet (&lt;X&gt; &lt;Y&gt;) x &lt;count&gt;".
    ''' A sheet that is not the material's full sheet is a piece of scrap: one piece of that size
    ''' per sheet cut leaves the stock (Data.FindDeleteScrap, to the job's accuracy). Jobs set to
    ''' DontInventoryScrap leave the stock as it is. Saved by the caller (Data.SaveScrap).
    ''' </summary>
    Public Sub ReadSYMfiles(ByVal psFolder As String)
        If Utilities.CheckBooleanNull(Data.dvJobRecords(0).Item("DontInventoryScrap")) Then Exit Sub
        Dim nAccuracy As Integer = Utilities.CheckNull(Data.dvJobRecords(0).Item("Accuracy"), rcMiscFunctions.clsUtility.nVarType.vbNumber, 0)
        For Each sFile As String In My.Computer.FileSystem.GetFiles(psFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.sym")
            Dim sMatCode As String = ""
            For Each sLine As String In File.ReadAllLines(sFile)
                If sLine.StartsWith("JOB =") Then
                    sMatCode = sLine.Substring(5).Trim
                ElseIf sLine.StartsWith("Stock Sheet") AndAlso sLine.IndexOf("(") > 0 AndAlso sLine.IndexOf(")") > sLine.IndexOf("(") Then
                    Dim sDims() As String = sLine.Substring(sLine.IndexOf("(") + 1, sLine.IndexOf(")") - sLine.IndexOf("(") - 1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim nSheets As Integer = CInt(Val(sLine.Substring(sLine.IndexOf("x", sLine.IndexOf(")")) + 1)))
                    Dim sX As String = ScrapDim(sDims(0), 4), sY As String = ScrapDim(sDims(1), 4)
                    If sMatCode <> "" AndAlso Not Data.IsFullSheet(sMatCode, sX, sY) Then
                        For n As Integer = 1 To nSheets
                            Data.FindDeleteScrap(sMatCode, ScrapDim(sDims(0), nAccuracy), ScrapDim(sDims(1), nAccuracy), nAccuracy)
                        Next
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A dimension as the scrap and material lookups compare it: cut to nDecimals places, then
    ''' written with four ("48.125" to 1 place gives "48.1000").
    ''' </summary>
    Private Function ScrapDim(ByVal psValue As String, ByVal nDecimals As Integer) As String
        Dim dScale As Double = 10 ^ nDecimals
        Return (Fix(Double.Parse(psValue, CultureInfo.InvariantCulture) * dScale) / dScale).ToString("0.0000", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Puts the label file the engine wrote (label.txt in the code folder) in the job's Labels
    ''' subfolder when pbSubfolderLabels is set; otherwise it stays in the code folder. A job
    ''' without labels has no label.txt and nothing happens. plContinuousJobId is the last
    ''' continuous sheet id of the run (negative when the system numbers sheets per job).
    ''' </summary>
    Public Sub CreateLabelFile(ByVal plContinuousJobId As Long, ByVal psFolder As String, ByVal pbSubfolderLabels As Boolean)
        If pbSubfolderLabels AndAlso My.Computer.FileSystem.FileExists(psFolder & "\label.txt") Then
            My.Computer.FileSystem.MoveFile(psFolder & "\label.txt", psFolder & "\Labels\label.txt", True)
        End If
    End Sub

End Class
