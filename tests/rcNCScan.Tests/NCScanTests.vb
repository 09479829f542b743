Imports System.IO
Imports rcNCScan
Imports Xunit

Public Class NCScanTests
    ''' <summary>
    ''' Each test instance gets its own folder name.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "ncscan" & Guid.NewGuid().ToString("N"))

    ' A schedule file as the nesting engine leaves it (six fields a record, program in field 2)
    ' and its NC programs; the scanner takes the Windows-style path the host builds.
    Private Function Schedule() As String
        Directory.CreateDirectory(Dir)
        ' Text in parentheses (X999, X200) and the lines ":100" and "G1X1/2" must not produce
        ' events.
        File.WriteAllLines(Path.Combine(Dir, "prog1.nc"), {"(HEADER X999)", ":100", "G0X-5.0Y10Z3", "G1X100Y-0.5", "G1 X50 Y25 Z1.5", "G1X1/2", "M30 (TEXT X200)"})
        File.WriteAllLines(Path.Combine(Dir, "prog2.nc"), {"G0X10Y10Z1", "G1X20Y20"})
        ' The third record names a program that does not exist; the scan skips it without an
        ' event.
        File.WriteAllLines(Path.Combine(Dir, "schedule_file.sch"), {"""S1"",""prog1.nc"",""MDF"",1,2,3", """S2"",""prog2.nc"",""MDF"",1,2,3", """S3"",""gone.nc"",""MDF"",1,2,3"})
        ' The "/" separators from Mono are turned into backslashes to match the path that the host
        ' passes in.
        Return Dir.Replace("/", "\") & "\schedule_file.sch"
    End Function

    ''' <summary>
    ''' Each axis gets the same mode; the limits are X 0–100, Y 0–50 and Z 0–2.
    ''' </summary>
    Private Shared Function Parms(mode As Short) As clsNCScan.ScanParameters
        Dim p As New clsNCScan.ScanParameters
        p.bEnableScan = True
        p.bCheckX = mode : p.bCheckY = mode : p.bCheckZ = mode
        p.nXLower = 0 : p.nXUpper = 100 : p.nYLower = 0 : p.nYUpper = 50 : p.nZLower = 0 : p.nZUpper = 2
        Return p
    End Function

    Private Function Scan(mode As Short) As List(Of String)
        Dim sch = Schedule()
        Dim r As New List(Of String)
        For Each ev As clsLimitEvent In New clsNCScan().ProcessNCCodeFiles(sch, Parms(mode), "Job1")
            ' Turning backslashes into "/" lets Path.GetFileName cut out the program name on
            ' either platform.
            r.Add(Path.GetFileName(ev.NCCodeFile.Replace("\", "/")) & ":" & ev.LineNumber & ":" & ev.Axis & "=" & ev.AxisValue & "[" & ev.AxisLowerLimt & "," & ev.AxisUpperLimit & "]" & ev.JobName)
        Next
        ' Deleting the folder lets the next call to Scan build the schedule again from nothing.
        Directory.Delete(Dir, True)
        Return r
    End Function

    <Fact>
    Public Sub ScheduleProgramsCheckedAgainstBothLimits()
        ' X=100 is flagged with an upper limit of 100, so a value equal to the upper limit counts
        ' as outside; prog2 stays within all limits.
        Assert.Equal({"prog1.nc:3:X=-5[0,100]Job1", "prog1.nc:3:Z=3[0,2]Job1", "prog1.nc:4:X=100[0,100]Job1", "prog1.nc:4:Y=-0.5[0,50]Job1"}, Scan(3))
    End Sub

    <Fact>
    Public Sub ModesOffLowerUpper()
        ' Mode 0 turns off checking.
        Assert.Empty(Scan(0))
        ' Mode 1 checks only the lower limit, and the unused upper limit shows as -999999.
        Assert.Equal({"prog1.nc:3:X=-5[0,-999999]Job1", "prog1.nc:4:Y=-0.5[0,-999999]Job1"}, Scan(1))
        ' Mode 2 checks only the upper limit.
        Assert.Equal({"prog1.nc:3:Z=3[-999999,2]Job1", "prog1.nc:4:X=100[-999999,100]Job1"}, Scan(2))
    End Sub

    <Fact>
    Public Sub ProgramLongerThan32767LinesIsScannedToTheEnd()
        Directory.CreateDirectory(Dir)
        Dim lines = Enumerable.Repeat("G1X10Y10Z1", 40000).ToArray()
        lines(39999) = "G1X-5Y10Z1"
        File.WriteAllLines(Path.Combine(Dir, "long.nc"), lines)
        File.WriteAllLines(Path.Combine(Dir, "schedule_file.sch"), {"""S1"",""long.nc"",""MDF"",1,2,3"})
        Dim ev = New clsNCScan().ProcessNCCodeFiles(Dir.Replace("/", "\") & "\schedule_file.sch", Parms(3), "Job1")
        Directory.Delete(Dir, True)
        Assert.Equal(1, ev.Count)
        ' The event collection is indexed from 1.
        Assert.Equal(40000, ev(1).LineNumber)
    End Sub

    <Fact>
    Public Sub MissingScheduleGivesNoEvents()
        ' A schedule that is missing gives an empty result and does not throw.
        Assert.Equal(0, New clsNCScan().ProcessNCCodeFiles("\nowhere\schedule_file.sch", Parms(3), "Job1").Count)
    End Sub
End Class
