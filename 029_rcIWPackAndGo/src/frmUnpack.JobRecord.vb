' Imports job records from an unpacked package into the job database, from either XML files or
' persisted ADODB recordsets. LoadJobRecord walks the manifest rows of type JF, opens the job file
' each one names in the temp folder, and renames the job with an "_n" suffix when the name is
' taken. It then fills unset fields from the default job, gives the job a new GUID and inserts it.
' For multi-job XML packages it also rebuilds the job's folder path: GetJobPath turns the packed
' folder table into a backslash path, and a top-level folder named after the package plus any
' missing subfolders are created. Form-level fields carry state between calls, including the
' chosen packing list and temp folder indexes, the top-level folder GUID reused on later passes,
' and JobGUIDList, which pairs a value from each packed job row with its new GUID.
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Reflection
Imports System.ComponentModel
Imports rcIWPackAndGo.clsPackAndGo
Imports rcNewDataLayer
Imports System.Data


Partial Public Class frmUnpack
    Inherits Form

    Public PAG As clsPackAndGo
    Dim sTempFolder() As String 'The temporary path on a computer where a PackAndGo file will be dumped
    ''' <summary>
    ''' Set to the job name after the "_n" duplicate suffix is applied, but before
    ''' ReturnIncrementedJobName changes the name that is actually stored.
    ''' </summary>
    Public lastLoadedJob As String
    ''' <summary>
    ''' Holds the GUID of the most recent job inserted by LoadJobRecord; each inserted job
    ''' overwrites it.
    ''' </summary>
    Public ImportedJobGUID As String
    ''' <summary>
    ''' LoadJobRecord sets JobRecordSet on this object to True as soon as it starts, even if no JF
    ''' row is found.
    ''' </summary>
    Dim importDefaults As clsImportPAGDefaults
    ''' <summary>
    ''' Chooses the branch in LoadJobRecord: True reads dtPackingList and XML job files, False reads
    ''' rsPackingList and ADODB recordset files.
    ''' </summary>
    Dim bXMLFormat As Boolean
    ''' <summary>
    ''' When True, the XML branch rebuilds the packed folder tree in the database and attaches the
    ''' job to it; single-job imports get an empty FolderGUID.
    ''' </summary>
    Dim bMultiPAG As Boolean
    ''' <summary>
    ''' Index into dtPackingList of the manifest table to process.
    ''' </summary>
    Dim PackingListIndex As Integer
    ''' <summary>
    ''' Index into sTempFolder of the folder that the job file names are joined onto.
    ''' </summary>
    Dim TempFolderIndex As Integer
    ''' <summary>
    ''' Path of the package file; its name, upper-cased and with ".PAG" removed, becomes the
    ''' top-level folder name for multi-job imports.
    ''' </summary>
    Dim mstrFileName As String
    ''' <summary>
    ''' Copied onto each job in the ADODB branch.
    ''' </summary>
    Dim mbRenameLayers As Boolean
    ''' <summary>
    ''' Copied onto each job's SmallArea in the ADODB branch.
    ''' </summary>
    Dim miSmallArea As Integer
    ''' <summary>
    ''' Captured from the imported job's DontInventoryScrap in the ADODB branch.
    ''' </summary>
    Dim mbInventoryScrap As Boolean
    ''' <summary>
    ''' The job name exactly as read from the packed file, before any suffix, used to look for
    ''' existing jobs with the same name.
    ''' </summary>
    Dim mstrOrigJobName As String
    ''' <summary>
    ''' While True, the multi-job branch runs the duplicate check on the package folder name and
    ''' creates a new top-level folder; otherwise it reuses topLevelFolderGUID.
    ''' </summary>
    Dim firstTimeThrough As Boolean
    ''' <summary>
    ''' GUID of the top-level folder created for a multi-job import, kept so later jobs from the
    ''' same package attach under it.
    ''' </summary>
    Dim topLevelFolderGUID As String
    ''' <summary>
    ''' Receives one entry per imported job: the value from the packed job row and the freshly
    ''' generated GUID that replaces it.
    ''' </summary>
    Dim JobGUIDList As clsGenericStrings

    Dim dtPackingList() As DataTable '13Feb2009 the XML format has a data component which needs processed
    ''' <summary>
    ''' Copy of the first table of the current XML job file; row 0 is the job being imported and is
    ''' renamed in place before it is mapped onto a JobRecord.
    ''' </summary>
    Dim dtJobFile As DataTable
    ''''''''''''''For XML format MultiPAG''''''''''''''''''''
    '' THIS VARIABLE MUST BE SET TO ONE IF SENDING TO CURRENT SETTINGS IS CHOSEN ON THE INITIAL FORM AND THE PACKING TYPE IS MULTIPAG
    '' THIS WILL NEED TO BE MODIFIED IN THE DISPLAY ENTITES PROCESS IN FRMUNPACK_PART6
    Dim nColumnCountAdjustment As Integer

    ''''''For ADODB Format MultiPAG'''
    Dim rsPackingList As ADODB.Recordset
    ''' <summary>
    ''' Opened from each JF file in the ADODB branch and closed after the insert, or in the error
    ''' handler if it is still open.
    ''' </summary>
    Dim rsJobFile As ADODB.Recordset

    Friend WithEvents FileName As DataGridViewTextBoxColumn
    Friend WithEvents FileType As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Shows the "Loading Job Record" text while the XML branch runs; pbProgressBar advances once
    ''' per manifest row.
    ''' </summary>
    Friend WithEvents lblMaterialProgress As ToolStripStatusLabel
    Friend WithEvents pbProgressBar As ToolStripProgressBar

    ''' <summary>
    ''' Builds a folder's relative path by walking the parent links from the given folder up to the
    ''' root, putting each name in front. For example, B under A under root gives "B\" and then
    ''' "A\B\", so the result always ends in a backslash when anything is found, and it is empty if
    ''' nothing matches.
    ''' </summary>
    Private Function GetJobPath(dv As DataView, strFolderGUID As String) As String
        Dim strOut As String = ""
        Dim safetyCount As Integer = 0
        Try
            Do
                ' Single quotes are doubled so that a GUID containing one cannot break the
                ' RowFilter expression.
                dv.RowFilter = "FolderGUID = '" & Replace(strFolderGUID, "'", "''") & "'"
                ' If the GUID is not in the table, strFolderGUID stays the same, so the loop only
                ' ends through safetyCount and returns whatever path was built so far.
                If dv.Count > 0 Then
                    strOut = dv(0)("FolderName") & "\" & strOut
                    strFolderGUID = dv(0)("SubordinateTo")
                End If
                ' The cap of 101 passes also stops a parent chain that loops back on itself from
                ' running forever.
                safetyCount += 1
            Loop Until strFolderGUID = "" Or safetyCount > 100
        Catch ex As Exception
            ' Errors are logged and the partial path built so far is still returned.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return strOut
    End Function

    ''' <summary>
    ''' Imports every JF entry of the current manifest as a new job record. The XML branch handles
    ''' multi-job folder placement, while the ADODB branch applies local option overrides and makes
    ''' sure a nest mode is set. Processed manifest rows are removed so they are not seen again.
    ''' </summary>
    Private Sub LoadJobRecord()
        importDefaults.JobRecordSet = True
        Dim sTempFile As String
        Dim sFileType As String
        Dim sJobRecord As Short
        Try
            sJobRecord = 0

            If bXMLFormat Then
                ''XML FORMAT
                Dim dt As DataTable
                dt = dtPackingList(PackingListIndex)
                sFileType = "'" & "JF" & "'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Job Record"
                pbProgressBar.Visible = True
                pbProgressBar.Minimum = 0
                ' The maximum is one more than the row count, so a progress bar advanced once per
                ' row never reaches the end during the loop.
                pbProgressBar.Maximum = dt.Rows.Count + 1
                ' Lets the form repaint the label and progress bar before the blocking work
                ' starts.
                Application.DoEvents()
                Dim folderGUID As String
                ''We know where to start taking files from the top-level folder if it exists
                For a As Integer = dt.Rows.Count - 1 To 0 Step -1
                    ' folderGUID is reset for each row, so on the first pass the folder tree is
                    ' built from the root, while later passes start from topLevelFolderGUID.
                    folderGUID = ""
                    If dt.Rows(a)("FileType") = "JF" Then
                        importDefaults.JobRecordSet = True
                        ' Mid is 1-based, so starting at 4 drops the first three characters of the
                        ' stored file name before it is joined to the temp folder.
                        sTempFile = Mid(dt.Rows(a)("FileName"), 4)
                        sTempFile = sTempFolder(TempFolderIndex) & "\" & sTempFile
                        Dim manFile As New DataSet
                        Dim originalPath As String
                        ' When this setting is on, a fresh schema built from the JobRecord
                        ' property list overwrites the .xsd next to the job file, so the data is
                        ' read against the current record layout.
                        If objCommonSettings.CleanInCommingPAGSchema Then
                            Dim tmpJobRecord As New JobRecord
                            Dim tmpJobRecordList As New JobRecord_List
                            Dim props = tmpJobRecord.ReturnPropertyList
                            tmpJobRecordList.WriteXMLSchema(Replace(sTempFile, ".xml", ".xsd"), props)
                        End If

                        ''XML TIME - The object returns the schema, xml returns the data
                        manFile.ReadXmlSchema(Replace(sTempFile, ".xml", ".xsd"))
                        manFile.ReadXml(sTempFile)
                        ' Copy detaches the table from manFile so that dtJobFile stays usable
                        ' after the DataSet goes out of scope.
                        dtJobFile = manFile.Tables(0).Copy
                        If bMultiPAG Then
                            Dim dsFolderStruc As New DataSet
                            Dim dtFolderStruc As New DataTable
                            Dim dvFolderStruc As New DataView
                            Dim JobNameFolder As String
                            ' The folder table is looked for beside the job file, named as the
                            ' job file without its extension (the packer writes <JobName>FolderStructure.xml).
                            originalPath = Path.ChangeExtension(sTempFile, Nothing) + "FolderStructure.xml"
                            If objCommonSettings.CleanInCommingPAGSchema Then
                                Dim tmpFolder As New FolderStructure
                                Dim tmpFolders As New FolderStructures_List
                                Dim props = tmpFolder.ReturnPropertyList
                                tmpFolders.WriteXMLSchema(Replace(originalPath, ".xml", ".xsd"), props)
                            End If

                            ' For example, "C:\In\plant.pag" gives "PLANT".
                            JobNameFolder = Path.GetFileName(mstrFileName).ToString.ToUpper.Replace(".PAG", "")
                            ' If the expected schema is not there, every file in the temp folder
                            ' whose name contains "FolderStructure.xml" is a candidate, and the
                            ' last one in the listing is used. If none exists, dsFolderStruc has
                            ' no table and Tables(0) throws into the outer handler.
                            If Not File.Exists(originalPath.Replace(".xml", ".xsd")) Then
                                Dim files() As String = Directory.GetFiles(Path.GetDirectoryName(originalPath))
                                Dim foundFile As String = ""
                                For Each fil In files
                                    If fil.Contains("FolderStructure.xml") Then
                                        foundFile = fil
                                    End If
                                Next
                                If foundFile IsNot "" Then
                                    dsFolderStruc.ReadXmlSchema(foundFile.Replace(".xml", ".xsd"))
                                    dsFolderStruc.ReadXml(foundFile)
                                End If
                            Else
                                dsFolderStruc.ReadXmlSchema(originalPath.Replace(".xml", ".xsd"))
                                dsFolderStruc.ReadXml(originalPath)
                            End If
                            dtFolderStruc = dsFolderStruc.Tables(0).Copy
                            dvFolderStruc.Table = dtFolderStruc
                            ' Turns the job's packed FolderGUID into a path such as "A\B\",
                            ' relative to the new top-level folder.
                            originalPath = GetJobPath(dvFolderStruc, dtJobFile.Rows(0)("FolderGUID"))

                            ''We need to do this just one time because the structure will be identical for all other jobs
                            If firstTimeThrough = True Then
                                ''LOOK FOR A DUPLICATE COMPANY NAME
                                Dim rootEntities As List(Of FolderStructure)
                                ' folderGUID is still empty here, so this lists the folders
                                ' directly under the empty parent value, and only those starting
                                ' with the package folder name are kept.
                                rootEntities = dbData.FolderStructure_Function_GetAllSubordinateTo(folderGUID).ToList
                                rootEntities = rootEntities.FindAll(Function(value) value.FolderName.StartsWith(JobNameFolder))
                                ' Counts exact matches and names of the form NAME_x. For example,
                                ' existing "PLANT" and "PLANT_1" give 2, so the new folder becomes
                                ' "PLANT_2". A folder such as "PLANTX" only starts with the name,
                                ' so it adds to the list but not to the count, and on its own it
                                ' gives "PLANT_0".
                                Dim foundDuplicate As Integer = 0
                                For Each entity As FolderStructure In rootEntities
                                    Dim foundDash As Integer = entity.FolderName.LastIndexOf("_")

                                    ' foundDash > 0 skips names with no underscore (-1) and names
                                    ' whose only underscore is the first character. Remove then
                                    ' cuts from the last underscore to the end, so "PLANT_1"
                                    ' compares as "PLANT".
                                    If foundDash > 0 AndAlso entity.FolderName.Remove(foundDash, entity.FolderName.Length - foundDash) = JobNameFolder Then
                                        foundDuplicate += 1
                                    ElseIf entity.FolderName = JobNameFolder Then
                                        foundDuplicate += 1
                                    End If
                                Next
                                If rootEntities.Count > 0 Then
                                    JobNameFolder &= "_" & foundDuplicate
                                End If
                            Else 'We have the top level folder id, so just attach the jobs to it.
                                folderGUID = topLevelFolderGUID
                            End If
                            ''Create folders for jobs if they don't already exist
                            If folderGUID = "" Then
                                ''If this is the first time through, attach top level folder
                                Dim topLevelFolder As New FolderStructure
                                topLevelFolder.FolderGUID = objCommonSettings.ReturnGUID
                                topLevelFolder.FolderName = JobNameFolder
                                topLevelFolder.FolderDesc = "Folder created from a multi-job PAG"
                                topLevelFolder.CreateDate = Now.ToShortDateString
                                topLevelFolder.SubordinateTo = ""
                                topLevelFolder.Level = 1
                                folderGUID = topLevelFolder.FolderGUID
                                topLevelFolderGUID = folderGUID
                                ''push topLevelFolder into the database folderStructure
                                Dim successfulUpdate = dbData.Entity_List_FolderStructures.Add(topLevelFolder, True)
                                If Not successfulUpdate.ReturnStatus Then MsgBox(successfulUpdate.ReturnStatusMessage)
                            End If
                            ' Because GetJobPath ends with a backslash, the split leaves an empty
                            ' last element, which the loop bound of Length - 2 skips. For example,
                            ' "A\B\" gives {"A","B",""} and visits only "A" and "B".
                            Dim folderNames() As String = originalPath.Split("\")
                            For a1 As Integer = 0 To folderNames.Length - 2
                                Dim matchFound As Boolean = False
                                ' Each path segment reuses an existing child folder with the same
                                ' name, or creates one. Either way folderGUID moves down one
                                ' level, so the next segment is looked up under it.
                                For Each folder In dbData.FolderStructure_Function_GetAllSubordinateTo(folderGUID)
                                    If folder.FolderName = folderNames(a1) Then
                                        matchFound = True
                                        folderGUID = folder.FolderGUID
                                        Exit For
                                    End If
                                Next
                                If matchFound = False Then
                                    Dim newFolder As New FolderStructure
                                    newFolder.FolderGUID = objCommonSettings.ReturnGUID
                                    newFolder.FolderName = folderNames(a1)
                                    newFolder.FolderDesc = "Folder created from a multi-job PAG"
                                    newFolder.CreateDate = Now.ToShortDateString
                                    newFolder.SubordinateTo = folderGUID
                                    ' The top-level folder is level 1, so the first path segment
                                    ' is level 2 and each deeper one adds 1.
                                    newFolder.Level = a1 + 2
                                    folderGUID = newFolder.FolderGUID
                                    Dim successfulUpdate = dbData.Entity_List_FolderStructures.Add(newFolder, True)
                                    If Not successfulUpdate.ReturnStatus Then MsgBox(successfulUpdate.ReturnStatusMessage)
                                End If
                            Next
                        End If
                        mstrOrigJobName = dtJobFile.Rows(0)("JobName")
                        Try
                            Dim rootEntities As List(Of JobRecord)
                            ' Duplicate names are looked for only among jobs in the target folder,
                            ' or among jobs with an empty FolderGUID for single-job imports.
                            If bMultiPAG Then
                                rootEntities = dbData.Job_Function_GetAllJobRecordsByFolderGUID(folderGUID).ToList
                            Else
                                rootEntities = dbData.Job_Function_GetAllJobRecordsByFolderGUID("").ToList
                            End If
                            rootEntities = rootEntities.FindAll(Function(value) value.JobName.StartsWith(mstrOrigJobName))
                            Dim foundDuplicate As Integer = 0
                            For Each entity As JobRecord In rootEntities
                                Dim foundDash As Integer = entity.JobName.LastIndexOf("_")

                                ' Uses the same counting as the folder check: existing "Job" and
                                ' "Job_1" make the imported job "Job_2".
                                If foundDash > 0 AndAlso entity.JobName.Remove(foundDash, entity.JobName.Length - foundDash) = mstrOrigJobName Then
                                    foundDuplicate += 1
                                ElseIf entity.JobName = mstrOrigJobName Then
                                    foundDuplicate += 1
                                End If
                            Next
                            If rootEntities.Count > 0 Then
                                dtJobFile.Rows(0)("JobName") = dtJobFile.Rows(0)("JobName") & "_" & foundDuplicate
                            End If
                        Catch
                        End Try

                        ' Commits pending data changes before the job record is built and
                        ' inserted.
                        dbData.SaveChanges(MethodBase.GetCurrentMethod.Name)

                        lastLoadedJob = dtJobFile.Rows(0)("JobName")
                        Dim jobGUID As String = objCommonSettings.ReturnGUID
                        ' The value in column nColumnCountAdjustment of the packed job row is
                        ' paired with the new GUID.
                        JobGUIDList.Add(CStr(dtJobFile.Rows(0)(nColumnCountAdjustment)), jobGUID, "")
                        ' The record starts from the default job's values, and the packed row then
                        ' overwrites them field by field.
                        Dim JobRec As New JobRecord(dbData.Container_DefaultJob, True)
                        Try
                            GetJobRecordFromDataRow(JobRec, dtJobFile.Rows(0))
                        Finally
                            sJobRecord += 1
                        End Try
                        ' Fields the packed row left as DBNull fall back to the default job's
                        ' values, except the part multiplier fields, which get the fixed values
                        ' False and 1.
                        If IsDBNull(JobRec.NestAndCodeSinglePart) Then JobRec.NestAndCodeSinglePart = dbData.Container_DefaultJob.NestAndCodeSinglePart
                        If IsDBNull(JobRec.IsPartMultiplierEnabled) Then JobRec.IsPartMultiplierEnabled = False
                        If IsDBNull(JobRec.PartMultiplier) Then JobRec.PartMultiplier = 1
                        If IsDBNull(JobRec.DisplayPoint) Then JobRec.DisplayPoint = dbData.Container_DefaultJob.DisplayPoint
                        If IsDBNull(JobRec.IsTextDisplayLongEdge) Then JobRec.IsTextDisplayLongEdge = dbData.Container_DefaultJob.IsTextDisplayLongEdge
                        If IsDBNull(JobRec.IsTextDisplayPartRotation) Then JobRec.IsTextDisplayPartRotation = dbData.Container_DefaultJob.IsTextDisplayPartRotation
                        If IsDBNull(JobRec.IsTextDisplayReduceScale) Then JobRec.IsTextDisplayReduceScale = dbData.Container_DefaultJob.IsTextDisplayReduceScale
                        If IsDBNull(JobRec.ToleranceAngle) Then JobRec.ToleranceAngle = dbData.Container_DefaultJob.ToleranceAngle
                        If IsDBNull(JobRec.LengthScaleFactor) Then JobRec.LengthScaleFactor = dbData.Container_DefaultJob.LengthScaleFactor
                        If IsDBNull(JobRec.WidthScaleFactor) Then JobRec.WidthScaleFactor = dbData.Container_DefaultJob.WidthScaleFactor
                        If IsDBNull(JobRec.AutoScaleFactor) Then JobRec.AutoScaleFactor = dbData.Container_DefaultJob.AutoScaleFactor
                        If IsDBNull(JobRec.HorizontalOnly) Then JobRec.HorizontalOnly = dbData.Container_DefaultJob.HorizontalOnly
                        If IsDBNull(JobRec.ClusterName) Then JobRec.ClusterName = dbData.Container_DefaultJob.ClusterName
                        If IsDBNull(JobRec.ClusterLocationPoint) Then JobRec.ClusterLocationPoint = dbData.Container_DefaultJob.ClusterLocationPoint
                        If IsDBNull(JobRec.ClusterNormalVector) Then JobRec.ClusterNormalVector = dbData.Container_DefaultJob.ClusterNormalVector
                        If IsDBNull(JobRec.ClusterRotation) Then JobRec.ClusterRotation = dbData.Container_DefaultJob.ClusterRotation
                        If IsDBNull(JobRec.ClusterExpansion1) Then JobRec.ClusterExpansion1 = dbData.Container_DefaultJob.ClusterExpansion1
                        If IsDBNull(JobRec.ClusterExpansion2) Then JobRec.ClusterExpansion2 = dbData.Container_DefaultJob.ClusterExpansion2
                        ' Imported jobs always start unlocked and get a new GUID rather than
                        ' keeping the packed one.
                        JobRec.RecordLocked = False
                        JobRec.LockedBy = ""
                        JobRec.JobGUID = jobGUID
                        ImportedJobGUID = JobRec.JobGUID
                        sJobRecord = 0
                        JobRec.Imported = True
                        If bMultiPAG = True Then
                            JobRec.FolderGUID = folderGUID
                        Else
                            JobRec.FolderGUID = ""
                        End If
                        JobRec.DefaultACADPrinter = dbData.SysDef.DefaultPrinter
                        ' Name changes from ReturnIncrementedJobName happen after lastLoadedJob
                        ' was recorded, so the two can differ.
                        JobRec.JobName = dbData.ReturnIncrementedJobName(JobRec.JobName, "root")

                        Dim rv = dbData.Job_Function_InsertNewJobRecord(JobRec)
                        If Not rv.ReturnStatus Then MsgBox(rv.ReturnStatusMessage)
                        ' The processed JF row is removed from the manifest table so no later step
                        ' handles it again.
                        dt.Rows.RemoveAt(a)
                    End If
                    pbProgressBar.Increment(1)
                Next
                ' The bar is cleared after the loop, even though it was never filled to its
                ' maximum.
                pbProgressBar.Value = 0
                dt = Nothing
            Else
                ''ADODB FORMAT
                With rsPackingList
                    sFileType = "'" & "JF" & "'" 'This directs it's attention to the JR line on the manifest
                    ' The filter limits the recordset to JF rows; it is cleared again after the
                    ' loop so the other row types can be seen.
                    .Filter = "FileType=" & sFileType
                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If
                    Do While Not .EOF
                        ' Leaves the loop if deletions have emptied the filtered set.
                        If .RecordCount <> 0 Then
                            If .Fields("FileType").Value = "JF" Then
                                'Will this actually change the name of the file, or is it just re-finding it
                                'from the last time?
                                sTempFile = Mid(.Fields("FileName").Value, 4)
                                sTempFile = sTempFolder(TempFolderIndex) & "\" & sTempFile
                                ' Loads the recordset that was saved to this file in the package.
                                rsJobFile.Open(sTempFile)
                                mstrOrigJobName = rsJobFile.Fields("JobName").Value
                                Dim jobs As New List(Of JobRecord)
                                ' Counts jobs whose names match exactly, across all folders.
                                Dim jobCount As Integer = dbData.Entity_List_JobRecord.ToList.FindAll(Function(value) value.JobName = mstrOrigJobName).Count
                                If jobCount > 0 Then
                                    ' On a clash, the suffix is the total number of job records,
                                    ' not the number of matches. For example, with 40 jobs in the
                                    ' database, "Job" becomes "Job_40".
                                    rsJobFile.Fields("JobName").Value = rsJobFile.Fields("JobName").Value & "_" & dbData.Entity_List_JobRecord.Count
                                End If
                                lastLoadedJob = rsJobFile.Fields("JobName").Value
                                Dim JobGUID As String
                                JobGUID = objCommonSettings.ReturnGUID()
                                JobGUIDList.Add(CStr(rsJobFile.Fields(0).Value), JobGUID, "")
                                Dim JobRec As New JobRecord(dbData.Container_DefaultJob, True)
                                Dim CharLen As Short
                                CharLen = (rsJobFile.Fields.Count()) - 1
                                ' Runs the field mapping once for each field index from 0 to
                                ' CharLen, with the same Fields collection each time.
                                Do Until sJobRecord > CharLen
                                    GetJobRecordFromDataRow(JobRec, rsJobFile.Fields)
                                    sJobRecord += 1
                                Loop
                                If IsDBNull(JobRec.NestAndCodeSinglePart) Then JobRec.NestAndCodeSinglePart = dbData.Container_DefaultJob.NestAndCodeSinglePart
                                ' Local import options replace the packed values for rename layers
                                ' and small area, and the sequence sort is set to 3.
                                mbInventoryScrap = JobRec.DontInventoryScrap
                                JobRec.RenameLayers = mbRenameLayers
                                JobRec.SmallArea = miSmallArea
                                JobRec.SequenceSort = 3
                                JobRec.JobGUID = JobGUID
                                ImportedJobGUID = JobRec.JobGUID
                                sJobRecord = 0
                                JobRec.Imported = True
                                JobRec.FolderGUID = "" 'This feature is only used by IW EXE's to group like jobs
                                ' If none of the six nest or code flags is True (DBNull counts as
                                ' not set), NestPart is forced on, so every ADODB-imported job has
                                ' at least one nest mode.
                                Dim boolNest As Boolean
                                If Not IsDBNull(JobRec.CodeAsSinglePart) Then
                                    If JobRec.CodeAsSinglePart = True Then boolNest = True
                                End If
                                If Not IsDBNull(JobRec.NestPart) Then
                                    If JobRec.NestPart = True Then boolNest = True
                                End If
                                If Not IsDBNull(JobRec.CommonLine) Then
                                    If JobRec.CommonLine = True Then boolNest = True
                                End If
                                If Not IsDBNull(JobRec.NestAndCodeSinglePart) Then
                                    If JobRec.NestAndCodeSinglePart = True Then boolNest = True
                                End If
                                If Not IsDBNull(JobRec.IsIrregularPart) Then
                                    If JobRec.IsIrregularPart = True Then boolNest = True
                                End If
                                If Not IsDBNull(JobRec.HasBacksidePart) Then
                                    If JobRec.HasBacksidePart = True Then boolNest = True
                                End If
                                If boolNest = False Then
                                    JobRec.NestPart = True
                                End If
                                JobRec.DefaultACADPrinter = dbData.SysDef.DefaultPrinter
                                JobRec.JobName = dbData.ReturnIncrementedJobName(JobRec.JobName, "root")

                                Dim rv = dbData.Job_Function_InsertNewJobRecord(JobRec)
                                If Not rv.ReturnStatus Then MsgBox(rv.ReturnStatusMessage)
                                ' The job file is closed before the manifest row is deleted; on
                                ' failure the handler below closes it instead.
                                rsJobFile.Close()
                            End If
                            ' Deleting the processed row and then moving on empties the filtered
                            ' set over the loop, which is how the RecordCount check ends it.
                            .Delete()
                            .MoveNext()
                        Else
                            Exit Do
                        End If
                    Loop
                    ' Clears the JF filter so the recordset again shows all remaining rows.
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            ' The bitwise test checks whether the recordset is open, and closes it so a failed
            ' import does not leave the job file held open.
            If Not bXMLFormat AndAlso rsJobFile IsNot Nothing AndAlso (rsJobFile.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then rsJobFile.Close()
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

End Class
