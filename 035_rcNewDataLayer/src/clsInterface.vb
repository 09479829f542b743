Imports System.Reflection
Imports rc_wcf_RemoteCommAPI.clsGlobalEnums

''' <summary>
''' The data layer the newer parts are written against. The program's data object
''' (alraLio.clsData) inherits it and implements each member over its own DataSet and Save
''' methods, so there is one data object and one database. Entities handed out are kept per row;
''' what a caller changes in them goes back to the rows at SaveChanges or at an Update/Insert call.
''' </summary>
Public MustInherit Class clsInterface

    Private ReadOnly RowEntities As New Dictionary(Of Tuple(Of DataRow, Type), EntityBase)

    Protected Sub New()
        ' Settings kept in SystemDefaults (queues, working folder) are read from this data layer.
        rc_wcf_RemoteCommAPI.clsSettings.SystemDefaultReader = Function(psName As String) CallByName(SysDef, psName, CallType.Get)
    End Sub

#Region "State of the loaded job"
    ''' <summary>The job loaded by Job_Function_GetJobRecordAndAllChildRecords.</summary>
    Public Property Container_JobRecord As JobRecord
    ''' <summary>The part loaded by PartRecord_Function_GetRecord.</summary>
    Public Property Container_PartRecord As PartRecord
    ''' <summary>The parts of the loaded job.</summary>
    Public Property Entity_List_PartRecord As PartRecord_List
    ''' <summary>The dynamic variables of the loaded job.</summary>
    Public Property Entity_List_DynamicVariables As DynVar_List
#End Region

#Region "Settings, lists"
    Public MustOverride ReadOnly Property SysDef As SystemDefault
    Public MustOverride ReadOnly Property Container_DefaultJob As JobRecord
    Public MustOverride ReadOnly Property Entity_List_JobRecord As JobRecord_List
    Public MustOverride ReadOnly Property Entity_List_FolderStructures As FolderStructures_List
    Public MustOverride ReadOnly Property Entity_List_OutsideLayers As OutsideLayers_List
    Public MustOverride ReadOnly Property Entity_List_IncludeLayer As IncLayer_List
    Public MustOverride ReadOnly Property Entity_List_ExcludeLayers As ExcLayer_List
    Public MustOverride ReadOnly Property Entity_List_WizFormats As WizFormats_List
    ''' <summary>Writes back changed entities and saves every changed table.</summary>
    Public MustOverride Function SaveChanges(ByVal psCaller As String) As clsReturnValueBase
#End Region

#Region "Jobs"
    Public MustOverride Function Job_Function_GetJobRecordAndAllChildRecords(ByVal psJobGUID As String, ByVal pbLock As Boolean) As clsReturnValueBase
    Public MustOverride Function Job_Function_GetJobRecordByGUID(ByVal psJobGUID As String) As JobRecord
    Public MustOverride Function Job_Function_GetAllJobRecordsByFolderGUID(ByVal psFolderGUID As String) As JobRecord_List
    Public MustOverride Function Job_Function_GetJobNameFromJobGUID(ByVal psJobGUID As String) As clsReturnValueBase
    Public MustOverride Function Job_Function_InsertNewJobRecord(ByVal psJob As JobRecord) As clsReturnValueBase
    ''' <summary>The name, or the name with "_n" added when a job already has it.</summary>
    Public MustOverride Function ReturnIncrementedJobName(ByVal psJobName As String, ByVal psFolder As String) As String

    ''' <summary>
    ''' Loads the job and its parts (as Job_Function_GetJobRecordAndAllChildRecords);
    ''' ReturnValueBoolean tells whether one of the parts is an assembly.
    ''' </summary>
    Public Function DoesJobHaveAssembly(ByVal psJobGUID As String) As clsReturnValueBase
        Dim rv As clsReturnValueBase = Job_Function_GetJobRecordAndAllChildRecords(psJobGUID, False)
        rv.ReturnValueBoolean = Entity_List_PartRecord.Any(Function(p) p.IsAssembly.GetValueOrDefault)
        Return rv
    End Function

    ''' <summary>The job of that name in the folder; an empty JobGUID when there is none.</summary>
    Public Function GetjobGUIDFromFolderGUID(ByVal psFolderGUID As String, ByVal psJobName As String) As JobRecord
        Dim found As JobRecord = Job_Function_GetAllJobRecordsByFolderGUID(psFolderGUID) _
            .FirstOrDefault(Function(j) Not IsDBNull(j.JobName) AndAlso CStr(j.JobName) = psJobName)
        If found IsNot Nothing Then Return found
        Return New JobRecord With {.JobGUID = "", .ReturnStatus = False, .ReturnStatusMessage = "Job not found"}
    End Function
#End Region

#Region "Parts and variables"
    Public MustOverride Function PartRecord_Function_GetRecord(ByVal psPartGUID As String) As clsReturnValueBase
    Public MustOverride Function PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(ByVal psJobGUID As String, ByVal psField As String) As PartRecord_List
    Public MustOverride Function PartRecord_Function_InsertNewRecord(ByVal psPart As PartRecord) As clsReturnValueBase
    Public MustOverride Function TagVar_Functions_GetTaggedVarsByPart(ByVal psPartGUID As String) As TagVar_List
    Public MustOverride Function TagVar_Functions_InsertNewTaggedVar(ByVal psVar As TagVar) As clsReturnValueBase
    Public MustOverride Function DynVar_Functions_Insert_New_DynVar(ByVal psVar As DynVar) As clsReturnValueBase
#End Region

#Region "Materials"
    Public MustOverride Function Material_Function_GetEntity_Using_MaterialID(ByVal psMaterialID As Object) As Material
    Public MustOverride Function Material_Function_GetEntity_Using_MatCode(ByVal psMatCode As String) As Material
    Public MustOverride Function Material_Function_GetEntity_Using_BothCodeAndDesc(ByVal psCodeOrDesc As String) As Material
    Public MustOverride Function Material_Function_DoesExist_By_MatDesc(ByVal psMatDesc As String) As Boolean
    Public MustOverride Function Material_Function_DoesExist_By_Code(ByVal psMatCode As String) As Boolean
    Public MustOverride Function Material_Function_Get_All_Materials(ByVal psOrder As enumMatSortOrder) As Material_List
    Public MustOverride Function Material_Function_Get_All_Materials_ShortList(ByVal psOrder As enumMatSortOrder) As Material_Short_List
    ''' <summary>ReturnValueString is the code of the (first) material with that description.</summary>
    Public MustOverride Function Material_Function_Return_MatCode_from_MatDesc_Dup(ByVal psMatDesc As String) As clsReturnValueBase
    ''' <summary>Attribute1 of the material with that description (or code).</summary>
    Public MustOverride Function Material_Function_Return_Attribute1_from_MatDesc(ByVal psMatDesc As String) As String
#End Region

#Region "Scrap"
    Public MustOverride Function GetAllScrapList() As Scrap_List
    ''' <summary>Scrap pieces of the material (StockType other than "1").</summary>
    Public MustOverride Function GetAllScrapByMaterialID(ByVal psMaterialID As Object) As Scrap_List
    Public MustOverride Function GetAllScrapByMaterialID_ForJobRun(ByVal psMaterialID As Object) As Scrap_List
    ''' <summary>Alternate sheet sizes of the material (StockType "1").</summary>
    Public MustOverride Function GetAllAlternateSizeByMaterialID(ByVal psMaterialID As Object) As Scrap_List
    Public MustOverride Function UpdateScrap(ByVal psScrap As Scrap) As clsReturnValueBase
    Public MustOverride Function LockAllScrapByMaterialID(ByVal psMaterialID As Object) As clsReturnValueBase
    Public MustOverride Function DeleteScrapByMatID(ByVal psMaterialID As Object, ByVal psLocation As Integer) As clsReturnValueBase
    Public MustOverride Function InsertNewScrapData(ByVal psScrap As Scrap) As clsReturnValueBase
#End Region

#Region "Layers, wizard formats, folders"
    Public MustOverride Function DeleteOutsideLayerList() As clsReturnValueBase
    Public MustOverride Function InsertNewOutsideLayer(ByVal psLayer As OutsideLayer) As clsReturnValueBase
    Public MustOverride Function InsertNewIncludedLayer(ByVal psLayer As IncLayer) As clsReturnValueBase
    Public MustOverride Function DeleteExcludedLayerList() As clsReturnValueBase
    Public MustOverride Function InsertNewExcludedeLayer(ByVal psLayer As ExcLayer) As clsReturnValueBase
    Public MustOverride Function InsertNewWizFormat(ByVal psFormat As WizFormat) As clsReturnValueBase
    ''' <summary>The folders directly under the folder ("" for the top level).</summary>
    Public MustOverride Function FolderStructure_Function_GetAllSubordinateTo(ByVal psFolderGUID As String) As FolderStructures_List
    ''' <summary>Inserts an entity added to a list of this data layer.</summary>
    Protected Friend MustOverride Function InsertEntity(ByVal psEntity As EntityBase, ByVal pbSave As Boolean) As clsReturnValueBase
    ''' <summary>Deletes an entity removed from a list of this data layer.</summary>
    Protected Friend MustOverride Function DeleteEntity(ByVal psEntity As EntityBase, ByVal pbSave As Boolean) As clsReturnValueBase
#End Region

#Region "Row to entity, for the implementation"
    ''' <summary>
    ''' The entity of a row: the same object each time, with the fields the caller has not changed
    ''' refreshed from the row.
    ''' </summary>
    Protected Function Entity(Of T As {EntityBase, New})(ByVal psRow As DataRow) As T
        Dim key As Tuple(Of DataRow, Type) = Tuple.Create(psRow, GetType(T))
        Dim e As EntityBase = Nothing
        Dim isNew As Boolean = Not RowEntities.TryGetValue(key, e)
        If isNew Then
            e = New T
            e.Row = psRow
            RowEntities(key) = e
        End If
        For Each p As PropertyInfo In EntityBase.Fields(GetType(T))
            If Not psRow.Table.Columns.Contains(p.Name) Then Continue For
            Dim v As Object = EntityBase.ToFieldType(psRow(p.Name), p.PropertyType)
            If isNew OrElse SameValue(p.GetValue(e), e.Original(p.Name)) Then
                p.SetValue(e, v)
                e.Original(p.Name) = v
            End If
        Next
        Return DirectCast(e, T)
    End Function

    ''' <summary>A list of the entities of the rows (deleted rows left out), tied to this data layer.</summary>
    Protected Function EntityListOf(Of T As {EntityBase, New}, L As {EntityList(Of T), New})(ByVal psRows As IEnumerable(Of DataRow)) As L
        Dim list As New L
        list.Owner = Me
        For Each row As DataRow In psRows
            If row.RowState <> DataRowState.Deleted AndAlso row.RowState <> DataRowState.Detached Then list.Add(Entity(Of T)(row))
        Next
        Return list
    End Function

    ''' <summary>Copies the entity's fields into a (new) row and ties the entity to it.</summary>
    Protected Sub EntityToRow(ByVal psEntity As EntityBase, ByVal psRow As DataRow)
        For Each p As PropertyInfo In EntityBase.Fields(psEntity.GetType)
            If Not psRow.Table.Columns.Contains(p.Name) Then Continue For
            Dim v As Object = p.GetValue(psEntity)
            If Not (psRow.Table.Columns(p.Name).AutoIncrement AndAlso (v Is Nothing OrElse IsDBNull(v))) Then psRow(p.Name) = If(v, DBNull.Value)
            psEntity.Original(p.Name) = v
        Next
        psEntity.Row = psRow
        RowEntities(Tuple.Create(psRow, psEntity.GetType)) = psEntity
    End Sub

    ''' <summary>Writes the fields callers changed into their rows. Returns the names of the tables touched.</summary>
    Protected Function WriteBackEntities() As List(Of String)
        Dim touched As New List(Of String)
        For Each key As Tuple(Of DataRow, Type) In RowEntities.Keys.ToList
            Dim row As DataRow = key.Item1
            If row.RowState = DataRowState.Detached OrElse row.RowState = DataRowState.Deleted Then
                RowEntities.Remove(key)
                Continue For
            End If
            Dim e As EntityBase = RowEntities(key)
            For Each p As PropertyInfo In EntityBase.Fields(key.Item2)
                If Not row.Table.Columns.Contains(p.Name) Then Continue For
                Dim v As Object = p.GetValue(e)
                If Not SameValue(v, e.Original(p.Name)) Then
                    row(p.Name) = If(v, DBNull.Value)
                    e.Original(p.Name) = v
                    If Not touched.Contains(row.Table.TableName) Then touched.Add(row.Table.TableName)
                End If
            Next
        Next
        Return touched
    End Function

    ''' <summary>Writes one entity's changed fields into its row.</summary>
    Protected Sub WriteBackEntity(ByVal psEntity As EntityBase)
        If psEntity.Row Is Nothing OrElse psEntity.Row.RowState = DataRowState.Detached OrElse psEntity.Row.RowState = DataRowState.Deleted Then Exit Sub
        For Each p As PropertyInfo In EntityBase.Fields(psEntity.GetType)
            If Not psEntity.Row.Table.Columns.Contains(p.Name) Then Continue For
            Dim v As Object = p.GetValue(psEntity)
            If Not SameValue(v, psEntity.Original(p.Name)) Then
                psEntity.Row(p.Name) = If(v, DBNull.Value)
                psEntity.Original(p.Name) = v
            End If
        Next
    End Sub

    ''' <summary>The table of the program's DataSet an entity belongs to.</summary>
    Protected Shared Function TableOf(ByVal psEntity As EntityBase) As String
        Return psEntity.TableName
    End Function

    ''' <summary>The row an entity was read from or inserted as (Nothing for a new entity).</summary>
    Protected Shared Function RowOf(ByVal psEntity As EntityBase) As DataRow
        Return psEntity.Row
    End Function

    Private Shared Function SameValue(ByVal a As Object, ByVal b As Object) As Boolean
        If a Is Nothing OrElse IsDBNull(a) Then Return b Is Nothing OrElse IsDBNull(b)
        If b Is Nothing OrElse IsDBNull(b) Then Return False
        Return a.Equals(b) OrElse a.ToString = b.ToString
    End Function
#End Region

End Class
