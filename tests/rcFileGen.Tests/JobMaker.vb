' Test data of rcFileGen.Tests and rcNewDataLayer.Tests: materials, jobs and parts made in the program's database through clsData.
Imports rcNewDataLayer
Imports Xunit

Public Module JobMaker

    ''' <summary>
    ''' Returns six upper-case hex characters of a new GUID, which are appended to names and
    ''' material codes so each test's rows differ from those of earlier runs.
    ''' </summary>
    Public Function NewTag() As String
        Return Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    End Function

    ''' <summary>A material saved through clsData's own table and SaveMaterials.</summary>
    Public Function NewMaterial(d As alraLio.clsData, desc As String, code As String) As Long
        ' Every column of the row is filled, flags included, before it is added; the 96 × 48 sheet
        ' and 46.08 cost here give the 3.75 scrap cost that FileGenTests expects.
        Dim r As DataRow = d.ds.Tables("Materials").NewRow
        r("MatDesc") = desc : r("MatCode") = code : r("Thickness") = "0.75" : r("MinDropOff") = "12" : r("XDim") = "96" : r("YDim") = "48"
        r("BridgeWidth") = "0.1" : r("Rotation") = "0" : r("Attribute1") = "ATT" : r("Deleted") = False : r("CutScrap") = True : r("UseScrap") = True
        r("InventoryScrap") = False : r("Z0IsTop") = False : r("DisableScrap") = False : r("Cost") = "46.08" : r("Qty") = "50" : r("Priority") = "5"
        d.ds.Tables("Materials").Rows.Add(r)
        d.SaveMaterials()
        ' The ID is read back by code after saving; (0) throws if no row matched, and the lookup
        ' relies on codes being unique.
        Return CLng(d.ds.Tables("Materials").Select("MatCode = '" & code & "'")(0)("MaterialID"))
    End Function

    ''' <summary>A job copied from the default job, inserted through the data layer.</summary>
    Public Function NewJob(d As alraLio.clsData, name As String, Optional folder As String = "") As JobRecord
        Dim job As New JobRecord(d.Container_DefaultJob, True)
        job.JobGUID = Guid.NewGuid.ToString : job.JobName = name : job.FolderGUID = folder : job.JobDescription = "Job " & name
        job.PrimaryDrawing = "know1.dwg" : job.PrimaryPost = "post1.$PP"
        ' CNC file naming series: job name, then material code (GenCNCSheetName needs five digits).
        job.CNCNameSpace1 = 1 : job.CNCNameSpace2 = 2 : job.CNCNameSpace3 = 6 : job.CNCNameSpace4 = 6 : job.CNCNameSpace5 = 6
        job.SPCNCNameSpace1 = 1 : job.SPCNCNameSpace2 = 2 : job.SPCNCNameSpace3 = 6 : job.SPCNCNameSpace4 = 6 : job.SPCNCNameSpace5 = 6
        ' The assertion fails the calling test at once if the insert does not report success.
        Assert.True(d.Job_Function_InsertNewJobRecord(job).ReturnStatus)
        Return job
    End Function

    Public Function NewPart(d As alraLio.clsData, job As JobRecord, n As Integer, materialId As Long, matDesc As String, rotation As String) As PartRecord
        ' Part n gets Qty n + 1, description "Side n", label 1 "PLn" and drawing "kn.dwg", so part
        ' 1 gives 2, Side 1, PL1 and k1.dwg, as the .prn test expects; LabelInfo2 to LabelInfo4
        ' are empty.
        Dim p As New PartRecord With {.PartGUID = Guid.NewGuid.ToString, .JobGUID = job.JobGUID, .PartName = "C:\parts\" & job.JobName & "_" & n & ".dxf",
            .PassedPartName = job.JobName & "_" & n, .PartMaterial = matDesc, .MaterialID = materialId, .XDim = "24", .YDim = "30", .ZDim = "0.75",
            .Qty = CStr(n + 1), .Description = "Side " & n, .IgnorePanel = False, .Backside = "0", .RotatePart = False, .RotateAngle = 0,
            .StartPointLong = False, .IsAssembly = False, .NestPartRotation = rotation, .PartNum = n, .FillerQty = 0, .Mirror = False, .MirrorType = "0",
            .LabelInfo1 = "PL" & n, .LabelInfo2 = "", .LabelInfo3 = "", .LabelInfo4 = "", .KnowDrawPrim = "k" & n & ".dwg", .OpenCartControlKey = "0"}
        Assert.True(d.PartRecord_Function_InsertNewRecord(p).ReturnStatus)
        Return p
    End Function

End Module
