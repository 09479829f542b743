' Generates the input files for a job run from the records held by a shared rcNewDataLayer
' interface: PRN part lines, a material list, KNO and DYN files, the clsGenZALNENIXPref and
' startup files, scrap files and an IX layer list, after clearing the in-queue and static queue
' folders. GenerateSingleJobRun (whole job) and TouchAndCut (one part) are the entry points; both
' reset the counters and bsGlobal.MatList and then call the writers in a fixed order. WriteJobPRN
' writes the master job through WritePRNLines, which queues assembly parts in AssemblyList;
' WriteJobPRN then drains that queue and writes a numbered PRN, KNO and DYN set for each child
' assembly. WritePRNLines collects material descriptions in bsGlobal.MatList, and
' WriteMaterialList exports only those unless all materials are exported, so material export must
' follow PRN writing. InitClass must run first to attach the data interface and create the
' generator objects.
Option Explicit On

Imports rcNewDataLayer.clsInterface
Imports rcNewDataLayer.CNAlert
Imports rcNewDataLayer.TagVar
Imports rcNewDataLayer.TagVar_List
Imports rcNewDataLayer.PartRecord
Imports rcNewDataLayer.CNAlert_List
Imports rcNewDataLayer.Machines_List
Imports rcNewDataLayer.PartVar
Imports rcNewDataLayer.Database
Imports rcNewDataLayer.JobRecord
Imports rcNewDataLayer.JobRecord_List
Imports rcNewDataLayer.PartRecord_List
Imports rcNewDataLayer.Material_List
Imports rcNewDataLayer.Material
Imports rcNewDataLayer.PartVar_List
Imports rcNewDataLayer.Scrap_List

Imports rc_wcf_RemoteCommAPI.RCIM_Shared_Datatypes

Imports System.Reflection.MethodBase
Imports System.Reflection
Imports System.IO

''' <summary>
''' Exposes the class to COM under the ProgId clsMain_NET.clsMain, so COM clients can create it by
''' that name. InitClass must still be called on the new instance before any writer method, because
''' Data and every generator field start out as Nothing.
''' </summary>
<System.Runtime.InteropServices.ProgIdAttribute("clsMain_NET.clsMain")> _
Public Class clsMain
    Const FILE_NAME As String = "clsMain.vb"

    ''' <summary>
    ''' Shared data-layer interface set by InitClass. Its containers (Container_JobRecord,
    ''' Container_PartRecord, Entity_List_PartRecord) are shared state that most calls here reload,
    ''' so the job or part they hold depends on the last fetch made. Several methods below rely on
    ''' that order of fetches.
    ''' </summary>
    Private Data As rcNewDataLayer.clsInterface

    Private rcd_scrap As New rcNewDataLayer.Scrap

    Private GenDYN As clsGenDYN
    ''' <summary>
    ''' Declared WithEvents so the WriteAnestARG and WriteAnestSet events raised by the KNO
    ''' generator reach the handlers at the end of this class, which forward WriteAnestARG to this
    ''' class's own subscribers.
    ''' </summary>
    Private WithEvents GenKNO As clsGenKNO
    Private GenZALNENIXPref As clsGenZALNENIXPref
    Private GenZALNENIXStartup As clsGenZALNENIXStartup
    Private GenMaterialList As clsGenMaterialList
    Private GenPRN As clsGenPRN
    Private GenBatch As clsGenBatch
    Private GenScrapFile As clsGenScrapFile
    Private GenRestOfIt As clsGenRestOfIt
    Private GenIXLayer As clsGenIXLayerList

    Private sDefaultAnestLoc As String
    ''' <summary>
    ''' Work queue of child assemblies. WritePRNLines adds an entry for each assembly part it meets,
    ''' and WriteJobPRN takes entries from the front one at a time, so assemblies found while a
    ''' child is being written are also handled before WriteJobPRN returns.
    ''' </summary>
    Private AssemblyList As clsAssemblies
    ''' <summary>
    ''' Running suffix for the PRE value of assembly parts. It is reset to 1 by GenerateSingleJobRun
    ''' and TouchAndCut and goes up once per part written in assembly mode, so numbering continues
    ''' across every assembly in one run.
    ''' </summary>
    Private nPartNum As Short
    ''' <summary>
    ''' Number appended to child assembly file names (JobName &amp; nPRNNumber for the KNO and DYN
    ''' files). It is reset to 1 at the start of each run and goes up only after a child assembly's
    ''' PRN name came back non-empty.
    ''' </summary>
    Private nPRNNumber As Short

    Private bJobShapeDoneOn As Boolean
    ''' <summary>
    ''' Folder of the master job's shape-done files: the system ShapeDoneFolder plus the primary
    ''' drawing name run through StripExt. WriteJobPRN builds it before any part lines are written.
    ''' </summary>
    Private sShapeDoneFolder As String
    ''' <summary>
    ''' Shape-done records supplied by GenerateSingleJobRun. GetShapeDoneStatus scans them to fill
    ''' the completion status on each part line.
    ''' </summary>
    Public ShapeDoneFileList As clsShapeDoneFiles

    ''' <summary>
    ''' Labels 1 to 8 of the master job. WriteJobPRN captures them before any child assembly is
    ''' loaded, so WritePRNLines can still apply them while the job container holds a child
    ''' assembly.
    ''' </summary>
    Private sMasterlabel1 As String
    Private sMasterlabel2 As String
    Private sMasterlabel3 As String
    Private sMasterlabel4 As String
    Private sMasterlabel5 As String
    Private sMasterlabel6 As String
    Private sMasterlabel7 As String
    Private sMasterlabel8 As String
    ''' <summary>
    ''' Master job's AssemblyLabelsInheritSetting, stored as 0 when null. It is passed to
    ''' WritePRNLines to decide whether master labels or part labels take priority for parts inside
    ''' assemblies.
    ''' </summary>
    Private nLabelAssemUsageSetting As Integer


    ''' <summary>
    ''' Part list the class returns from GenerateSingleJobRun, cleared at the start of each run.
    ''' WriteJobPRN and WritePRNLines build their own local lists of the same name, and those local
    ''' lists hide this field inside them.
    ''' </summary>
    Private lstPartsList As New List(Of PartList)

    ''' <summary>
    ''' Writes the master job's PRN lines, then one PRN, KNO and DYN set for each child assembly,
    ''' and returns the PartList entries of all of them. Master labels and the inheritance setting
    ''' are read from the job container as it stands on entry, before LocateAndLoadJobRecord runs,
    ''' and are kept in fields for WritePRNLines. A non-empty psPartGUID limits the master pass to
    ''' that single part; child assemblies are always written in full.
    ''' </summary>
    Public Function WriteJobPRN(ByVal psJobGUID As String, _
                                ByRef psIsAssembly As Boolean, _
                                Optional ByRef psPartGUID As String = "") As List(Of PartList)

        Dim lstPartsList As New List(Of PartList)

        Dim sTemp As String
        Dim sChildAssemblyGUID As String
        Dim bIsAssembly As Boolean

        Dim sDefaultShapeDoneFolder As String
        Dim sDOTPRime As String

        ' Shape-done root from the system defaults, trimmed. It is joined below with the primary
        ' drawing name, for example root C:\SD and drawing Cab give C:\SD\Cab.
        sDefaultShapeDoneFolder = bsGlobal.objCommonSettings.CheckNull(Data.SysDef.ShapeDoneFolder, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString).trim
        sMasterlabel1 = Data.Container_JobRecord.LabelInfo1
        sMasterlabel2 = Data.Container_JobRecord.LabelInfo2
        sMasterlabel3 = Data.Container_JobRecord.LabelInfo3
        sMasterlabel4 = Data.Container_JobRecord.LabelInfo4
        sMasterlabel5 = Data.Container_JobRecord.LabelInfo5
        sMasterlabel6 = Data.Container_JobRecord.LabelInfo6
        sMasterlabel7 = Data.Container_JobRecord.LabelInfo7
        sMasterlabel8 = Data.Container_JobRecord.LabelInfo8
        ' A null inherit setting becomes 0, which selects master-first label inheritance in
        ' WritePRNLines.
        nLabelAssemUsageSetting = bsGlobal.objCommonSettings.CheckNull(Data.Container_JobRecord.AssemblyLabelsInheritSetting, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt, 0)

        sDOTPRime = Data.Container_JobRecord.PrimaryDrawing.Trim
        sDOTPRime = bsGlobal.objCommonSettings.StripExt(sDOTPRime)

        sShapeDoneFolder = sDefaultShapeDoneFolder + "\" + sDOTPRime

        ' Returns the PRN name for the master job; True marks the master pass. An empty result
        ' means the master gets no part lines, and only CloseOutputFile runs before the child
        ' assemblies are handled.
        sTemp = GenPRN.LocateAndLoadJobRecord(psJobGUID, psIsAssembly, nPRNNumber, True)
        bJobShapeDoneOn = Data.Container_JobRecord.ShapeDone

        Try

            If Len(sTemp) > 0 Then
                ' A clsAssembly with the placeholder GUID "XX" stands for the master.
                ' WritePRNLines does not apply its assembly label override to it, because IsMaster
                ' is True.
                Dim NA As New clsAssembly
                NA.AssemblyGUID = "XX"
                ' bIsAssembly is the local variable, which holds False here. As a result, every
                ' master part takes its drawing, post and DOIT files from its own part record.
                lstPartsList = WritePRNLines(psJobGUID, bIsAssembly, sTemp, NA, True, nLabelAssemUsageSetting, psPartGUID)
                ' The output is closed on both branches, so the master output is finished before
                ' the first child assembly is loaded.
                GenPRN.CloseOutputFile()
            Else
                GenPRN.CloseOutputFile()
            End If

            Dim sAssemblyJobName As String
            ' The master job's GUID is passed into each child pass, so WritePRNLines can read the
            ' master's AssemblyUseMasterSettings.
            sAssemblyJobName = psJobGUID
            ' Breadth-first drain of the one-based AssemblyList. The loop always works on item 1
            ' and removes it at the end of each pass, whether or not a PRN name came back, and it
            ' ends once nothing new has been queued. Example: a master with assemblies A and B,
            ' where A holds C, processes A, B, then C, with nPRNNumber 1, 2, 3 if each one
            ' produces a file.
            Do While AssemblyList.Count > 0
                sChildAssemblyGUID = AssemblyList.Item(1).AssemblyGUID
                ' False marks a child pass. An empty PRN name skips the child completely: no
                ' lines, no KNO or DYN file, and no nPRNNumber increment.
                sTemp = GenPRN.LocateAndLoadJobRecord(sChildAssemblyGUID, psIsAssembly, nPRNNumber, False)

                If Len(sTemp) > 0 Then

                    ' Child lines are added to the master's list. The queued assembly entry,
                    ' passed as psAssembly, supplies the assembly labels used for label
                    ' inheritance.
                    lstPartsList.AddRange(WritePRNLines(AssemblyList.Item(1).AssemblyGUID, psIsAssembly, sTemp, AssemblyList.Item(1), False, nLabelAssemUsageSetting, , sAssemblyJobName))

                    GenPRN.CloseOutputFile()
                    ' KNO and DYN are written after the child's PRN output is closed and before
                    ' nPRNNumber advances, so both use the current number. For example, child job
                    ' Cab with nPRNNumber 2 gives Cab2.kno and Cab2.dyn when psIsAssembly is True.
                    WriteKNO(AssemblyList.Item(1).AssemblyGUID, psIsAssembly)
                    WriteDynVars(AssemblyList.Item(1).AssemblyGUID, psIsAssembly)

                    nPRNNumber = CShort(nPRNNumber + 1)
                End If
                AssemblyList.Remove(1)
            Loop
        Catch ex As Exception
            ' Any failure closes the current output before rethrowing, so no file stays open.
            ' GenerateSingleJobRun catches and logs the rethrown exception, while TouchAndCut lets
            ' it reach its own caller.
            GenPRN.CloseOutputFile()
            Throw
        End Try

        Return lstPartsList

    End Function
    '#################################################################################################################################
    Public Function WriteKNO(ByVal psJobGUID As String, ByVal psIsAssembly As Boolean) As Boolean

        Data.Job_Function_GetJobRecordAndAllChildRecords(psJobGUID, False)

        Dim sKNOName As String
        If psIsAssembly Then
            sKNOName = Data.Container_JobRecord.JobName & nPRNNumber
        Else
            sKNOName = Data.Container_JobRecord.JobName
        End If

        Try
            GenKNO.OpenOutputFile(bsGlobal.objCommonSettings.sDefaultInQueue + "\" + sKNOName + ".kno")
            GenKNO.WriteData(psJobGUID)
        Catch ex As Exception
            Throw
        Finally
            GenKNO.CloseOutputFile()
        End Try

    End Function
    '#################################################################################################################################
    Public Function WriteZALNENIXPrefs() As Boolean

        Try
            GenZALNENIXPref.OpenOutputFile(bsGlobal.objCommonSettings.sDefaultInQueue + "\_m2cpreferences.dat")
            GenZALNENIXPref.WriteData()
        Catch ex As Exception
            Throw
        Finally
            GenZALNENIXPref.CloseOutputFile()
        End Try

    End Function
    '#################################################################################################################################
    Public Function WriteZALNENIXStartup(ByVal psJobGUID As String) As Boolean

        Try
            Dim R As JobRecord
            R = Data.Job_Function_GetJobRecordByGUID(psJobGUID)
            GenZALNENIXStartup.OpenZALNENIXStartUp()
            GenZALNENIXStartup.WriteZALNENIXStartup(R.JobName & ".prn")
        Catch ex As Exception
            Throw
        Finally
            GenZALNENIXStartup.CloseOutputFile()
        End Try

    End Function
    '#################################################################################################################################
    Public Function WriteIXLayerList() As Boolean

        Try
            GenIXLayer.OpenOutputFile(bsGlobal.objCommonSettings.sDefaultInQueue & "\" & "IXLayerList.dat")
            GenIXLayer.WriteData()
        Catch ex As Exception
            Throw
        Finally
            GenIXLayer.CloseOutputFile()
        End Try

    End Function
    '#################################################################################################################################
    Public Function WriteMaterialList() As Boolean

        Dim R As Material_List
        Dim i As Integer

        ' Materials come back sorted by description in ascending order, which sets the order of
        ' lines in the material list.
        R = Data.Material_Function_Get_All_Materials(rc_wcf_RemoteCommAPI.clsGlobalEnums.enumMatSortOrder.MatDesc_Ascending)
        Dim IsAScrapPart As Boolean = False

        Dim bWriteMaterialRecord As Boolean
        Dim cut_scrapexists As Boolean

        GenMaterialList.OpenMaterialList()

        Try
            With R
                ' Pending changes are saved under this method's name before the loop. The second
                ' save after the loop follows the StockType and UseScrap values assigned inside
                ' it.
                Data.SaveChanges(System.Reflection.MethodBase.GetCurrentMethod().Name)
                For i = 0 To R.Count - 1
                    With R.Item(i)
                        ' A null UseScrap is stored back on the record as False, so the test below
                        ' compares a Boolean.
                        If IsDBNull(R.Item(i).UseScrap) Then R.Item(i).UseScrap = False
                        cut_scrapexists = False
                        ' cut_scrapexists ends True when UseScrap is set, or when the material has
                        ' at least one alternate-size record. Scrap/residual records alone never
                        ' set it; they only get a missing StockType filled in.
                        If R.Item(i).UseScrap = True Then
                            cut_scrapexists = True
                        Else
                            'Figure out whether scrap exists for this material by looking into scrap/residual and /alternate sizes
                            Dim L1 As Scrap_List
                            Dim R1 As Scrap
                            L1 = Data.GetAllScrapByMaterialID(R.Item(i).MaterialID)
                            For Each R1 In L1
                                ' A scrap record with no StockType is given "0" and written back
                                ' through UpdateScrap. A failed update is shown in a message box,
                                ' and the loop continues with the next record.
                                If IsDBNull(R1.StockType) Then
                                    R1.StockType = "0"
                                    Dim clsrv As clsReturnValueBase
                                    clsrv = Data.UpdateScrap(R1)
                                    If Not clsrv.ReturnStatus Then MsgBox(clsrv.ReturnStatusMessage)
                                End If
                            Next
                            Dim L2 As Scrap_List
                            Dim R2 As Scrap
                            L2 = Data.GetAllAlternateSizeByMaterialID(R.Item(i).MaterialID)
                            For Each R2 In L2
                                ' Alternate-size records get StockType "1" when it is missing, and
                                ' each one marks scrap as present. For example, a single alternate
                                ' size is enough to turn the scrap-exists switch in the material
                                ' line to ON.
                                If IsDBNull(R2.StockType) Then
                                    R2.StockType = "1"
                                    Dim clsrv As clsReturnValueBase
                                    clsrv = Data.UpdateScrap(R2)
                                    If Not clsrv.ReturnStatus Then MsgBox(clsrv.ReturnStatusMessage)
                                End If
                                cut_scrapexists = True
                            Next

                        End If

                        bWriteMaterialRecord = False

                        ' With ExportAllMaterialDuringJobRun False, only materials used by parts
                        ' in this run are written, matched on trimmed description against
                        ' bsGlobal.MatList. A description that differs only by surrounding spaces
                        ' still matches. With the setting True, every material is written.
                        If bsGlobal.objCommonSettings.ExportAllMaterialDuringJobRun = False Then
                            For Each MatDescriptionForList As String In bsGlobal.MatList
                                If MatDescriptionForList.Trim = bsGlobal.objCommonSettings.CheckNull(.MatDesc, _
                                     rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString).ToString.Trim Then

                                    bWriteMaterialRecord = True
                                End If
                            Next
                        Else
                            bWriteMaterialRecord = True
                        End If


                        If bWriteMaterialRecord Then
                            Dim bInvToDiff As Boolean = False
                            ' The inventory-to-different-material switch is ON when either
                            ' InventoryToDiffMat or InventoryScrap is True.
                            If R.Item(i).InventoryToDiffMat = True Or R.Item(i).InventoryScrap = True Then
                                bInvToDiff = True
                            End If
                            ' The argument order is the generator's material line layout. Drop-off
                            ' is the material's MinDropOff only when CutScrap is True, otherwise
                            ' 99999. Null numeric columns fall back to fixed defaults: a null Cost
                            ' writes 0.00, a null JobsPerCart 100, a null Priority 11 and a null
                            ' Qty 999. Boolean settings are written as ON/OFF or 1/0.
                            IsAScrapPart = GenMaterialList.WriteMaterialLine(R.Item(i).MatCode.Trim, _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).MatDesc, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).YDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).XDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Rotation, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Thickness, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).BridgeWidth, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).LEdgeAllowance, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(R.Item(i).CutScrap = True, bsGlobal.objCommonSettings.CheckNull(R.Item(i).MinDropOff, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), "99999"), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).REdgeAllowance, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).TEdgeAllowance, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).BEdgeAllowance, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         "", _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).MaterialHandlingCode, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Attribute1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Attribute2, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Attribute3, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Attribute4, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).Attribute5, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(bsGlobal.objCommonSettings.CheckNull(R.Item(i).CutScrap, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt) = True, "ON", "OFF"), _
                                                         IIf(bsGlobal.objCommonSettings.CheckNull(bInvToDiff, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt) = True, "ON", "OFF"), _
                                                         IIf(cut_scrapexists, "ON", "OFF"), _
                                                         bsGlobal.objCommonSettings.CheckNull(R.Item(i).ScrapCutDistFromPart, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(bsGlobal.objCommonSettings.CheckNull(R.Item(i).Z0IsTop, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt) = True, "ON", "OFF"), _
                                                         IIf(IsDBNull(R.Item(i).Cost) = True, "0.00", R.Item(i).Cost), _
                                                         IIf(IsDBNull(R.Item(i).NestType) = True, "0", R.Item(i).NestType), _
                                                         IIf(IsDBNull(R.Item(i).IrEdgeAllowance) = True, "0.125", R.Item(i).IrEdgeAllowance), _
                                                         IIf(IsDBNull(R.Item(i).JobsPerCart) = True, "100", R.Item(i).JobsPerCart), _
                                                         IIf(IsDBNull(R.Item(i).OpenCartThreshold) = True, "95", R.Item(i).OpenCartThreshold), _
                                                         IIf(IsDBNull(R.Item(i).Priority) = True, "11", R.Item(i).Priority), _
                                                         IIf(IsDBNull(R.Item(i).Qty) = True, "999", R.Item(i).Qty), _
                                                         IIf(IsDBNull(R.Item(i).ScrapCutDistFromPartY) = True, "00.00", R.Item(i).ScrapCutDistFromPartY), _
                                                         IIf(IsDBNull(R.Item(i).ScrapCutDefinition) = True, "0", R.Item(i).ScrapCutDefinition), _
                                                         IIf(IsDBNull(R.Item(i).MinDropOffY) = True, "00.00", R.Item(i).MinDropOffY), _
                                                         IIf(IsDBNull(R.Item(i).SKOffsetDistance) = True, "00.00", R.Item(i).SKOffsetDistance), _
                                                         IIf(IsDBNull(R.Item(i).SKXSpacingReal) = True, "00.00", R.Item(i).SKXSpacingReal), _
                                                         IIf(IsDBNull(R.Item(i).SKYSpacingReal) = True, "00.00", R.Item(i).SKYSpacingReal), _
                                                         IIf(R.Item(i).SKEqualSpacing = True, "1", "0"), _
                                                         IIf(IsDBNull(R.Item(i).SKXSpacingEQ) = True, "0", R.Item(i).SKXSpacingEQ), _
                                                         IIf(IsDBNull(R.Item(i).SKYSpacingEQ) = True, "0", R.Item(i).SKYSpacingEQ), _
                                                         IIf(R.Item(i).SKEnable = True, "1", "0"), _
                                                         IIf(IsDBNull(R.Item(i).scrap_overcut) = True, "0", R.Item(i).scrap_overcut), _
                                                         IIf(IsDBNull(R.Item(i).InventoryToDiffMat) = True, "0", R.Item(i).InventoryToDiffMat), _
                                                         IIf(IsDBNull(R.Item(i).InventoryScrapDiffMat) = True, "0", R.Item(i).InventoryScrapDiffMat), _
                                                         IIf(IsDBNull(R.Item(i).MaterialGUID) = True, "0", R.Item(i).MaterialGUID), _
                                                         IIf(IsDBNull(R.Item(i).InventoryToDiffMat_SwapAxis) = True, "0", R.Item(i).InventoryToDiffMat_SwapAxis), _
                                                         IIf(IsDBNull(R.Item(i).TwoSidedMaterial) = True, "0", R.Item(i).TwoSidedMaterial), _
                                                         IIf(IsDBNull(R.Item(i).SecondSideMaterial) = True, "0", R.Item(i).SecondSideMaterial), _
                                                         IIf(R.Item(i).VeneerMatch = True, "1", "0"))

                        End If
                    End With
                Next
                Data.SaveChanges(System.Reflection.MethodBase.GetCurrentMethod().Name)
            End With
        Catch ex As Exception
            ' A failure on any material ends the loop. It is reported to the global handler, and
            ' the method still goes on to close the output.
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        ' Closed outside the Try, so the file is released whether or not the loop finished.
        GenMaterialList.CloseOutputFile()

    End Function
    '#################################################################################################################################
    Public Function WriteDynVars(ByVal psJobGUID As String, ByVal psIsAssembly As Boolean) As Boolean
        Try
            Data.Job_Function_GetJobRecordAndAllChildRecords(psJobGUID, False)
            Dim sDYNName As String
            If psIsAssembly Then
                sDYNName = Data.Container_JobRecord.JobName & nPRNNumber
            Else
                sDYNName = Data.Container_JobRecord.JobName
            End If

            GenDYN.OpenOutputFile(bsGlobal.objCommonSettings.sDefaultInQueue + "\" + sDYNName + ".dyn")
            GenDYN.WriteData(psJobGUID)
        Catch ex As Exception
            Throw
        Finally
            GenDYN.CloseOutputFile()
        End Try

    End Function
    ''' <summary>
    ''' Empties the static queue of every file except CONSHEET.DAT, compared on the upper-cased file
    ''' name so any letter case is kept. It then has the scrap generator write fresh scrap files at
    ''' the given accuracy. Unlike ClearStaticQueue, a failed delete is not caught here and reaches
    ''' the caller.
    ''' </summary>
    Public Function WriteScrapFile(ByVal psMaterialCode As String, ByVal psAccuracy As Short) As Boolean

        'psMaterialCode = MaterialCode of the material we are to generate scrap for.

        'This next block of code deletes all scrap files generated by earlier jobs. Conshhet.dat is a fixed file
        'all other scrap files are in the specific job folders.
        Dim sFile, sfi As String
        sfi = ""
        For Each sFile In My.Computer.FileSystem.GetFiles( _
                            bsGlobal.objCommonSettings.sDefaultStaticQueue)
            'Function to delete files in a folder is outside all conditions so that it deletes scrap files from all material folders 
            sfi = sFile
            If System.IO.Path.GetFileName(sfi.ToUpper).Trim <> "CONSHEET.DAT" Then
                My.Computer.FileSystem.DeleteFile(sFile)
            End If
        Next

        ' psAccuracy is the job's Accuracy value, which the callers convert to Short.
        GenScrapFile.GenScrapFiles(psAccuracy)

    End Function

    ''' <summary>
    ''' Deletes the in-queue files through DeleteFilesFromFolder. True only means that call returned
    ''' without an exception, which is why the run methods list the folder again before going on.
    ''' </summary>
    Public Function ClearInQueue() As Boolean
        'ClearInQueue
        Try

            'All that is needed to clear in_queue is delete all files in the folder
            bsGlobal.objCommonSettings.DeleteFilesFromFolder(bsGlobal.objCommonSettings.sDefaultInQueue)
            Return True
        Catch ex As Exception
            ' A failed delete is logged, not thrown, and the result is False. Callers also check
            ' that the folder is empty.
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Deletes every file directly in the static queue except CONSHEET.DAT, compared
    ''' case-insensitively after ToUpper. Subfolders are left alone, because GetFiles with only a
    ''' folder argument lists the top level. The first failed delete is logged and ends the loop,
    ''' leaving the remaining files in place.
    ''' </summary>
    Public Function ClearStaticQueue() As Boolean
        'ClearStaticQueue
        Dim sFile As String

        Try
            sFile = ""

            For Each sFile In My.Computer.FileSystem.GetFiles( _
             bsGlobal.objCommonSettings.sDefaultStaticQueue)
                'Material records handle creation of material and scrap files in netmat/materialcode folders but conshhet.dat remains as is
                If System.IO.Path.GetFileName(sFile.ToUpper).Trim <> "CONSHEET.DAT" Then
                    My.Computer.FileSystem.DeleteFile(sFile)
                End If
            Next
        Catch ex As Exception
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function
    '#################################################################################################################################
    Private Function fnWriteVariables(ByVal psPartGUID As String) As Boolean

        Dim psTagVarList As New TagVar_List

        Try
            'set current partguid
            psTagVarList = Data.TagVar_Functions_GetTaggedVarsByPart(psPartGUID)
            psTagVarList.Sortme(TagVar_List.SortFields.PipeSeq)

            Dim R As TagVar
            For Each R In psTagVarList
                If R.PartGUId = psPartGUID Then
                    GenPRN.WriteVariableRecord(UCase(R.VarName & "=" & R.VarFormula))
                End If
            Next
        Catch ex As Exception
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Full run for one job: it clears the queues, then writes the PRN set, material list, KNO,
    ''' DYN, preference, startup, scrap and IX layer files, and returns the PartList entries
    ''' gathered by WriteJobPRN. Any exception is logged and ends the sequence early. Files already
    ''' written remain, and the returned list is whatever the field holds at that point.
    ''' </summary>
    Public Function GenerateSingleJobRun(ByVal psJobGUID As String, ByRef psFileList As clsShapeDoneFiles) As List(Of PartList)

        Try


            ' Stored so that GetShapeDoneStatus and GetShapeDoneList see this run's shape-done
            ' records.
            ShapeDoneFileList = psFileList
            ' Both counters restart at 1 for each run, so assembly part suffixes and child file
            ' numbers do not carry over from an earlier run.
            nPartNum = 1
            nPRNNumber = 1
            Dim bHasAsembly As Boolean
            ' Whether the job has assemblies decides how WriteJobPRN names child KNO and DYN
            ' files. It also decides which drawing source WritePRNLines uses in child passes.
            bHasAsembly = Data.DoesJobHaveAssembly(psJobGUID).ReturnValueBoolean
            Dim bDone As Boolean = False
            Dim numParts As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

            ' Repeats until the in-queue is empty, and stops with an error when ClearInQueue
            ' reports a failed delete. Nothing is written before this point.
            While Not bDone

                ' A failed clear raises an IOException. The outer Catch logs it, and nothing is
                ' generated for this run.
                If Not ClearInQueue() Then
                    Throw New IOException("The in-queue could not be cleared.")
                End If
                ' The loop ends only when the in-queue lists no files after a successful clear. A
                ' file that reappears between the delete and the listing causes another pass.
                numParts = My.Computer.FileSystem.GetFiles(bsGlobal.objCommonSettings.sDefaultInQueue)
                If numParts.Count = 0 Then
                    bDone = True
                End If
            End While

            ' The static queue is emptied (CONSHEET.DAT kept) before GenRestOfIt and the writers
            ' below run.
            ClearStaticQueue()
            GenRestOfIt.GenRestOfIt()

            lstPartsList.Clear()
            ' The materials of an earlier run must not reach this run's material list and scrap files.
            bsGlobal.MatList.Clear()

            ' The field is replaced by WriteJobPRN's result. WriteJobPRN also fills
            ' bsGlobal.MatList, which WriteMaterialList on the next step depends on.
            lstPartsList = WriteJobPRN(psJobGUID, bHasAsembly)

            WriteMaterialList()
            ' The master KNO and DYN files use the bare job name because False is passed. The
            ' numbered child files were already written inside WriteJobPRN.
            WriteKNO(psJobGUID, False)

            WriteDynVars(psJobGUID, False)
            WriteZALNENIXPrefs()
            WriteZALNENIXStartup(psJobGUID)

            ' Accuracy is read from the job held in the container after the preceding calls. The
            ' material code argument is passed empty.
            WriteScrapFile("", CShort(Data.Container_JobRecord.Accuracy.Value))
            ' The IX layer list is written only on this path; TouchAndCut does not write it.
            WriteIXLayerList()


        Catch ex As Exception

            ' Failures are logged rather than rethrown, and the method still returns the list
            ' field, which may hold only part of the run.
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try

        Return lstPartsList

    End Function

    ''' <summary>
    ''' Writes one PRN part record for each part of the given job (or only psPartGUID when given)
    ''' into the output prepared by LocateAndLoadJobRecord, each followed by its tagged variables.
    ''' In the all-parts mode it returns a PartList entry for each part written. Along the way it
    ''' queues assembly parts in AssemblyList and adds material descriptions to bsGlobal.MatList.
    ''' Errors are logged, so a failing part ends the loop and only earlier parts are returned.
    ''' </summary>
    Private Function WritePRNLines(ByVal psJobGUID As String, _
                                   ByVal bIsAssembly As Boolean, _
                                   ByVal PrnName As String, _
                                   ByVal psAssembly As clsAssembly, _
                                   ByVal IsMaster As Boolean, _
                                   ByVal AssemLabelUseSet As Integer, _
                                   Optional ByRef psPartGUID As String = "", _
                                   Optional psMasterJobGUID As String = "") As List(Of PartList)
        'Writes the prn lines for the job with the passed guid, used by both assemblies and parts

        Dim lstPartsList As New List(Of PartList)
        Dim sPRE As String

        Try


            Dim sPartGUID As String
            Dim PartName As String
            Dim sScrPrstFNm As String
            Dim sPrnName As String
            Dim sCompStatus As Short

            Dim varcoll As Short

            Dim sLabel1Use As String
            Dim sLabel2Use As String
            Dim sLabel3Use As String
            Dim sLabel4Use As String
            Dim sLabel5Use As String
            Dim sLabel6Use As String
            Dim sLabel7Use As String
            Dim sLabel8Use As String

            ' Loads the job and its child records. From here on, Container_JobRecord and
            ' Entity_List_PartRecord refer to this job until another fetch replaces them.
            Data.Job_Function_GetJobRecordAndAllChildRecords(psJobGUID, False)

            Dim sCNCNameSP As String
            Dim sCNCNameNest As String

            Dim sDOTPrime As String
            Dim sDOTSec As String
            Dim sPostPrime As String
            Dim sPostSec As String
            Dim sDOITFile As String


            ' Drawing, post and DOIT sources: a child assembly pass uses the master job's files
            ' when the master's AssemblyUseMasterSettings is True (an empty value counts as
            ' False), and otherwise the child job's own. The master pass uses the loaded job's
            ' files. For non-assembly jobs, the all-parts loop then replaces these with each
            ' part's own files.
            If bIsAssembly = True And IsMaster = False Then
                Dim rJR As JobRecord
                rJR = Data.Job_Function_GetJobRecordByGUID(psMasterJobGUID)
                If rJR.AssemblyUseMasterSettings.ToString = "" Then
                    rJR.AssemblyUseMasterSettings = False
                End If
                If rJR.AssemblyUseMasterSettings = True Then
                    'Get the DOT , KT and post file from the selected master part itself.So, get the filename from Masterr Part in DB.
                    sDOTPrime = rJR.PrimaryDrawing.ToString
                    sDOTSec = rJR.SecondaryDrawing.ToString
                    sPostPrime = rJR.PrimaryPost.ToString
                    sPostSec = rJR.SecondaryPost.ToString
                    sDOITFile = rJR.DOITFile.ToString
                Else
                    sDOTPrime = Data.Container_JobRecord.PrimaryDrawing.ToString
                    sDOTSec = Data.Container_JobRecord.SecondaryDrawing.ToString
                    sPostPrime = Data.Container_JobRecord.PrimaryPost.ToString
                    sPostSec = Data.Container_JobRecord.SecondaryPost.ToString
                    sDOITFile = Data.Container_JobRecord.DOITFile.ToString
                End If

            Else
                sDOTPrime = Data.Container_JobRecord.PrimaryDrawing.ToString
                sDOTSec = Data.Container_JobRecord.SecondaryDrawing.ToString
                sPostPrime = Data.Container_JobRecord.PrimaryPost.ToString
                sPostSec = Data.Container_JobRecord.SecondaryPost.ToString
                sDOITFile = Data.Container_JobRecord.DOITFile.ToString
            End If

            Dim sOpenCartType As String

            Dim nPartCounter As Short
            nPartCounter = 1
            ' Maps the job's open-cart combo key to a sort field: "0" is None, "1" Description,
            ' and "2" to "9" are LabelInfo1 to LabelInfo8. A key outside 0 to 9 matches no Case,
            ' so no keys are assigned, and a failure reading the key falls back to None. This runs
            ' before the parts loop because DetermineOpenCartControlKey can replace
            ' Entity_List_PartRecord.
            Try
                sOpenCartType = Data.Container_JobRecord.OpenCartControlCBOKey
                Select Case sOpenCartType

                    Case "0"
                        DetermineOpenCartControlKey("None")
                    Case "1"
                        DetermineOpenCartControlKey("Description")
                    Case "2"
                        DetermineOpenCartControlKey("LabelInfo1")
                    Case "3"
                        DetermineOpenCartControlKey("LabelInfo2")
                    Case "4"
                        DetermineOpenCartControlKey("LabelInfo3")
                    Case "5"
                        DetermineOpenCartControlKey("LabelInfo4")
                    Case "6"
                        DetermineOpenCartControlKey("LabelInfo5")
                    Case "7"
                        DetermineOpenCartControlKey("LabelInfo6")
                    Case "8"
                        DetermineOpenCartControlKey("LabelInfo7")
                    Case "9"
                        DetermineOpenCartControlKey("LabelInfo8")
                End Select
            Catch ex As Exception
                'Use None as default
                DetermineOpenCartControlKey("None")
            End Try

            ' An empty psPartGUID writes every part of the job. Otherwise only the named part is
            ' written, which is the branch TouchAndCut reaches.
            If Len(psPartGUID) = 0 Then
                'Write all parts for this job

                Data.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.JobPartNo)

                ' Parts are sorted by JobPartNo after DetermineOpenCartControlKey, so records come
                ' out in part-number order whatever order the cart-key fetch returned.
                Dim rPR As PartRecord
                For Each rPR In Data.Entity_List_PartRecord
                    Dim rPartList As New PartList
                    'assign master drawing in the event of master job
                    If bIsAssembly = False Then
                        ' For non-assembly jobs each part carries its own drawing, post and DOIT
                        ' files, which replace the job-level values chosen above.
                        sDOTPrime = rPR.KnowDrawPrim.ToString
                        sDOTSec = rPR.KnowDrawSec.ToString
                        sPostPrime = rPR.PostPrim.ToString
                        sPostSec = rPR.PostSec.ToString
                        sDOITFile = rPR.DOITFilePrimary.ToString
                    End If


                    ' Only parts whose JobGUID equals psJobGUID are written. Other parts in the
                    ' list get no record and no PartList entry.
                    If rPR.JobGUID = psJobGUID Then
                        sScrPrstFNm = System.IO.Path.GetFileName(rPR.PartName.Trim)
                        ' PassedPartName supplies the PRE value and the PartList name, while
                        ' PartName supplies the PRN name.
                        PartName = rPR.PassedPartName.Trim
                        sPartGUID = rPR.PartGUID
                        Dim tagvarscol As New TagVar_List
                        tagvarscol = Data.TagVar_Functions_GetTaggedVarsByPart(sPartGUID)
                        tagvarscol.Sortme(TagVar_List.SortFields.PipeSeq)
                        ' varcoll is the count of tagged variables. It is written into the part
                        ' record and later decides whether fnWriteVariables runs.
                        varcoll = CShort(tagvarscol.Count)
                        ' Loads this part into Container_PartRecord. CreateCNCNameSP loads it
                        ' again, and CreateCNCNameNest reads the part's material from that
                        ' container, so both name calls must follow this load and keep their
                        ' order.
                        Data.PartRecord_Function_GetRecord(rPR.PartGUID)

                        ' Both CNC sheet names are built per part because they include the part's
                        ' material code and Attribute1.
                        sCNCNameSP = CreateCNCNameSP(psJobGUID, sPartGUID)
                        sCNCNameNest = CreateCNCNameNest(psJobGUID, sPartGUID)

                        Dim sSPRFWithoutPath As String
                        Dim sSPRFWithPath As String
                        Dim sVecFileWithPath As String
                        Dim LData As bsGlobal.LabelData


                        sSPRFWithoutPath = rPR.PartName.Trim
                        sSPRFWithoutPath = System.IO.Path.GetFileName(sSPRFWithoutPath)
                        sSPRFWithPath = Me.sShapeDoneFolder + "\" + sSPRFWithoutPath

                        sVecFileWithPath = Me.sShapeDoneFolder + "\" + bsGlobal.objCommonSettings.StripExt(sSPRFWithoutPath) + ".VEC"

                        LData = New bsGlobal.LabelData
                        With LData
                            .sLabel1 = rPR.LabelInfo1
                            .sLabel2 = rPR.LabelInfo2
                            .sLabel3 = rPR.LabelInfo3
                            .sLabel4 = rPR.LabelInfo4
                            .sLabel5 = rPR.LabelInfo5
                            .sLabel6 = rPR.LabelInfo6
                            .sLabel7 = rPR.LabelInfo7
                            .sLabel8 = rPR.LabelInfo8
                        End With

                        ' An assembly part is queued in AssemblyList with its labels, so
                        ' WriteJobPRN later writes that assembly's own PRN set. In child passes
                        ' its PRN name is the one passed in. In the master pass it is PartName
                        ' plus a per-call counter plus .prn, so assembly parts Cab and Base give
                        ' Cab1.prn and Base2.prn. A non-assembly part uses its PartName as the PRN
                        ' name.
                        If bsGlobal.objCommonSettings.CheckBooleanNull(rPR.IsAssembly) = True Then

                            AssemblyList.Add(rPR.AssemblyGUID, "", LData, "")

                            If IsMaster = False Then
                                sPrnName = PrnName
                            Else
                                sPrnName = rPR.PartName.Trim & nPartCounter & ".prn"
                                nPartCounter = CShort(nPartCounter + 1)
                            End If

                        Else
                            sPrnName = bsGlobal.objCommonSettings.CheckNull(rPR.PartName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        End If

                        ' In assembly mode the PRE value gets the class-wide nPartNum suffix:
                        ' PassedPartName Door with nPartNum 3 gives Door_3, and the next part gets
                        ' 4. Str puts a leading space before positive numbers, hence the Trim.
                        ' Outside assembly mode PRE is the bare part name.
                        If bIsAssembly Then
                            sPRE = bsGlobal.objCommonSettings.CheckNull(PartName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString) & "_" & Str(nPartNum).Trim
                            nPartNum = CShort(nPartNum + 1)
                        Else
                            sPRE = bsGlobal.objCommonSettings.CheckNull(PartName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        End If
                        Dim psMaterialCode As String = ""
                        ' A failed material lookup leaves psMaterialCode empty, and the status
                        ' lookup below then runs with an empty code.
                        Try
                            psMaterialCode = Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatCode
                        Catch ex As Exception
                            sCompStatus = 0
                        End Try


                        Try

                            ' Clustered parts (non-empty ClusterName) always get status 0. Other
                            ' parts take the status of the first shape-done record matching both
                            ' PartGUID and material code, or 0 when none matches or the lookup
                            ' fails.
                            If rPR.ClusterName = "" Then
                                sCompStatus = GetShapeDoneStatus(rPR.PartGUID, psMaterialCode)
                            Else
                                sCompStatus = 0
                            End If
                        Catch ex As Exception
                            sCompStatus = 0
                        End Try


                        ' A null nest rotation is stored as "Same as Material", so the rotation
                        ' test below takes the material-rotation branch.
                        If IsDBNull(rPR.NestPartRotation) Then
                            rPR.NestPartRotation = "Same as Material"
                        End If

                        Dim sBack As String
                        ' Backside codes pass through unchanged, except that a blank value becomes
                        ' "0" and "5" becomes "2". A stored 5 is therefore written as 2 and
                        ' reported in the PartList as a single, non-nested part.
                        If rPR.Backside.ToString.Trim = "" Then
                            sBack = "0"
                        Else
                            If rPR.Backside = "5" Then
                                sBack = "2"
                            Else
                                sBack = rPR.Backside
                            End If
                        End If

                        Dim sMirror As String
                        ' The mirror switch is written as "1" only when the column is non-null and
                        ' True.
                        If IsDBNull(rPR.Mirror) Then
                            sMirror = "0"
                        Else
                            If rPR.Mirror Then
                                sMirror = "1"
                            Else
                                sMirror = "0"
                            End If
                        End If

                        LData = New bsGlobal.LabelData
                        With LData
                            .bIsEmpty = False
                            .sLabel1 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel2 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo2, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel3 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo3, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel4 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo4, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel5 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo5, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel6 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo6, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel7 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo7, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .sLabel8 = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo8, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)

                            .JobGUID = bsGlobal.objCommonSettings.CheckNull(rPR.JobGUID, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                            .PartGUID = bsGlobal.objCommonSettings.CheckNull(rPR.PartGUID, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        End With

                        ' Each label starts as the part's own value. The block below can replace
                        ' it for parts written in a child assembly pass.
                        sLabel1Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel2Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo2, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel3Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo3, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel4Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo4, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel5Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo5, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel6Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo6, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel7Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo7, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        sLabel8Use = bsGlobal.objCommonSettings.CheckNull(rPR.LabelInfo8, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)

                        'Assembly Parts
                        'If part is part of assembly and not master part

                        If IsMaster = False And psAssembly.AssemblyName <> "XX" Then
                            'override master settings
                            With psAssembly
                                ' The override applies only in child passes. Slot by slot, it
                                ' combines the labels saved with the queued assembly entry, the
                                ' master labels captured by WriteJobPRN and the part's own labels.
                                Dim sLabel1 As String
                                Dim sLabel2 As String
                                Dim sLabel3 As String
                                Dim sLabel4 As String
                                Dim sLabel5 As String
                                Dim sLabel6 As String
                                Dim sLabel7 As String
                                Dim sLabel8 As String
                                sLabel1 = .Label1
                                sLabel2 = .Label2
                                sLabel3 = .Label3
                                sLabel4 = .Label4
                                sLabel5 = .Label5
                                sLabel6 = .Label6
                                sLabel7 = .Label7
                                sLabel8 = .Label8

                                'Take whether to inherit from master job or assembly job using part labels (if blank use master job labels)
                                If AssemLabelUseSet = 0 Then


                                    ' Setting 0: for each slot a non-blank master label wins, then
                                    ' a non-blank assembly label; otherwise the part's own label
                                    ' stays. Example: master label1 blank, assembly label1 ROOM2,
                                    ' part label1 A gives ROOM2, whereas master label1 JOB7 would
                                    ' give JOB7 whatever the others hold.
                                    If sMasterlabel1.Trim.Length > 0 Then
                                        sLabel1Use = sMasterlabel1
                                    ElseIf sLabel1.Trim.Length > 0 Then
                                        sLabel1Use = sLabel1
                                    End If
                                    If sMasterlabel2.Trim.Length > 0 Then
                                        sLabel2Use = sMasterlabel2
                                    ElseIf sLabel2.Trim.Length > 0 Then
                                        sLabel2Use = sLabel2
                                    End If
                                    If sMasterlabel3.Trim.Length > 0 Then
                                        sLabel3Use = sMasterlabel3
                                    ElseIf sLabel3.Trim.Length > 0 Then
                                        sLabel3Use = sLabel3
                                    End If
                                    If sMasterlabel4.Trim.Length > 0 Then
                                        sLabel4Use = sMasterlabel4
                                    ElseIf sLabel4.Trim.Length > 0 Then
                                        sLabel4Use = sLabel4
                                    End If
                                    If sMasterlabel5.Trim.Length > 0 Then
                                        sLabel5Use = sMasterlabel5
                                    ElseIf sLabel5.Trim.Length > 0 Then
                                        sLabel5Use = sLabel5
                                    End If
                                    If sMasterlabel6.Trim.Length > 0 Then
                                        sLabel6Use = sMasterlabel6
                                    ElseIf sLabel6.Trim.Length > 0 Then
                                        sLabel6Use = sLabel6
                                    End If
                                    If sMasterlabel7.Trim.Length > 0 Then
                                        sLabel7Use = sMasterlabel7
                                    ElseIf sLabel7.Trim.Length > 0 Then
                                        sLabel7Use = sLabel7
                                    End If
                                    If sMasterlabel8.Trim.Length > 0 Then
                                        sLabel8Use = sMasterlabel8
                                    ElseIf sLabel8.Trim.Length > 0 Then
                                        sLabel8Use = sLabel8
                                    End If
                                Else


                                    ' Any other setting: the part's own label is kept when it is
                                    ' non-blank. A blank one takes the assembly label, and if that
                                    ' is blank too, the master label. Example: part label2 blank,
                                    ' assembly label2 blank, master label2 JOB7 gives JOB7, while
                                    ' part label2 X stays X.
                                    If sLabel1Use.Trim.Length = 0 Then
                                        If sLabel1.Trim.Length = 0 Then
                                            If sMasterlabel1.Trim.Length > 0 Then
                                                sLabel1Use = sMasterlabel1
                                            End If
                                        Else
                                            sLabel1Use = sLabel1
                                        End If
                                    End If
                                    If sLabel2Use.Trim.Length = 0 Then
                                        If sLabel2.Trim.Length = 0 Then
                                            If sMasterlabel2.Trim.Length > 0 Then
                                                sLabel2Use = sMasterlabel2
                                            End If

                                        Else
                                            sLabel2Use = sLabel2
                                        End If

                                    End If
                                    If sLabel3Use.Trim.Length = 0 Then
                                        If sLabel3.Trim.Length = 0 Then
                                            If sMasterlabel3.Trim.Length > 0 Then
                                                sLabel3Use = sMasterlabel3
                                            End If
                                        Else
                                            sLabel3Use = sLabel3
                                        End If
                                    End If
                                    If sLabel4Use.Trim.Length = 0 Then
                                        If sLabel4.Trim.Length = 0 Then
                                            If sMasterlabel4.Trim.Length > 0 Then
                                                sLabel4Use = sMasterlabel4
                                            End If

                                        Else
                                            sLabel4Use = sLabel4
                                        End If
                                    End If
                                    If sLabel5Use.Trim.Length = 0 Then
                                        If sLabel5.Trim.Length = 0 Then
                                            If sMasterlabel5.Trim.Length > 0 Then
                                                sLabel5Use = sMasterlabel5
                                            End If

                                        Else
                                            sLabel5Use = sLabel5
                                        End If

                                    End If
                                    If sLabel6Use.Trim.Length = 0 Then
                                        If sLabel6.Trim.Length = 0 Then
                                            If sMasterlabel6.Trim.Length > 0 Then
                                                sLabel6Use = sMasterlabel6
                                            End If
                                        Else
                                            sLabel6Use = sLabel6
                                        End If
                                    End If
                                    If sLabel7Use.Trim.Length = 0 Then
                                        If sLabel7.Trim.Length = 0 Then
                                            If sMasterlabel7.Trim.Length > 0 Then
                                                sLabel7Use = sMasterlabel7
                                            End If

                                        Else
                                            sLabel7Use = sLabel7
                                        End If

                                    End If
                                    If sLabel8Use.Trim.Length = 0 Then
                                        If sLabel8.Trim.Length = 0 Then
                                            If sMasterlabel8.Trim.Length > 0 Then
                                                sLabel8Use = sMasterlabel8
                                            End If

                                        Else
                                            sLabel8Use = sLabel8
                                        End If
                                    End If

                                End If

                            End With
                        End If

                        Dim sQuant As String
                        Dim nMultiplier As Integer
                        ' When the job's part multiplier is enabled, the part quantity is
                        ' multiplied unless it is -1: Qty 4 with multiplier 3 writes 12, while -1
                        ' is written unchanged. A non-numeric quantity makes CDbl throw, and the
                        ' outer Catch then ends the loop.
                        sQuant = bsGlobal.objCommonSettings.CheckNull(rPR.Qty, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        nMultiplier = bsGlobal.objCommonSettings.CheckNull(Data.Container_JobRecord.PartMultiplier, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)

                        If bsGlobal.objCommonSettings.CheckNull(Data.Container_JobRecord.IsPartMultiplierEnabled, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVBoolean) Then
                            If CDbl(sQuant) <> -1 Then
                                sQuant = CStr(CDbl(sQuant) * nMultiplier)
                            End If

                        End If
                        ' Rotation source: with Same as Material in any letter case, the record
                        ' carries the material's Rotation, and the part is written only if the
                        ' material lookup reports success; otherwise it gets no record and no list
                        ' entry. Any other value is written as the part's own NestPartRotation.
                        If rPR.NestPartRotation.ToUpper = "SAME AS MATERIAL" Then
                            Dim MatRec As Material
                            MatRec = Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID)
                            If MatRec.ReturnStatus Then
                                Dim matStr As String
                                matStr = Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatDesc.ToString.Trim
                                ' Each material description is added to bsGlobal.MatList once.
                                ' WriteMaterialList later exports only materials found there,
                                ' unless all materials are exported.
                                If Not (bsGlobal.MatList.Contains(matStr)) Then
                                    bsGlobal.MatList.Add(Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatDesc.ToString.Trim)
                                End If

                                With rPartList
                                    .PartGUID = sPartGUID
                                    .PartName = PartName
                                    ' Backside code to PartList settings: 0 and 3 are nested only,
                                    ' 1 is nested on the backside, 2 is single and not nested, and
                                    ' 4 is both nested and single. Any other code leaves the
                                    ' settings at their defaults.
                                    Select Case sBack
                                        Case "0"
                                            .Nested = True
                                            .CoditSingle = False
                                            .Backside = False

                                        Case "1"
                                            .Nested = True
                                            .CoditSingle = False
                                            .Backside = True

                                        Case "2"
                                            .Nested = False
                                            .CoditSingle = True
                                            .Backside = False

                                        Case "3"
                                            .Nested = True
                                            .CoditSingle = False
                                            .Backside = False

                                        Case "4"
                                            .Nested = True
                                            .CoditSingle = True
                                            .Backside = False

                                        Case "5"
                                            .Nested = False
                                            .CoditSingle = True
                                            .Backside = False

                                    End Select
                                End With
                                ' The entry is added before the record is written, so a failure
                                ' inside WritePartRecord still leaves it in the returned list.
                                lstPartsList.Add(rPartList)

                                ' The argument order is the PRN record layout: PRN name, material
                                ' description, X, Y, Z, quantity, description, ignore-panel
                                ' switch, backside, labels 1 to 4, variable count, DOIT, drawing
                                ' and post files, rotate switch and angle, PRE, part GUID,
                                ' start-point switch, nest and SP CNC names, completion status,
                                ' labels 5 to 8, rotation, filler quantity, open-cart key, mirror,
                                ' mirror type, cluster fields and veneer match.
                                GenPRN.WritePartRecord(sPrnName, _
                                                      bsGlobal.objCommonSettings.CheckNull(Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatDesc, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.XDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.YDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.ZDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         sQuant, _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.Description, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(rPR.IgnorePanel, "1", "0"), _
                                                         sBack, _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel1Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel2Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel3Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel4Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         varcoll, _
                                                         sDOITFile, _
                                                         sDOITFile, _
                                                         sDOTPrime, _
                                                         sDOTSec, _
                                                         sPostPrime, _
                                                         sPostSec, _
                                                         IIf(rPR.RotatePart = False, "0", "1"), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.RotateAngle, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString, "0"), _
                                                         sPRE, _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.PartGUID, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(rPR.StartPointLong = False, 0, 1), _
                                                         sCNCNameNest, _
                                                         sCNCNameSP, _
                                                         sCompStatus, _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel5Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel6Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel7Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(sLabel8Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                          MatRec.Rotation, _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.FillerQty, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt), _
                                                            rPR.OpenCartControlKey, _
                                                            sMirror, _
                                                         IIf(IsDBNull(rPR.MirrorType), "0", rPR.MirrorType), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.ClusterName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.ClusterLocationPoint, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.ClusterNormalVector, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(rPR.ClusterRotation, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).VeneerMatch = False, 0, 1))
                            End If

                        Else
                            ' Same steps as the material-rotation branch but without the
                            ' ReturnStatus check. The part's own NestPartRotation is written, and
                            ' null cluster fields are written as empty strings.
                            Dim matStr As String
                            matStr = Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatDesc.ToString.Trim
                            If Not (bsGlobal.MatList.Contains(matStr)) Then
                                bsGlobal.MatList.Add(Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatDesc.ToString.Trim)
                            End If

                            With rPartList
                                .PartGUID = sPartGUID
                                .PartName = PartName
                                Select Case sBack
                                    Case "0"
                                        .Nested = True
                                        .CoditSingle = False
                                        .Backside = False

                                    Case "1"
                                        .Nested = True
                                        .CoditSingle = False
                                        .Backside = True

                                    Case "2"
                                        .Nested = False
                                        .CoditSingle = True
                                        .Backside = False

                                    Case "3"
                                        .Nested = True
                                        .CoditSingle = False
                                        .Backside = False

                                    Case "4"
                                        .Nested = True
                                        .CoditSingle = True
                                        .Backside = False

                                    Case "5"
                                        .Nested = False
                                        .CoditSingle = True
                                        .Backside = False

                                End Select
                            End With
                            lstPartsList.Add(rPartList)
                            GenPRN.WritePartRecord(sPrnName, _
                                                  bsGlobal.objCommonSettings.CheckNull(Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).MatDesc, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.XDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.YDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.ZDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     sQuant, _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.Description, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     IIf(rPR.IgnorePanel, "1", "0"), _
                                                     sBack, _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel1Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel2Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel3Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel4Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     varcoll, _
                                                     sDOITFile, _
                                                     sDOITFile, _
                                                     sDOTPrime, _
                                                     sDOTSec, _
                                                     sPostPrime, _
                                                     sPostSec, _
                                                     IIf(rPR.RotatePart = False, "0", "1"), _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.RotateAngle, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString, "0"), _
                                                     sPRE, _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.PartGUID, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     IIf(rPR.StartPointLong = False, 0, 1), _
                                                     sCNCNameNest, _
                                                     sCNCNameSP, _
                                                     sCompStatus, _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel5Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel6Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel7Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(sLabel8Use.Trim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                      bsGlobal.objCommonSettings.CheckNull(rPR.NestPartRotation, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(rPR.FillerQty, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt), _
                                                        rPR.OpenCartControlKey, _
                                                        sMirror, _
                                                         IIf(IsDBNull(rPR.MirrorType), "0", rPR.MirrorType), _
                                                     IIf(IsDBNull(rPR.ClusterName) = True, "", rPR.ClusterName), _
                                                     IIf(IsDBNull(rPR.ClusterLocationPoint) = True, "", rPR.ClusterLocationPoint), _
                                                     IIf(IsDBNull(rPR.ClusterNormalVector) = True, "", rPR.ClusterNormalVector), _
                                                     IIf(IsDBNull(rPR.ClusterRotation) = True, "", rPR.ClusterRotation), _
                                                     IIf(Data.Material_Function_GetEntity_Using_MaterialID(rPR.MaterialID).VeneerMatch = False, 0, 1))
                        End If


                        ' Variables are written only when the part has tagged variables, and only
                        ' right after its part record, so they belong to that part in the file.
                        If varcoll > 0 Then
                            fnWriteVariables(sPartGUID)
                        End If

                    End If

                Next
            Else

                ' Single-part mode creates no PartList entries, so this branch returns an empty
                ' list.
                sPartGUID = psPartGUID

                'Job has only 1 part

                Dim tagvarscol As New TagVar_List
                tagvarscol = Data.TagVar_Functions_GetTaggedVarsByPart(sPartGUID)
                tagvarscol.Sortme(TagVar_List.SortFields.PipeSeq)
                varcoll = CShort(tagvarscol.Count)

                'move all property values to the class values
                'A part is retrieved when the PartGUID values are assigned
                Data.PartRecord_Function_GetRecord(psPartGUID)

                ' CNC names are built before the part list is scanned. CreateCNCNameSP reloads
                ' psPartGUID into Container_PartRecord, which the drawing lookup below reads.
                sCNCNameSP = CreateCNCNameSP(psJobGUID, sPartGUID)
                sCNCNameNest = CreateCNCNameNest(psJobGUID, sPartGUID)

                Data.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.JobPartNo)

                ' PRE is the trimmed PassedPartName of the matching part, with no numeric suffix
                ' even in assembly mode.
                For Each PartRecordItemInList As PartRecord In Data.Entity_List_PartRecord
                    If PartRecordItemInList.PartGUID = psPartGUID Then
                        PartName = PartRecordItemInList.PassedPartName.Trim
                        sPRE = bsGlobal.objCommonSettings.CheckNull(PartName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                    End If
                Next
                If bIsAssembly = False Then
                    sDOTPrime = Data.Container_PartRecord.KnowDrawPrim.ToString
                    sDOTSec = Data.Container_PartRecord.KnowDrawSec.ToString
                    sPostPrime = Data.Container_PartRecord.PostPrim.ToString
                    sPostSec = Data.Container_PartRecord.PostSec.ToString
                    sDOITFile = Data.Container_PartRecord.DOITFilePrimary.ToString

                End If
                Data.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.JobPartNo)

                ' The single part is written with fixed values that differ from the all-parts
                ' branch: quantity 1, backside 2, completion status 0 and its own labels with no
                ' assembly inheritance. Its DOIT, drawing and post files and its material
                ' description (PartMaterial) are read straight from the part record.
                For Each PartRecordItemInList As PartRecord In Data.Entity_List_PartRecord
                    If PartRecordItemInList.PartGUID = psPartGUID Then
                        sPrnName = bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PartName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                        Dim sMirror As String
                        If IsDBNull(PartRecordItemInList.Mirror) Then
                            sMirror = "0"
                        Else
                            If PartRecordItemInList.Mirror Then
                                sMirror = "1"
                            Else
                                sMirror = "0"
                            End If
                        End If
                        ' Unlike the all-parts branch, this comparison is case-sensitive: only the
                        ' exact text Same as Material selects the material's rotation, and then
                        ' only when the material lookup succeeds.
                        If PartRecordItemInList.NestPartRotation = "Same as Material" Then
                            Dim MatRec As Material
                            MatRec = Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID)
                            If MatRec.ReturnStatus Then
                                Dim matStr As String
                                matStr = Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID).MatDesc.ToString.Trim
                                If Not (bsGlobal.MatList.Contains(matStr)) Then
                                    bsGlobal.MatList.Add(Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID).MatDesc.ToString.Trim)
                                End If

                                GenPRN.WritePartRecord(sPrnName, _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PartMaterial, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.XDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.YDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ZDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             "1", _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.Description, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             IIf(PartRecordItemInList.IgnorePanel, "1", "0"), _
                                                             "2", _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo2, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo3, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo4, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             varcoll, _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.DOITFilePrimary, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.DOITFileSEcondary, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.KnowDrawPrim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.KnowDrawSec, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PostPrim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PostSec, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             IIf(PartRecordItemInList.RotatePart = False, "0", "1"), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.RotateAngle, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString, "0"), _
                                                             sPRE, _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PartGUID, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             IIf(PartRecordItemInList.StartPointLong = False, 0, 1), _
                                                             sCNCNameNest, _
                                                             sCNCNameSP, _
                                                             0, _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo5, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo6, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo7, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo8, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             MatRec.Rotation, _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.FillerQty, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt), _
                                                             PartRecordItemInList.OpenCartControlKey, _
                                                            sMirror, _
                                                             IIf(IsDBNull(PartRecordItemInList.MirrorType), "0", PartRecordItemInList.MirrorType), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterLocationPoint, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterNormalVector, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterRotation, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                             IIf(Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID).VeneerMatch = False, 0, 1))
                            End If

                        Else
                            Dim matStr As String
                            matStr = Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID).MatDesc.ToString.Trim
                            If Not (bsGlobal.MatList.Contains(matStr)) Then
                                bsGlobal.MatList.Add(Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID).MatDesc.ToString.Trim)
                            End If
                            GenPRN.WritePartRecord(sPrnName, _
                                                  bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PartMaterial, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.XDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.YDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ZDim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     "1", _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.Description, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     IIf(PartRecordItemInList.IgnorePanel, "1", "0"), _
                                                     "2", _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo2, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo3, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo4, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     varcoll, _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.DOITFilePrimary, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.DOITFileSEcondary, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.KnowDrawPrim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.KnowDrawSec, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PostPrim, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PostSec, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     IIf(PartRecordItemInList.RotatePart = False, "0", "1"), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.RotateAngle, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString, "0"), _
                                                     sPRE, _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.PartGUID, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     IIf(PartRecordItemInList.StartPointLong = False, 0, 1), _
                                                     sCNCNameNest, _
                                                     sCNCNameSP, _
                                                     0, _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo5, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo6, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo7, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.LabelInfo8, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                      bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.NestPartRotation, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                     bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.FillerQty, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVInt), _
                                                        PartRecordItemInList.OpenCartControlKey, _
                                                        sMirror, _
                                                             IIf(IsDBNull(PartRecordItemInList.MirrorType), "0", PartRecordItemInList.MirrorType), _
                                                      bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterLocationPoint, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterNormalVector, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         bsGlobal.objCommonSettings.CheckNull(PartRecordItemInList.ClusterRotation, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString), _
                                                         IIf(Data.Material_Function_GetEntity_Using_MaterialID(PartRecordItemInList.MaterialID).VeneerMatch = False, 0, 1))
                        End If


                        ' Variables follow the part record, as in the all-parts branch.
                        If varcoll > 0 Then
                            fnWriteVariables(psPartGUID)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' The error is logged and not rethrown. The caller still closes the output and
            ' receives the entries gathered so far.
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return lstPartsList

    End Function

    ''' <summary>
    ''' Sets OpenCartControlKey on the parts in Entity_List_PartRecord from the chosen sort field;
    ''' None gives every part of the current list key 1. For any other field the list is first
    ''' replaced by the job's parts in cart-key order. If AreSortFieldsIntegers accepts the field,
    ''' each part's key is its own integer value; otherwise keys count up from 1 whenever the value
    ''' differs from the previous part's. Errors, including an empty part list, are logged and end
    ''' the assignment.
    ''' </summary>
    Private Function DetermineOpenCartControlKey(ByVal SortField As String) As Boolean
        Dim strVal As String = ""
        Dim intKeyValue As Integer
        Try
            ' AreSortFieldsIntegers checks the list loaded before the reload below, and when it
            ' returns True it also rewrites that list's values.
            If SortField <> "None" AndAlso AreSortFieldsIntegers(SortField) Then


                Data.Entity_List_PartRecord = Nothing
                Data.Entity_List_PartRecord = Data.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(Data.Container_JobRecord.JobGUID, SortField)
                strVal = CStr(Data.Entity_List_PartRecord.Item(0).GetPropertyValue(Data.Entity_List_PartRecord.Item(0), SortField))
                intKeyValue = 1

                Dim rPR As PartRecord
                For Each rPR In Data.Entity_List_PartRecord
                    ' Each value is normalised through Integer and back, so 007 becomes 7, and the
                    ' key is that value itself: parts with label values 7 and 12 get keys 7 and
                    ' 12.
                    Dim tempInt As Integer = CInt(rPR.GetPropertyValue(rPR, SortField).ToString.Trim)
                    rPR.SetPropertyValue(rPR, SortField, tempInt.ToString.Trim)
                    If strVal <> rPR.GetPropertyValue(rPR, SortField) Then
                        strVal = rPR.GetPropertyValue(rPR, SortField)

                    End If

                    rPR.OpenCartControlKey = strVal

                Next
            Else
                If SortField <> "None" Then
                    Data.Entity_List_PartRecord = Nothing
                    Data.Entity_List_PartRecord = Data.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(Data.Container_JobRecord.JobGUID, SortField)
                    strVal = CType(Data.Entity_List_PartRecord.Item(0).GetPropertyValue(Data.Entity_List_PartRecord.Item(0), SortField), String)
                End If

                intKeyValue = 1
                ' Keys follow changes between neighbouring parts in the returned order, so values
                ' A, A, B, A give keys 1, 1, 2, 3. A repeated value shares a key only when the
                ' parts sit next to each other.
                For Each rPR As PartRecord In Data.Entity_List_PartRecord
                    If SortField = "None" Then
                        rPR.OpenCartControlKey = "1"
                    Else
                        Dim CompareVal As Object
                        CompareVal = rPR.GetPropertyValue(rPR, SortField)
                        If strVal <> CompareVal Then
                            strVal = CType(rPR.GetPropertyValue(rPR, SortField), String)
                            intKeyValue = intKeyValue + 1
                        End If
                        rPR.OpenCartControlKey = intKeyValue.ToString
                    End If

                Next
            End If
        Catch ex As Exception
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Scans the one-based ShapeDoneFileList for the first record matching both PartGUID and
    ''' MatCode and returns its ShapeDoneStatus. With no match the function returns 0. If the scan
    ''' fails, for example when no list has been supplied yet, the error is logged and 0 is
    ''' returned.
    ''' </summary>
    Private Function GetShapeDoneStatus(ByVal PartGUID As String, ByVal MatCode As String) As Short
        Dim i As Integer

        Try
            For i = 1 To ShapeDoneFileList.Count
                If ShapeDoneFileList.Item(i).PartGUID = PartGUID And ShapeDoneFileList.Item(i).MatCode = MatCode Then
                    GetShapeDoneStatus = ShapeDoneFileList.Item(i).ShapeDoneStatus
                    Exit Function
                End If
            Next
        Catch ex As Exception
            bsGlobal.objErrorHandler.ReportAndLogError(bsGlobal.objErrorHandler.ReportErrorToGlobalHandler(ex, RCIMSerialNum, ReturnApplicationNameAndBuildVersion, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Builds the single-part CNC sheet name from the job name, the code of the part's material,
    ''' its Attribute1, the job's LabelInfo1, the part's CNCFileNameComponent and a numbering
    ''' series. It returns Nothing when the job fetch fails or returns a different job. It also
    ''' loads psPartGUID into Container_PartRecord, which CreateCNCNameNest relies on.
    ''' </summary>
    Private Function CreateCNCNameSP(ByVal psJobGUID As String, ByRef psPartGUID As String) As String

        Dim sCNCNameSpJobPart As String
        Dim sJobName As String = ""
        Dim sMatCode As String
        Dim sAttribute1 As String
        Dim sLabel1 As String
        Dim sCNCPartName As String
        Dim sSpNum1 As String
        Dim sSpNum2 As String
        Dim sSpNum3 As String
        Dim sSpNum4 As String
        Dim sSpNum5 As String
        Dim nSpNum As Integer
        Dim sSPMatCode As String

        Dim R As JobRecord
        R = Data.Job_Function_GetJobRecordByGUID(psJobGUID)
        Data.PartRecord_Function_GetRecord(psPartGUID)

        If R.ReturnStatus Then
            If R.JobGUID = psJobGUID Then
                ' The five SP name-space values become digit strings joined into one number: 1, 0,
                ' 2, 0, 0 give 10200. Str puts a leading space before positive numbers, hence each
                ' Trim.
                sSpNum1 = Str(R.SPCNCNameSpace1).Trim
                sSpNum2 = Str(R.SPCNCNameSpace2).Trim
                sSpNum3 = Str(R.SPCNCNameSpace3).Trim
                sSpNum4 = Str(R.SPCNCNameSpace4).Trim
                sSpNum5 = Str(R.SPCNCNameSpace5).Trim

                ' The material code is looked up from the part's PartMaterial description text.
                sSPMatCode = Data.Material_Function_Return_MatCode_from_MatDesc_Dup(Data.Container_PartRecord.PartMaterial).ReturnValueString.Trim
                sJobName = bsGlobal.objCommonSettings.CheckNull(R.JobName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sMatCode = bsGlobal.objCommonSettings.CheckNull(sSPMatCode, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sAttribute1 = bsGlobal.objCommonSettings.CheckNull(Data.Material_Function_Return_Attribute1_from_MatDesc(sMatCode), _
                                                                   rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sLabel1 = bsGlobal.objCommonSettings.CheckNull(R.LabelInfo1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sCNCPartName = bsGlobal.objCommonSettings.CheckNull(Data.Container_PartRecord.CNCFileNameComponent, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)

                nSpNum = CInt(sSpNum1 & sSpNum2 & sSpNum3 & sSpNum4 & sSpNum5)
                sCNCNameSpJobPart = bsGlobal.objCommonSettings.GenCNCSheetName(sJobName, sMatCode, sAttribute1, sLabel1, sCNCPartName, nSpNum)
                CreateCNCNameSP = sCNCNameSpJobPart
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the nested-sheet CNC name the same way, from the job container's CNCNameSpace1 to 5,
    ''' the job name, the code of the material in Container_PartRecord, its Attribute1, and the
    ''' job's LabelInfo1 and LabelInfo2. It reads the part from the container without loading it, so
    ''' it must run after the part was loaded, as CreateCNCNameSP does. It returns Nothing when the
    ''' fetch fails or the container holds another job.
    ''' </summary>
    Private Function CreateCNCNameNest(ByVal psJobGUID As String, ByRef psPartGUID As String) As String

        Dim sCNCNameNestJobPart As String
        Dim sJobName As String
        Dim sMatCode As String = ""
        Dim sAttribute1 As String
        Dim sLabel1 As String
        Dim sCNCPartName As String
        Dim sNestNum1 As String
        Dim sNestNum2 As String
        Dim sNestNum3 As String
        Dim sNestNum4 As String
        Dim sNestNum5 As String
        Dim nNestNum As Integer

        'MatCode:  must be in sub because part assignement is done through functions
        Dim R As JobRecord
        R = Data.Job_Function_GetJobRecordByGUID(psJobGUID)

        If R.ReturnStatus Then
            If Data.Container_JobRecord.JobGUID = psJobGUID Then
                sNestNum1 = Str(Data.Container_JobRecord.CNCNameSpace1).Trim
                sNestNum2 = Str(Data.Container_JobRecord.CNCNameSpace2).Trim
                sNestNum3 = Str(Data.Container_JobRecord.CNCNameSpace3).Trim
                sNestNum4 = Str(Data.Container_JobRecord.CNCNameSpace4).Trim
                sNestNum5 = Str(Data.Container_JobRecord.CNCNameSpace5).Trim

                sMatCode = Data.Material_Function_GetEntity_Using_MaterialID(Data.Container_PartRecord.MaterialID).MatCode.Trim
                sJobName = bsGlobal.objCommonSettings.CheckNull(Data.Container_JobRecord.JobName, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sMatCode = bsGlobal.objCommonSettings.CheckNull(sMatCode, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sAttribute1 = bsGlobal.objCommonSettings.CheckNull(Data.Material_Function_Return_Attribute1_from_MatDesc(sMatCode), _
                                                                   rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sLabel1 = bsGlobal.objCommonSettings.CheckNull(Data.Container_JobRecord.LabelInfo1, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                sCNCPartName = bsGlobal.objCommonSettings.CheckNull(Data.Container_JobRecord.LabelInfo2, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nVString)
                ' Leading zeros drop out of the series: values 0, 0, 1, 0, 0 join to 00100, which
                ' CInt reads as 100.
                nNestNum = CInt(sNestNum1 & sNestNum2 & sNestNum3 & sNestNum4 & sNestNum5)
                'CNC_File_Naming=JobName[NoComma]-MaterialCode[NoComma]-Attribute1[NoComma]-Label1[NoComma]-Label2-NumberingSeries
                sCNCNameNestJobPart = bsGlobal.objCommonSettings.GenCNCSheetName(sJobName, sMatCode, sAttribute1, sLabel1, sCNCPartName, nNestNum)
                CreateCNCNameNest = sCNCNameNestJobPart
            End If
        End If

    End Function


    'the next two functions were added to facilitate the initialization of this executive The LOB and the file generation class
    Public Sub InitClass(ByRef psData As clsInterface)
        ' Every generator receives the same data interface, so they all read and change the same
        ' containers. This must run once before any writer or run method, because all these fields
        ' start out as Nothing.
        Data = psData

        GenDYN = New clsGenDYN
        GenDYN.ClassInit(psData)

        GenKNO = New clsGenKNO
        GenKNO.ClassInit(psData)

        GenZALNENIXPref = New clsGenZALNENIXPref
        GenZALNENIXPref.ClassInit(psData)

        GenZALNENIXStartup = New clsGenZALNENIXStartup
        GenZALNENIXStartup.ClassInit(psData)

        GenMaterialList = New clsGenMaterialList
        GenMaterialList.ClassInit(psData)


        GenPRN = New clsGenPRN
        GenPRN.ClassInit(psData)

        GenScrapFile = New clsGenScrapFile
        GenScrapFile.ClassInit(psData)

        ' AssemblyList is created once here and reused by every WriteJobPRN call. WriteJobPRN
        ' empties it when it completes, but an exception inside it can leave entries queued for
        ' the next call.
        AssemblyList = New clsAssemblies
        GenBatch = New clsGenBatch
        GenBatch.ClassInit(psData)

        GenRestOfIt = New clsGenRestOfIt
        GenRestOfIt.ClassInit(psData)

        sDefaultAnestLoc = RCIMROOT & "\" & "Parts"

        GenIXLayer = New clsGenIXLayerList
        GenIXLayer.ClassInit(psData)


    End Sub

    Public Function ReturnVersion() As String
        Return My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

    End Function

    ''' <summary>
    ''' Single-part run. It follows the same clearing and writing sequence as GenerateSingleJobRun,
    ''' but WriteJobPRN gets psPartGUID so the master pass writes only that part, and no IX layer
    ''' list is written. ShapeDoneFileList is not replaced. There is no Try, so any exception
    ''' reaches the caller. The Boolean result is Nothing, which Visual Basic converts to False.
    ''' </summary>
    Public Function TouchAndCut(ByVal psJobGUID As String, _
                                ByVal psPartGUID As String) As Boolean

        nPartNum = 1
        nPRNNumber = 1

        Dim bHasAssembly As Boolean
        bHasAssembly = Data.DoesJobHaveAssembly(psJobGUID).ReturnValueBoolean

        Dim bDone As Boolean = False
        Dim numParts As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        ' Same in-queue clearing loop as GenerateSingleJobRun, except that the IOException from a
        ' failed clear goes straight to the caller here.
        While Not bDone
            If Not ClearInQueue() Then
                Throw New IOException("The in-queue could not be cleared.")
            End If
            numParts = My.Computer.FileSystem.GetFiles(bsGlobal.objCommonSettings.sDefaultInQueue)
            If numParts.Count = 0 Then
                bDone = True
            End If
        End While

        ClearStaticQueue()
        GenRestOfIt.GenRestOfIt()

        'this list is used for the current singlejob print
        'lstPartsList - is an object that contains only the partguid, if the part is nested, a CodResSing, or a back
        'This list is sent to the macro to determine if vectorization should take place
        'clear svm is dropped to insert a partguid into the list if clear svm, or what ever setting is required is wanted for a part
        lstPartsList.Clear()
        ' MatList is cleared so that the material list holds only materials of the parts written
        ' in this run, including child assemblies.
        bsGlobal.MatList.Clear()

        ' The returned PartList is discarded. The call is still needed because WriteJobPRN fills
        ' bsGlobal.MatList for WriteMaterialList.
        WriteJobPRN(psJobGUID, bHasAssembly, psPartGUID)
        WriteMaterialList()
        WriteKNO(psJobGUID, False)

        WriteDynVars(psJobGUID, False)
        WriteZALNENIXPrefs()
        WriteZALNENIXStartup(psJobGUID)

        WriteScrapFile("", CShort(Data.Container_JobRecord.Accuracy.Value))

        Return Nothing

    End Function

    Public Function GetShapeDoneList() As clsShapeDoneFiles
        ' Returns the shape-done list last given to GenerateSingleJobRun, or Nothing until a run
        ' has set it.
        Return ShapeDoneFileList
    End Function

    ''' <summary>
    ''' Returns True when every non-null value of the field in the current part list parses as an
    ''' Int32 and is at most three characters once trimmed; one failing value gives False. For
    ''' example, 12 and 305 pass, but 1000 and A1 fail, and an empty list gives True. On True it
    ''' also rewrites each value as its trimmed integer text. An exception is logged, and the result
    ''' reflects the checks made until then.
    ''' </summary>
    Private Function AreSortFieldsIntegers(ByVal SortField As String) As Boolean
        Dim strVal As String = ""
        Dim blnSortFieldInt As Boolean = False
        Dim blnSortFieldsAreInts As Boolean = False
        Try
            Dim rPR As PartRecord
            For Each rPR In Data.Entity_List_PartRecord
                Dim compareVal As Object
                compareVal = rPR.GetPropertyValue(rPR, SortField)
                If Not (compareVal Is Nothing) Then
                    strVal = compareVal.ToString
                    If Not (strVal Is Nothing) Then

                        Dim outVal As Integer = 0
                        ' Trimming comes before both tests, so " 42 " passes, and -12 parses with
                        ' three characters and passes too.
                        If Not Int32.TryParse(strVal.Trim, outVal) Or strVal.Trim.Length > 3 Then
                            blnSortFieldInt = True
                        End If
                    End If
                End If
            Next
            If blnSortFieldInt = False Then
                For Each rPR In Data.Entity_List_PartRecord
                    Dim tempInt As Integer = rPR.GetPropertyValue(rPR, SortField)

                    rPR.SetPropertyValue(rPR, SortField, tempInt.ToString.Trim)
                Next

            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", GetCurrentMethod.DeclaringType.FullName, GetCurrentMethod.Name, False, ""))
        End Try
        ' blnSortFieldInt is set by a value that fails the test, so the result is its inverse.
        If blnSortFieldInt = True Then
            blnSortFieldsAreInts = False
        Else
            blnSortFieldsAreInts = True
        End If
        Return blnSortFieldsAreInts
    End Function


    ''' <summary>
    ''' Copy of the KNO generator's WriteAnestARG event, raised again by this class so hosts can
    ''' handle it without reaching the private GenKNO field.
    ''' </summary>
    Public Event WriteAnestARG(ByVal psMeasurementSystem As String, ByVal psRepeatedLayout As Integer, ByVal psUseAnestDefaults As Boolean, ByVal psAccuracy As Integer, ByVal psLabelParts As Boolean, ByVal psLabelRepParts As Boolean, ByVal psLabelTextSize As String, ByVal psSummaryTextSize As String, ByVal psIncludeSummary As Boolean, ByVal psDisplayPoint As Integer, ByVal psLongEdge As Boolean, ByVal psPartRotation As Boolean, ByVal psReduceScale As Boolean, ByVal psHorizontalOnly As Boolean, ByVal psClusterParts As Integer)
    Public Event WriteAnestSys()
    Public Event WriteAnestSet()


    Private Sub GenKNO_WriteAnestARG(ByVal psMeasurementSystem As String, _
                                                  ByVal psRepeatedLayout As Integer, _
                                                  ByVal psUseAnestDefaults As Boolean, _
                                                  ByVal psAccuracy As Integer, _
                                                  ByVal psLabelParts As Boolean, _
                                                  ByVal psLabelRepParts As Boolean, _
                                                  ByVal psLabelTextSize As String, _
                                                  ByVal psSummaryTextSize As String, _
                                                  ByVal psIncludeSummary As Boolean, _
                                                  ByVal psDisplayPoint As Integer, _
                                                  ByVal psLongEdge As Boolean, _
                                                  ByVal psPartRotation As Boolean, _
                                                  ByVal psReduceScale As Boolean, _
                                                  ByVal psHorizontalOnly As Boolean, _
                                                  ByVal psClusterParts As Integer) Handles GenKNO.WriteAnestARG
        ' Forwards every argument unchanged, in the same order, to this class's WriteAnestARG
        ' subscribers.
        RaiseEvent WriteAnestARG(psMeasurementSystem, psRepeatedLayout, psUseAnestDefaults, psAccuracy, psLabelParts, psLabelRepParts, psLabelTextSize, psSummaryTextSize, psIncludeSummary, psDisplayPoint, psLongEdge, psPartRotation, psReduceScale, psHorizontalOnly, psClusterParts)
    End Sub

    ''' <summary>
    ''' Handles the generator's WriteAnestSet with an empty body, so that event is not passed on to
    ''' hosts of this class.
    ''' </summary>
    Private Sub GenKNO_WriteAnestSet() Handles GenKNO.WriteAnestSet
    End Sub

End Class
