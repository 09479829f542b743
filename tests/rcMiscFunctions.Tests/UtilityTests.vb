Imports System.IO
Imports rcMiscFunctions
Imports Xunit

Public Class UtilityTests
    ''' <summary>
    ''' xunit builds a new instance for each test, so every test gets its own clsUtility.
    ''' </summary>
    Private ReadOnly U As New clsUtility

    <Fact>
    Public Sub GenPartName_BuildsNameFromSectionKey()
        ' key 1|09|04|03|13: part, job, X, material, label 4; blanks become underscores
        Assert.Equal("P1_J7x24-M_D#L4", U.GenPartName("P1", "7", "M D", "24", "12", "0.75", "3", "109040313", "_", "x", "-", "#", "J7", False, "L1", "L2", "L3", "L4"))
        ' an assembly takes its part name as job name
        Assert.Equal("P1_P1x24-M_D#L4", U.GenPartName("P1", "7", "M D", "24", "12", "0.75", "3", "109040313", "_", "x", "-", "#", "J7", True, "L1", "L2", "L3", "L4"))
        ' Only the job, the material and the first label ("J7" + "MDF" + "L1") appear in the sheet
        ' name; "A", "L2" and 12400 add nothing to it here.
        Assert.Equal("J7MDFL1", U.GenCNCSheetName("J7", "MDF", "A", "L1", "L2", 12400))
    End Sub

    <Fact>
    Public Sub CheckNull_DefaultsByCallerTypeNames()
        ' A DBNull value gets the default of the type name given: 0 for a number, "" for a string
        ' and False for a boolean.
        Assert.Equal(0, U.CheckNull(DBNull.Value, clsUtility.nVarType.vbNumber))
        Assert.Equal("", U.CheckNull(DBNull.Value, clsUtility.nVarType.cTypeString))
        Assert.Equal(False, U.CheckNull(DBNull.Value, clsUtility.nVarType.nvBoolean))
        ' Nothing is handled like DBNull, and the date type gives Date.MinValue.
        Assert.Equal(Date.MinValue, U.CheckNull(Nothing, clsUtility.nVarType.nVariant_Date_Type))
        ' A third argument replaces the type's default.
        Assert.Equal("x", U.CheckNull(DBNull.Value, clsUtility.nVarType.iString, "x"))
        ' A value that is not null comes back unchanged, even when a string type is asked for.
        Assert.Equal(5, U.CheckNull(5, clsUtility.nVarType.vbString))
        ' The string "True" is not taken as a true value.
        Assert.False(U.CheckBooleanNull("True"))
    End Sub

    <Fact>
    Public Sub NameAndPathHelpers()
        Assert.Equal("ab", U.AllTrim("  ab  "))
        ' With True as the second argument, the trimmed text is also upper-cased.
        Assert.Equal("AB", U.AllTrim(" ab ", True))
        Assert.Equal("C:\a\p1", U.StripExt("C:\a\p1.dwg"))
        ' ".dwg" is removed, but "p1.step" keeps its four-letter extension.
        Assert.Equal("p1.step", U.StripExt("p1.step"))
        Assert.Equal("DWG", U.GetPartType("p1.dwg"))
        Assert.Equal("STEP", U.GetPartType("p1.step"))
        ' An extension that is not recognized gives "".
        Assert.Equal("", U.GetPartType("a.b"))
        Assert.Equal("P1.dwg", U.GetPartNameFromPath("C:\jobs\P1.dwg"))
        ' GetPartNameFromPath keeps the extension, while StripExtension drops both the folder and
        ' the extension.
        Assert.Equal("P1", U.StripExtension("C:\jobs\P1.dwg"))
        ' The folder comes back with its trailing backslash.
        Assert.Equal("C:\a\", U.GetPath("C:\a\b.nc"))
        ' Apostrophes and commas become spaces.
        Assert.Equal("a b c", U.StripBadChars("a'b,c"))
        Dim g1 = U.ReturnGUID(), g2 = U.ReturnGUID()
        Assert.True(Guid.TryParse(g1, Nothing))
        Assert.NotEqual(g1, g2)
    End Sub

    <Fact>
    Public Sub CheckShapeDoneStatus_ComparesFileTimes()
        ' A new folder for each run keeps stale p.dwg or p.done files out of the result.
        Dim d = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Dim dwg = Path.Combine(d, "p.dwg"), done = Path.Combine(d, "p.done")
        ' When neither file exists, the status is 0.
        Assert.Equal(0S, U.CheckShapeDoneStatus(dwg, done))
        File.WriteAllText(done, "")
        ' When only the done file exists, the status is 2.
        Assert.Equal(2S, U.CheckShapeDoneStatus(dwg, done))
        File.WriteAllText(dwg, "")
        File.SetLastWriteTime(dwg, Now.AddMinutes(-5))
        ' A drawing older than its done file gives 1.
        Assert.Equal(1S, U.CheckShapeDoneStatus(dwg, done))
        File.SetLastWriteTime(dwg, Now.AddMinutes(5))
        ' A drawing written after its done file gives 0 again.
        Assert.Equal(0S, U.CheckShapeDoneStatus(dwg, done))
        Directory.Delete(d, True)
    End Sub
End Class
