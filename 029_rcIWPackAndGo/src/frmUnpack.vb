Imports System.IO
Imports System.Security
Imports System.Xml
Imports ADODB
Imports ADODB.DataTypeEnum
Imports ADODB.CursorOptionEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.FieldAttributeEnum
Imports ADODB.LockTypeEnum
Imports rcZip
Imports System.Reflection

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

#Region " Methods "

    ''' <summary>
    ''' Extracts the package named by psFileName into a new temporary folder and loads its packing
    ''' list, either from XML when bXMLFormat is set or from a persisted ADODB recordset. It then
    ''' adds one dgPAG grid row per packed file, showing the original and target paths and the
    ''' default extract state. Grid columns set by index are 0 file name, 1 original path, 2 current
    ''' path, 3 type label and 5 packing list ID. Any exception goes to the Catch at the bottom,
    ''' which logs it.
    ''' </summary>
    Private Sub cmdPack(ByVal psFileName As String)
        Try

            Dim index As Integer
            Dim intDrives As Integer
            Dim intColumns As Short
            Dim bPath As Boolean

            ' The wait cursor and the disabled btnUnpack stay in place until the end of the Try
            ' block. Both are reset together only when the whole method has run without an
            ' exception.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            btnUnpack.Enabled = False
            ' The folder name is built in steps. It starts as "_~" plus today's date string, with
            ' its slashes removed. The current time is then appended, and colons and spaces are
            ' removed from the whole string, so a time such as 10:05:30 AM contributes 100530AM.
            ' Other date separators a culture may use, such as dots or dashes, are kept.
            sTempFolder(TempFolderIndex) = "_~" & CStr(Today) 'original
            sTempFolder(TempFolderIndex) = Replace(sTempFolder(TempFolderIndex), "/", "")
            sTempFolder(TempFolderIndex) = sTempFolder(TempFolderIndex) & CStr(TimeOfDay)
            sTempFolder(TempFolderIndex) = Replace(sTempFolder(TempFolderIndex), ":", "")
            sTempFolder(TempFolderIndex) = Replace(sTempFolder(TempFolderIndex), " ", "")
            ' The package's base name becomes a subfolder, so "C:\Packs\Job1.drd" adds "\Job1".
            ' The name has no drive or leading backslash, so it resolves against the process's
            ' current directory.
            sTempFolder(TempFolderIndex) = sTempFolder(TempFolderIndex) & "\" & Path.GetFileNameWithoutExtension(psFileName)

            'Import packinglist from drd file
            zipFile = New rcZip.ZipFile(psFileName, False, True)

            ' The Finally closes the archive even when ExtractAll throws. The exception still
            ' reaches the outer Catch, so nothing below runs against a partly extracted folder.
            Try
                zipFile.ExtractAll(sTempFolder(TempFolderIndex))
            Finally
                zipFile.Close()
            End Try

            ' Lists every drive name, such as "C:\", in cboLocalDrives. The first two characters
            ' of the selected text are later used as the substitute drive. Items are appended
            ' without clearing, so each call adds the drives again. intDrives is reused as the row
            ' counter in the loops below.
            For intDrives = 0 To My.Computer.FileSystem.Drives.Count - 1
                cboLocalDrives.Items.Add(My.Computer.FileSystem.Drives.Item(intDrives).Name)
            Next

            ' Two package layouts are handled: XML files with .xsd schemas, or an ADODB recordset
            ' persisted as Packinglist.drs. Both branches build a working list with the same
            ' columns and fill the grid the same way.
            If bXMLFormat Then

                ' Every shared table is replaced with an empty one, so nothing from a previously
                ' opened package survives into this one.
                dtPackingList(PackingListIndex) = New DataTable
                dtJobFile = New DataTable
                dtPartData = New DataTable
                dtDynData = New DataTable
                dtTaggedFile = New DataTable
                dtMatData = New DataTable
                dtSysDef = New DataTable
                dtOutsideLayer = New DataTable
                dtIncLayers = New DataTable
                dtExcLayers = New DataTable
                dtMatCrossRef = New DataTable
                dtUnPackingList = New DataTable
                dtWizFormats = New DataTable
                dtScrap = New DataTable

                ' Working copy of the packing list with extra state columns. The copy loop below
                ' leaves Extract, DriveExists and RecordSet unset. DriveExists is written in the
                ' grid loop, and the other two only through the helper calls made there.
                With dtUnPackingList

                    .Columns.Add("ID", GetType(Integer))
                    .Columns.Add("FileName", GetType(String))
                    .Columns.Add("FileType", GetType(String))
                    .Columns.Add("Delete", GetType(Boolean))
                    .Columns.Add("OriginalPath", GetType(String))
                    .Columns.Add("CurrentPath", GetType(String))
                    .Columns.Add("Extract", GetType(Boolean))
                    .Columns.Add("DriveExists", GetType(Boolean))
                    .Columns.Add("RecordSet", GetType(Boolean))

                End With

                With dtPackingList(PackingListIndex)

                    ' The schema is read before the data so columns load with their declared
                    ' types. Both files must sit at the root of the extracted folder; otherwise
                    ' the exception ends the whole method.
                    .ReadXmlSchema(sTempFolder(TempFolderIndex) & "\Packinglist.xsd")
                    .ReadXml(sTempFolder(TempFolderIndex) & "\Packinglist.xml")
                    index = 1

                    ' ID is the row position plus one, so the first file gets 1; this value later
                    ' goes into grid column 5. The lowercase "delete" key still finds the "Delete"
                    ' column because DataTable column lookup falls back to a case-insensitive
                    ' match.
                    For intDrives = 0 To .Rows.Count - 1
                        Dim row As DataRow = dtUnPackingList.NewRow()

                        row("ID") = intDrives + 1
                        row("FileName") = .Rows(intDrives)("Filename")
                        row("FileType") = .Rows(intDrives)("filetype")
                        row("delete") = .Rows(intDrives)("delete")
                        ' Both path columns start from the same GetPath result on the stored file
                        ' name. OriginalPath and CurrentPath are recomputed in the grid loop once
                        ' the drive has been checked.
                        row("OriginalPath") = objCommonSettings.GetPath(.Rows(intDrives)("Filename"))
                        row("CurrentPath") = objCommonSettings.GetPath(.Rows(intDrives)("Filename"))

                        dtUnPackingList.Rows.Add(row)

                    Next

                End With

                ' From here on the PackingListIndex slot holds the working list with the extra
                ' columns, not the table read from Packinglist.xml.
                dtPackingList(PackingListIndex) = Nothing
                dtPackingList(PackingListIndex) = dtUnPackingList

                ' Defaults are refreshed once, before the loop. Each importDefaults flag read in
                ' the Select Case below then sets the initial Extract state for its file type.
                importDefaults.UpdateValuesFromRegistry()

                With dtPackingList(PackingListIndex)

                    ' Maximum equals the row count and Value is set to the row number plus one, so
                    ' the bar is full after the last row.
                    ProgressBar1.Minimum = 0
                    ProgressBar1.Maximum = .Rows.Count
                    ProgressBar1.Visible = True

                    Dim sJobPath As String = ""

                    For intDrives = 0 To .Rows.Count - 1

                        ProgressBar1.Value = intDrives + 1
                        ' bPath records whether the row keeps its own drive. After the Select Case
                        ' it decides how grid column 2 is filled.
                        bPath = True

                        ' A path starting with a backslash has no drive letter. "C:" is put in
                        ' front of both OriginalPath and FileName, so "\Jobs\a.xml" becomes
                        ' "C:\Jobs\a.xml" and the drive test below has a letter to check.
                        If CStr(Mid(.Rows(intDrives)("OriginalPath"), 1, 1)) = "\" Then

                            .Rows(intDrives)("OriginalPath") = "C:" & .Rows(intDrives)("OriginalPath")
                            .Rows(intDrives)("FileName") = "C:" & .Rows(intDrives)("FileName")

                        End If

                        ' Recomputed from FileName so OriginalPath reflects any C: prefix added
                        ' above.
                        .Rows(intDrives)("OriginalPath") = objCommonSettings.GetPath(.Rows(intDrives)("FileName"))

                        ' Only the first character, the drive letter, is tested. With forceImport
                        ' set, every row takes the alternate-drive path even when its drive
                        ' exists. Or does not short-circuit, so DoesDriveExist runs in both cases.
                        If Not (DoesDriveExist(Mid(CStr(.Rows(intDrives)("OriginalPath")), 1, 1))) Or forceImport = True Then

                            .Rows(intDrives)("DriveExists") = False

                            bPath = False

                            ' Swaps the drive: the first two characters of the selected local
                            ' drive replace the first two of the path. With "D:\" selected and a
                            ' path of "C:\Jobs\", Mid(...,3) gives "\Jobs\" and the result is
                            ' "D:\Jobs\". With no drive selected the text is empty, and the path
                            ' keeps only its leading backslash.
                            .Rows(intDrives)("CurrentPath") = Mid(cboLocalDrives.Text, 1, 2) & Mid(objCommonSettings.GetPath(.Rows(intDrives)("FileName")), 3)

                            StatusBar1.Items(0).Text = "Status Message: Target Drive does not exist on this system. " & _
                                                       "Using Alternate Drive"

                        Else

                            ' The drive was found and no override is set, so the target path is
                            ' the same as the original.
                            .Rows(intDrives)("CurrentPath") = objCommonSettings.GetPath(.Rows(intDrives)("FileName"))
                            .Rows(intDrives)("DriveExists") = True

                        End If

                        ' intColumns is the index of the grid row just added, not a column number.
                        ' CShort limits it to 32767.
                        dgPAG.Rows.Add()
                        intColumns = CShort(dgPAG.RowCount - 1)
                        ' New empty views are created on every row. They only get tables when the
                        ' job lookup below succeeds.
                        Dim drFiles As DataView = New DataView
                        Dim drFolders As DataView = New DataView

                        ' Multi-package mode also fills the named JobName and JobPath columns. The
                        ' job and folder files are read only while strJobName is empty. On later
                        ' rows the read is skipped, and when drFiles has no matching row the Else
                        ' branch reuses the strJobName and sJobPath kept from an earlier row.
                        If bMultiPAG = True Then

                            If strJobName = "" Then

                                Dim drPacking As DataView = New DataView(dtPackingList(PackingListIndex))

                                ' The job file is taken from the first packing row of type JF.
                                drPacking.RowFilter = "FileType = 'JF'"

                                ' Any failure in this block is swallowed, such as drPacking(0)
                                ' throwing when there is no JF or FS row. That leaves one or both
                                ' views without a table, so the job cells fall back to the values
                                ' already held.
                                Try

                                    Dim jFiles As DataTable = New DataTable
                                    Dim dsJob As DataSet = New DataSet
                                    ' Substring(3) drops a three-character drive prefix, so
                                    ' "C:\Job.xml" is read as "Job.xml" directly under the temp
                                    ' folder. The schema name replaces every lowercase ".xml" in
                                    ' the path with ".xsd", because Replace compares
                                    ' case-sensitively by default.
                                    dsJob.ReadXmlSchema(Replace(sTempFolder(TempFolderIndex) & "\" & drPacking(0)("FileName").ToString.Substring(3), ".xml", ".xsd"))
                                    dsJob.ReadXml(sTempFolder(TempFolderIndex) & "\" & drPacking(0)("FileName").ToString.Substring(3))
                                    ' Copy detaches the first table from the data set before the
                                    ' view wraps it.
                                    jFiles = dsJob.Tables(0).Copy
                                    drFiles.Table = jFiles
                                    Dim fStructure As DataTable = New DataTable
                                    Dim dsStructure As DataSet = New DataSet
                                    ' The same view is re-filtered to the FS row. Its file
                                    ' supplies the folder table that GetJobPath walks.
                                    drPacking.RowFilter = "FileType = 'FS'"
                                    dsStructure.ReadXmlSchema(Replace(sTempFolder(TempFolderIndex) & "\" & drPacking(0)("FileName").ToString.Substring(3), ".xml", ".xsd"))
                                    dsStructure.ReadXml(sTempFolder(TempFolderIndex) & "\" & drPacking(0)("FileName").ToString.Substring(3))
                                    fStructure = dsStructure.Tables(0).Copy
                                    drFolders.Table = fStructure

                                Catch

                                End Try

                            End If

                            ' The job GUID comes from the package file name. The name is split on
                            ' "{", the last piece is taken, its last four characters are dropped
                            ' and the "{" is put back. For "Pack_{AB12-CD34}.drd" this gives
                            ' "AB12-CD34}.drd", then "AB12-CD34}", then "{AB12-CD34}". A last
                            ' piece shorter than four characters makes Substring throw, which ends
                            ' the method.
                            Dim strArray(psFileName.Split("{").Length) As String
                            strArray = psFileName.Split("{")
                            ' Single quotes in the GUID are doubled so the value stays a valid
                            ' string literal inside RowFilter.
                            drFiles.RowFilter = "JobGUID = '" & "{" & strArray(strArray.Length - 1).Substring(0, strArray(strArray.Length - 1).Length - 4).Replace("'", "''") & "'"

                            If drFiles.Count > 0 Then

                                ' Only the first matching job row is used. Its FolderGUID is
                                ' resolved to a path by GetJobPath using the folder table.
                                strJobName = drFiles(0)("JobName")
                                dgPAG.Item("JobName", intColumns).Value = strJobName
                                sJobPath = GetJobPath(drFolders, drFiles(0)("FolderGUID"))
                                dgPAG.Item("JobPath", intColumns).Value = sJobPath

                            Else

                                ' No match: the cells repeat whatever name and path this call has
                                ' already found, possibly empty.
                                dgPAG.Item("JobName", intColumns).Value = strJobName
                                dgPAG.Item("JobPath", intColumns).Value = sJobPath

                            End If

                        End If

                        ' Columns 0, 1 and 5 are set for every row. Column 3 gets the type label
                        ' below, and some types also set column 4 to 0 or overwrite column 1.
                        dgPAG.Item(0, intColumns).Value = Path.GetFileName(.Rows(intDrives)("FileName"))
                        dgPAG.Item(1, intColumns).Value = objCommonSettings.GetPath(.Rows(intDrives)("OriginalPath"))
                        dgPAG.Item(5, intColumns).Value = .Rows(intDrives)("ID")

                        ' The two-letter FileType code picks the label and the default Extract
                        ' state. Record-set types also call SetAsRecordSet, and JF, DV, PR, TV and
                        ' PF rows are made read-only. JF is always extracted in this branch; every
                        ' other listed type follows its importDefaults flag. An unlisted code gets
                        ' no label and no SetExtract call.
                        Select Case .Rows(intDrives)("FileType").ToString

                            Case "JF"

                                dgPAG.Item(3, intColumns).Value = "Job Record Set"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, True)
                                MakeItemReadOnly(intColumns)

                            Case "KD"

                                dgPAG.Item(3, intColumns).Value = "Knowledge Drawings"
                                SetExtract(intColumns, intDrives, importDefaults.KnowledgeDrawings)

                            Case "DF"

                                dgPAG.Item(3, intColumns).Value = "DOIT Files"
                                SetExtract(intColumns, intDrives, importDefaults.DOITFiles)

                            Case "PP"

                                dgPAG.Item(3, intColumns).Value = "Post Processor"
                                SetExtract(intColumns, intDrives, importDefaults.PostProcessor)

                            Case "DV"

                                dgPAG.Item(3, intColumns).Value = "Dynamic Variables"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.DynamicVariables)
                                MakeItemReadOnly(intColumns)

                            Case "PR"

                                dgPAG.Item(3, intColumns).Value = "Part Record Set"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.PartRecordSet)
                                MakeItemReadOnly(intColumns)

                            Case "MD"

                                dgPAG.Item(3, intColumns).Value = "Material Data"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.MaterialData)

                            Case "SD"

                                dgPAG.Item(3, intColumns).Value = "System Defaults"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.SystemDefaults)

                            Case "TV"

                                dgPAG.Item(3, intColumns).Value = "Tagged Variables"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.TaggedVariables)
                                MakeItemReadOnly(intColumns)

                            Case "SS"

                                dgPAG.Item(3, intColumns).Value = "Startup Drawing"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.StartupDrawing)

                            Case "RE"

                                ' Registry entries have no file location, so the label text is
                                ' shown in the path columns instead.
                                dgPAG.Item(3, intColumns).Value = "Registry Entries"
                                dgPAG.Item(1, intColumns).Value = "Registry Entries"
                                dgPAG.Item(2, intColumns).Value = "Registry Entries"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.RegistryEntries)

                            Case "IQ"

                                dgPAG.Item(3, intColumns).Value = "In Queue files"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.InQueueFiles)

                            Case "JO"

                                dgPAG.Item(3, intColumns).Value = "Job Output Files"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.JobOutputFiles)

                            Case "PF"

                                dgPAG.Item(3, intColumns).Value = "Part Drawings"
                                SetExtract(intColumns, intDrives, importDefaults.PartDrawings)
                                MakeItemReadOnly(intColumns)

                            Case "OL"

                                dgPAG.Item(3, intColumns).Value = "Outside Layerlist"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.OutsideLayerlist)

                            Case "IL"

                                dgPAG.Item(3, intColumns).Value = "Include Layerlist"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.IncludeLayerlist)

                            Case "XL"

                                dgPAG.Item(3, intColumns).Value = "Exclude Layerlist"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.ExcludeLayerlist)

                            Case "IW"

                                dgPAG.Item(3, intColumns).Value = "Import Wizards"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.ImportWizards)

                            Case "SC"

                                dgPAG.Item(3, intColumns).Value = "Scrap"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, importDefaults.Scrap)

                            Case "VR" 'ncvar file

                                'paths for NCVar file
                                dgPAG.Item(1, intColumns).Value = "\Router-Seltevia\config\ncpvardb.var"
                                ' The NCVar file is shown at a fixed relative location written as
                                ' a literal, not at the path taken from the package.
                                dgPAG.Item(2, intColumns).Value = "\Router-Seltevia\config\ncpvardb.var"
                                dgPAG.Item(3, intColumns).Value = "NCVar file"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.NCVarFile)

                            Case "RL" 'label templates file

                                'rcim templates files
                                dgPAG.Item(1, intColumns).Value = "\Router-Seltevia\LabelTemplates\"
                                ' Label templates are shown as a fixed folder literal, trailing
                                ' backslash included.
                                dgPAG.Item(2, intColumns).Value = "\Router-Seltevia\LabelTemplates\"
                                dgPAG.Item(3, intColumns).Value = "RCIM Label Templates"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.RCIMLabelTemplates)

                            Case "PV" 'product versions file

                                dgPAG.Item(1, intColumns).Value = "\Router-Seltevia\productVersions.txt"
                                ' The product versions file likewise uses a fixed literal
                                ' location.
                                dgPAG.Item(2, intColumns).Value = "\Router-Seltevia\productVersions.txt"
                                dgPAG.Item(3, intColumns).Value = "Product Versions File"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.ProductVersions)

                            Case "IF" 'import format wizard

                                dgPAG.Item(3, intColumns).Value = "Saved Import Formats"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, importDefaults.SavedImportFormats)

                        End Select

                        ' This runs after the Select Case, so it replaces any column 2 text set
                        ' there, including the fixed texts of RE, VR, RL and PV rows. For rows on
                        ' a missing or forced drive, it applies the same two-character drive swap
                        ' to CurrentPath.
                        If bPath = False Then

                            dgPAG.Item(2, intColumns).Value = Mid(cboLocalDrives.Text, 1, 2) & Mid(objCommonSettings.GetPath(.Rows(intDrives)("CurrentPath")), 3)

                        Else

                            dgPAG.Item(2, intColumns).Value = objCommonSettings.GetPath(.Rows(intDrives)("CurrentPath"))

                        End If

                    Next

                End With

            Else

                ' The recordset branch mirrors the XML one. It uses ADODB recordsets in place of
                ' DataTables.
                rsPackingList = New ADODB.Recordset
                rsJobFile = New ADODB.Recordset
                rsPartData = New ADODB.Recordset
                rsDynData = New ADODB.Recordset
                rsTaggedFile = New ADODB.Recordset
                rsMatData = New ADODB.Recordset
                rsSysDef = New ADODB.Recordset
                rsOutsideLayer = New ADODB.Recordset
                rsIncLayers = New ADODB.Recordset
                rsExcLayers = New ADODB.Recordset
                rsMatCrossRef = New ADODB.Recordset
                rsWizFormats = New ADODB.Recordset

                rsUnPackingList = New ADODB.Recordset

                ' Appending fields and then calling Open with no source creates a standalone
                ' in-memory recordset, so no database connection is needed.
                With rsUnPackingList

                    .Fields.Append("ID", adInteger, 4)
                    .Fields.Append("FileName", adVarChar, 100)
                    .Fields.Append("FileType", adVarChar, 100)
                    .Fields.Append("Delete", adBoolean, 2)
                    .Fields.Append("OriginalPath", adBSTR, 100)
                    .Fields.Append("CurrentPath", adBSTR, 100)
                    .Fields.Append("Extract", adBoolean)
                    .Fields.Append("DriveExists", adBoolean)
                    .Fields.Append("RecordSet", adBoolean)

                    .Open()

                End With

                With rsPackingList

                    ' Loads the packing list persisted in the extracted folder.
                    .Open(sTempFolder(TempFolderIndex) & "\Packinglist.drs")
                    index = 1

                    ' index gives each copied record a 1-based ID in read order, the same
                    ' numbering the XML branch uses.
                    Do While .EOF = False

                        rsUnPackingList.AddNew()
                        rsUnPackingList.Fields("ID").Value = index
                        rsUnPackingList.Fields("FileName").Value = .Fields("Filename").Value
                        rsUnPackingList.Fields("FileType").Value = .Fields("filetype").Value
                        rsUnPackingList.Fields("delete").Value = .Fields("delete").Value
                        rsUnPackingList.Fields("OriginalPath").Value = objCommonSettings.GetPath(CStr(.Fields("Filename").Value))
                        rsUnPackingList.Fields("CurrentPath").Value = objCommonSettings.GetPath(CStr(.Fields("Filename").Value))
                        ' Update commits each new record before the source cursor moves on.
                        rsUnPackingList.Update()
                        .MoveNext()
                        index = index + 1

                    Loop

                    ' The source recordset is closed once every record has been copied.
                    .Close()

                End With

                ' As in the XML branch, rsPackingList now refers to the working list, not the
                ' loaded file.
                rsPackingList = Nothing
                rsPackingList = rsUnPackingList

                With rsPackingList

                    ' After the AddNew calls the cursor sits on the last record, so MoveFirst is
                    ' needed before walking the list. It is skipped on an empty list, where ADO
                    ' would raise an error because BOF and EOF are both true.
                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If

                    Do While .EOF = False AndAlso .RecordCount <> 0

                        bPath = True
                        .Fields("OriginalPath").Value = objCommonSettings.GetPath(CStr(.Fields("FileName").Value))

                        ' The same drive test as the XML branch: only the first character is
                        ' checked, and forceImport sends every record to the alternate drive.
                        If Not (DoesDriveExist(Mid(CStr(.Fields("Originalpath").Value), 1, 1))) Or forceImport = True Then

                            .Fields("DriveExists").Value = False

                            bPath = False

                            .Fields("CurrentPath").Value = Mid(cboLocalDrives.Text, 1, 2) & Mid(objCommonSettings.GetPath(CStr(.Fields("FileName").Value)), 3)

                            StatusBar1.Items(0).Text = "Status Message: Target Drive does not exist on this system or is not a fixed drive.  " & _
                                                       "Using Alternate Drive"

                        Else

                            .Fields("CurrentPath").Value = objCommonSettings.GetPath(.Fields("FileName").Value)
                            .Fields("DriveExists").Value = True

                        End If

                        dgPAG.Rows.Add()
                        intColumns = CShort(dgPAG.RowCount - 1)

                        dgPAG.Item(0, intColumns).Value = Path.GetFileName(.Fields("FileName").Value)
                        dgPAG.Item(1, intColumns).Value = objCommonSettings.GetPath(.Fields("Originalpath").Value)
                        dgPAG.Item(5, intColumns).Value = .Fields("ID").Value

                        ' A defaults object is created and read again for every record. The XML
                        ' branch instead reads the shared importDefaults once before its loop.
                        Dim cImportDefaults As New clsImportPAGDefaults

                        cImportDefaults.UpdateValuesFromRegistry()

                        ' The same code-to-label mapping as the XML branch, with two differences.
                        ' JF follows cImportDefaults.JobRecordSet instead of always extracting. PV
                        ' always extracts instead of following ProductVersions.
                        Select Case Convert.ToString(.Fields("FileType").Value)

                            Case "JF" 'Job file

                                dgPAG.Item(3, intColumns).Value = "Job Record Set"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.JobRecordSet)
                                MakeItemReadOnly(intColumns)

                            Case "KD" 'Knowledge drawings

                                dgPAG.Item(3, intColumns).Value = "Knowledge Drawings"
                                SetExtract(intColumns, intDrives, cImportDefaults.KnowledgeDrawings)

                            Case "DF" 'Doit files file

                                dgPAG.Item(3, intColumns).Value = "DOIT Files"
                                SetExtract(intColumns, intDrives, cImportDefaults.DOITFiles)

                            Case "PP" 'post processor drawings

                                dgPAG.Item(3, intColumns).Value = "Post Processor"
                                SetExtract(intColumns, intDrives, cImportDefaults.PostProcessor)

                            Case "DV" 'dynData file

                                dgPAG.Item(3, intColumns).Value = "Dynamic Variables"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.DynamicVariables)
                                MakeItemReadOnly(intColumns)

                            Case "PR" 'partData file

                                dgPAG.Item(3, intColumns).Value = "Part Record Set"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.PartRecordSet)
                                MakeItemReadOnly(intColumns)

                            Case "MD" 'material file

                                dgPAG.Item(3, intColumns).Value = "Material Data"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.MaterialData)

                            Case "SD" 'system defauts file

                                dgPAG.Item(3, intColumns).Value = "System Defaults"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.SystemDefaults)

                            Case "TV" 'tagged variables file

                                dgPAG.Item(3, intColumns).Value = "Tagged Variables"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.TaggedVariables)
                                MakeItemReadOnly(intColumns)

                            Case "SS" 'startup screen

                                dgPAG.Item(3, intColumns).Value = "Startup Drawing"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.StartupDrawing)

                            Case "RE" 'registry settings

                                'Resister entires for reg
                                dgPAG.Item(3, intColumns).Value = "Registry Entries"
                                dgPAG.Item(1, intColumns).Value = "Registry Entries"
                                dgPAG.Item(2, intColumns).Value = "Registry Entries"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.RegistryEntries)

                            Case "IQ" 'in queue files

                                dgPAG.Item(3, intColumns).Value = "In Queue files"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.InQueueFiles)

                            Case "JO" 'job output files

                                dgPAG.Item(3, intColumns).Value = "Job Output Files"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.JobOutputFiles)

                            Case "PF" 'part drawing file

                                dgPAG.Item(3, intColumns).Value = "Part Drawings"
                                SetExtract(intColumns, intDrives, cImportDefaults.PartDrawings)
                                MakeItemReadOnly(intColumns)

                            Case "OL" 'outside layerlist

                                dgPAG.Item(3, intColumns).Value = "Outside Layerlist"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.OutsideLayerlist)

                            Case "IL" 'include layerlist

                                dgPAG.Item(3, intColumns).Value = "Include Layerlist"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.IncludeLayerlist)

                            Case "XL" 'exclude layerlist

                                dgPAG.Item(3, intColumns).Value = "Exclude Layerlist"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.ExcludeLayerlist)

                            Case "IW" 'import wizards file

                                dgPAG.Item(3, intColumns).Value = "Import Wizards"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.ImportWizards)

                            Case "SC" 'scrap file

                                dgPAG.Item(3, intColumns).Value = "Scrap"
                                SetAsRecordSet(intColumns, intDrives)
                                SetExtract(intColumns, intDrives, cImportDefaults.Scrap)

                            Case "VR" 'ncvar file

                                'paths for NCVar file
                                dgPAG.Item(1, intColumns).Value = "\Router-Seltevia\config\ncpvardb.var"
                                dgPAG.Item(2, intColumns).Value = "\Router-Seltevia\config\ncpvardb.var"
                                dgPAG.Item(3, intColumns).Value = "NCVar file"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.NCVarFile)

                            Case "RL" 'label templates file

                                'rcim templates files
                                dgPAG.Item(1, intColumns).Value = "\Router-Seltevia\LabelTemplates\"
                                dgPAG.Item(2, intColumns).Value = "\Router-Seltevia\LabelTemplates\"
                                dgPAG.Item(3, intColumns).Value = "RCIM Label Templates"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.RCIMLabelTemplates)

                            Case "PV" 'product versions file

                                dgPAG.Item(1, intColumns).Value = "\Router-Seltevia\productVersions.txt"
                                dgPAG.Item(2, intColumns).Value = "\Router-Seltevia\productVersions.txt"
                                dgPAG.Item(3, intColumns).Value = "Product Versions File"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, True)

                            Case "IF" 'import format wizard

                                dgPAG.Item(3, intColumns).Value = "Saved Import Formats"
                                dgPAG.Item(4, intColumns).Value = 0
                                SetExtract(intColumns, intDrives, cImportDefaults.SavedImportFormats)

                        End Select

                        ' As in the XML branch, this replaces any column 2 text set in the Select
                        ' Case.
                        If bPath = False Then
                            dgPAG.Item(2, intColumns).Value = Mid(cboLocalDrives.Text, 1, 2) & Mid(objCommonSettings.GetPath(.Fields("CurrentPath").Value), 3)
                        Else
                            dgPAG.Item(2, intColumns).Value = objCommonSettings.GetPath(.Fields("CurrentPath").Value)
                        End If

                        ' Moves to the next record. The loop ends when EOF becomes true after the
                        ' last one.
                        .MoveNext()
                    Loop

                End With

            End If

            ' Clearing the job name makes the next call's multi-package lookup read the job and
            ' folder files again.
            strJobName = ""

            ' Only reached when nothing above threw. The Catch path leaves the button and cursor
            ' as they were set at the start.
            btnUnpack.Enabled = True
            Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' Logs the exception with this class's full name and this method's name as its source.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", _
                                                                                         MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                                                                         MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Sub

#End Region

End Class
