Imports System.IO
Imports rcNewDataLayer
Imports Xunit

''' <summary>
''' The class is in the "sql" test collection, whose tests xUnit runs one after another; each test
''' writes under the fixed Root folder on drive C.
''' </summary>
<Collection("sql")>
Public Class FileGenTests
    Private Const Root As String = "C:\Router-SELTEVIA\"
    Private Const InQ As String = Root & "Queues\In\"
    Private Const StaticQ As String = Root & "Queues\Static\"

    ''' <summary>
    ''' Runs before each test: it makes both queue folders and rewrites Anest.sys and Anest.set, so
    ''' every test starts from the same settings files even after a test that overwrote them.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
        Directory.CreateDirectory(InQ)
        Directory.CreateDirectory(StaticQ)
        ' Every setting line under @TEXT_DISPLAY_CONTROL carries a '#' note; the unreadable-line
        ' test removes it from the width line.
        File.WriteAllText(Root & "Anest.sys", "@BRIDGE_CONTROL" & vbCrLf & "0        0.25" & vbCrLf & "0        5.0" & vbCrLf & "@TEXT_DISPLAY_CONTROL" & vbCrLf &
                          "1  # angle" & vbCrLf & "1     # width" & vbCrLf & "1   # length" & vbCrLf & "1   # auto" & vbCrLf)
        ' The horz line starts "1.0 1"; after a run it reads "1.1 1", which two tests check.
        File.WriteAllText(Root & "Anest.set", "@LAYOUT" & vbCrLf & "1.0 1      #horz" & vbCrLf & "40         #length" & vbCrLf & "1.2        #vert" & vbCrLf &
                          "0          #rows" & vbCrLf & "1          #location" & vbCrLf)
    End Sub

    ''' <summary>
    ''' start is a zero-based column; Substring throws if the line ends before start + length, so a
    ''' short line fails the test.
    ''' </summary>
    Private Shared Function Fld(line As String, start As Integer, length As Integer) As String
        Return line.Substring(start, length).Trim
    End Function

    ''' <summary>
    ''' Each call makes a fresh clsMain and a fresh clsShapeDoneFiles, so only files and database
    ''' rows carry over between runs.
    ''' </summary>
    Private Shared Function Run(d As alraLio.clsData, jobGuid As String) As List(Of rc_wcf_RemoteCommAPI.RCIM_Shared_Datatypes.PartList)
        Dim fg As New rcFileGen.clsMain
        fg.InitClass(d)
        Return fg.GenerateSingleJobRun(jobGuid, New rcFileGen.clsShapeDoneFiles)
    End Function

    <Fact>
    Public Sub GenerateSingleJobRun_WritesEveryFileOfTheJobRun()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim matId As Long = NewMaterial(d, "Birch " & t, "B" & t)
        Dim job As JobRecord = NewJob(d, "JA" & t)
        Dim p1 As PartRecord = NewPart(d, job, 1, matId, "Birch " & t, "Same as Material")
        Dim p2 As PartRecord = NewPart(d, job, 2, matId, "Birch " & t, "90")
        d.TagVar_Functions_InsertNewTaggedVar(New TagVar With {.PartGUId = p1.PartGUID, .VarName = "w", .VarValue = "24", .VarFormula = "x+1"})
        d.DynVar_Functions_Insert_New_DynVar(New DynVar With {.JobGUID = job.JobGUID, .DynVarName = "depth", .VarValue = "three"})
        ' This scrap has no Cost, and the .srp shows 3.75, which matches the material's 46.08
        ' shared by area: 12.5 × 30 = 375 of 96 × 48 = 4608. The second scrap's 9.99 is written as
        ' given.
        d.InsertNewScrapData(New Scrap With {.MaterialID = matId, .XDim = "30", .YDim = "12.5", .Qty = 2, .Priority = 1, .MaterialCode = "B" & t, .StockType = "0"})
        d.InsertNewScrapData(New Scrap With {.MaterialID = matId, .XDim = "48", .YDim = "24", .Qty = 1, .Priority = 2, .MaterialCode = "B" & t, .StockType = "1", .Cost = "9.99"})
        d.InsertNewIncludedLayer(New IncLayer With {.LayerName = "CUT" & t})
        d.InsertNewExcludedeLayer(New ExcLayer With {.LayerName = "TEXT" & t})
        d.InsertNewOutsideLayer(New OutsideLayer With {.LayerName = "outline" & t, .Priority = 99})

        Dim parts = Run(d, job.JobGUID)

        Assert.Equal({p1.PartGUID, p2.PartGUID}, parts.Select(Function(p) p.PartGUID).ToArray)
        ' The three lines are p1, then the W=X+1 line from p1's tagged variable with its formula
        ' upper-cased, then p2.
        Dim prn As String() = File.ReadAllLines(InQ & job.JobName & ".prn")
        Assert.Equal(3, prn.Length)
        ' Offsets are zero-based columns of the fixed-width line; part n has Qty n + 1, so p1's
        ' quantity is 2 and p2's is 3.
        Assert.Equal({p1.PartName, "Birch " & t, "24", "30", "2", "Side 1", "PL1", "1", "k1.dwg", p1.PassedPartName, p1.PartGUID},
                     {Fld(prn(0), 0, 80), Fld(prn(0), 80, 30), Fld(prn(0), 110, 30), Fld(prn(0), 140, 30), Fld(prn(0), 200, 30), Fld(prn(0), 230, 80),
                      Fld(prn(0), 314, 25), Fld(prn(0), 414, 4), Fld(prn(0), 478, 30), Fld(prn(0), 604, 80), Fld(prn(0), 684, 50)})
        Assert.Equal("0", Fld(prn(0), 1222, 10))      ' "Same as Material" takes the material's rotation
        Assert.Equal("W=X+1", prn(1))
        Assert.Equal({p2.PartGUID, "3", "90"}, {Fld(prn(2), 684, 50), Fld(prn(2), 200, 30), Fld(prn(2), 1222, 10)})

        Dim kno As String() = File.ReadAllLines(InQ & job.JobName & ".kno")
        Assert.Equal({"SelleNex 2009", "know1.dwg", "post1.$PP"}, kno.Take(3).ToArray)
        Assert.Equal({job.JobGUID, "Job " & job.JobName}, {kno(11), kno(12)})
        Assert.Equal({"DEPTH", "THREE"}, File.ReadAllLines(InQ & job.JobName & ".dyn"))
        Dim mats As String() = File.ReadAllLines(InQ & "material.txt")
        ' Single throws unless material.txt has exactly one line; the code sits in columns 0 to 9
        ' and the description starts at 10.
        Assert.Equal({"B" & t, "Birch " & t}, {Fld(mats.Single, 0, 10), Fld(mats.Single, 10, 34)})
        Assert.Equal({"12.5 X 30.0 2 1 3.75", "24.0 X 48.0 1 2 9.99"}, File.ReadAllLines(StaticQ & "B" & t & ".srp"))
        Dim layers As String() = File.ReadAllLines(InQ & "IXLayerList.dat")
        Assert.Contains("ICUT" & t, layers)
        Assert.Contains("XTEXT" & t, layers)
        Dim prefs As String() = File.ReadAllLines(InQ & "_m2cpreferences.dat")
        Assert.Equal("C:\ROUTER-SELTEVIA\AUTOMATION\KNOWLEDGE", prefs(0))
        Assert.Equal("OUTLINE" & t, prefs.Last)
        Assert.Equal({"RUN MAC2CODE JOB", job.JobName & ".prn"}, File.ReadAllLines(InQ & "_m2cstartup.dat"))
        Assert.Equal("DONE", File.ReadAllText(Root & "Automation\Restofit.dat").Trim)
        ' The run rewrites Anest.set, raising the horz value from 1.0 to 1.1.
        Assert.StartsWith("1.1 1      #horz", File.ReadAllLines(Root & "Anest.set")(1))
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub ASecondRunOfAnotherJob_LeavesNoRowsOfTheFirst()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim jobA As JobRecord = NewJob(d, "JA" & t), jobB As JobRecord = NewJob(d, "JB" & t)
        NewPart(d, jobA, 1, NewMaterial(d, "Oak " & t, "O" & t), "Oak " & t, "0")
        NewPart(d, jobB, 1, NewMaterial(d, "Pine " & t, "P" & t), "Pine " & t, "0")
        Dim fg As New rcFileGen.clsMain
        fg.InitClass(d)
        fg.GenerateSingleJobRun(jobA.JobGUID, New rcFileGen.clsShapeDoneFiles)
        fg.GenerateSingleJobRun(jobB.JobGUID, New rcFileGen.clsShapeDoneFiles)

        ' The second run removes the first job's .prn and leaves only its own material in
        ' material.txt and only its own .srp in the static queue; CONSHEET.DAT is left out of that
        ' comparison.
        Assert.False(File.Exists(InQ & jobA.JobName & ".prn"))
        Assert.Equal({"P" & t}, File.ReadAllLines(InQ & "material.txt").Select(Function(l) Fld(l, 0, 10)).ToArray)
        Assert.Equal({"P" & t & ".srp"}, Directory.GetFiles(StaticQ).Select(Function(f) Path.GetFileName(f)).Where(Function(f) f <> "CONSHEET.DAT").ToArray)
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub AMaterialWithoutScrapAfterOneWithScrap_IsWrittenWithScrapExistsOff()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim ashId As Long = NewMaterial(d, "Ash " & t, "A" & t)
        Dim birchId As Long = NewMaterial(d, "Birch " & t, "B" & t)
        ' Birch's UseScrap is cleared through the loaded table and then saved, so only Ash uses
        ' scrap.
        d.ds.Tables("Materials").Select("MatCode = 'B" & t & "'")(0)("UseScrap") = False
        d.SaveMaterials()
        Dim job As JobRecord = NewJob(d, "JS" & t)
        NewPart(d, job, 1, ashId, "Ash " & t, "0")
        NewPart(d, job, 2, birchId, "Birch " & t, "0")

        Run(d, job.JobGUID)

        Dim mats As String() = File.ReadAllLines(InQ & "material.txt")
        ' Columns 416 to 418 hold the scrap flag; Birch follows Ash yet reads OFF, so Ash's ON is
        ' not carried over to the next material.
        Assert.Equal({"A" & t, "ON", "B" & t, "OFF"}, {Fld(mats(0), 0, 10), Fld(mats(0), 416, 3), Fld(mats(1), 0, 10), Fld(mats(1), 416, 3)})
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub AnAnestSysLineThatCannotBeRead_LeavesTheFileAsItWas()
        ' The width line lacks the '#' that the other setting lines carry.
        Dim sys As String = "@TEXT_DISPLAY_CONTROL" & vbCrLf & "1  # angle" & vbCrLf & "1     width" & vbCrLf & "1   # length" & vbCrLf & "@OTHER" & vbCrLf & "7" & vbCrLf
        File.WriteAllText(Root & "Anest.sys", sys)
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim job As JobRecord = NewJob(d, "JN" & t)
        NewPart(d, job, 1, NewMaterial(d, "Elm " & t, "E" & t), "Elm " & t, "0")

        Run(d, job.JobGUID)

        ' The file is byte for byte the same as written above, so the unreadable line stops the
        ' rewrite of Anest.sys.
        Assert.Equal(sys, File.ReadAllText(Root & "Anest.sys"))
        Assert.StartsWith("1.1 1      #horz", File.ReadAllLines(Root & "Anest.set")(1))    ' the other settings file is still written
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub AChildAssemblyPartWithItsOwnRotation_TakesTheAssemblyLabel()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim matId As Long = NewMaterial(d, "Maple " & t, "M" & t)
        Dim master As JobRecord = NewJob(d, "JM" & t), child As JobRecord = NewJob(d, "JC" & t)
        Dim asm As PartRecord = NewPart(d, master, 1, matId, "Maple " & t, "0")
        NewPart(d, child, 2, matId, "Maple " & t, "90")
        Dim asmRow As DataRow = d.ds.Tables("PartRecords").Select("PartGUID = '" & asm.PartGUID & "'")(0)
        ' Turns the master's part into an assembly whose AssemblyGUID names the child job, so
        ' running the master also writes the child job's part.
        asmRow("IsAssembly") = True : asmRow("AssemblyGUID") = child.JobGUID
        For Each r As DataRow In d.ds.Tables("PartRecords").Select("JobGUID IN ('" & master.JobGUID & "', '" & child.JobGUID & "')")
            ' Clears LabelInfo5 to LabelInfo8 on every part of both jobs before saving.
            For n As Integer = 5 To 8 : r("LabelInfo" & n) = "" : Next
        Next
        d.SavePartRecords()

        Run(d, master.JobGUID)

        ' The master job has no label 1, so the child part takes the assembly part's label 1.
        Assert.Equal("PL1", Fld(File.ReadAllLines(InQ & child.JobName & "1.prn")(0), 314, 25))
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub AJobWhoseMaterialIsMissing_IsReportedAndItsPartIsNotWritten()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim job As JobRecord = NewJob(d, "JM" & t)
        ' Material ID -1 matches no material row.
        NewPart(d, job, 1, -1, "Nothing " & t, "0")
        ' LastReport is cleared so the Contains check below sees only this run's report.
        rcGlobalExceptionHandler.clsExceptionHandler.LastReport = ""

        Dim parts = Run(d, job.JobGUID)

        Assert.Empty(parts)
        ' The .prn is still created, but it has no lines.
        Assert.Empty(File.ReadAllLines(InQ & job.JobName & ".prn"))
        Assert.Contains("WritePRNLines", rcGlobalExceptionHandler.clsExceptionHandler.LastReport)
        Assert.True(File.Exists(InQ & "_m2cstartup.dat"))    ' the run goes on after the report
        d.CloseConn()
    End Sub

End Class
