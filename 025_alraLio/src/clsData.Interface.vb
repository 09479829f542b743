Option Strict Off
Option Explicit On

Imports rcNewDataLayer
Imports rc_wcf_RemoteCommAPI.clsGlobalEnums

''' <summary>
''' clsData as the newer data layer (rcNewDataLayer.clsInterface). Every member works over this
''' object's own DataSet (ds) and saves through its own Save methods, so the parts written against
''' the newer layer read and write the program's one database. The dv views are left as the
''' program set them: rows are read from ds.Tables, and a save clears a view's RowFilter only for
''' the time of the save.
''' </summary>
Partial Public Class clsData

    ''' <summary>
    ''' Order in which SaveChanges sends pending changes. A table left out of this list is never
    ''' saved by SaveChanges, even when it has edits.
    ''' </summary>
    Private Shared ReadOnly SavedTables As String() = {"FolderStructures", "JobRecords", "JobDefaults", "PartRecords", "DynVars", "TagVars", _
        "Materials", "Scraps", "SystemDefaults", "OutsideLayers", "IncLayers", "ExcLayers", "WizFormats"}

#Region "Helpers"
    ''' <summary>
    ''' Skips deleted and detached rows, because reading a field of a deleted row throws. A table
    ''' missing from ds gives an empty list instead of an error, so lookups on it simply find
    ''' nothing.
    ''' </summary>
    Private Function LiveRows(ByVal psTable As String) As List(Of DataRow)
        Dim t As DataTable = ds.Tables(psTable)
        If t Is Nothing Then Return New List(Of DataRow)
        Return t.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.RowState <> DataRowState.Detached).ToList
    End Function

    ''' <summary>
    ''' Null and DBNull both become "", and other values are trimmed. For example, "  AB12 " gives
    ''' "AB12".
    ''' </summary>
    Private Shared Function Txt(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return CStr(v).Trim
    End Function

    ''' <summary>
    ''' Comparison is trimmed and ignores case, so " abc" matches "ABC ". Nothing, DBNull and "" all
    ''' match each other because each becomes "".
    ''' </summary>
    Private Shared Function Same(ByVal a As Object, ByVal b As Object) As Boolean
        Return String.Equals(Txt(a), Txt(b), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Match on one column using Same. Passing Nothing or "" therefore also returns rows whose
    ''' column is null or blank.
    ''' </summary>
    Private Function RowsWhere(ByVal psTable As String, ByVal psColumn As String, ByVal psValue As Object) As List(Of DataRow)
        Return LiveRows(psTable).Where(Function(r) Same(r(psColumn), psValue)).ToList
    End Function

    ''' <summary>
    ''' Any name not listed falls through to dvWizFormats. Callers pass only names from SavedTables,
    ''' where each name has its own case.
    ''' </summary>
    Private Function ViewOf(ByVal psTable As String) As DataView
        Select Case psTable
            Case "FolderStructures" : Return dvFolderStructures
            Case "JobRecords" : Return dvJobRecords
            Case "JobDefaults" : Return dvJobDefaults
            Case "PartRecords" : Return dvPartRecords
            Case "DynVars" : Return dvDynVars
            Case "TagVars" : Return dvTagVars
            Case "Materials" : Return dvMaterials
            Case "Scraps" : Return dvScraps
            Case "SystemDefaults" : Return dvSystemDefaults
            Case "OutsideLayers" : Return dvOutsideLayers
            Case "IncLayers" : Return dvIncLayers
            Case "ExcLayers" : Return dvExcLayers
            Case Else : Return dvWizFormats
        End Select
    End Function

    ''' <summary>Saves one table through its Save method, with the view's RowFilter cleared meanwhile.</summary>
    Private Sub SaveTable(ByVal psTable As String)
        Dim sFilter As String = ViewOf(psTable).RowFilter
        ViewOf(psTable).RowFilter = ""
        Try
            Select Case psTable
                Case "FolderStructures" : SaveFolderStructure()
                Case "JobRecords" : SaveJobRecords()
                Case "JobDefaults" : SaveJobDefaults()
                Case "PartRecords" : SavePartRecords()
                Case "DynVars" : SaveDynVars()
                Case "TagVars" : SaveTagVars()
                Case "Materials" : SaveMaterials()
                Case "Scraps" : SaveScrap()
                Case "SystemDefaults" : SaveSystemDefaults()
                Case "OutsideLayers" : SaveOutsideLayer()
                Case "IncLayers" : SaveIncLayer()
                Case "ExcLayers" : SaveExcLayer()
                Case "WizFormats"
                    SaveWizFormat()
                    ' SaveWizFormat does not reload, so a new format would stay without its FormatID;
                    ' reloaded with spGetWizFormats as SaveScrap reloads its table.
                    ds.Tables("WizFormats").Clear()
                    da.SelectCommand.CommandText = "spGetWizFormats"
                    da.SelectCommand.CommandType = CommandType.StoredProcedure
                    da.Fill(ds, "WizFormats")
            End Select
        Finally
            ' Runs even when the save throws, so the program's view keeps the filter it had before
            ' the save.
            ViewOf(psTable).RowFilter = sFilter
        End Try
    End Sub

    ''' <summary>
    ''' Only these tables get a GUID key generated on insert. Any other table returns "", so
    ''' InsertRow leaves its key to the database and returns an empty ReturnValueString.
    ''' </summary>
    Private Shared Function KeyOf(ByVal psTable As String) As String
        Select Case psTable
            Case "JobRecords" : Return "JobGUID"
            Case "PartRecords" : Return "PartGUID"
            Case "DynVars" : Return "DynGUID"
            Case "TagVars" : Return "TaggedVarGUID"
            Case "OutsideLayers" : Return "OutsideLayerGUID"
            Case "IncLayers" : Return "IncLayerGUID"
            Case "ExcLayers" : Return "ExcLayerGUID"
            Case "FolderStructures" : Return "FolderGUID"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>Adds the entity as a new row (a new GUID when its key is empty), saved with pbSave.</summary>
    Private Function InsertRow(ByVal psEntity As EntityBase, ByVal pbSave As Boolean) As clsReturnValueBase
        Dim row As DataRow = Nothing
        Try
            Dim sTable As String = TableOf(psEntity)
            Dim sKey As String = KeyOf(sTable)
            ' The key property is read and set late-bound by name, which depends on Option Strict
            ' Off. A key that is already filled in is kept, so callers can choose their own GUID.
            If sKey <> "" AndAlso Txt(CallByName(psEntity, sKey, CallType.Get)) = "" Then CallByName(psEntity, sKey, CallType.Let, Guid.NewGuid.ToString)
            row = ds.Tables(sTable).NewRow
            EntityToRow(psEntity, row)
            ds.Tables(sTable).Rows.Add(row)
            If pbSave Then SaveTable(sTable)
            ' On success the key that was used is returned, so a caller gets the newly made GUID.
            ' A table with no key in KeyOf gets "".
            Return New clsReturnValueBase With {.ReturnValueString = If(sKey = "", "", Txt(CallByName(psEntity, sKey, CallType.Get)))}
        Catch ex As Exception
            ' A row that could not be saved is taken out again, so later saves do not resend it.
            If row IsNot Nothing AndAlso row.RowState = DataRowState.Added Then row.Table.Rows.Remove(row)
            Return clsReturnValueBase.Failed(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The rows are copied to a list before deleting. Deleting an Added row removes it from the
    ''' table, which would break a live enumeration over Rows. An empty input still runs SaveTable
    ''' and reports success.
    ''' </summary>
    Private Function DeleteRows(ByVal psTable As String, ByVal psRows As IEnumerable(Of DataRow)) As clsReturnValueBase
        Try
            For Each row As DataRow In psRows.ToList
                row.Delete()
            Next
            SaveTable(psTable)
            Return New clsReturnValueBase
        Catch ex As Exception
            Return clsReturnValueBase.Failed(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty entity with ReturnStatus False and a "not found" message instead of
    ''' Nothing. Callers must check ReturnStatus rather than test for Nothing.
    ''' </summary>
    Private Function Found(Of T As {EntityBase, New})(ByVal psRow As DataRow, ByVal psWhat As String) As T
        If psRow IsNot Nothing Then Return Entity(Of T)(psRow)
        Return New T With {.ReturnStatus = False, .ReturnStatusMessage = psWhat & " not found"}
    End Function
#End Region

#Region "Settings, lists, saving"
    Public Overrides ReadOnly Property SysDef As SystemDefault
        Get
            ' The first live row is the settings row. An empty table makes the (0) index throw.
            Return Entity(Of SystemDefault)(LiveRows("SystemDefaults")(0))
        End Get
    End Property

    Public Overrides ReadOnly Property Container_DefaultJob As JobRecord
        Get
            Return Entity(Of JobRecord)(LiveRows("JobDefaults")(0))
        End Get
    End Property

    Public Overrides ReadOnly Property Entity_List_JobRecord As JobRecord_List
        Get
            Return EntityListOf(Of JobRecord, JobRecord_List)(LiveRows("JobRecords"))
        End Get
    End Property

    Public Overrides ReadOnly Property Entity_List_FolderStructures As FolderStructures_List
        Get
            Return EntityListOf(Of FolderStructure, FolderStructures_List)(LiveRows("FolderStructures"))
        End Get
    End Property

    Public Overrides ReadOnly Property Entity_List_OutsideLayers As OutsideLayers_List
        Get
            ' Sorted by the numeric value of Priority. Val of a blank gives 0, so priorities "3",
            ' "", "1" come out as "", "1", "3".
            Return EntityListOf(Of OutsideLayer, OutsideLayers_List)(LiveRows("OutsideLayers").OrderBy(Function(r) Val(Txt(r("Priority")))))
        End Get
    End Property

    Public Overrides ReadOnly Property Entity_List_IncludeLayer As IncLayer_List
        Get
            Return EntityListOf(Of IncLayer, IncLayer_List)(LiveRows("IncLayers"))
        End Get
    End Property

    Public Overrides ReadOnly Property Entity_List_ExcludeLayers As ExcLayer_List
        Get
            Return EntityListOf(Of ExcLayer, ExcLayer_List)(LiveRows("ExcLayers"))
        End Get
    End Property

    Public Overrides ReadOnly Property Entity_List_WizFormats As WizFormats_List
        Get
            Return EntityListOf(Of WizFormat, WizFormats_List)(LiveRows("WizFormats"))
        End Get
    End Property

    ''' <summary>
    ''' Entity edits are first written back into the rows, then every listed table with pending
    ''' changes is saved in SavedTables order. The first failure ends the loop, so later tables keep
    ''' their changes unsent, and the message is prefixed with psCaller.
    ''' </summary>
    Public Overrides Function SaveChanges(ByVal psCaller As String) As clsReturnValueBase
        Try
            WriteBackEntities()
            For Each sTable As String In SavedTables
                If ds.Tables(sTable) IsNot Nothing AndAlso ds.Tables(sTable).GetChanges IsNot Nothing Then SaveTable(sTable)
            Next
            Return New clsReturnValueBase
        Catch ex As Exception
            Return clsReturnValueBase.Failed(psCaller & ": " & ex.Message)
        End Try
    End Function

    Protected Overrides Function InsertEntity(ByVal psEntity As EntityBase, ByVal pbSave As Boolean) As clsReturnValueBase
        Return InsertRow(psEntity, pbSave)
    End Function

    Protected Overrides Function DeleteEntity(ByVal psEntity As EntityBase, ByVal pbSave As Boolean) As clsReturnValueBase
        Dim row As DataRow = RowOf(psEntity)
        ' Deleting a row that is missing or already deleted counts as success, so a repeated
        ' delete does nothing.
        If row Is Nothing OrElse row.RowState = DataRowState.Detached OrElse row.RowState = DataRowState.Deleted Then Return New clsReturnValueBase
        If Not pbSave Then
            ' The row is only marked deleted here. GetChanges includes deleted rows, so the next
            ' SaveChanges sends the delete.
            row.Delete()
            Return New clsReturnValueBase
        End If
        Return DeleteRows(TableOf(psEntity), {row})
    End Function
#End Region

#Region "Jobs"
    ''' <summary>
    ''' Loads the job into Container_JobRecord and its parts and dynamic variables into their lists.
    ''' The returned status comes only from the job lookup, so a missing job still yields (likely
    ''' empty) part and variable lists.
    ''' </summary>
    Public Overrides Function Job_Function_GetJobRecordAndAllChildRecords(ByVal psJobGUID As String, ByVal pbLock As Boolean) As clsReturnValueBase
        Container_JobRecord = Found(Of JobRecord)(RowsWhere("JobRecords", "JobGUID", psJobGUID).FirstOrDefault, "Job " & psJobGUID)
        Entity_List_PartRecord = EntityListOf(Of PartRecord, PartRecord_List)(RowsWhere("PartRecords", "JobGUID", psJobGUID))
        ' SortID is ordered by numeric value, so "10" comes after "9" rather than before it as
        ' text would.
        Entity_List_DynamicVariables = EntityListOf(Of DynVar, DynVar_List)(RowsWhere("DynVars", "JobGUID", psJobGUID).OrderBy(Function(r) Val(Txt(r("SortID")))))
        Return New clsReturnValueBase With {.ReturnStatus = Container_JobRecord.ReturnStatus, .ReturnStatusMessage = Container_JobRecord.ReturnStatusMessage}
    End Function

    Public Overrides Function Job_Function_GetJobRecordByGUID(ByVal psJobGUID As String) As JobRecord
        Return Found(Of JobRecord)(RowsWhere("JobRecords", "JobGUID", psJobGUID).FirstOrDefault, "Job " & psJobGUID)
    End Function

    Public Overrides Function Job_Function_GetAllJobRecordsByFolderGUID(ByVal psFolderGUID As String) As JobRecord_List
        Return EntityListOf(Of JobRecord, JobRecord_List)(RowsWhere("JobRecords", "FolderGUID", psFolderGUID))
    End Function

    Public Overrides Function Job_Function_GetJobNameFromJobGUID(ByVal psJobGUID As String) As clsReturnValueBase
        ' Only rows already loaded into ds are searched; no database query is made.
        Dim row As DataRow = RowsWhere("JobRecords", "JobGUID", psJobGUID).FirstOrDefault
        If row Is Nothing Then Return clsReturnValueBase.Failed("Job " & psJobGUID & " not found")
        Return New clsReturnValueBase With {.ReturnValueString = Txt(row("JobName"))}
    End Function

    ''' <summary>Inserts and saves the job; empty dates get today's, as AddJob gives a new job.</summary>
    Public Overrides Function Job_Function_InsertNewJobRecord(ByVal psJob As JobRecord) As clsReturnValueBase
        ' Now.Date is today at midnight, so a new job carries no time of day.
        If Not psJob.DateCreated.HasValue Then psJob.DateCreated = Now.Date
        If Not psJob.DateUpdated.HasValue Then psJob.DateUpdated = Now.Date
        Return InsertRow(psJob, True)
    End Function

    Public Overrides Function ReturnIncrementedJobName(ByVal psJobName As String, ByVal psFolder As String) As String
        Dim sName As String = psJobName
        Dim n As Integer = 0
        ' Appends _1, _2 and so on until no loaded job has that name. Matching is trimmed and
        ' ignores case. For example, with "Cab" and "Cab_1" present, "Cab" becomes "Cab_2".
        Do While RowsWhere("JobRecords", "JobName", sName).Count > 0
            n += 1
            sName = psJobName & "_" & n
        Loop
        Return sName
    End Function

#End Region

#Region "Parts and variables"
    Public Overrides Function PartRecord_Function_GetRecord(ByVal psPartGUID As String) As clsReturnValueBase
        ' Sets Container_PartRecord, or a not-found entity, and copies its status into the return
        ' value.
        Container_PartRecord = Found(Of PartRecord)(RowsWhere("PartRecords", "PartGUID", psPartGUID).FirstOrDefault, "Part " & psPartGUID)
        Return New clsReturnValueBase With {.ReturnStatus = Container_PartRecord.ReturnStatus, .ReturnStatusMessage = Container_PartRecord.ReturnStatusMessage}
    End Function

    ''' <summary>The job's parts ordered by the field (numbers as numbers), then by part number.</summary>
    Public Overrides Function PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(ByVal psJobGUID As String, ByVal psField As String) As PartRecord_List
        Dim rows As List(Of DataRow) = RowsWhere("PartRecords", "JobGUID", psJobGUID)
        If ds.Tables("PartRecords").Columns.Contains(psField) Then
            ' Numeric values sort first in ascending order. Text values get Double.MaxValue, so
            ' they follow, ordered among themselves by text, with PartNum breaking ties. For
            ' example, "10", "B", "2", "A" give 2, 10, A, B. A field that is not a column leaves
            ' table order.
            rows = rows.OrderBy(Function(r) If(IsNumeric(Txt(r(psField))), Val(Txt(r(psField))), Double.MaxValue)) _
                       .ThenBy(Function(r) Txt(r(psField)), StringComparer.OrdinalIgnoreCase).ThenBy(Function(r) Val(Txt(r("PartNum")))).ToList
        End If
        Return EntityListOf(Of PartRecord, PartRecord_List)(rows)
    End Function

    Public Overrides Function PartRecord_Function_InsertNewRecord(ByVal psPart As PartRecord) As clsReturnValueBase
        Return InsertRow(psPart, True)
    End Function

    Public Overrides Function TagVar_Functions_GetTaggedVarsByPart(ByVal psPartGUID As String) As TagVar_List
        Return EntityListOf(Of TagVar, TagVar_List)(RowsWhere("TagVars", "PartGUID", psPartGUID))
    End Function

    Public Overrides Function TagVar_Functions_InsertNewTaggedVar(ByVal psVar As TagVar) As clsReturnValueBase
        Return InsertRow(psVar, True)
    End Function

    Public Overrides Function DynVar_Functions_Insert_New_DynVar(ByVal psVar As DynVar) As clsReturnValueBase
        Return InsertRow(psVar, True)
    End Function
#End Region

#Region "Materials"
    Private Function MaterialRows(ByVal psOrder As enumMatSortOrder) As IEnumerable(Of DataRow)
        ' Rows flagged Deleted are dropped; a null Deleted counts as not deleted. Any sort value
        ' other than the two listed falls through to MatDesc ascending.
        Dim rows As IEnumerable(Of DataRow) = LiveRows("Materials").Where(Function(r) IsDBNull(r("Deleted")) OrElse Not CBool(r("Deleted")))
        Select Case psOrder
            Case enumMatSortOrder.MatDesc_Descending : Return rows.OrderByDescending(Function(r) Txt(r("MatDesc")), StringComparer.OrdinalIgnoreCase)
            Case enumMatSortOrder.MatCode_Ascending : Return rows.OrderBy(Function(r) Txt(r("MatCode")), StringComparer.OrdinalIgnoreCase)
            Case Else : Return rows.OrderBy(Function(r) Txt(r("MatDesc")), StringComparer.OrdinalIgnoreCase)
        End Select
    End Function

    Public Overrides Function Material_Function_GetEntity_Using_MaterialID(ByVal psMaterialID As Object) As Material
        ' Reads LiveRows rather than MaterialRows, so a material flagged Deleted is still found by
        ' its ID.
        Return Found(Of Material)(RowsWhere("Materials", "MaterialID", psMaterialID).FirstOrDefault, "Material " & Txt(psMaterialID))
    End Function

    Public Overrides Function Material_Function_GetEntity_Using_MatCode(ByVal psMatCode As String) As Material
        ' When several materials share a code, the first in MatDesc ascending order is returned.
        Return Found(Of Material)(MaterialRows(enumMatSortOrder.MatDesc_Ascending).FirstOrDefault(Function(r) Same(r("MatCode"), psMatCode)), "Material " & psMatCode)
    End Function

    Public Overrides Function Material_Function_GetEntity_Using_BothCodeAndDesc(ByVal psCodeOrDesc As String) As Material
        Dim rows As IEnumerable(Of DataRow) = MaterialRows(enumMatSortOrder.MatDesc_Ascending)
        ' If with two arguments returns the first one that is not Nothing, so a description match
        ' wins over a code match.
        Dim row As DataRow = If(rows.FirstOrDefault(Function(r) Same(r("MatDesc"), psCodeOrDesc)), rows.FirstOrDefault(Function(r) Same(r("MatCode"), psCodeOrDesc)))
        Return Found(Of Material)(row, "Material " & psCodeOrDesc)
    End Function

    Public Overrides Function Material_Function_DoesExist_By_MatDesc(ByVal psMatDesc As String) As Boolean
        Return MaterialRows(enumMatSortOrder.MatDesc_Ascending).Any(Function(r) Same(r("MatDesc"), psMatDesc))
    End Function

    Public Overrides Function Material_Function_DoesExist_By_Code(ByVal psMatCode As String) As Boolean
        Return MaterialRows(enumMatSortOrder.MatDesc_Ascending).Any(Function(r) Same(r("MatCode"), psMatCode))
    End Function

    Public Overrides Function Material_Function_Get_All_Materials(ByVal psOrder As enumMatSortOrder) As Material_List
        Return EntityListOf(Of Material, Material_List)(MaterialRows(psOrder))
    End Function

    Public Overrides Function Material_Function_Get_All_Materials_ShortList(ByVal psOrder As enumMatSortOrder) As Material_Short_List
        Return EntityListOf(Of Material_Short, Material_Short_List)(MaterialRows(psOrder))
    End Function

    Public Overrides Function Material_Function_Return_MatCode_from_MatDesc_Dup(ByVal psMatDesc As String) As clsReturnValueBase
        Dim row As DataRow = MaterialRows(enumMatSortOrder.MatDesc_Ascending).FirstOrDefault(Function(r) Same(r("MatDesc"), psMatDesc))
        ' The not-found result sets ReturnStatus False directly instead of going through Failed.
        If row Is Nothing Then Return New clsReturnValueBase With {.ReturnStatus = False, .ReturnStatusMessage = "Material " & psMatDesc & " not found"}
        Return New clsReturnValueBase With {.ReturnValueString = Txt(row("MatCode"))}
    End Function

    Public Overrides Function Material_Function_Return_Attribute1_from_MatDesc(ByVal psMatDesc As String) As String
        Dim rows As IEnumerable(Of DataRow) = MaterialRows(enumMatSortOrder.MatDesc_Ascending)
        ' The same lookup as Material_Function_GetEntity_Using_BothCodeAndDesc: description first,
        ' then code. No match yields "".
        Dim row As DataRow = If(rows.FirstOrDefault(Function(r) Same(r("MatDesc"), psMatDesc)), rows.FirstOrDefault(Function(r) Same(r("MatCode"), psMatDesc)))
        Return If(row Is Nothing, "", Txt(row("Attribute1")))
    End Function
#End Region

#Region "Scrap"
    Private Function ScrapOf(ByVal psMaterialID As Object, ByVal pbAlternateSizes As Boolean) As Scrap_List
        ' Rows whose StockType text is "1" are returned when pbAlternateSizes is True, and all
        ' other rows, including null StockType, when it is False.
        Return EntityListOf(Of Scrap, Scrap_List)(RowsWhere("Scraps", "MaterialID", psMaterialID).Where(Function(r) (Txt(r("StockType")) = "1") = pbAlternateSizes))
    End Function

    Public Overrides Function GetAllScrapList() As Scrap_List
        Return EntityListOf(Of Scrap, Scrap_List)(LiveRows("Scraps"))
    End Function

    Public Overrides Function GetAllScrapByMaterialID(ByVal psMaterialID As Object) As Scrap_List
        Return ScrapOf(psMaterialID, False)
    End Function

    Public Overrides Function GetAllScrapByMaterialID_ForJobRun(ByVal psMaterialID As Object) As Scrap_List
        Return ScrapOf(psMaterialID, False)
    End Function

    Public Overrides Function GetAllAlternateSizeByMaterialID(ByVal psMaterialID As Object) As Scrap_List
        Return ScrapOf(psMaterialID, True)
    End Function

    Public Overrides Function UpdateScrap(ByVal psScrap As Scrap) As clsReturnValueBase
        Try
            ' The scrap's values are copied into its row, then the whole Scraps table is saved, so
            ' any other pending Scraps changes are sent too.
            WriteBackEntity(psScrap)
            SaveTable("Scraps")
            Return New clsReturnValueBase
        Catch ex As Exception
            Return clsReturnValueBase.Failed(ex.Message)
        End Try
    End Function

    ''' <summary>The Scraps table has no lock column, so there is nothing to mark.</summary>
    Public Overrides Function LockAllScrapByMaterialID(ByVal psMaterialID As Object) As clsReturnValueBase
        Return New clsReturnValueBase
    End Function

    ''' <summary>The Scraps table keeps no location, so every piece of the material goes.</summary>
    Public Overrides Function DeleteScrapByMatID(ByVal psMaterialID As Object, ByVal psLocation As Integer) As clsReturnValueBase
        Return DeleteRows("Scraps", RowsWhere("Scraps", "MaterialID", psMaterialID))
    End Function

    Public Overrides Function InsertNewScrapData(ByVal psScrap As Scrap) As clsReturnValueBase
        Return InsertRow(psScrap, True)
    End Function
#End Region

#Region "Layers, wizard formats, folders"
    Public Overrides Function DeleteOutsideLayerList() As clsReturnValueBase
        ' Every live outside layer is deleted and saved in one call. An empty table still counts
        ' as success.
        Return DeleteRows("OutsideLayers", LiveRows("OutsideLayers"))
    End Function

    Public Overrides Function InsertNewOutsideLayer(ByVal psLayer As OutsideLayer) As clsReturnValueBase
        Return InsertRow(psLayer, True)
    End Function

    Public Overrides Function InsertNewIncludedLayer(ByVal psLayer As IncLayer) As clsReturnValueBase
        Return InsertRow(psLayer, True)
    End Function

    Public Overrides Function DeleteExcludedLayerList() As clsReturnValueBase
        Return DeleteRows("ExcLayers", LiveRows("ExcLayers"))
    End Function

    Public Overrides Function InsertNewExcludedeLayer(ByVal psLayer As ExcLayer) As clsReturnValueBase
        Return InsertRow(psLayer, True)
    End Function

    Public Overrides Function InsertNewWizFormat(ByVal psFormat As WizFormat) As clsReturnValueBase
        Return InsertRow(psFormat, True)
    End Function

    Public Overrides Function FolderStructure_Function_GetAllSubordinateTo(ByVal psFolderGUID As String) As FolderStructures_List
        ' Returns direct children only, not deeper levels. An empty GUID matches folders whose
        ' SubordinateTo is blank or null, such as the BatchJobs folder the constructor creates.
        Return EntityListOf(Of FolderStructure, FolderStructures_List)(RowsWhere("FolderStructures", "SubordinateTo", psFolderGUID))
    End Function
#End Region

End Class
