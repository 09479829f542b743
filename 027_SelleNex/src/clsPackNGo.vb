Imports System.IO
Imports ADODB
Imports rcIWPackAndGo.clsGenericStrings
Imports rcZip.ZipFile
Imports rcFileGen.clsFileGenerator
Imports rcIWDataCollection.clsIWDataCollection
Imports rcMiscFunctions.clsUtility
Imports SelleNex.modStartUp
Imports System.Data.SqlClient

''' <summary>
''' Builds one .pag package for a job, its assemblies and related files. Data is written either as
''' XML with XSD or as ADTG-persisted ADO recordsets, depending on bXML.
''' </summary>
Public Class clsPackNGo
    Private PACKGODIR As String
    Private TEMPDIR As String
    Private sGUIDStamp As String
    ''' <summary>
    ''' This is the list that is actually zipped and written to the packing slip. The other lists
    ''' collect files by category and are moved into it before packing.
    ''' </summary>
    Private File As rcIWPackAndGo.clsGenericStrings
    Private Assemblies As rcIWPackAndGo.clsGenericStrings
    Private DOITFiles As rcIWPackAndGo.clsGenericStrings
    Private KnowDraw As rcIWPackAndGo.clsGenericStrings
    Private PartList As rcIWPackAndGo.clsGenericStrings
    Private Post As rcIWPackAndGo.clsGenericStrings
    Private StartupDWG As rcIWPackAndGo.clsGenericStrings
    Private InQueueFiles As rcIWPackAndGo.clsGenericStrings
    Private JobOutputFiles As rcIWPackAndGo.clsGenericStrings
    Private sTempJobName As String
    Private nTaggedCount As Integer

    Private dvJobRecordsPAG As DataView
    Private dvPartRecordsPAG As DataView
    Private dvTagVarsPAG As DataView
    Private dvDynVarsPAG As DataView

    'Replaces Recordset from previous design
    Private dtPackingList As DataTable
    Private rspackingList As ADODB.Recordset

    Private bXML As Boolean
    Private zipFile As rcZip.ZipFile
    ''' <summary>
    ''' None until the output-files question has been asked. After that it holds the answer for the
    ''' life of the instance.
    ''' </summary>
    Private result As DialogResult = DialogResult.None
    Private intJobCount As Integer
    Private bSuccessfulPAG As Boolean = True
    Private strZipFileName As String

    Public Function Pack(ByVal psGUID As String) As Boolean

    End Function

    Public Function Pack(ByVal psGUID As String, ByVal pintJobCount As Integer) As Boolean
        intJobCount = pintJobCount
        ' The name comes from row 0 of the shared job view as filtered on entry. At least one job
        ' row and one system-default row must be visible.
        strZipFileName = Data.dvJobRecords(0)("JobName")
        'DESCRIPTION:
        'Populates string collections of all files to be packed up, 
        'packages files, adds packing slip, cleans up temporary files 
        'and directories.

        'Create string collections to hold list of files to be packed.
        File = New rcIWPackAndGo.clsGenericStrings
        Assemblies = New rcIWPackAndGo.clsGenericStrings
        DOITFiles = New rcIWPackAndGo.clsGenericStrings
        KnowDraw = New rcIWPackAndGo.clsGenericStrings
        PartList = New rcIWPackAndGo.clsGenericStrings
        Post = New rcIWPackAndGo.clsGenericStrings
        StartupDWG = New rcIWPackAndGo.clsGenericStrings
        InQueueFiles = New rcIWPackAndGo.clsGenericStrings
        JobOutputFiles = New rcIWPackAndGo.clsGenericStrings

        'We need to make the working temp directory in the automation directory where the package will be generated.
        'The first portion will be replaces with the ZALNENIXPath value from the system defaults table.
        PACKGODIR = Data.dvSystemDefaults(0)("ZALNENIXPath") & "\PackAndGo"
        ' The folder name is "_~" plus the short date with its slashes removed, so runs on the
        ' same date share one folder. ToShortDateString follows the current culture, and only "/"
        ' is removed.
        TEMPDIR = Data.dvSystemDefaults(0)("ZALNENIXPath") & "\" & "_~" & Replace(Now.ToShortDateString, "/", "")

        'We will create a GUID stamp using the current date and time.
        'The GUID will then be applied to all the files to be exported
        'in the package so that the files can be assembled when the package is unpacked
        'and imported into the target database.
        sGUIDStamp = "{" & Now.ToShortDateString
        sGUIDStamp = Replace(sGUIDStamp, "/", "")
        ' TimeOfDay 14:05:09.1234567, for example, becomes 140509.1234567 once colons are removed,
        ' so the stamp is "{" + date digits + 140509.1234567 + "}".
        sGUIDStamp = sGUIDStamp & Now.TimeOfDay.ToString
        sGUIDStamp = Replace(sGUIDStamp, ":", "")
        sGUIDStamp = Replace(sGUIDStamp, " ", "")
        sGUIDStamp = sGUIDStamp & "}"

        'Remove any existing working directory and then make a new working directory
        Do While My.Computer.FileSystem.DirectoryExists(TEMPDIR)
            My.Computer.FileSystem.DeleteDirectory(TEMPDIR, FileIO.DeleteDirectoryOption.DeleteAllContents)
            System.Windows.Forms.Application.DoEvents()
        Loop

        Utilities.CreateFolder(TEMPDIR)

        'Make sure the finished pack and go directory exists
        If My.Computer.FileSystem.DirectoryExists(PACKGODIR) = False Then
            Utilities.CreateFolder(PACKGODIR)
        End If

        ' TaggedVar files are numbered from 1 within each Pack call.
        nTaggedCount = 1
        'Setup packing list record to hold list of files added to the package.
        'This list will be appended to the package midway through.  It will be created
        'as the files are added into the package.
        If bXML = True Then
            'If we are generating XML restore files, then populate the datatable.
            dtPackingList = New DataTable
            ' The store created here must match bXML, because PackingListEntry and
            ' PrunePackingList choose the same branch.
            With dtPackingList
                .Columns.Add("Id", GetType(Integer))
                .Columns.Add("FileName", GetType(String))
                .Columns.Add("FileType", GetType(String))
                .Columns.Add("Delete", GetType(Boolean))
            End With
        Else
            rspackingList = New Recordset
            With rspackingList
                .Fields.Append("Id", DataTypeEnum.adInteger, 5, FieldAttributeEnum.adFldIsNullable)
                .Fields.Refresh()
                .Fields.Append("FileName", DataTypeEnum.adVarChar, 200, FieldAttributeEnum.adFldIsNullable)
                .Fields.Refresh()
                .Fields.Append("FileType", DataTypeEnum.adVarChar, 200, FieldAttributeEnum.adFldIsNullable)
                .Fields.Refresh()
                .Fields.Append("Delete", DataTypeEnum.adBoolean, 1, FieldAttributeEnum.adFldIsNullable)
                .Fields.Refresh()
                .Open()
            End With
        End If

        'Create disconnected recordsets and write them to the temp directory.
        CreateDisconnectedRecordSets(psGUID)

        'Add DSR files for Assemblies in the job to the file string
        'while creating them.  This must be done after the job drs
        'has been created, but prior to the creation of the part drs
        PackAssemblies()

        'Add drs and additional predetermined files to the file string.
        'Add files from the disconnected recordsets to the file string.
        AddPartListToFileList()
        ' Only File is zipped and written to the slip, so each category list must be moved into it
        ' before AddToPAGFile. These run after PackAssemblies so that assembly files are included.
        AddDOITFileToFileList()
        AddKnowFilesToFileList()
        AddPostFilesToFileList()
        AddStartupDWGToFileList()
        AddInQueueFilesToFileList()
        ' These run after PackAssemblies has restored the filters, so the main job's parts decide
        ' which materials and scrap are kept, and the main job's files are the last ones written.
        CreateMaterialDSR()
        CreateScrapDSR()
        CreateSystemDefaultDSR()

        'Pakage the files and create the packing slip.
        AddToPAGFile()
        ' bSuccessfulPAG is set to True only at construction, so after one failed Pack, later
        ' calls on the same instance also return False.
        Return bSuccessfulPAG
    End Function

    ''' <summary>
    ''' CreateJobRecordDSR must run first, because the later exports take their file names from
    ''' sTempJobName.
    ''' </summary>
    Private Sub CreateDisconnectedRecordSets(ByVal psJobGUID As String)
        'Create all disconnected recordsets and add the files to the package list.
        CreateJobRecordDSR(psJobGUID)
        CreatePartRecordsDSR(psJobGUID)
        CreateDynVarsDSR(psJobGUID)
        CreateOutsideLayerDSR()
        CreateIncLayerDSR()
        CreateExcLayerDSR()
        CreateMaterialCrossRefDSR()
        CreateFolderStructureDSR()
        CreateImportWizardDSR()
    End Sub

    ''' <summary>
    ''' Exports the job row for psJobGUID and lists its drawings, DOIT files, posts, startup drawing
    ''' and in-queue files (ADTG mode), plus its output folder if the user agrees.
    ''' </summary>
    Private Sub CreateJobRecordDSR(ByVal psJobGUID As String)
        'Filter out all JobRecords that do not have the JobGUID in them
        'Create a disconnected recordset and write that dsr to the TEMP
        'directory.  Add the result to the file list.
        'Add row to appropriate packing list recordset.
        Dim intCounter As Integer
        Dim File As Recordset

        dvJobRecordsPAG = New DataView()
        ' ToTable copies only the rows visible through the shared view's current RowFilter, so the
        ' job being exported must be visible there. PackAssemblies sets that filter before each
        ' call.
        dvJobRecordsPAG.Table = Data.dvJobRecords.ToTable()

        With dvJobRecordsPAG
            ' Rows are deleted from the end so that a deletion does not shift the index of rows
            ' still to be checked. Deleted rows drop out of the view and are not written by
            ' WriteXml.
            For intCounter = .Count - 1 To 0 Step -1
                If .Item(intCounter)("JobGUID") <> psJobGUID Then .Delete(intCounter)
            Next
            .RowFilter = "JobGUID='" & psJobGUID & "'"
            If .Count > 0 Then
                ' Later exports (dynamic variables, parts, layers, cross references, folder
                ' structures, wizard formats) take their file names from sTempJobName, so this
                ' method must run first for the same job. When no row matches, the previous value
                ' is kept.
                sTempJobName = .Item(0)("JobName")
                'CREATE . XML FILE IF THE bXML Flag is TRUE
                If bXML Then
                    'SAVE .XML FILE IN TEMPDIR
                    .Table.WriteXml(TEMPDIR & "\" & .Item(0)("JobName") & ".xml", XmlWriteMode.IgnoreSchema)
                    'ADD .XML FILE TO PAGFILELIST
                    AddFileToList(TEMPDIR & "\" & .Item(0)("JobName") & ".xml")

                    'SAVE .XSD FILE IN TEMPDIR
                    .Table.WriteXmlSchema(TEMPDIR & "\" & .Item(0)("JobName") & ".xsd", False)
                    'ADD .XSD FILE TO PAGFILELIST
                    AddFileToList(TEMPDIR & "\" & .Item(0)("JobName") & ".xsd")

                    'ADD .XML FILE TO PACKINGLIST
                    PackingListEntry(TEMPDIR & "\" & .Item(0)("JobName") & ".xml", "JF")

                    'ADD STARTUP.DWG TO STARTUP DWG LIST
                    AddStartupDWGToList(Data.dvSystemDefaults(0)("ZALNENIXPath") & "\startup.dwg")

                    ' The question is asked at most once per instance. None means it has not been
                    ' asked yet, and the answer is reused for assemblies and for later Pack calls
                    ' on the same object. MsgBox returns a MsgBoxResult whose Yes has the same
                    ' value, 6, as DialogResult.Yes, so these comparisons hold.
                    If result = DialogResult.None Then
                        result = MsgBox("Include Job Output files (if they exist) in PAG file?" & " (This will significantly increase PAG file size)", MsgBoxStyle.YesNo, "Include Output Files")
                        If result = DialogResult.Yes Then
                            ' The output folder is GCodeFileDir\JobName. If it does not exist,
                            ' nothing is added and no message is shown.
                            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName")) Then
                                'ADD OUTPUT FILES TO LIST
                                AddJobOutputFilesToList(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName"))
                                'ADD FILES TO THE PAG FILE
                                AddJobOutputFilesToFileList()
                            End If
                        End If
                    ElseIf result = DialogResult.Yes Then
                        If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName")) Then
                            'ADD OUTPUT FILES TO LIST
                            AddJobOutputFilesToList(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName"))
                            'ADD FILES TO THE PAG FILE
                            AddJobOutputFilesToFileList()
                        End If
                    End If

                Else

                    ' Data.dvJobRecords.Table is the full underlying table, not the filtered view,
                    ' and the ADO Filter below narrows it to this job. Only the first 86 columns
                    ' are exported. The local File hides the class-level list, but AddFileToList
                    ' still writes to the class field.
                    File = ConvertToRecordset(Data.dvJobRecords.Table, 86)
                    If File.RecordCount > 0 Then
                        File.MoveFirst()
                        File.Filter = "JobGUID = '" & psJobGUID & "'"
                        ' When a Filter is set, ADO Save writes only the records that pass it. The
                        ' .drs therefore holds just this job, although the recordset was built
                        ' from the whole underlying table.
                        File.Save(TEMPDIR & "\" & File.Fields("JobName").Value & ".drs", PersistFormatEnum.adPersistADTG)
                        AddFileToList(TEMPDIR & "\" & File.Fields("JobName").Value & ".drs")
                        PackingListEntry(TEMPDIR & "\" & File.Fields("JobName").Value & ".drs", "JF")
                    End If
                    If Len(.Item(0)("PrimaryDrawing")) > 0 Then
                        AddKnowToList(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(0)("PrimaryDrawing"))
                        PackingListEntry(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(0)("PrimaryDrawing"), "KD")
                    End If
                    If Len(.Item(0)("SecondaryDrawing")) > 0 Then
                        AddKnowToList(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(0)("SecondaryDrawing"))
                        PackingListEntry(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(0)("SecondaryDrawing"), "KD")
                    End If
                    If Len(.Item(0)("DOITFile")) > 0 Then
                        AddDOITToList(Data.dvSystemDefaults(0)("DOITFileDir") & "\" & .Item(0)("DOITFile"))
                        PackingListEntry(Data.dvSystemDefaults(0)("DOITFileDir") & "\" & .Item(0)("DOITFile"), "DF")

                        ' The "an-" companion is added only if it exists. The main DOIT file is
                        ' listed either way, and if it is missing, AddToPAGFile stops the package.
                        If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(0)("DOITFile")) Then
                            AddDOITToList(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(0)("DOITFile"))
                            PackingListEntry(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(0)("DOITFile"), "DF")
                        End If
                    End If
                    If Len(.Item(0)("PrimaryPost")) > 0 Then
                        AddPostToList(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(0)("PrimaryPost"))
                        PackingListEntry(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(0)("PrimaryPost"), "PP")
                    End If
                    If Len(.Item(0)("SecondaryPost")) > 0 Then
                        AddPostToList(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(0)("SecondaryPost"))
                        PackingListEntry(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(0)("SecondaryPost"), "PP")
                    End If
                    ' The startup drawing is listed in both branches. Its packing-list entry is
                    ' written once, by AddStartupDWGToList.
                    AddStartupDWGToList(Data.dvSystemDefaults(0)("ZALNENIXPath") & "\startup.dwg")
                    ' Every file in the DefaultInQueue folder is packed, and only in the ADTG
                    ' branch.
                    AddInQueueFilesToList(Data.dvSystemDefaults(0)("DefaultInQueue"))

                    If result = DialogResult.None Then
                        result = MsgBox("Include Job Output files (if they exist) in PAG file?" & " (This will significantly increase PAG file size)", MsgBoxStyle.YesNo, "Include Output Files")
                        If result = DialogResult.Yes Then
                            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName")) Then
                                'ADD OUTPUT FILES TO LIST
                                AddJobOutputFilesToList(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName"))
                                'ADD FILES TO THE PAG FILE
                                AddJobOutputFilesToFileList()
                            End If
                        End If
                    ElseIf result = DialogResult.Yes Then
                        If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName")) Then
                            'ADD OUTPUT FILES TO LIST
                            AddJobOutputFilesToList(Data.dvSystemDefaults(0)("GCodeFileDir") & "\" & .Item(0)("JobName"))
                            'ADD FILES TO THE PAG FILE
                            AddJobOutputFilesToFileList()
                        End If
                    End If
                    .RowFilter = ""
                End If
            End If
        End With
    End Sub

    Private Sub CreateDynVarsDSR(ByVal psJobGUID As String)
        Dim intCounter As Integer
        Dim File As Recordset

        dvDynVarsPAG = New DataView()
        dvDynVarsPAG.Table = Data.dvDynVars.ToTable()

        With dvDynVarsPAG
            For intCounter = .Count - 1 To 0 Step -1
                If .Item(intCounter)("JobGUID") <> psJobGUID Then .Delete(intCounter)
            Next

            .RowFilter = "JobGUID='" & psJobGUID & "'"
            If .Count > 0 Then
                'CREATE XML FILE IF THE bXML Flag is Set to TRUE
                If bXML Then
                    'SAVE .XML FILE IN TEMPDIR
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "DynVars.xml", XmlWriteMode.IgnoreSchema)
                    'ADD .XML FILE TO PAGFILELIST
                    AddFileToList(TEMPDIR & "\" & sTempJobName & "DynVars.xml")

                    'SAVE .XSD FILE IN TEMPDIR
                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "DynVars.xsd", False)
                    'ADD .XSD FILE TO PAGFILELIST
                    AddFileToList(TEMPDIR & "\" & sTempJobName & "DynVars.xsd")

                    'ADD .XML FILE TO PACKINGLIST
                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "DynVars.xml", "DV")
                Else
                    File = New Recordset
                    ' Unlike the job and part exports, this converts only the rows visible in the
                    ' shared view, then filters them to the job.
                    File = ConvertToRecordset(Data.dvDynVars.ToTable(), 5)
                    If File.RecordCount > 0 Then
                        File.MoveFirst()
                        File.Filter = "JobGUID = '" & psJobGUID & "'"
                        File.Save(TEMPDIR & "\" & sTempJobName & "DynVars.drs", PersistFormatEnum.adPersistADTG)
                        AddFileToList(TEMPDIR & "\" & sTempJobName & "DynVars.drs")
                        PackingListEntry(TEMPDIR & "\" & sTempJobName & "DynVars.drs", "DV")
                    End If
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Exports the job's parts, collects each part's drawings, DOIT files, posts and tag variables,
    ''' queues part files or assembly GUIDs, and writes one tagged-variable file.
    ''' </summary>
    Private Sub CreatePartRecordsDSR(ByVal psJobGUID As String)
        Dim intCounter, intCounterb, intCounterc, intCounterd As Integer
        Dim sJobName, sTagPartGUID As String

        Dim rsPart As Recordset
        Dim intCounter2 As Integer

        'Filter part records on job to be exported then create DSR
        'Loop through part records recordset and create required lists and write the drs files
        'Create a disconnected recordset and write that dsr to the TEMP
        'directory.  Add the result to the file list.
        'Add row to appropriate packing list recordset.
        'Clear filter on part records recordset
        Data.dvPartRecords.RowFilter = "JobGUID = '" & psJobGUID & "'"

        ' The shared part view's RowFilter set just above is left in place. CreateMaterialDSR and
        ' CreateScrapDSR read the part view as filtered here, and ToTable copies only this job's
        ' parts.
        dvPartRecordsPAG = New DataView()
        dvPartRecordsPAG.Table = Data.dvPartRecords.ToTable()

        dvTagVarsPAG = New DataView()
        dvTagVarsPAG.Table = Data.dvTagVars.ToTable()

        'Make sure there are no part recs in the tagvars datatable
        With dvTagVarsPAG
            For intCounterc = .Count - 1 To 0 Step -1
                ' Every row is deleted so the copy keeps only the tag-variable schema. Rows for
                ' this job's parts are added below, and because the copy is rebuilt on each call,
                ' each job or assembly writes only its own tag variables.
                .Delete(intCounterc)
            Next
        End With

        With dvPartRecordsPAG
            For intCounter = .Count - 1 To 0 Step -1
                If .Item(intCounter)("JobGUID") <> psJobGUID Then .Delete(intCounter)
            Next
            ' sTempJobName comes from the most recent CreateJobRecordDSR, so the part files carry
            ' the name of whichever job was exported last. Callers export the job record first for
            ' the same GUID.
            sJobName = sTempJobName
            .RowFilter = "JobGUID='" & psJobGUID & "'"
            If .Count > 0 Then
                'CREATE XML FILE IF THE bXML Flag is Set to TRUE
                If bXML Then
                    'SAVE .XML FILE IN TEMPDIR
                    .Table.WriteXml(TEMPDIR & "\" & sJobName & "parts.xml", XmlWriteMode.IgnoreSchema)
                    'ADD .XML FILE TO PAGFILELIST
                    AddPartToList(TEMPDIR & "\" & sJobName & "parts.xml")
                    'SAVE .XSD FILE IN TEMPDIR
                    .Table.WriteXmlSchema(TEMPDIR & "\" & sJobName & "parts.xsd", False)
                    'ADD .XSD FILE TO PAGFILELIST
                    AddPartToList(TEMPDIR & "\" & sJobName & "parts.xsd")
                    'ADD .XML FILE TO PACKINGLIST
                    PackingListEntry(TEMPDIR & "\" & sJobName & "parts.xml", "PR")

                Else
                    rsPart = New Recordset
                    ' The whole underlying part table is converted (first 61 columns), and the ADO
                    ' Filter below keeps only this job.
                    rsPart = ConvertToRecordset(Data.dvPartRecords.Table, 61)
                    If rsPart.RecordCount > 0 Then
                        rsPart.MoveFirst()
                        rsPart.Filter = "JobGUID = '" & psJobGUID & "'"
                        rsPart.Update()
                        rsPart.Save(TEMPDIR & "\" & sJobName & "parts.drs", PersistFormatEnum.adPersistADTG)
                        AddPartToList(TEMPDIR & "\" & sJobName & "parts.drs")
                        PackingListEntry(TEMPDIR & "\" & sJobName & "parts.drs", "PR")
                    End If
                End If

                'Go through the part record recordset for the job and create appropriate
                'tagged variable recordset, drs files and lists.
                ' After the loop, sTagPartGUID holds the last part's GUID. Only the ADTG branch of
                ' CreateTaggedVarDSR uses it.
                For intCounter2 = 0 To .Count - 1
                    sTagPartGUID = .Item(intCounter2)("PartGUID")
                    If Len(.Item(intCounter2)("KnowDrawPrim")) > 0 Then
                        AddKnowToList(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(intCounter2)("KnowDrawPrim"))
                        PackingListEntry(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(intCounter2)("KnowDrawPrim"), "KD")
                    End If
                    If Len(.Item(intCounter2)("KnowDrawSec")) > 0 Then
                        AddKnowToList(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(intCounter2)("KnowDrawSec"))
                        PackingListEntry(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & .Item(intCounter2)("KnowDrawSec"), "KD")
                    End If
                    If Len(.Item(intCounter2)("DOITFIlePrimary")) > 0 Then
                        AddDOITToList(Data.dvSystemDefaults(0)("DOITFileDir") & "\" & .Item(intCounter2)("DOITFIlePrimary"))
                        PackingListEntry(Data.dvSystemDefaults(0)("DOITFileDir") & "\" & .Item(intCounter2)("DOITFIlePrimary"), "DF")

                        If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(intCounter2)("DOITFIlePrimary")) Then
                            AddDOITToList(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(intCounter2)("DOITFIlePrimary"))
                            PackingListEntry(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(intCounter2)("DOITFIlePrimary"), "DF")
                        End If
                    End If
                    If Len(.Item(intCounter2)("DOITFileSecondary")) > 0 Then
                        AddDOITToList(Data.dvSystemDefaults(0)("DOITFileDir") & "\" & .Item(intCounter2)("DOITFileSecondary"))
                        PackingListEntry(Data.dvSystemDefaults(0)("DOITFileDir") & "\" & .Item(intCounter2)("DOITFileSecondary"), "DF")

                        If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(intCounter2)("DOITFileSecondary")) Then
                            AddDOITToList(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(intCounter2)("DOITFileSecondary"))
                            PackingListEntry(Data.dvSystemDefaults(0)("DOITFileDir") & "\an-" & .Item(intCounter2)("DOITFileSecondary"), "DF")
                        End If
                    End If
                    If Len(.Item(intCounter2)("PostPrim")) > 0 Then
                        AddPostToList(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(intCounter2)("PostPrim"))
                        PackingListEntry(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(intCounter2)("PostPrim"), "PP")
                    End If
                    If Len(.Item(intCounter2)("PostSec")) > 0 Then
                        AddPostToList(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(intCounter2)("PostSec"))
                        PackingListEntry(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & .Item(intCounter2)("PostSec"), "PP")
                    End If
                    'Add Part variable data to the temporary view so it can be added to the disconnected recordset
                    Data.dvTagVars.RowFilter = "PartGUID = '" & .Item(intCounter2)("PartGUID") & "'"
                    ' Rows are read from the shared tag-variable view through a temporary per-part
                    ' filter, which is cleared after the loop.
                    If Data.dvTagVars.Count > 0 Then
                        For intCounterb = 0 To Data.dvTagVars.Count - 1
                            dvTagVarsPAG.AddNew()
                            ' The loop stops one short of the column count, so the last column of
                            ' each copied row is left unset.
                            For intCounterd = 0 To dvTagVarsPAG.Table.Columns.Count - 2
                                ' The row being filled is the pending one from AddNew, which sits
                                ' last in the unsorted view. Each later AddNew commits the row
                                ' before it, and the last one is committed by the AddNew in
                                ' CreateTaggedVarDSR.
                                dvTagVarsPAG(dvTagVarsPAG.Count - 1)(intCounterd) = Data.dvTagVars.Item(intCounterb)(intCounterd)
                            Next
                        Next
                    End If

                    'Write part list or assembly list datatable
                    If Utilities.CheckBooleanNull(.Item(intCounter2)("IsAssembly")) = False Then
                        ' PartName is packed as a file path exactly as stored. If it names no
                        ' existing file, AddToPAGFile stops the package.
                        AddFileToList(.Item(intCounter2)("PartName"))
                        PackingListEntry(.Item(intCounter2)("PartName"), "PF")
                    Else
                        ' The AssemblyGUID is later used as a JobGUID by PackAssemblies, which
                        ' exports that job and its parts.
                        AddAssemblyToList(.Item(intCounter2)("AssemblyGUID"))
                    End If
                Next
                ' dvTagVarsPAG now holds the tag variables of every part in the job, so one
                ' TaggedVar file is written per job, not per part.
                Data.dvTagVars.RowFilter = ""

                'Create the disconnected recordset for this part.
                CreateTaggedVarDSR(sTagPartGUID)
                .RowFilter = ""
            End If
        End With
    End Sub

    Private Sub CreateMaterialDSR()
        Dim rsMaterials As Recordset
        Dim rsMatFilter As System.Data.DataView
        Dim aMatIdArray() As Integer
        Dim bIdFound As Boolean
        Dim intCounter1, intCounter2, intCounter3, intCounter4, intMin As Integer
        Dim intTempId As Integer

        With Data.dvMaterials
            'Create a filter based on the materials used in the part records
            If .Count > 0 Then
                If bXML Then
                    ' PAGMaterials 0 exports only the materials used by parts visible in the
                    ' shared part view. Any other value exports the whole material table.
                    If Data.dvSystemDefaults(0)("PAGMaterials") = 0 Then
                        'Export only those materials used in the part recordset
                        rsMatFilter = New DataView
                        ' The id array is sized to the number of visible part records, and unused
                        ' slots stay 0. For example, parts with MaterialId 5, 3, 5 give [5, 3, 0],
                        ' which sorts to [0, 3, 5], and intMin becomes 1 so the 0 slot is skipped.
                        ' At least one visible part record is needed, because the merge below
                        ' indexes the array.
                        ReDim aMatIdArray(Data.dvPartRecords.Count - 1)

                        'Make the DataView accessable
                        rsMatFilter.Table = Data.dvMaterials.ToTable()

                        'Create list of partlist unique material id's
                        intCounter2 = 0
                        For intCounter1 = 0 To Data.dvPartRecords.Count - 1
                            For intCounter3 = 0 To intCounter2
                                If aMatIdArray(intCounter3) = Data.dvPartRecords.Item(intCounter1)("MaterialId") Then
                                    bIdFound = True
                                    Exit For
                                End If
                            Next
                            'Add this id to the list if its id is not already there
                            If bIdFound = False Then
                                aMatIdArray(intCounter2) = Data.dvPartRecords.Item(intCounter1)("MaterialId")
                                intCounter2 = intCounter2 + 1
                            End If
                            bIdFound = False
                        Next

                        'Sort the array List
                        Array.Sort(aMatIdArray)

                        'Get smallest id in array
                        For intCounter1 = 0 To aMatIdArray.Length - 1
                            ' Ids of 0 or less are treated as empty slots and are never kept.
                            If aMatIdArray(intCounter1) > 0 Then
                                intMin = intCounter1
                                Exit For
                            End If
                        Next

                        'Delete records in the recordset that are not in the array list
                        intCounter2 = aMatIdArray.Length - 1
                        intCounter3 = intMin
                        intCounter1 = 0
                        rsMatFilter.Sort = "MaterialId"

                        ' The material rows and the id list are both in ascending order, so a
                        ' single pass merges them. After a Delete, the next row moves into the
                        ' same index, so intCounter1 advances only on a match. The rows are
                        ' deleted in a copied table and left out by WriteXml, so the shared
                        ' material data is not changed.
                        Do While intCounter1 <= rsMatFilter.Count - 1
                            If rsMatFilter.Item(intCounter1)("MaterialId") = aMatIdArray(intCounter3) Then
                                'Move to the next record in the recordset
                                intCounter1 += 1
                                'Move to the next id in the list
                                If intCounter3 <> intCounter2 Then intCounter3 += 1
                            ElseIf rsMatFilter.Item(intCounter1)("MaterialId") > aMatIdArray(intCounter3) Then
                                'Out of records in the id list
                                If intCounter3 = intCounter2 Then
                                    'delete the record
                                    rsMatFilter.Item(intCounter1).Delete()
                                Else
                                    'Otherwise, move to the next id in the list
                                    intCounter3 += 1
                                End If
                            Else
                                'Delete records whose id is not in the list
                                rsMatFilter.Item(intCounter1).Delete()
                            End If
                        Loop

                        rsMatFilter.Table.WriteXml(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "MaterialList.xml", XmlWriteMode.IgnoreSchema)
                        AddFileToList(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "MaterialList.xml")
                        rsMatFilter.Table.WriteXmlSchema(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "MaterialList.xsd", False)
                        AddFileToList(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "MaterialList.xsd")
                        PackingListEntry(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "MaterialList.xml", "MD")
                    Else
                        'export the whole table.
                        .Table.WriteXml(TEMPDIR & "\MaterialList.xml", XmlWriteMode.IgnoreSchema)
                        AddFileToList(TEMPDIR & "\MaterialList.xml")
                        .Table.WriteXmlSchema(TEMPDIR & "\MaterialList.xsd", False)
                        AddFileToList(TEMPDIR & "\MaterialList.xsd")
                        PackingListEntry(TEMPDIR & "\MaterialList.xml", "MD")
                    End If
                Else
                    rsMaterials = ConvertToRecordset(Data.dvMaterials.ToTable(), 16)
                    If Data.dvSystemDefaults(0)("PAGMaterials") = 0 Then
                        'Export only those materials used in the part recordset
                        ReDim aMatIdArray(Data.dvPartRecords.Count - 1)

                        'Create list of partlist unique material id's
                        intCounter2 = 0
                        For intCounter1 = 0 To Data.dvPartRecords.Count - 1
                            For intCounter3 = 0 To intCounter2
                                If aMatIdArray(intCounter3) = Data.dvPartRecords.Item(intCounter1)("MaterialId") Then
                                    bIdFound = True
                                    Exit For
                                End If
                            Next
                            'Add this id to the list if its id is not already there
                            If bIdFound = False Then
                                aMatIdArray(intCounter2) = Data.dvPartRecords.Item(intCounter1)("MaterialId")
                                intCounter2 = intCounter2 + 1
                            End If
                            bIdFound = False
                        Next

                        'Sort id array
                        For intCounter1 = 1 To intCounter2 - 1
                            intTempId = aMatIdArray(intCounter1)
                            intCounter3 = intCounter1
                            Do While intCounter3 > 0 And aMatIdArray(intCounter3 - 1) > intTempId
                                aMatIdArray(intCounter3) = aMatIdArray(intCounter3 - 1)
                                intCounter3 -= 1
                            Loop
                            aMatIdArray(intCounter3) = intTempId
                        Next 'intCounter1

                        'Delete records where this id is greater than what is in the id list.
                        intCounter4 = intCounter2
                        intCounter2 = 0
                        intCounter1 = 0
                        rsMaterials.Sort = "MaterialId"
                        If rsMaterials.RecordCount > 0 Then
                            rsMaterials.MoveFirst()
                            Do While rsMaterials.EOF = False And intCounter2 < intCounter4
                                If rsMaterials.Fields("MaterialId").Value = aMatIdArray(intCounter2) Then
                                    'Move to the next record in the recordset
                                    intCounter1 += 1
                                    rsMaterials.MoveNext()
                                    'Move to the next id in the list
                                    If intCounter2 <> intCounter4 - 1 Then intCounter2 += 1
                                ElseIf rsMaterials.Fields("MaterialId").Value > aMatIdArray(intCounter2) Then
                                    'Out of records in the id list
                                    If intCounter2 = intCounter4 - 1 Then
                                        'delete the record
                                        rsMaterials.Delete(AffectEnum.adAffectCurrent)
                                        rsMaterials.Update()
                                        rsMaterials.MoveNext()
                                    Else
                                        'Otherwise, move to the next id in the list
                                        intCounter2 += 1
                                    End If
                                Else
                                    'Delete records whose id is not in the list
                                    rsMaterials.Delete(AffectEnum.adAffectCurrent)
                                    rsMaterials.Update()
                                    rsMaterials.MoveNext()
                                End If
                            Loop

                            If rsMaterials.RecordCount > 0 Then
                                rsMaterials.MoveFirst()
                            End If
                        End If
                    End If
                    rsMaterials.Update()
                    ' MaterialList.drs has no job name in it, so each call overwrites it. The
                    ' package gets the version from the last call, which is the one Pack makes for
                    ' the main job.
                    rsMaterials.Save(TEMPDIR & "\MaterialList.drs", PersistFormatEnum.adPersistADTG)
                    AddFileToList(TEMPDIR & "\MaterialList.drs")
                    PackingListEntry(TEMPDIR & "\MaterialList.drs", "MD")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Scrap is written as XML and XSD in both modes. The guard checks the material view, not the
    ''' scrap view. With PAGMaterials 0, a scrap row is kept only when its MaterialId is used by a
    ''' visible part, using the same merge as CreateMaterialDSR.
    ''' </summary>
    Private Sub CreateScrapDSR()
        Dim TempDSView As New System.Data.DataView

        TempDSView.Table = Data.dvScraps.ToTable()

        Dim aMatIdArray() As Integer
        Dim bIdFound As Boolean
        Dim intCounter1, intCounter2, intCounter3, intMin As Integer

        With Data.dvMaterials
            'Create a filter based on the materials used in the part records
            If .Count > 0 Then
                If Data.dvSystemDefaults(0)("PAGMaterials") = 0 Then
                    'Export only those scraps whose materials are used in the part recordset
                    ReDim aMatIdArray(Data.dvPartRecords.Count - 1)

                    TempDSView.Table = Data.dvScraps.ToTable

                    'Create list of partlist unique material id's
                    intCounter2 = 0
                    For intCounter1 = 0 To Data.dvPartRecords.Count - 1
                        For intCounter3 = 0 To intCounter2
                            If aMatIdArray(intCounter3) = Data.dvPartRecords.Item(intCounter1)("MaterialId") Then
                                bIdFound = True
                                Exit For
                            End If
                        Next
                        'Add this id to the list if its id is not already there
                        If bIdFound = False Then
                            aMatIdArray(intCounter2) = Data.dvPartRecords.Item(intCounter1)("MaterialId")
                            intCounter2 = intCounter2 + 1
                        End If
                        bIdFound = False
                    Next

                    'Sort the array List
                    Array.Sort(aMatIdArray)

                    'Get smallest id in array
                    For intCounter1 = 0 To aMatIdArray.Length - 1
                        If aMatIdArray(intCounter1) > 0 Then
                            intMin = intCounter1
                            Exit For
                        End If
                    Next

                    'Delete records in the recordset that are not in the array list
                    intCounter2 = aMatIdArray.Length - 1
                    intCounter3 = intMin
                    intCounter1 = 0
                    TempDSView.Sort = "MaterialId"

                    Do While intCounter1 <= TempDSView.Count - 1
                        If TempDSView.Item(intCounter1)("MaterialId") = aMatIdArray(intCounter3) Then
                            'Move to the next record in the recordset
                            intCounter1 += 1
                            'Move to the next id in the list
                            If intCounter3 <> intCounter2 Then intCounter3 += 1
                        ElseIf TempDSView.Item(intCounter1)("MaterialId") > aMatIdArray(intCounter3) Then
                            'Out of records in the id list
                            If intCounter3 = intCounter2 Then
                                'delete the record
                                TempDSView.Item(intCounter1).Delete()
                            Else
                                'Otherwise, move to the next id in the list
                                intCounter3 += 1
                            End If
                        Else
                            'Delete records whose id is not in the list
                            TempDSView.Item(intCounter1).Delete()
                        End If
                    Loop

                    TempDSView.Table.WriteXml(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xml", XmlWriteMode.IgnoreSchema)
                    AddFileToList(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xml")
                    TempDSView.Table.WriteXmlSchema(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xsd", False)
                    AddFileToList(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xsd")
                    PackingListEntry(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xml", "SC")

                    TempDSView.RowFilter = ""
                Else
                    'Export all scrap records
                    TempDSView.Table.WriteXml(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xml", XmlWriteMode.IgnoreSchema)
                    AddFileToList(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xml")
                    TempDSView.Table.WriteXmlSchema(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xsd", False)
                    AddFileToList(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xsd")
                    PackingListEntry(TEMPDIR & "\" & Data.dvJobRecords(0)("JobName") & "Scrap.xml", "SC")
                    TempDSView.RowFilter = ""
                End If
            End If
        End With
    End Sub

    Private Sub CreateSystemDefaultDSR()
        'Export system defaults
        Dim rsSysDefaults As Recordset

        With Data.dvSystemDefaults
            If .Count > 0 Then
                ' In XML mode .Table writes the whole underlying table. The ADTG branch uses
                ' ToTable, which copies only the rows the view shows, and exports only the first
                ' 59 columns.
                If bXML Then
                    .Table.WriteXml(TEMPDIR & "\SystemDefault.xml", XmlWriteMode.IgnoreSchema)
                    AddFileToList(TEMPDIR & "\SystemDefault.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\SystemDefault.xsd", False)

                    AddFileToList(TEMPDIR & "\SystemDefault.xsd")

                    PackingListEntry(TEMPDIR & "\SystemDefault.xml", "SD")
                Else
                    'Set Recordset to System Default table
                    rsSysDefaults = New Recordset

                    rsSysDefaults = ConvertToRecordset(Data.dvSystemDefaults.ToTable(), 59)

                    rsSysDefaults.Update()
                    rsSysDefaults.Save(TEMPDIR & "\SystemDefault.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\SystemDefault.drs")

                    PackingListEntry(TEMPDIR & "\SystemDefault.drs", "SD")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes one TaggedVarN file per call, numbered from nTaggedCount, so the main job and each
    ''' assembly get separate files.
    ''' </summary>
    Private Sub CreateTaggedVarDSR(ByVal psPartGUID As String)
        Dim rsTagVars As Recordset

        'DESCRIPTION:
        'Writes the collected tagged variables for the job's parts
        'and adds the created file to the package.
        With dvTagVarsPAG
            'Remove the row filter from the dataview (already filtered in a different sub)
            .RowFilter = ""

            ' Calling AddNew ends the edit of the last tag-variable row added in
            ' CreatePartRecordsDSR, so that row reaches the table before .Table is written. The
            ' new blank row stays pending and is not part of .Table, but it makes Count at least
            ' 1, so this block always runs.
            .AddNew()

            If .Count > 0 Then
                If bXML Then
                    .Table.WriteXml(TEMPDIR & "\TaggedVar" & nTaggedCount & ".xml", XmlWriteMode.IgnoreSchema)
                    AddFileToList(TEMPDIR & "\TaggedVar" & nTaggedCount & ".xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\TaggedVar" & nTaggedCount & ".xsd", False)

                    AddFileToList(TEMPDIR & "\TaggedVar" & nTaggedCount & ".xsd")

                    PackingListEntry(TEMPDIR & "\TaggedVar" & nTaggedCount & ".xml", "TV")

                    nTaggedCount = nTaggedCount + 1
                Else
                    rsTagVars = New Recordset

                    'Write this recordset to the tempdir
                    rsTagVars = ConvertToRecordset(Data.dvTagVars.ToTable(), 6)
                    If rsTagVars.RecordCount > 0 Then
                        rsTagVars.MoveFirst()
                        ' In ADTG mode the shared tag-variable table is exported, filtered to
                        ' psPartGUID alone, not the rows collected in dvTagVarsPAG.
                        rsTagVars.Filter = "PartGUID = '" & psPartGUID & "'"
                        rsTagVars.Save(TEMPDIR & "\TaggedVar" & nTaggedCount & ".drs", PersistFormatEnum.adPersistADTG)

                        AddFileToList(TEMPDIR & "\TaggedVar" & nTaggedCount & ".drs")

                        'Add to the packing list
                        PackingListEntry(TEMPDIR & "\TaggedVar" & nTaggedCount & ".drs", "TV")

                        nTaggedCount = nTaggedCount + 1
                    End If
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Duplicates are detected by comparing after Utilities.AllTrim. The scan is linear, so adding
    ''' n files costs on the order of n squared comparisons.
    ''' </summary>
    Private Sub AddFileToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean

        'Check to determine see if string is already in the list.
        bFound = False

        For intCounter = 0 To File.GenStrings.Rows.Count - 1
            If Utilities.AllTrim(psString, True) = Utilities.AllTrim(File.GenStrings.Rows(intCounter).Item("String"), True) Then
                bFound = True
            End If
        Next

        'Add file to string collection if it is not already in the collection.
        If bFound = False Then
            sString = ""
            File.Add(psString, sString, "")
        End If
    End Sub

    Private Sub AddPartToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean

        'Check to determine see if string is already in the list.
        bFound = False

        For intCounter = 0 To PartList.GenStrings.Rows.Count - 1
            If Utilities.AllTrim(psString, True) = Utilities.AllTrim(PartList.GenStrings.Rows(intCounter).Item("String"), True) Then
                bFound = True
            End If
        Next

        'Add file to string collection if it is not already in the collection.
        If bFound = False Then
            sString = ""
            PartList.Add(psString, sString, "")
        End If
    End Sub

    Private Sub AddAssemblyToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim bFound As Boolean

        'Check to determine see if string is already in the list.
        bFound = False

        For intCounter = 0 To Assemblies.GenStrings.Rows.Count - 1

            ' The comparison is exact and case-sensitive.
            If psString = Assemblies.GenStrings.Rows(intCounter).Item("String") Then
                bFound = True

            End If

        Next

        'Add file to string collection if it is not already in the collection.  The job does not have to be exported, all parts have the assembly GUID.  Used to pack and go all parts associated with the assembly.

        If bFound = False Then

            Assemblies.Add(psString, psString, psString)

        End If

    End Sub

    Private Sub AddKnowToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean

        'Check to determine see if string is already in the list.
        bFound = False

        For intCounter = 0 To KnowDraw.GenStrings.Rows.Count - 1

            ' The comparison is exact and case-sensitive, so the same drawing given with different
            ' casing is listed twice.
            If psString = KnowDraw.GenStrings.Rows(intCounter).Item("String") Then

                bFound = True

            End If

        Next

        'Add file to string collection if it is not already in the collection.
        If bFound = False Then

            sString = ""

            KnowDraw.Add(psString, sString, "")

        End If

    End Sub

    Private Sub AddDOITToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean

        'Check to determine see if string is already in the list.
        bFound = False

        For intCounter = 0 To DOITFiles.GenStrings.Rows.Count - 1

            If psString = DOITFiles.GenStrings.Rows(intCounter).Item("String") Then

                bFound = True

            End If

        Next

        'Add file to string collection if it is not already in the collection.
        If bFound = False Then

            sString = ""

            DOITFiles.Add(psString, sString, "")

        End If

    End Sub

    Private Sub AddStartupDWGToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean

        'Check to determine see if string is already in the list.
        bFound = False

        For intCounter = 0 To StartupDWG.GenStrings.Rows.Count - 1

            If psString = StartupDWG.GenStrings.Rows(intCounter).Item("String") Then

                bFound = True

            End If

        Next

        'Add file to string collection if it is not already in the collection.
        If bFound = False Then

            sString = ""

            StartupDWG.Add(psString, sString, "")

            ' The entry is always for ZALNENIXPath\startup.dwg, whatever psString holds. Callers pass
            ' that same path.
            PackingListEntry(Data.dvSystemDefaults(0)("ZALNENIXPath") & "\startup.dwg", "SS")

        End If

    End Sub

    Private Sub AddInQueueFilesToList(ByVal psString As String)

        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean
        Dim File As String

        intCounter = 0
        'Collect list of inqueue files if paths are present.
        File = Dir(psString & "\*.*")
        Do While File <> ""
            bFound = False
            For intCounter = 0 To InQueueFiles.GenStrings.Rows.Count - 1
                If psString & "\" & File = InQueueFiles.GenStrings.Rows(intCounter).Item("String") Then bFound = True
            Next intCounter
            'Add file to string collection if it is not already in the collection.
            If bFound = False Then
                sString = ""
                InQueueFiles.Add(psString & "\" & File, sString, "")
                PackingListEntry(psString & "\" & File, "IQ")
            End If
            File = Dir()
        Loop

    End Sub

    Private Sub AddJobOutputFilesToList(ByVal psString As String)

        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean
        Dim File As String
        Dim sFolderName As String
        Dim sFileName As String

        intCounter = 0
        'Collect list of job output files if paths are present.
        File = Dir(psString & "\*.*")
        Do While File <> ""
            bFound = False
            For intCounter = 0 To JobOutputFiles.GenStrings.Rows.Count - 1
                If File = JobOutputFiles.GenStrings.Rows(intCounter).Item("String") Then bFound = True
            Next intCounter
            'Add file to string collection if it is not already in the collection.
            If bFound = False Then
                sString = ""
                JobOutputFiles.Add(psString & "\" & File, sString, "")

                PackingListEntry(psString & "\" & File, "JO")
            End If
            File = Dir()
        Loop

        'Collect list of folders within the job output that are directories (not files)
        For Each sFolderName In My.Computer.FileSystem.GetDirectories(psString)
            'Skip the anestparts or anesttasks folders
            If sFolderName = psString & "\AnestParts" Or sFolderName = psString & "\AnestTasks" Then
                'Do nothing
            Else
                'Add files in the functioning directories to the pag file
                For Each sFileName In My.Computer.FileSystem.GetFiles(sFolderName)
                    ' Files one folder level down are added without the duplicate check used for
                    ' top-level files. The AnestParts and AnestTasks folders are skipped by an
                    ' exact, case-sensitive path match.
                    JobOutputFiles.Add(sFileName, "", "")
                    PackingListEntry(sFileName, "JO")
                Next
            End If
        Next

    End Sub

    Private Sub AddPostToList(ByVal psString As String)
        Dim intCounter As Integer
        Dim sString As String
        Dim bFound As Boolean
        Dim sFile As String
        Dim sPathFile As String
        Dim sFileName As String

        'Check to determine if string is already in the list.
        bFound = False

        With Post
            For intCounter = 0 To Post.GenStrings.Rows.Count - 1
                If psString = Post.GenStrings.Rows(intCounter).Item("String") Then
                    bFound = True
                End If
            Next

            'Don't add the associated pdf or chm file from the ncpost and ncdwgs directories.

            sFileName = Utilities.GetPartNameFromPath(psString)
            sFileName = Utilities.StripExt(sFileName)

            'Add file to string collection if it is not already in the collection.
            If bFound = False Then
                sString = ""
                .Add(psString, sString, "")
                ' Files in ncpost and ncdwgs with the same base name as the post are added with
                ' type PP, except .pdf and .chm, which are compared without regard to case. They
                ' are gathered only the first time this post is added.
                sFile = Dir(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & sFileName & ".*")
                If sFile <> "" Then
                    Do While sFile <> ""
                        If sFile.ToUpper = UCase(sFileName & ".pdf") Or sFile.ToUpper = UCase(sFileName & ".chm") Then
                            'Don't add this file to the list
                        Else
                            sPathFile = Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & sFile
                            sString = ""
                            .Add(sPathFile, sString, "")

                            PackingListEntry(Data.dvSystemDefaults(0)("RcimLoc") & "\ncpost\" & sFile, "PP")

                        End If
                        sFile = Dir()
                    Loop
                End If
                sFile = Dir(Data.dvSystemDefaults(0)("RcimLoc") & "\ncdwgs\" & sFileName & ".*")
                If sFile <> "" Then
                    Do While sFile <> ""
                        If sFile.ToUpper = UCase(sFileName & ".pdf") Or sFile.ToUpper = UCase(sFileName & ".chm") Then
                            'Don't add this file to the list
                        Else
                            sPathFile = Data.dvSystemDefaults(0)("RcimLoc") & "\ncdwgs\" & sFile
                            sString = ""
                            .Add(sPathFile, sString, "")

                            PackingListEntry(Data.dvSystemDefaults(0)("RcimLoc") & "\ncdwgs\" & sFile, "PP")
                        End If
                        sFile = Dir()
                    Loop
                End If

            End If
        End With

    End Sub

    ''' <summary>
    ''' The shared job, part and dynamic-variable views are filtered to each assembly in turn, so
    ''' the called methods, which read row 0 or the visible rows, see that assembly. The loop bounds
    ''' are fixed when it starts, so assembly entries appended by CreatePartRecordsDSR during the
    ''' loop are not visited. Afterwards sTempJobName holds the last assembly's job name.
    ''' </summary>
    Private Sub PackAssemblies()
        'Export the job, part, material, scrap and dynamic variable data
        'for every assembly found in the current job.

        Dim intCounter As Integer
        Dim sJobID As String
        Dim sCurrentJobGUID As String

        'Set the current jobguid value
        sCurrentJobGUID = Data.dvJobRecords(0)("JobGUID")

        'Loop backward through the assembly list.
        'remove the assembly from the assembly list
        For intCounter = Assemblies.GenStrings.Rows.Count - 1 To 0 Step -1
            'This datatable holds all of the assemblies that are associated with the current job view
            sJobID = Assemblies.GenStrings.Rows(intCounter).Item("String")

            'Set job record filter.
            Data.dvJobRecords.RowFilter = "JobGUID = '" & sJobID & "'"

            'Export the job record of this assembly.
            CreateJobRecordDSR(sJobID)

            'Set part record filter.
            Data.dvPartRecords.RowFilter = "JobGUID = '" & sJobID & "'"

            CreatePartRecordsDSR(sJobID)

            CreateMaterialDSR()
            CreateScrapDSR()

            'Set dynvar's filter.
            Data.dvDynVars.RowFilter = "JobGUID = '" & sJobID & "'"

            'Export the dynamic variables of this assembly.
            CreateDynVarsDSR(sJobID)

            'remove the item from the string array list
            Assemblies.GenStrings.Rows.RemoveAt(intCounter)
        Next
        'reset all usage tables back to their original state
        Data.dvJobRecords.RowFilter = "JobGUID = '" & sCurrentJobGUID & "'"
        ' This restores the filters to the main job, because the material, scrap and package steps
        ' in Pack read row 0 of these views. It assumes the views showed exactly that job on
        ' entry.
        Data.dvPartRecords.RowFilter = "JobGUID = '" & sCurrentJobGUID & "'"
        Data.dvDynVars.RowFilter = "JobGUID = '" & sCurrentJobGUID & "'"
    End Sub

    Private Sub AddPartListToFileList()
        'Move the collected part file names into the package file list.

        Dim intCounter As Integer

        ' Rows are moved from the end so that RemoveAt does not shift rows still to be moved.
        ' File.Add does no duplicate check here, so a path already in File appears twice.
        For intCounter = PartList.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(PartList.GenStrings.Rows(intCounter).Item("String"), "", "")
            PartList.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddDOITFileToFileList()
        'Move the collected DOIT file names into the package file list.

        Dim intCounter As Integer

        For intCounter = DOITFiles.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(DOITFiles.GenStrings.Rows(intCounter).Item("String"), "", "")
            DOITFiles.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddKnowFilesToFileList()
        'Move the collected knowledge drawing file names into the package file list.

        Dim intCounter As Integer

        For intCounter = KnowDraw.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(KnowDraw.GenStrings.Rows(intCounter).Item("String"), "", "")
            KnowDraw.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddPostFilesToFileList()
        'Move the collected post file names into the package file list.

        Dim intCounter As Integer

        For intCounter = Post.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(Post.GenStrings.Rows(intCounter).Item("String"), "", "")
            Post.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddStartupDWGToFileList()
        'Move the collected startup drawing file names into the package file list.

        Dim intCounter As Integer

        For intCounter = StartupDWG.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(StartupDWG.GenStrings.Rows(intCounter).Item("String"), "", "")
            StartupDWG.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddInQueueFilesToFileList()
        'Move the collected inqueue file names into the package file list.

        Dim intCounter As Integer

        For intCounter = InQueueFiles.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(InQueueFiles.GenStrings.Rows(intCounter).Item("String"), "", "")
            InQueueFiles.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddJobOutputFilesToFileList()
        'Move the collected job output file names into the package file list.

        Dim intCounter As Integer

        For intCounter = JobOutputFiles.GenStrings.Rows.Count - 1 To 0 Step -1
            File.Add(JobOutputFiles.GenStrings.Rows(intCounter).Item("String"), "", "")
            JobOutputFiles.GenStrings.Rows.RemoveAt(intCounter)
        Next
    End Sub

    Private Sub AddToPAGFile()
        'Add all of the files listed to the package.
        'Write the index list to the package.
        'Write the packing slip to the temporary directory and then add
        'that to the package.
        'Delete temporary files that are no longer needed after the packing
        'and go is completed, then delete the temporary directory.

        'Directory Structure Setup.
        Dim intCounter As Integer
        Dim sPackingListFileName As String
        Dim stwPackingList As StreamWriter
        Dim exFileError As Exception
        Dim exDirError As Exception

        If bXML = True Then
            If intJobCount > 0 Then
                ' In XML mode with intJobCount above 0, the name is "<JobName>_<JobGUID>.pag" from
                ' the first visible job row. In XML mode with 0, it uses the job name captured at
                ' the start of Pack. In ADTG mode it is "<JobName>.pag".
                zipFile = New rcZip.ZipFile(PACKGODIR & "\" & Data.dvJobRecords(0)("JobName") & "_" & Data.dvJobRecords(0)("JobGUID") & ".pag", True, True)
            Else
                zipFile = New rcZip.ZipFile(PACKGODIR & "\" & strZipFileName & ".pag", True, True)
            End If
        Else
            zipFile = New rcZip.ZipFile(PACKGODIR & "\" & Data.dvJobRecords(0)("JobName") & ".pag", True, True)
        End If

        For intCounter = 0 To File.GenStrings.Rows.Count - 1
            'Stop if the file does not exist.
            If My.Computer.FileSystem.FileExists(File.GenStrings.Rows(intCounter)("String")) = True Then
                zipFile.Add(File.GenStrings.Rows(intCounter)("String"), True)
            Else

                'Display message telling the user where the problem is.
                MessageBox.Show("The following file is missing; therefore, the Pack and Go can not be created:" & vbCrLf & vbCrLf & File.GenStrings.Rows(intCounter)("String"), MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bSuccessfulPAG = False
                zipFile.Close()
                zipFile = Nothing
                My.Computer.FileSystem.DeleteDirectory(TEMPDIR, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Exit Sub
            End If
        Next

        'Write packing list file and add it to the pag list.
        sPackingListFileName = TEMPDIR & "\PackingSlip.dat"
        ' The slip lists every path in File, in list order.
        stwPackingList = New StreamWriter(sPackingListFileName)
        For intCounter = 0 To File.GenStrings.Rows.Count - 1
            stwPackingList.WriteLine(File.GenStrings.Rows(intCounter)("String"))
        Next
        stwPackingList.Close()
        zipFile.Add(TEMPDIR & "\PackingSlip.dat", True)

        'Clean up the final packing list.  Remove duplicate entries
        PrunePackingList()
        Try
            ' The packing-list files below are written by relative name, so they land in the
            ' current directory. If changing it fails, the error is ignored and they go wherever
            ' the current directory is. The Kill calls below do not remove them.
            System.IO.Directory.SetCurrentDirectory("C:\Router-SELTEVIA\Automation\PackAndGo")
        Catch exFileError

        End Try

        'Write the final packing list to the current directory.
        'Add it to the package.
        If bXML = True Then
            dtPackingList.WriteXml("PackingList.xml", XmlWriteMode.IgnoreSchema)
            dtPackingList.WriteXmlSchema("PackingList.xsd", False)
            zipFile.Add("PackingList.xml", True)
            zipFile.Add("PackingList.xsd", True)
        Else
            rspackingList.Save("PackingList.drs", PersistFormatEnum.adPersistADTG)
            zipFile.Add("PackingList.drs", True)
            rspackingList.Close()
        End If

        Try
            ' The current directory is switched to another fixed folder, not back to its earlier
            ' value.
            System.IO.Directory.SetCurrentDirectory("C:\rseltevia_work")
        Catch exDirError

        End Try

        'Close the package.
        zipFile.Close()
        zipFile = Nothing

        'Delete the temporary files.
        If bXML = True Then
            ' Kill raises an error when a pattern matches no file, so each pattern relies on at
            ' least one such file having been written. PackingSlip.dat always exists by this
            ' point.
            Kill(TEMPDIR & "\*.xml")
            Kill(TEMPDIR & "\*.xsd")
        Else
            Kill(TEMPDIR & "\*.drs")
        End If
        Kill(TEMPDIR & "\*.dat")

        'Destroy the package string arrays
        File = Nothing
        Assemblies = Nothing
        DOITFiles = Nothing
        KnowDraw = Nothing
        PartList = Nothing
        Post = Nothing

        'Make new collections to hold list of files to be packed.
        File = New rcIWPackAndGo.clsGenericStrings
        Assemblies = New rcIWPackAndGo.clsGenericStrings
        DOITFiles = New rcIWPackAndGo.clsGenericStrings
        KnowDraw = New rcIWPackAndGo.clsGenericStrings
        PartList = New rcIWPackAndGo.clsGenericStrings
        Post = New rcIWPackAndGo.clsGenericStrings

        'Delete the temporary working directory.
        My.Computer.FileSystem.DeleteDirectory(TEMPDIR, FileIO.DeleteDirectoryOption.DeleteAllContents)
        System.Windows.Forms.Application.DoEvents()

        ' In XML mode the caller gets no message and no folder window.
        If bXML = False Then
            MsgBox("Pack N Go has completed processing. Clicking OK will open the folder where your Pack N Go file is located.", MsgBoxStyle.Information, "Pack N Go Complete")
            Process.Start(PACKGODIR)
        End If
    End Sub

    Private Function PackingListEntry(ByVal psFileName As String, ByVal psFileType As String) As Boolean
        'Adds a file and file type to the packing list recordset.
        If bXML = True Then
            Dim dvDataView As New DataView(dtPackingList)
            Dim drPackingListRow As DataRow

            With dvDataView
                ' Single quotes are doubled so the RowFilter literal stays valid; a'b.dwg becomes
                ' 'a''b.dwg'. In XML mode a row is added only once per file name and type. The
                ' ADTG branch adds a row on every call and relies on PrunePackingList.
                .RowFilter = "FileName = '" & Replace(psFileName, "'", "''") & "' AND " & "FileType = '" & psFileType & "'"
                If .Count = 0 Then
                    ' Id is never set, so it stays null in the written list.
                    drPackingListRow = dtPackingList.NewRow
                    drPackingListRow("FileName") = psFileName
                    drPackingListRow("FileType") = psFileType

                    dtPackingList.Rows.Add(drPackingListRow)
                End If
            End With

        Else
            With rspackingList
                .AddNew()
                .Fields("FileName").Value = psFileName
                .Fields("FileType").Value = psFileType
                .Fields("Delete").Value = False
                .Update()
            End With
        End If
    End Function

    Private Sub PrunePackingList()
        'Remove duplicate entries from the packing list.
        Dim sString As String

        If bXML = True Then
            Dim dvPackingListView As New DataView
            Dim intCounter As Integer

            dtPackingList.TableName = "dtPackingList"
            dvPackingListView.Table = dtPackingList
            With dvPackingListView
                .Sort = "FileName Asc"
                ' At least one packing-list row is required. After sorting by FileName, every
                ' later row with the same name is marked, whatever its FileType, so one row per
                ' file name survives.
                sString = .Item(0)("FileName")
                For intCounter = 1 To .Count - 1
                    If .Item(intCounter)("FileName") = sString Then
                        .Item(intCounter)("Delete") = True
                    Else
                        sString = .Item(intCounter)("FileName")
                    End If
                Next
                For intCounter = .Count - 1 To 0 Step -1
                    ' The view has no RowFilter, so its Count equals the table's row count. Rows
                    ' are removed from the end so the remaining indices stay valid.
                    If Not IsDBNull(dtPackingList.Rows.Item(intCounter)("Delete")) AndAlso CBool(dtPackingList.Rows.Item(intCounter)("Delete")) Then
                        dtPackingList.Rows.RemoveAt(intCounter)
                    End If
                Next
            End With

        Else
            With rspackingList
                .Sort = "FileName Asc"
                If .RecordCount > 1 Then .MoveFirst()
                If .RecordCount > 2 Then
                    sString = .Fields("FileName").Value
                    .MoveNext()
                    Do While .EOF = False
                        If .RecordCount = 0 Then Exit Do

                        If .Fields("FileName").Value = sString Then
                            .Fields("Delete").Value = True
                        Else
                            sString = .Fields("FileName").Value
                        End If
                        .MoveNext()
                    Loop
                    If .RecordCount > 0 Then .MoveFirst()
                    Do While .EOF = False
                        If .RecordCount = 0 Then Exit Do
                        If .Fields("Delete").Value = True Then
                            .Delete(AffectEnum.adAffectCurrent)
                            ' After each delete the scan restarts from the first record, so the
                            ' cost grows with the square of the number of duplicates.
                            .MoveFirst()
                        Else
                            .MoveNext()
                        End If
                    Loop
                End If
            End With
        End If

    End Sub

    Private Sub CreateOutsideLayerDSR()
        Dim Layers As Recordset

        'Create disconnected recordset for outside layers
        'Populate it and write it to the drive.
        'Add the file to the Packinglist.

        With Data.dvOutsideLayers
            ' In XML mode .Table writes the whole underlying table, whatever the RowFilter. The
            ' ADTG branch exports only the first two columns of the visible rows.
            If .Count > 0 Then
                If bXML Then
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "OutsideLayer.xml", XmlWriteMode.IgnoreSchema)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "OutsideLayer.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "OutsideLayer.xsd", False)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "OutsideLayer.xsd")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "OutsideLayer.xml", "OL")
                Else
                    Layers = ConvertToRecordset(Data.dvOutsideLayers.ToTable(), 2)
                    Layers.Save(TEMPDIR & "\" & sTempJobName & "OutsideLayer.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "OutsideLayer.drs")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "OutsideLayer.drs", "OL")
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    Private Sub CreateIncLayerDSR()
        Dim ILayers As Recordset

        'Create disconnected recordset for included layers
        'Populate it and write it to the drive.
        'Add the file to the Packinglist.

        With Data.dvIncLayers
            If .Count > 0 Then
                If bXML Then
                    ' The one-argument WriteXml also omits the schema, so these files match the
                    ' ones written with IgnoreSchema.
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "IncLayer.xml")
                    AddFileToList(TEMPDIR & "\" & sTempJobName & "IncLayer.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "IncLayer.xsd", False)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "IncLayer.xsd")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "IncLayer.xml", "IL")
                Else
                    ILayers = New Recordset

                    ILayers = ConvertToRecordset(Data.dvIncLayers.ToTable(), 2)
                    ILayers.Save(TEMPDIR & "\" & sTempJobName & "IncLayer.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "IncLayer.drs")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "IncLayer.drs", "IL")
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    Private Sub CreateExcLayerDSR()
        Dim ELayers As Recordset

        'Create disconnected recordset for excluded layers
        'Populate it and write it to the drive.
        'Add the file to the Packinglist.

        With Data.dvExcLayers
            If .Count > 0 Then
                If bXML Then
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "ExcLayer.xml")

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "ExcLayer.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "ExcLayer.xsd", False)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "ExcLayer.xsd")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "ExcLayer.xml", "XL")
                Else
                    ELayers = New Recordset

                    ELayers = ConvertToRecordset(Data.dvExcLayers.ToTable(), 2)
                    ELayers.Save(TEMPDIR & "\" & sTempJobName & "ExcLayer.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "ExcLayer.drs")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "ExcLayer.drs", "XL")
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    Private Sub CreateMaterialCrossRefDSR()
        Dim MatCrs As Recordset

        'Create disconnected recordset for material cross references
        'Populate it and write it to the drive.
        'Add the file to the Packinglist.

        With Data.dvMatCrossRefs
            If .Count > 0 Then

                If bXML = True Then
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "MatCrossRef.xml")
                    AddFileToList(TEMPDIR & "\" & sTempJobName & "MatCrossRef.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "MatCrossRef.xsd", False)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "MatCrossRef.xsd")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "MatCrossRef.xml", "MC")
                Else
                    MatCrs = New Recordset

                    MatCrs = ConvertToRecordset(Data.dvMatCrossRefs.ToTable, 4)
                    MatCrs.Save(TEMPDIR & "\" & sTempJobName & "MatCrossRef.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "MatCrossRef.drs")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "MatCrossRef.drs", "MC")
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    Private Sub CreateFolderStructureDSR()
        Dim FStructure As Recordset

        'Create disconnected recordset for folder structures
        'Populate it and write it to the drive.
        'Add the file to the Packinglist.

        With Data.dvFolderStructures
            ' The filter is cleared first so the ADTG branch exports every folder structure, not
            ' just the rows left visible by earlier code.
            .RowFilter = ""
            If .Count > 0 Then
                If bXML = True Then
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "FolderStructure.xml")

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "FolderStructure.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "FolderStructure.xsd", False)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "FolderStructure.xsd")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "FolderStructure.xml", "FS")
                Else
                    FStructure = New Recordset

                    FStructure = ConvertToRecordset(Data.dvFolderStructures.ToTable(), 2)
                    ' The ADTG file is named FolderStructures, plural, while the XML file is
                    ' FolderStructure.
                    FStructure.Save(TEMPDIR & "\" & sTempJobName & "FolderStructures.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "FolderStructures.drs")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "FolderStructures.drs", "FS")
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    Private Sub CreateImportWizardDSR()
        Dim IWizFormats As Recordset

        'Create disconnected recordset for import wizard formats
        'Populate it and write it to the drive.
        'Add the file to the Packinglist.

        With Data.dvWizFormats
            ' The filter is cleared first so the ADTG branch exports every wizard format.
            .RowFilter = ""
            If .Count > 0 Then
                If bXML Then
                    .Table.WriteXml(TEMPDIR & "\" & sTempJobName & "WizFormats.xml")
                    AddFileToList(TEMPDIR & "\" & sTempJobName & "WizFormats.xml")

                    .Table.WriteXmlSchema(TEMPDIR & "\" & sTempJobName & "WizFormats.xsd", False)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "WizFormats.xsd")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "WizFormats.xml", "IW")
                Else
                    IWizFormats = New Recordset

                    IWizFormats = ConvertToRecordset(Data.dvWizFormats.ToTable(), 3)
                    IWizFormats.Save(TEMPDIR & "\" & sTempJobName & "WizFormats.drs", PersistFormatEnum.adPersistADTG)

                    AddFileToList(TEMPDIR & "\" & sTempJobName & "WizFormats.drs")

                    PackingListEntry(TEMPDIR & "\" & sTempJobName & "WizFormats.drs", "IW")
                End If
                .RowFilter = ""
            End If
        End With
    End Sub

    Public Sub New()
        ' bXML decides, for the whole instance, whether XML/XSD or ADTG .drs files are written and
        ' which packing-list store is used.
        Me.bXML = True
    End Sub

    Public Sub New(ByVal XMLFile As Boolean)
        Me.bXML = XMLFile
    End Sub

    Private Function ConvertToRecordset(ByVal inTable As System.Data.DataTable, ByVal intColumnCount As Integer) As ADODB.Recordset
        Dim newRecordset As New ADODB.Recordset
        Dim Row As DataRow
        Dim intCount As Integer

        ' A client-side cursor lets callers use Sort, Filter and Save on this recordset without a
        ' connection.
        newRecordset.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' Create the Recordset columns by copying
        ' the columns from the incoming DataTable schema
        With newRecordset.Fields
            Dim colColumns As DataColumnCollection = inTable.Columns
            ' Columns are taken by position. Only the first intColumnCount columns are copied, so
            ' the table must have at least that many, and their order decides which fields are
            ' exported. A count of 2, for example, exports only the first two layer columns.
            For intCount = 0 To intColumnCount - 1
                newRecordset.Fields.Append(colColumns(intCount).ColumnName, _
                  TranslateType(colColumns(intCount).DataType), _
                  colColumns(intCount).MaxLength, _
                  ADODB.FieldAttributeEnum.adFldIsNullable)
                newRecordset.Fields.Refresh()
            Next
        End With

        ' Copy the column values
        newRecordset.Open()
        For Each Row In inTable.Rows
            ' Each AddNew commits the row added before it. The last row stays pending until the
            ' caller calls Update or moves the cursor, so callers do one of these before Save.
            newRecordset.AddNew()
            For intCount = 0 To intColumnCount - 1
                newRecordset.Fields(intCount).Value = Row.Item(intCount)
            Next
        Next

        Return newRecordset
    End Function

    Private Function TranslateType( _
  ByVal columnType As Type) As ADODB.DataTypeEnum

        Select Case columnType.UnderlyingSystemType.ToString()
            Case "System.Boolean"
                Return DataTypeEnum.adBoolean
            Case "System.Byte"
                Return DataTypeEnum.adUnsignedTinyInt
            Case "System.Char"
                Return DataTypeEnum.adChar
            Case "System.DateTime"
                Return DataTypeEnum.adDate
            Case "System.Decimal"
                ' adCurrency is fixed-point with four decimal places, so decimal values with more
                ' places lose digits.
                Return DataTypeEnum.adCurrency
            Case "System.Double"
                Return DataTypeEnum.adDouble
            Case "System.Int16"
                Return DataTypeEnum.adSmallInt
            Case "System.Int32"
                Return DataTypeEnum.adInteger
            Case "System.Int64"
                Return DataTypeEnum.adBigInt
            Case "System.SByte"
                Return DataTypeEnum.adTinyInt
            Case "System.Single"
                Return DataTypeEnum.adSingle
            Case "System.UInt16"
                Return DataTypeEnum.adUnsignedSmallInt
            Case "System.UInt32"
                Return DataTypeEnum.adUnsignedInt
            Case "System.UInt64"
                Return DataTypeEnum.adUnsignedBigInt
            Case "System.String"
                Return DataTypeEnum.adVarChar
            ' Any other type, Guid included, becomes adVarChar.
            Case Else
                Return DataTypeEnum.adVarChar
        End Select

    End Function

End Class
