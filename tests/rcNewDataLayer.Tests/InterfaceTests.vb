Imports rcNewDataLayer
Imports rc_wcf_RemoteCommAPI.clsGlobalEnums
Imports Xunit

''' <summary>The clsInterface functions the newer parts call, through the program's clsData; a second clsData reads what the first saved.</summary>
<Collection("sql")>
Public Class InterfaceTests

    ''' <summary>
    ''' The fixture is taken only so that xunit supplies it to the "sql" collection.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    <Fact>
    Public Sub Jobs_InsertFindByFolderAndNameIncrement()
        Dim d As New alraLio.clsData()
        ' Every name below carries the tag, and the folder GUID is new, so the lookups by name and
        ' by folder can expect only this test's rows.
        Dim t As String = NewTag(), folder As String = Guid.NewGuid.ToString
        Dim job As JobRecord = NewJob(d, "J" & t, folder)
        ' The job name already exists, so the next free name gets "_1" appended.
        Assert.Equal("J" & t & "_1", d.ReturnIncrementedJobName("J" & t, "root"))
        Assert.Equal("J" & t, d.Job_Function_GetJobNameFromJobGUID(job.JobGUID).ReturnValueString)
        ' A GUID that is not in the table gives ReturnStatus False instead of throwing.
        Assert.False(d.Job_Function_GetJobRecordByGUID(Guid.NewGuid.ToString).ReturnStatus)
        ' This connection is closed before a second clsData reads the data back.
        d.CloseConn()
        Dim d2 As New alraLio.clsData()
        Assert.Equal({job.JobGUID}, d2.Job_Function_GetAllJobRecordsByFolderGUID(folder).Select(Function(j) j.JobGUID).ToArray)
        Assert.Equal(job.JobGUID, CType(d2, clsInterface).GetjobGUIDFromFolderGUID(folder, "J" & t).JobGUID)   ' the newer parts hold a clsInterface
        ' The saved description is "Job " followed by the job name.
        Assert.Equal("Job J" & t, d2.Job_Function_GetJobRecordByGUID(job.JobGUID).JobDescription)
        d2.CloseConn()
    End Sub

    <Fact>
    Public Sub Parts_LoadWithTheJobSortByCartKeyAndCarryTaggedVariables()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim matId As Long = NewMaterial(d, "Maple " & t, "M" & t)
        Dim job As JobRecord = NewJob(d, "P" & t)
        Dim p1 As PartRecord = NewPart(d, job, 1, matId, "Maple " & t, "0"), p2 As PartRecord = NewPart(d, job, 2, matId, "Maple " & t, "0")
        ' b's formula refers to a, so the two variables have to come back in their sequence order.
        d.TagVar_Functions_InsertNewTaggedVar(New TagVar With {.PartGUId = p2.PartGUID, .VarName = "a", .VarFormula = "1"})
        d.TagVar_Functions_InsertNewTaggedVar(New TagVar With {.PartGUId = p2.PartGUID, .VarName = "b", .VarFormula = "a+1"})
        ' The job has only plain parts, so no assembly is reported.
        Assert.False(CType(d, clsInterface).DoesJobHaveAssembly(job.JobGUID).ReturnValueBoolean)
        ' After the parts are added, the container holds this job and the part list holds both
        ' parts.
        Assert.Equal(job.JobGUID, d.Container_JobRecord.JobGUID)
        Assert.Equal(2, d.Entity_List_PartRecord.Count)
        ' The call returns p1 before p2; Reverse turns that into the expected p2, p1.
        Assert.Equal({p2.PartGUID, p1.PartGUID}, d.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(job.JobGUID, "LabelInfo1") _
                     .Select(Function(p) p.PartGUID).Reverse.ToArray)
        ' GetRecord loads the part into Container_PartRecord, which the next line reads.
        Assert.True(d.PartRecord_Function_GetRecord(p2.PartGUID).ReturnStatus)
        Assert.Equal("Side 2", d.Container_PartRecord.Description)
        Dim vars As TagVar_List = d.TagVar_Functions_GetTaggedVarsByPart(p2.PartGUID)
        ' Sorting by PipeSeq puts "a" before "b".
        vars.Sortme(TagVar_List.SortFields.PipeSeq)
        Assert.Equal({"a", "b"}, vars.Select(Function(v) v.VarName).ToArray)
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub Materials_FoundByIdCodeOrDescription_AndAMissingOneSaysSo()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim matId As Long = NewMaterial(d, "Ash " & t, "A" & t)
        Assert.Equal("A" & t, d.Material_Function_GetEntity_Using_MaterialID(matId).MatCode)
        Assert.Equal(matId, d.Material_Function_GetEntity_Using_MatCode("A" & t).MaterialID)
        ' Looking up by description alone still finds the material.
        Assert.Equal(matId, d.Material_Function_GetEntity_Using_BothCodeAndDesc("Ash " & t).MaterialID)
        Assert.True(d.Material_Function_DoesExist_By_MatDesc("Ash " & t) And d.Material_Function_DoesExist_By_Code("A" & t))
        Assert.Equal("A" & t, d.Material_Function_Return_MatCode_from_MatDesc_Dup("Ash " & t).ReturnValueString)
        Assert.Equal("ATT", d.Material_Function_Return_Attribute1_from_MatDesc("A" & t))
        Assert.Contains(d.Material_Function_Get_All_Materials_ShortList(enumMatSortOrder.ByMatDesc), Function(m) m.MaterialID = matId)
        ' An id that does not exist gives ReturnStatus False.
        Assert.False(d.Material_Function_GetEntity_Using_MaterialID(-1).ReturnStatus)
        d.CloseConn()
    End Sub

    <Fact>
    Public Sub Scrap_SplitsScrapFromAlternateSizes_UpdatesAndDeletes()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Dim matId As Long = NewMaterial(d, "Elm " & t, "E" & t)
        ' This row has no StockType; the next row has StockType "1", and the two lookups below
        ' split scrap from alternate sizes by that field.
        d.InsertNewScrapData(New Scrap With {.MaterialID = matId, .XDim = "10", .YDim = "5", .Qty = 1, .Priority = 1})
        d.InsertNewScrapData(New Scrap With {.MaterialID = matId, .XDim = "48", .YDim = "24", .Qty = 3, .Priority = 2, .StockType = "1", .Cost = "9"})
        ' Single also checks that exactly one scrap row exists, so the alternate size is not
        ' listed as scrap.
        Dim piece As Scrap = d.GetAllScrapByMaterialID(matId).Single
        Assert.Equal("48", d.GetAllAlternateSizeByMaterialID(matId).Single.XDim)
        piece.StockType = "0"
        ' The changed StockType is saved, and a second connection reads it back below.
        Assert.True(d.UpdateScrap(piece).ReturnStatus)
        d.CloseConn()
        Dim d2 As New alraLio.clsData()
        Assert.Equal("0", d2.GetAllScrapByMaterialID_ForJobRun(matId).Single.StockType)
        ' Deleting by material and location leaves no scrap for this material.
        Assert.True(d2.DeleteScrapByMatID(matId, Scrap.eMaterialLocation.meInTrolley).ReturnStatus)
        Assert.Empty(d2.GetAllScrapList().Where(Function(s) s.MaterialID = matId))
        d2.CloseConn()
    End Sub

    <Fact>
    Public Sub Layers_ReplaceAndList()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Assert.True(d.DeleteOutsideLayerList().ReturnStatus)
        Assert.True(d.DeleteExcludedLayerList().ReturnStatus)
        ' O2 is inserted before O1, but they are read back as O1, O2, which is priority order, not
        ' insert order.
        d.InsertNewOutsideLayer(New OutsideLayer With {.LayerName = "O2" & t, .Priority = 2})
        d.InsertNewOutsideLayer(New OutsideLayer With {.LayerName = "O1" & t, .Priority = 1})
        d.InsertNewIncludedLayer(New IncLayer With {.LayerName = "I" & t})
        d.InsertNewExcludedeLayer(New ExcLayer With {.LayerName = "X" & t})
        d.CloseConn()
        Dim d2 As New alraLio.clsData()
        Assert.Equal({"O1" & t, "O2" & t}, d2.Entity_List_OutsideLayers.Select(Function(l) l.LayerName).ToArray)
        Assert.Equal({"X" & t}, d2.Entity_List_ExcludeLayers.Select(Function(l) l.LayerName).ToArray)
        Assert.Contains("I" & t, d2.Entity_List_IncludeLayer.Select(Function(l) l.LayerName))
        d2.CloseConn()
    End Sub

    <Fact>
    Public Sub WizardFormats_InsertRetrieveChangeAndRemove()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag()
        Assert.True(d.InsertNewWizFormat(New WizFormat With {.FormatName = "F" & t, .FormatSpec = "1,Part Name:", .MaterialFormat = False}).ReturnStatus)
        ' Retrieve returns the list's own entity, so the change on the next line reaches
        ' SaveChanges.
        Dim f As WizFormat = d.Entity_List_WizFormats.Retrieve("F" & t)
        f.FormatSpec = "2,Qty:"
        Assert.True(d.SaveChanges("test").ReturnStatus)
        d.CloseConn()
        Dim d2 As New alraLio.clsData()
        Dim list As WizFormats_List = d2.Entity_List_WizFormats
        Assert.Equal("2,Qty:", list.Retrieve("F" & t).FormatSpec)
        ' With True, the removal is also saved, so a fresh read of the list no longer finds the
        ' format.
        Assert.True(list.Remove(list.Retrieve("F" & t), True).ReturnStatus)
        Assert.Null(d2.Entity_List_WizFormats.Retrieve("F" & t))
        d2.CloseConn()
    End Sub

    <Fact>
    Public Sub Folders_AddUnderAParentAndListItsChildren()
        Dim d As New alraLio.clsData()
        Dim t As String = NewTag(), top As String = Guid.NewGuid.ToString
        ' The top folder gets an explicit GUID, so the child below can name it in SubordinateTo;
        ' "" marks the top level.
        Assert.True(d.Entity_List_FolderStructures.Add(New FolderStructure With {.FolderGUID = top, .FolderName = "T" & t, .SubordinateTo = "", .Level = 1, .CreateDate = Now.Date}, True).ReturnStatus)
        d.Entity_List_FolderStructures.Add(New FolderStructure With {.FolderName = "C" & t, .SubordinateTo = top, .Level = 2, .CreateDate = Now.Date}, True)
        d.CloseConn()
        Dim d2 As New alraLio.clsData()
        ' Only the child is under the top folder.
        Assert.Equal({"C" & t}, d2.FolderStructure_Function_GetAllSubordinateTo(top).Select(Function(x) x.FolderName).ToArray)
        ' Asking for the children of "" lists the top-level folders, and this test's top folder is
        ' among them.
        Assert.Contains(d2.FolderStructure_Function_GetAllSubordinateTo(""), Function(x) x.FolderGUID = top)
        d2.CloseConn()
    End Sub

End Class
