' Writes one job's settings as a plain text file with one value per line, and also rewrites two
' settings files, Anest.sys and Anest.set, under RCIMROOT. Callers bind the data layer with
' ClassInit, open the target with OpenOutputFile, call WriteData with a job GUID, and then call
' CloseOutputFile. The shared writer oFile must be open before WriteData runs. WriteData first
' raises WriteAnestARG with the job's arguments, then patches the two settings files, then writes
' the output lines. Nothing happens unless the GUID matches the job record that is already loaded.
Option Explicit On
Option Infer Off

Imports System.IO

Public Class clsGenKNO

    Public nFileNum As Integer
    ''' <summary>
    ''' Writer shared by the open, write and close methods; it stays Nothing until OpenOutputFile
    ''' succeeds, so closing or writing before that raises a NullReferenceException.
    ''' </summary>
    Private oFile As StreamWriter
    ''' <summary>
    ''' Data layer reference stored by ClassInit; WriteData reads Container_JobRecord and SysDef
    ''' from it, so ClassInit must run first.
    ''' </summary>
    Private Data As rcNewDataLayer.clsInterface
    ''' <summary>
    ''' Holds RCIMROOT as it was when ClassInit ran.
    ''' </summary>
    Private sDefaultAnestLoc As String

    ''' <summary>
    ''' Closing flushes the buffered lines to disk, so the output file is incomplete until this
    ''' runs; it returns True whenever Close does not throw.
    ''' </summary>
    Public Function CloseOutputFile() As Boolean
        oFile.Close()
        Return True
    End Function
    ''' <summary>
    ''' The StreamWriter constructor creates the file or truncates an existing one. On failure the
    ''' exception text is shown in a message box and False is returned, so callers should check the
    ''' result before calling WriteData.
    ''' </summary>
    Public Function OpenOutputFile(psFileName As String) As Boolean
        Try
            oFile = New StreamWriter(psFileName)
            Return True
        Catch Ex As Exception
            MsgBox(Ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The order of the steps matters: the event is raised first, then Anest.sys and Anest.set are
    ''' rewritten, and only then are the output lines written to oFile.
    ''' </summary>
    Public Function WriteData(psJobGUID As String) As Boolean
        Dim nVarType As rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType

        ' The job record must already be loaded for this GUID; on a mismatch no event is raised,
        ' no settings file is touched and nothing is written.
        If Data.Container_JobRecord.JobGUID = psJobGUID Then

            ' The measurement system code goes to the event as the string "0" to "3". Any other
            ' value is sent as "0", and every other argument is passed unchanged.
            If Data.Container_JobRecord.MeasurementSystem = 0 Then
                RaiseEvent WriteAnestARG("0",
                                         CInt(Data.Container_JobRecord.RepeatedLayout),
                                         Data.Container_JobRecord.UseAnestDefaults,
                                         Data.Container_JobRecord.Accuracy,
                                         Data.Container_JobRecord.LabelParts,
                                         Data.Container_JobRecord.LabelRepParts,
                                         Data.Container_JobRecord.LabelTextSize,
                                         Data.Container_JobRecord.SummaryTextSize,
                                         Data.Container_JobRecord.SummaryReport,
                                         Data.Container_JobRecord.DisplayPoint,
                                         Data.Container_JobRecord.IsTextDisplayLongEdge,
                                         Data.Container_JobRecord.IsTextDisplayPartRotation,
                                         Data.Container_JobRecord.IsTextDisplayReduceScale,
                                         Data.Container_JobRecord.HorizontalOnly,
                                         Data.Container_JobRecord.ClusterParts)
            ElseIf Data.Container_JobRecord.MeasurementSystem = 1 Then
                RaiseEvent WriteAnestARG("1",
                                         CInt(Data.Container_JobRecord.RepeatedLayout),
                                         Data.Container_JobRecord.UseAnestDefaults,
                                         Data.Container_JobRecord.Accuracy,
                                         Data.Container_JobRecord.LabelParts,
                                         Data.Container_JobRecord.LabelRepParts,
                                         Data.Container_JobRecord.LabelTextSize,
                                         Data.Container_JobRecord.SummaryTextSize,
                                         Data.Container_JobRecord.SummaryReport,
                                         Data.Container_JobRecord.DisplayPoint,
                                         Data.Container_JobRecord.IsTextDisplayLongEdge,
                                         Data.Container_JobRecord.IsTextDisplayPartRotation,
                                         Data.Container_JobRecord.IsTextDisplayReduceScale,
                                         Data.Container_JobRecord.HorizontalOnly,
                                         Data.Container_JobRecord.ClusterParts)
            ElseIf Data.Container_JobRecord.MeasurementSystem = 2 Then
                RaiseEvent WriteAnestARG("2",
                                         CInt(Data.Container_JobRecord.RepeatedLayout),
                                         Data.Container_JobRecord.UseAnestDefaults,
                                         Data.Container_JobRecord.Accuracy,
                                         Data.Container_JobRecord.LabelParts,
                                         Data.Container_JobRecord.LabelRepParts,
                                         Data.Container_JobRecord.LabelTextSize,
                                         Data.Container_JobRecord.SummaryTextSize,
                                         Data.Container_JobRecord.SummaryReport,
                                         Data.Container_JobRecord.DisplayPoint,
                                         Data.Container_JobRecord.IsTextDisplayLongEdge,
                                         Data.Container_JobRecord.IsTextDisplayPartRotation,
                                         Data.Container_JobRecord.IsTextDisplayReduceScale,
                                         Data.Container_JobRecord.HorizontalOnly,
                                         Data.Container_JobRecord.ClusterParts)
            ElseIf Data.Container_JobRecord.MeasurementSystem = 3 Then
                RaiseEvent WriteAnestARG("3",
                                         CInt(Data.Container_JobRecord.RepeatedLayout),
                                         Data.Container_JobRecord.UseAnestDefaults,
                                         Data.Container_JobRecord.Accuracy,
                                         Data.Container_JobRecord.LabelParts,
                                         Data.Container_JobRecord.LabelRepParts,
                                         Data.Container_JobRecord.LabelTextSize,
                                         Data.Container_JobRecord.SummaryTextSize,
                                         Data.Container_JobRecord.SummaryReport,
                                         Data.Container_JobRecord.DisplayPoint,
                                         Data.Container_JobRecord.IsTextDisplayLongEdge,
                                         Data.Container_JobRecord.IsTextDisplayPartRotation,
                                         Data.Container_JobRecord.IsTextDisplayReduceScale,
                                         Data.Container_JobRecord.HorizontalOnly,
                                         Data.Container_JobRecord.ClusterParts)
            Else
                RaiseEvent WriteAnestARG("0",
                                         CInt(Data.Container_JobRecord.RepeatedLayout),
                                         Data.Container_JobRecord.UseAnestDefaults,
                                         Data.Container_JobRecord.Accuracy,
                                         Data.Container_JobRecord.LabelParts,
                                         Data.Container_JobRecord.LabelRepParts,
                                         Data.Container_JobRecord.LabelTextSize,
                                         Data.Container_JobRecord.SummaryTextSize,
                                         Data.Container_JobRecord.SummaryReport,
                                         Data.Container_JobRecord.DisplayPoint,
                                         Data.Container_JobRecord.IsTextDisplayLongEdge,
                                         Data.Container_JobRecord.IsTextDisplayPartRotation,
                                         Data.Container_JobRecord.IsTextDisplayReduceScale,
                                         Data.Container_JobRecord.HorizontalOnly,
                                         Data.Container_JobRecord.ClusterParts)
            End If
            ' Each value passes through CheckNull as a double before the call. BridgeWidth arrives
            ' as a String parameter, and WriteAnestSysFile compares it numerically to decide the
            ' sign flag.
            WriteAnestSysFile(objCommonSettings.CheckNull(Data.Container_JobRecord.BridgeWidth, nVarType.nVarTypeDouble),
                              objCommonSettings.CheckNull(Data.Container_JobRecord.ToleranceAngle, nVarType.nVarTypeDouble),
                              objCommonSettings.CheckNull(Data.Container_JobRecord.WidthScaleFactor, nVarType.nVarTypeDouble),
                              objCommonSettings.CheckNull(Data.Container_JobRecord.LengthScaleFactor, nVarType.nVarTypeDouble),
                              objCommonSettings.CheckNull(Data.Container_JobRecord.AutoScaleFactor, nVarType.nVarTypeDouble))

            ' A failure while reading Anest.set leaves that file unchanged, and WriteData still
            ' goes on to write the output lines.
            WriteAnestSETFile(Data.Container_JobRecord.NestHorzSpacing, Data.Container_JobRecord.NestSummaryLength, Data.Container_JobRecord.NestVertSpacing, Data.Container_JobRecord.NestLayoutsPerRow, Data.Container_JobRecord.NestSummaryLocation)

            ' No line carries a key, so each value is identified only by its position. Adding,
            ' removing or reordering a WriteLine shifts every value after it.
            oFile.WriteLine("SelleNex 2009")
            oFile.WriteLine(Data.Container_JobRecord.PrimaryDrawing)
            oFile.WriteLine(Data.Container_JobRecord.PrimaryPost)
            oFile.WriteLine(Data.Container_JobRecord.SecondaryDrawing)
            oFile.WriteLine(Data.Container_JobRecord.SecondaryPost)
            oFile.WriteLine(Data.Container_JobRecord.DOITFile)
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.PrintNest))
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.PrintSingleParts))

            ' This line is not the same mapping as the event's: only 1 is written as "1", and all
            ' other values are written as "0". For example, MeasurementSystem = 2 sends "2" to
            ' WriteAnestARG but writes "0" here.
            If Data.Container_JobRecord.MeasurementSystem = 0 Then
                oFile.WriteLine("0")
            ElseIf Data.Container_JobRecord.MeasurementSystem = 1 Then
                oFile.WriteLine("1")
            ElseIf Data.Container_JobRecord.MeasurementSystem = 2 Then
                oFile.WriteLine("0")
            ElseIf Data.Container_JobRecord.MeasurementSystem = 3 Then
                oFile.WriteLine("0")
            Else
                oFile.WriteLine("0")
            End If

            oFile.WriteLine(Data.Container_JobRecord.NCCodeExtension)
            oFile.WriteLine(Data.Container_JobRecord.DefaultACADPrinter)
            oFile.WriteLine(Data.Container_JobRecord.JobGUID)
            ' CRLF pairs become spaces so that a multi-line description stays on one line and does
            ' not shift later positions; a lone CR or LF is not replaced.
            oFile.WriteLine(Data.Container_JobRecord.JobDescription.ToString.Replace(Chr(13) & Chr(10), " "))
            oFile.WriteLine(Data.Container_JobRecord.LabelInfo1)
            oFile.WriteLine(Data.Container_JobRecord.LabelInfo2)
            oFile.WriteLine(Data.Container_JobRecord.LabelInfo3)
            oFile.WriteLine(Data.Container_JobRecord.LabelInfo4)
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.SaveNest))
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.SaveAnestParts))
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.DXFLaser))
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.SaveGeometry))
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.QtyPrintLabel))
            oFile.WriteLine(objCommonSettings.ConvertBoolean(Data.Container_JobRecord.PrintSingleBarCode))
            oFile.WriteLine(Data.Container_JobRecord.SecondShiftName.Trim)
            oFile.WriteLine(Data.Container_JobRecord.PackingDirection.ToString.Trim)
            oFile.WriteLine(Data.Container_JobRecord.NestingStart.ToString.Trim)
            ' "1" is passed to CheckNull as the fallback value for SheetOrgin.
            oFile.WriteLine(objCommonSettings.CheckNull(Data.Container_JobRecord.SheetOrgin, nVarType.nVarTypeStringNotVB6, "1").ToString.Trim)

            ' The mapping is inverted: a persisted sheet number writes "0", and anything else
            ' writes "1".
            If Data.Container_JobRecord.SheetNumberPersist = True Then
                oFile.WriteLine("0")
            Else
                oFile.WriteLine("1")
            End If

            'on-common-Line
            If Data.Container_JobRecord.Bridge = True Then
                ' Bridge takes precedence. If both Bridge and CommonLine are True, "1" is written;
                ' "2" is written only for CommonLine alone; otherwise "0".
                oFile.WriteLine("1")
            ElseIf Data.Container_JobRecord.CommonLine = True Then
                oFile.WriteLine("2")
            Else
                oFile.WriteLine("0")
            End If


            ' Only the magnitude is written here. The sign reaches Anest.sys as a flag instead, so
            ' a width of -0.5 writes "0.5" here and sets the flag to "1".
            If IsDBNull(Data.Container_JobRecord.BridgeWidth) Then
                oFile.WriteLine("0")
            Else
                oFile.WriteLine(Math.Abs(Data.Container_JobRecord.BridgeWidth.Value))
            End If
            oFile.WriteLine(objCommonSettings.CheckNull(Data.Container_JobRecord.MinCornerOffset, nVarType.nVarTypeStringNotVB6, "0").ToString.Trim)
            oFile.WriteLine(objCommonSettings.CheckNull(Data.Container_JobRecord.MinAngle, nVarType.nVarTypeStringNotVB6, "0").ToString.Trim)
            oFile.WriteLine(objCommonSettings.CheckNull(Data.Container_JobRecord.MinBridgePerPart, nVarType.nVarTypeStringNotVB6, "0").ToString.Trim)

            oFile.WriteLine(IIf(Data.Container_JobRecord.RenameLayers, "ON", "OFF"))
            ' IIf evaluates both branches, so SmallArea is read even when it is DBNull; a DBNull
            ' value writes "0".
            oFile.WriteLine(IIf(IsDBNull(Data.Container_JobRecord.SmallArea), "0", Data.Container_JobRecord.SmallArea))

            ' A missing sort order defaults to "3".
            oFile.WriteLine(IIf(IsDBNull(Data.Container_JobRecord.SequenceSort), "3", Data.Container_JobRecord.SequenceSort))
            ' A DBNull value writes OFF; otherwise True writes ON and False writes OFF. The same
            ' rule applies to RepeatedLayout on the next line.
            oFile.WriteLine(IIf(IsDBNull(Data.Container_JobRecord.CreateSummaryReport), "OFF", IIf(Data.Container_JobRecord.CreateSummaryReport, "ON", "OFF")))
            oFile.WriteLine(IIf(IsDBNull(Data.Container_JobRecord.RepeatedLayout), "OFF", IIf(Data.Container_JobRecord.RepeatedLayout, "ON", "OFF")))
            ' This changes the job record itself, so any later reader of BacksideNesting sees
            ' False instead of DBNull.
            If IsDBNull(Data.Container_JobRecord.BacksideNesting) Then Data.Container_JobRecord.BacksideNesting = False
            oFile.WriteLine(IIf(Data.Container_JobRecord.BacksideNesting, "ON", "OFF"))
            ' The final line is taken from the system definitions, not from the job record.
            oFile.WriteLine(Data.SysDef.ShapeDoneFolder)
        End If
    End Function
    ''' <summary>
    ''' Must run before WriteData, because it stores the data layer reference that WriteData reads.
    ''' </summary>
    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
        Data = psData
        With Data
            sDefaultAnestLoc = RCIMROOT
        End With
    End Sub
    ''' <summary>
    ''' Reads all of Anest.sys into one string, patches lines by their position after two marker
    ''' lines, and writes the whole file back. The StreamReader is opened outside the Try, so a
    ''' missing file throws to WriteData.
    ''' </summary>
    Private Sub WriteAnestSysFile(BridgeWidth As String, ToleranceAngle As Double, TextWidthSF As Double, TextLengthSF As Double, AutoTextSF As Double)
        Dim rsr As StreamReader, rsw As StreamWriter, CurrentLineStr As String
        Dim TempString As String = ""
        Dim nLineCount As Integer = 0, bBridgeFound As Boolean, bTextFound As Boolean, nTextLineCount As Integer

        rsr = New StreamReader(RCIMROOT & "\Anest.sys")
        Try
            Do Until rsr.EndOfStream()
                ' The counter is incremented at the start of the loop, before the read. The marker
                ' line therefore leaves it at 0, the next line makes it 1, and the second line
                ' after "@BRIDGE_CONTROL" makes it 2. Because it keeps rising afterwards, only
                ' that one line is patched.
                If bBridgeFound = True Then
                    nLineCount += 1
                End If
                CurrentLineStr = rsr.ReadLine
                If CurrentLineStr = "@BRIDGE_CONTROL" Then
                    bBridgeFound = True
                End If
                If nLineCount = 2 Then
                    ' The String is converted to a number for this comparison, so "-0.5" counts as
                    ' negative and sets the flag to "1".
                    If BridgeWidth < 0 Then
                        ' This removes every pair of spaces, drops the old one-character flag and
                        ' adds the new flag plus eight spaces. For example, "0        5 # w"
                        ' becomes "05 # w", then "5 # w", then "1        5 # w".
                        CurrentLineStr = "1        " + CurrentLineStr.Replace("  ", "").Substring(1)
                    Else
                        CurrentLineStr = "0        " + CurrentLineStr.Replace("  ", "").Substring(1)
                    End If
                End If

                ' The check comes before the marker test, so the marker line itself is not
                ' counted. The next four lines get counts 1 to 4.
                If bTextFound = True Then
                    nTextLineCount += 1
                End If
                If CurrentLineStr = "@TEXT_DISPLAY_CONTROL" Then
                    bTextFound = True
                End If

                ' Each of the four lines keeps its text from the first "#" onward, with the new
                ' value in front. A line with no "#" gives IndexOf -1, Substring throws, and the
                ' Catch leaves the file unwritten.
                Select Case nTextLineCount
                    Case 1
                        CurrentLineStr = ToleranceAngle & "  " & CurrentLineStr.Substring(CurrentLineStr.IndexOf("#"))
                    Case 2
                        CurrentLineStr = TextWidthSF & "     " & CurrentLineStr.Substring(CurrentLineStr.IndexOf("#"))
                    Case 3
                        CurrentLineStr = TextLengthSF & "   " & CurrentLineStr.Substring(CurrentLineStr.IndexOf("#"))
                    Case 4
                        CurrentLineStr = AutoTextSF & "   " & CurrentLineStr.Substring(CurrentLineStr.IndexOf("#"))
                End Select

                ' Lines are rejoined with CRLF, so the rewritten file uses CRLF endings and ends
                ' with one.
                TempString = TempString & CurrentLineStr + vbCrLf
            Loop
        Catch Ex As Exception
            ' Any read or patch failure returns before the writer is opened, so the file on disk
            ' stays as it was.
            Exit Sub
        Finally
            rsr.Close()
        End Try

        ' The whole file is truncated and rewritten from the buffered text. A write error is
        ' swallowed, and the writer is still closed.
        rsw = New StreamWriter(RCIMROOT & "\Anest.sys")
        Try
            rsw.Write(TempString)
        Catch Ex As Exception
        Finally
            rsw.Close()
        End Try
    End Sub
    Private Sub WriteAnestSETFile(HorzSpacing As String, SummaryLength As String, VertSpacing As String, LayoutsPerRow As String, SummaryLocation As String)
        Dim rsr As StreamReader, rsw As StreamWriter, CurrentLineStr As String
        Dim TempString As String = "", strLineArr() As String, nLayoutLineCount As Integer, bLayoutFound As Boolean


        rsr = New StreamReader(RCIMROOT & "\Anest.set")
        Try
            Do Until rsr.EndOfStream()
                CurrentLineStr = rsr.ReadLine
                If bLayoutFound = False Then
                    If CurrentLineStr = "@LAYOUT" Then
                        bLayoutFound = True
                    End If
                Else
                    nLayoutLineCount = nLayoutLineCount + 1
                    ' The previous split is cleared. Lines before "@LAYOUT" leave the array empty,
                    ' which is harmless because the counter is still 0 for them.
                    Erase strLineArr
                    strLineArr = CurrentLineStr.Split("#")
                    If nLayoutLineCount = 1 Then
                        ' The horizontal spacing is rounded to one decimal and followed by " 1".
                        ' For example, "12.345" becomes "12.3 1      #". A non-numeric value makes
                        ' CDbl throw, and then the file is not written.
                        CurrentLineStr = Math.Round(CDbl(HorzSpacing), 1) & " 1      #"
                    ElseIf nLayoutLineCount = 2 Then
                        CurrentLineStr = SummaryLength & "         #"
                    ElseIf nLayoutLineCount = 3 Then
                        CurrentLineStr = VertSpacing & "        #"
                    ElseIf nLayoutLineCount = 4 Then
                        CurrentLineStr = LayoutsPerRow & "          #"
                    ElseIf nLayoutLineCount = 5 Then
                        CurrentLineStr = SummaryLocation & "          #"
                    End If
                End If
                ' For the five patched lines, strLineArr(1) restores the text after the first "#".
                ' A line with no "#" has no element 1, so it throws and the file is not written.
                ' Once the counter passes 5, lines are copied unchanged.
                Select Case nLayoutLineCount
                    Case 1, 2, 3, 4, 5
                        TempString = TempString & CurrentLineStr & strLineArr(1) & vbCrLf
                    Case Else
                        TempString = TempString & CurrentLineStr & vbCrLf
                End Select
            Loop
        Catch Ex As Exception
            ' As in WriteAnestSysFile, any failure during reading leaves Anest.set untouched.
            Exit Sub
        Finally
            rsr.Close()
        End Try

        rsw = New StreamWriter(RCIMROOT & "\Anest.set")
        Try
            rsw.Write(TempString)
        Catch Ex As Exception
        Finally
            rsw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Raised once by each WriteData call whose GUID matches. Handlers run synchronously, before
    ''' either settings file is rewritten.
    ''' </summary>
    Public Event WriteAnestARG(psMeasurementSystem As String,
                                psRepeatedLayout As Integer,
                                psUseAnestDefaults As Boolean,
                                psAccuracy As Integer,
                                psLabelParts As Boolean,
                                psLabelRepParts As Boolean,
                                psLabelTextSize As String,
                                psSummaryTextSize As String,
                                psIncludeSummary As Boolean,
                                psDisplayPoint As Integer,
                                psLongEdge As Boolean,
                                psPartRotation As Boolean,
                                psReduceScale As Boolean,
                                psHorizontalOnly As Boolean,
                                psClusterParts As Integer)
    Public Event WriteAnestSys()
    Public Event WriteAnestSet()
End Class
