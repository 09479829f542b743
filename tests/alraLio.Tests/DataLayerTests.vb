Imports Xunit

''' <summary>
''' The "sql" collection gives every test here the one shared SqlFixture and keeps these tests from
''' running alongside the other classes in that collection, which use the same server and Automation
''' database.
''' </summary>
<Collection("sql")>
Public Class DataLayerTests
    ''' <summary>
    ''' The fixture argument is never read; asking for it is what makes xUnit build the fixture
    ''' (server and default database) before the first test runs.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    ''' <summary>
    ''' Fresh GUID strings give each test keys of its own, so rows left in the shared database by
    ''' other tests or runs never match this test's filters.
    ''' </summary>
    Private Shared Function NewGuid() As String
        Return Guid.NewGuid().ToString
    End Function

    <Fact>
    Public Sub OpensTheDefaultDatabaseAndLoadsEveryTable()
        Dim d As New alraLio.clsData()
        ' Every table the constructor must put into ds is listed here; passing the name as the
        ' assert message shows which table is missing.
        For Each t As String In {"AuditTrails", "BatchedJobs", "BatchLists", "DefaultDynVars", "DynVars", "ExcLayers", "FolderStructures", "IncLayers",
                                 "JobDefaults", "JobRecords", "LabelCaptions", "labels", "LimitCheckerResults", "LogEntries", "MatCrossRefs", "Materials",
                                 "MergedJobs", "MergeLists", "OutsideLayers", "PartRecords", "ReservedWords", "Scraps", "SystemDefaults", "TagVars",
                                 "UserButtons", "WizFormats", "Knowledges", "Doits", "Posts", "Machines"}
            Assert.True(d.ds.Tables.Contains(t), t)
        Next
        ' The default database is expected to hold exactly one system-defaults row and six user
        ' buttons, so a test that leaves rows in those tables behind changes these counts.
        Assert.Equal(1, d.dvSystemDefaults.Count)
        Assert.Equal("C:\Router-SELTEVIA", d.dvSystemDefaults(0)("RcimLoc"))
        Assert.Equal("DXF", d.dvJobDefaults(0)("FileFormat"))
        Assert.Equal(6, d.dvUserButtons.Count)
        ' the first load makes and saves the BatchJobs folder; a new load finds it
        d.CloseConn()
        Dim d2 As New alraLio.clsData()
        ' The filter narrows the view to the BatchJobs folder; a count of exactly one shows that
        ' the second load found the saved folder rather than adding another.
        d2.dvFolderStructures.RowFilter = "FolderName = 'BatchJobs'"
        Assert.Equal(1, d2.dvFolderStructures.Count)
        ' The folder's GUID must equal the one held in Defaults, which ties the saved folder to
        ' the defaults.
        Assert.Equal(d2.Defaults.BatchJobFolderGUID, d2.dvFolderStructures(0)("FolderGUID"))
        d2.CloseConn()
    End Sub

    <Fact>
    Public Sub EachSaveWritesItsRowsAndANewDataLayerReadsThemBack()
        Dim d As New alraLio.clsData()
        ' The material code is "T" plus the first 8 characters of a GUID, 9 characters in all, so
        ' its filters match only this run's material.
        Dim folderGuid As String = NewGuid(), matCode As String = "T" & NewGuid().Substring(0, 8)
        Dim folder As DataRow = d.ds.Tables("FolderStructures").NewRow
        folder("FolderGUID") = folderGuid : folder("FolderName") = "Tests" : folder("FolderDesc") = "made by a test"
        folder("CreateDate") = Now.ToShortDateString : folder("SubordinateTo") = "" : folder("Level") = 1
        d.ds.Tables("FolderStructures").Rows.Add(folder)
        ' Each Save runs right after its rows are added, in the order folder, material, job, part,
        ' tag, scrap, log, so later rows can name keys that are already saved.
        d.SaveFolderStructure()

        Dim mat As DataRow = d.ds.Tables("Materials").NewRow
        mat("MatDesc") = "Test board " & matCode : mat("MatCode") = matCode : mat("Thickness") = "0.75" : mat("XDim") = "96" : mat("YDim") = "48"
        mat("Deleted") = False : mat("CutScrap") = True
        d.ds.Tables("Materials").Rows.Add(mat)
        d.SaveMaterials()
        ' MaterialID is read back only after SaveMaterials, once the saved row holds its ID; the
        ' filter on the unique code picks that row, and clearing it afterwards leaves dvMaterials
        ' unfiltered for the calls that follow.
        d.dvMaterials.RowFilter = "MatCode = '" & matCode & "'"
        Dim materialId As Long = CLng(d.dvMaterials(0)("MaterialID"))
        d.dvMaterials.RowFilter = ""

        ' AddJob returns "name|GUID"; element 1 is the new job's GUID.
        Dim jobGuid As String = d.AddJob(folderGuid, False).Split("|"c)(1)
        d.SaveJobRecords()
        ' The test adds no DynVar itself, yet the read-back expects one named for the material
        ' code with the material's thickness 0.75, so the job's variables are saved here too.
        d.SaveDynVars()
        Dim partGuid As String = NewGuid()
        ' AddPart takes its fields by position; the material ID goes in as a string, and Qty "2"
        ' is the value the read-back checks.
        d.AddPart(partGuid, jobGuid, "Door", "Test board", CStr(materialId), "10", "20", "0.75", "2", "a door", False, "", "", "", "", "", "", "", "", "", "", "",
                  "", "", "", False, 1, "Part", False, "", "", "", "", "", "", "", False, 0, "Door", 1, "0", "0", "0", False, False, False,
                  True, False, True, "", True, True, True, False, False, False, "Same as Material", 0, False, "0")
        d.SavePartRecords()
        Dim tagGuid As String = NewGuid()
        d.AddTaggedVar(tagGuid, partGuid, "EDGE", "1", "")
        d.SaveTagVars()
        ' The 3 passed here is the quantity the read-back checks with Qty = 3.
        d.AddScrap(materialId, "20", "30", 3, 1, "offcut", matCode)
        d.SaveScrap()
        ' NewLogEntry returns the GUID of the log row it adds, which the read-back uses to find
        ' that row.
        Dim logGuid As String = d.NewLogEntry(jobGuid, 1, Now, "job made by a test")
        d.SaveLogEntry()
        d.CloseConn()

        ' A new data layer fills its tables only from the database, so each assert below fails if
        ' the matching Save wrote nothing.
        Dim r As New alraLio.clsData()
        Assert.Equal(1, Rows(r, "FolderStructures", "FolderGUID = '" & folderGuid & "' AND FolderName = 'Tests'"))
        Assert.Equal(1, Rows(r, "Materials", "MaterialID = " & materialId & " AND Thickness = '0.75'"))
        Assert.Equal(1, Rows(r, "JobRecords", "JobGUID = '" & jobGuid & "' AND FolderGUID = '" & folderGuid & "' AND JobName = 'NewJob'"))
        Assert.Equal(1, Rows(r, "DynVars", "JobGUID = '" & jobGuid & "' AND DynVarName = '" & matCode & "' AND VarValue = '0.75'"))
        Assert.Equal(1, Rows(r, "PartRecords", "PartGUID = '" & partGuid & "' AND JobGUID = '" & jobGuid & "' AND Qty = '2'"))
        Assert.Equal(1, Rows(r, "TagVars", "TaggedVarGUID = '" & tagGuid & "' AND VarName = 'EDGE'"))
        Assert.Equal(1, Rows(r, "Scraps", "MaterialID = " & materialId & " AND Qty = 3 AND StockType = '0'"))
        Assert.Equal(1, Rows(r, "LogEntries", "LogGUID = '" & logGuid & "' AND LogText = 'job made by a test'"))
        r.CloseConn()
    End Sub

    ''' <summary>
    ''' DataTable.Select filters rows already loaded into ds and sends no query; the filter uses
    ''' DataColumn expression syntax, with quoted strings and bare numbers.
    ''' </summary>
    Private Shared Function Rows(d As alraLio.clsData, table As String, filter As String) As Integer
        Return d.ds.Tables(table).Select(filter).Length
    End Function

    ' Materials made here would show in the other programs' tests, which share the database.
    Private Shared Sub DeleteMaterial(code As String)
        ' The connection string is master's with the catalog swapped for Automation;
        ' String.Replace is case-sensitive, so the text must match exactly or the delete runs
        ' against master.
        Using cn As New System.Data.SqlClient.SqlConnection(SqlFixture.Master.Replace("initial catalog=master", "initial catalog=Automation"))
            cn.Open()
            Dim cmd As New System.Data.SqlClient.SqlCommand("DELETE FROM Materials WHERE MatCode = @c", cn)
            cmd.Parameters.AddWithValue("@c", code)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub AddJobAddPartAndImportBuildTheirRows()
        Dim d As New alraLio.clsData()
        Dim folderGuid As String = NewGuid()
        ' Three jobs in one folder: the first is "NewJob" and the second, with the flag True, is
        ' "RightClickJob"; the third would clash with "NewJob" and is expected to become
        ' "NewJob_1".
        Dim first() As String = d.AddJob(folderGuid, False).Split("|"c)
        Dim second() As String = d.AddJob(folderGuid, True).Split("|"c)
        Dim third() As String = d.AddJob(folderGuid, False).Split("|"c)
        Assert.Equal({"NewJob", "RightClickJob", "NewJob_1"}, {first(0), second(0), third(0)})
        Dim job As DataRow = d.ds.Tables("JobRecords").Select("JobGUID = '" & first(1) & "'")(0)
        ' A new job is expected to start with PackingDirection 3 and NestHorzSpacing "1.1".
        Assert.Equal(3L, CLng(job("PackingDirection")))
        Assert.Equal("1.1", job("NestHorzSpacing"))

        d.AddPart("P1", first(1), "Shelf", "Oak", "7", "11", "22", "0.75", "4", "", True, "", "", "", "", "", "", "", "", "", "", "",
                  "", "", "", False, 0, "Part", False, "", "", "", "", "", "", "", True, 90, "Shelf", 3, "0", "0", "0", False, False, False,
                  False, False, False, "", False, False, False, False, False, False, "Same as Material", 0, True, "1")
        Dim part As DataRow = d.ds.Tables("PartRecords").Select("PartGUID = 'P1'")(0)
        ' RotateAngle is turned into a string for the comparison, so the 90 passed in must come
        ' back as "90"; the other fields are compared as stored.
        Assert.Equal({"Shelf", "11", "22", "4", "90", "1"}, {part("PartName"), part("XDim"), part("YDim"), part("Qty"), CStr(part("RotateAngle")), part("MirrorType")})

        ' The import returns the new job's GUID; the job takes its name from the last argument and
        ' its DOIT file from the second argument.
        Dim importGuid As String = d.ImportDataFromImportWizard("CBware", "door.doit", "", "", 1, 0, "Imported job")
        Dim imported As DataRow = d.ds.Tables("JobRecords").Select("JobGUID = '" & importGuid & "'")(0)
        Assert.Equal({"Imported job", "door.doit", "True", "False"}, {imported("JobName"), imported("DOITFile"), CStr(imported("PrintNest")), CStr(imported("PrintSingleParts"))})
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub SavingTheMergeListKeepsItsRowsAndClearsTheirChanges()
        Dim d As New alraLio.clsData()
        Dim row As DataRow = d.ds.Tables("MergeLists").NewRow
        row("MergeGUID") = NewGuid() : row("JobGUID") = NewGuid()
        d.ds.Tables("MergeLists").Rows.Add(row)
        d.SaveMergeList()
        ' Unchanged shows that the save accepted the row's changes, so a later save will not
        ' insert it again.
        Assert.Equal(DataRowState.Unchanged, row.RowState)
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub AFolderWithoutACreateDateIsSaved()
        Dim d As New alraLio.clsData()
        Dim folderGuid As String = NewGuid()
        Dim folder As DataRow = d.ds.Tables("FolderStructures").NewRow
        folder("FolderGUID") = folderGuid : folder("FolderName") = "Undated" : folder("SubordinateTo") = "" : folder("Level") = 1
        d.ds.Tables("FolderStructures").Rows.Add(folder)
        d.SaveFolderStructure()
        d.CloseConn()
        Dim r As New alraLio.clsData()
        Assert.Equal(1, Rows(r, "FolderStructures", "FolderGUID = '" & folderGuid & "' AND CreateDate IS NULL"))
        ' Delete only marks the row; the following SaveFolderStructure sends the delete, which
        ' keeps the shared database free of this test's folder.
        r.ds.Tables("FolderStructures").Select("FolderGUID = '" & folderGuid & "'")(0).Delete()
        r.SaveFolderStructure()
        r.CloseConn()
    End Sub

    <Fact>
    Public Sub ScrapWithoutAQuantityOrPriorityIsSaved()
        Dim d As New alraLio.clsData()
        Dim note As String = "offcut " & NewGuid().Substring(0, 8)
        Dim scrap As DataRow = d.ds.Tables("Scraps").NewRow
        ' Qty and Priority are left unset, so the row carries DBNull for them, and the save must
        ' store NULL rather than fail or substitute a value.
        scrap("MaterialId") = 0 : scrap("XDim") = "20" : scrap("YDim") = "30" : scrap("Description") = note
        d.ds.Tables("Scraps").Rows.Add(scrap)
        d.SaveScrap()
        d.CloseConn()
        Dim r As New alraLio.clsData()
        Assert.Equal(1, Rows(r, "Scraps", "Description = '" & note & "' AND Qty IS NULL AND Priority IS NULL"))
        r.ds.Tables("Scraps").Select("Description = '" & note & "'")(0).Delete()
        r.SaveScrap()
        r.CloseConn()
    End Sub

    <Fact>
    Public Sub AMaterialInsertedDirectlyIsListedAfterARefresh()
        Dim d As New alraLio.clsData()
        Dim code As String = "I" & NewGuid().Substring(0, 8)
        d.InsertMaterial("Ply " & code, code, 0.75, 0, 96, 48, 0.125, 0, "ALL", "", "", "", "", "", False, "")
        ' InsertMaterial writes straight to the database, so the material appears only in the
        ' table that RefreshMaterialList loads afresh.
        Assert.Equal(1, d.RefreshMaterialList().Select("MatCode = '" & code & "'").Length)
        d.CloseConn()
        DeleteMaterial(code)
    End Sub

    <Fact>
    Public Sub AMaterialWhoseDescriptionHoldsAnApostropheIsFound()
        Dim d As New alraLio.clsData()
        ' An apostrophe ends a quoted literal in SQL and in DataView filters, so every lookup by
        ' this description must cope with it for the asserts to pass.
        Dim code As String = "Q" & NewGuid().Substring(0, 8), desc As String = "Oak 3/4' " & code
        Dim mat As DataRow = d.ds.Tables("Materials").NewRow
        mat("MatDesc") = desc : mat("MatCode") = code : mat("Thickness") = "0.75" : mat("XDim") = "96" : mat("YDim") = "48"
        mat("Deleted") = False : mat("CutScrap") = True
        d.ds.Tables("Materials").Rows.Add(mat)
        d.SaveMaterials()
        Dim id As Long = d.ReturnMaterialIdByCode(code)
        ' Zero is taken to mean not found; the lookups by description must then agree with the ID
        ' and code found for the material code.
        Assert.NotEqual(0L, id)
        Assert.Equal(id, d.ReturnMaterialId(desc))
        Assert.Equal(code, d.ReturnMaterialCode(desc))
        Assert.True(d.DoesMaterialExistByDesc(desc))
        d.CloseConn()
        DeleteMaterial(code)
    End Sub

    <Fact>
    Public Sub TheDataLayerOfARunningJobListsTheInstalledMachines()
        Dim d As New alraLio.clsData()
        Const machinesFile As String = "C:\Router-SELTEVIA\ncpost\Machines.XML"
        ' Saving installed machines is expected to change this file, which the database does not
        ' hold, so its text is kept here and written back in Finally whatever the asserts do.
        Dim before As String = System.IO.File.ReadAllText(machinesFile)
        Dim name As String = "Router " & NewGuid().Substring(0, 8)
        Dim m As DataRow = d.dvMachines.Table.NewRow()
        m("MachineGUID") = NewGuid() : m("MachineName") = name
        d.dvMachines.Table.Rows.Add(m)
        d.SaveInstalledMachines()
        d.CloseConn()
        Try
            ' A separate instance, opened with True, must list the machine saved by the first
            ' instance exactly once.
            Dim r As New alraLio.clsData(True)
            Assert.Equal(1, r.dvMachines.Cast(Of DataRowView).Count(Function(v) CStr(v("MachineName")) = name))
            r.CloseConn()
        Finally
            System.IO.File.WriteAllText(machinesFile, before)
        End Try
    End Sub
End Class
