' Scans NC code files named in an input list and records every X, Y or Z value that reaches or
' passes the configured limits. ProcessNCCodeFiles reads the list record by record, resolves each
' code file name against the list's folder, and hands it to ScanCodeFile. ScanCodeFile passes each
' non-comment line, with its line number, to ProcessLine. ProcessLine extracts axis values with
' FindValueFromInString and adds hits to EventList, the one collection this instance keeps and
' returns, so repeated calls on the same instance accumulate events.
Imports rcMiscFunctions

Public Class clsNCScan

    ''' <summary>
    ''' bCheckX, bCheckY and bCheckZ pick a mode per axis: 0 skips it, 1 checks the lower limit, 2
    ''' the upper, and 3 both; limits are inclusive.
    ''' </summary>
    Structure ScanParameters
        Public bEnableScan As Boolean
        Public bCheckX As Short
        Public bCheckY As Short
        Public bCheckZ As Short
        Public nXUpper As Double
        Public nXLower As Double
        Public nYUpper As Double
        Public nYLower As Double
        Public nZUpper As Double
        Public nZLower As Double
    End Structure

    ''' <summary>
    ''' Created once per instance and returned as-is, so callers share it with later scans.
    ''' </summary>
    Private EventList As New clsLimitEvents

    Private ScanResult As New Collection
    Private sFolder As String
    Private Utils As New clsUtility

    Public Function ProcessNCCodeFiles(ByRef InFile As String, ByRef psScanParms As clsNCScan.ScanParameters, ByVal psJobName As String) As clsLimitEvents

        Dim nFFile As Short

        sFolder = Utils.GetPath(InFile) + "\"

        nFFile = FreeFile()

        ' A missing list file is not an error: the events gathered so far come back.
        If Not My.Computer.FileSystem.FileExists(InFile) Then
            ProcessNCCodeFiles = EventList
            Exit Function
        End If

        FileOpen(nFFile, InFile, OpenMode.Input)
        Try
        ' Each record is read as six comma-separated fields; only the second, the code file name,
        ' is used.
        Do While Not EOF(nFFile)
            Dim s1, sCodeFile, s As String
            Input(nFFile, s1)
            Input(nFFile, sCodeFile)
            Input(nFFile, s)
            Input(nFFile, s)
            Input(nFFile, s)
            Input(nFFile, s)
            ' A name that does not exist under the folder is skipped silently by ScanCodeFile.
            ScanCodeFile(sFolder + sCodeFile, psScanParms, psJobName)
        Loop
        ProcessNCCodeFiles = EventList
        Finally
            FileClose(nFFile)
        End Try

    End Function

    Private Function ScanCodeFile(ByVal psFileName As String, ByRef psScanParms As clsNCScan.ScanParameters, ByVal psJobName As String)

        Dim sreader As System.IO.StreamReader
        Dim sLine As String
        Dim nLinenumber As Integer

        If Not My.Computer.FileSystem.FileExists(psFileName) Then Exit Function

        ' Counts every physical line from 1, skipped ones included, so recorded numbers match the
        ' file's lines.
        nLinenumber = 1
        sreader = New System.IO.StreamReader(psFileName)
        Try
        Do While Not sreader.EndOfStream
            sLine = sreader.ReadLine
            ' Lines starting with a colon or a parenthesis are not checked; an empty line is
            ' checked but holds no value, so it adds nothing.
            If Not (Left(sLine, 1) = ":" Or Left(sLine, 1) = "(") Then
                ProcessLine(psFileName, sLine, psScanParms, nLinenumber, psJobName)
            End If
            nLinenumber = nLinenumber + 1
        Loop
        Finally
            sreader.Close()
        End Try

    End Function

    ''' <summary>
    ''' The three axes are checked independently, so one line can add up to three events. For
    ''' example, X mode 3 with limits -10 and 100 and the line "G1 X120.5" adds one X event holding
    ''' the value 120.5 and both limits.
    ''' </summary>
    Private Sub ProcessLine(ByVal psFileName As String, ByVal psLine As String, ByRef psScanParms As ScanParameters, ByRef psLinenumber As Integer, ByVal psJobName As String)

        Dim nXValue As Double
        Dim nYValue As Double
        Dim nZValue As Double

        Select Case psScanParms.bCheckX
            Case Is = 0
            Case Is = 1     'Check X lower
                nXValue = FindValueFromInString(psLine, "X")
                ' The sentinel must be excluded, since -999999 would otherwise pass most
                ' lower-limit tests on every line without this axis.
                If nXValue <= psScanParms.nXLower And nXValue <> -999999 Then
                    ' The unchecked upper limit is stored as -999999.
                    EventList.Add(psFileName, psLinenumber, "X", nXValue, -999999, psScanParms.nXLower, , psJobName)
                End If
            Case Is = 2     'Check X upper
                nXValue = FindValueFromInString(psLine, "X")
                If nXValue >= psScanParms.nXUpper And nXValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "X", nXValue, psScanParms.nXUpper, -999999, , psJobName)
                End If
            Case Is = 3     'Check X lower upper
                nXValue = FindValueFromInString(psLine, "X")
                ' With both limits checked, each event stores both; if the lower limit is not
                ' below the upper, one value can pass both tests and be added twice.
                If nXValue <= psScanParms.nXLower And nXValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "X", nXValue, psScanParms.nXUpper, psScanParms.nXLower, , psJobName)
                End If
                If nXValue >= psScanParms.nXUpper And nXValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "X", nXValue, psScanParms.nXUpper, psScanParms.nXLower, , psJobName)
                End If
        End Select
        Select Case psScanParms.bCheckY
            Case Is = 0
            Case Is = 1     'Check Y lower
                nYValue = FindValueFromInString(psLine, "Y")
                If nYValue <= psScanParms.nYLower And nYValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Y", nYValue, -999999.0#, psScanParms.nYLower, , psJobName)
                End If
            Case Is = 2     'Check Y upper
                nYValue = FindValueFromInString(psLine, "Y")
                If nYValue >= psScanParms.nYUpper And nYValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Y", nYValue, psScanParms.nYUpper, -999999, , psJobName)
                End If
            Case Is = 3     'Check Y lower upper
                nYValue = FindValueFromInString(psLine, "Y")
                If nYValue <= psScanParms.nYLower And nYValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Y", nYValue, psScanParms.nYUpper, psScanParms.nYLower, , psJobName)
                End If
                If nYValue >= psScanParms.nYUpper And nYValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Y", nYValue, psScanParms.nYUpper, psScanParms.nYLower, , psJobName)
                End If
        End Select
        Select Case psScanParms.bCheckZ
            Case Is = 0
            Case Is = 1     'Check Z lower
                nZValue = FindValueFromInString(psLine, "Z")
                If nZValue <= psScanParms.nZLower And nZValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Z", nZValue, -999999, psScanParms.nZLower, , psJobName)
                End If
            Case Is = 2     'Check Z upper
                nZValue = FindValueFromInString(psLine, "Z")
                If nZValue >= psScanParms.nZUpper And nZValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Z", nZValue, psScanParms.nZUpper, -999999, , psJobName)
                End If
            Case Is = 3     'Check Z lower upper
                nZValue = FindValueFromInString(psLine, "Z")
                If nZValue <= psScanParms.nZLower And nZValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Z", nZValue, psScanParms.nZUpper, psScanParms.nZLower, , psJobName)
                End If
                If nZValue >= psScanParms.nZUpper And nZValue <> -999999 Then
                    EventList.Add(psFileName, psLinenumber, "Z", nZValue, psScanParms.nZUpper, psScanParms.nZLower, , psJobName)
                End If
        End Select

    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
