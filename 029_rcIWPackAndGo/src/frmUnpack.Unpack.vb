' Imports the contents of an extracted pack-and-go archive into the database and working folders,
' one packing-list table at a time. Unpack drives the process: on each pass it sets
' PackingListIndex and TempFolderIndex, which loaders such as LoadSystemDefaults and LoadScrap
' read to pick the packing list and the temp folder that holds its extracted files. Each loader
' here walks its packing list backwards, imports the rows of its own file type whose Extract flag
' is set, and removes those rows so no later pass imports them again. After the passes, Unpack
' saves the chosen drive and the import flags to the registry, deletes leftover extraction
' folders, and closes the form.
Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar


    ''' <summary>
    ''' Created together with JobGUIDList and PartGUIDList in Unpack, but only when JobGUIDList is
    ''' still Nothing.
    ''' </summary>
    Private MaterialIDList As clsGenericStrings

    ''' <summary>
    ''' Unpack deletes this archive's ExtractedFolder, recursively, once all loaders have run.
    ''' </summary>
    Private zipFile As rcZip.ZipFile

    ''' <summary>
    ''' dtSysDef holds a detached copy of the most recent system-defaults table, with its path cells
    ''' rewritten; dtScrap holds the most recent scrap table, which LoadScrap sorts by MaterialId.
    ''' </summary>
    Private dtSysDef, dtScrap As DataTable

    ''' <summary>
    ''' Used only when the packing list is not XML: it is opened on each SD file and closed in a
    ''' Finally block.
    ''' </summary>
    Private rsSysDef As ADODB.Recordset

    ''' <summary>
    ''' This is a workaround to find four edge allowances as opposed to one. These are normally in the defaults
    ''' table.
    ''' </summary>
    Private Function CheckFor4EdgeAllowancesOld(ByVal pdr As rcNewDataLayer.Material,
                                             ByVal pdrSource As DataRow) As rcNewDataLayer.Material
        ' All four per-side columns are tried first. If any one is missing or cannot be converted,
        ' the Catch overwrites all four with the single EdgeAllowance value, so a partly filled
        ' set from the Try never survives. If EdgeAllowance is missing as well, the exception
        ' leaves this function.
        Try
            pdr.LEdgeAllowance = CStr(pdrSource("LEdgeAllowance"))
            pdr.REdgeAllowance = CStr(pdrSource("REdgeAllowance"))
            pdr.TEdgeAllowance = CStr(pdrSource("TEdgeAllowance"))
            pdr.BEdgeAllowance = CStr(pdrSource("BEdgeAllowance"))
        Catch ex As Exception
            pdr.LEdgeAllowance = CStr(pdrSource("EdgeAllowance"))
            pdr.REdgeAllowance = CStr(pdrSource("EdgeAllowance"))
            pdr.TEdgeAllowance = CStr(pdrSource("EdgeAllowance"))
            pdr.BEdgeAllowance = CStr(pdrSource("EdgeAllowance"))
        End Try
        ' The same Material instance that was passed in is returned, now changed in place.
        Return pdr
    End Function

    Private Sub LoadScrap()
        ' The flag is set before the format check, so it is true even when no scrap file is
        ' imported; Unpack later writes importDefaults to the registry.
        importDefaults.Scrap = True
        Dim tempFile As String
        Dim materialCode As String = ""
        Dim nRow As Integer

        Dim scrapDataSet As DataSet
        Try
            ' Scrap is imported only from XML packing lists; for any other format the method does
            ' nothing.
            If bXMLFormat Then
                Dim dt As DataTable
                dt = dtPackingList(PackingListIndex)

                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Scrap"
                pbProgressBar.Visible = True
                pbProgressBar.Maximum = dt.Rows.Count
                Application.DoEvents()

                'we need to work backwards to make sure that we get everything and that the rows don't disappear as we go over them.
                'because we remove the rows from the datatable as we go along to prevent doubling up.
                For nRow = dt.Rows.Count - 1 To 0 Step -1

                    ' And, not AndAlso, so both conditions are evaluated on every row. The Extract
                    ' cell goes through CheckNull as a Boolean.
                    If dt.Rows(nRow)("FileType") = "SC" And
                        bsPublicVariables.objCommonSettings.CheckNull(dt.Rows(nRow)("Extract"), rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.nvtBool) Then

                        importDefaults.Scrap = True

                        ' Mid from position 4 drops the first three characters of the stored name
                        ' before it is joined to this pass's temp folder.
                        tempFile = Mid(CStr(dt.Rows(nRow)("FileName")), 4)
                        ' CombineInTempFolder throws for an entry that resolves outside the
                        ' folder; the outer Catch then ends the whole scrap load.
                        tempFile = CombineInTempFolder(sTempFolder(TempFolderIndex), tempFile)
                        scrapDataSet = New DataSet
                        ' When the setting is on, the .xsd next to the file is overwritten with a
                        ' schema built from Scrap's property list before it is read. Replace swaps
                        ' every ".xml" in the path, not only the extension.
                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then
                            Dim SysDef As New rcNewDataLayer.Scrap
                            Dim SysDefList As New rcNewDataLayer.Scrap_List
                            Dim rcNewSchema As List(Of rc_wcf_RemoteCommAPI.clsGlobalStructures.PropertyData) = SysDef.ReturnPropertyList
                            SysDefList.WriteXmlSchema(Replace(tempFile, ".xml", ".xsd"), rcNewSchema)
                        End If
                        scrapDataSet.ReadXmlSchema(Replace(tempFile, ".xml", ".xsd"))
                        scrapDataSet.ReadXml(tempFile)

                        dtScrap = scrapDataSet.Tables(0).Copy

                        ' This list is used only to set the progress bar maximum.
                        Dim aScrap As rcNewDataLayer.Scrap_List = bsPublicVariables.dbData.GetAllScrapList()

                        Dim scrapDataView As New System.Data.DataView
                        scrapDataView.Table = dtScrap
                        ' The sort is on MaterialId, but the change check below compares
                        ' MaterialCode. Old scrap is therefore deleted once for each run of
                        ' consecutive rows that share a code in this order.
                        scrapDataView.Sort = "MaterialId"

                        pbSecondaryProgressBar.Visible = True
                        pbSecondaryProgressBar.Maximum = scrapDataView.Count
                        Application.DoEvents()

                        For nScrap As Integer = 0 To scrapDataView.Count - 1
                            ' Rows whose trimmed code finds no material (ReturnStatus false) are
                            ' skipped, but they still advance the secondary bar.
                            Dim matToAddScrapTo As rcNewDataLayer.Material = bsPublicVariables.dbData.Material_Function_GetEntity_Using_MatCode(scrapDataView.Item(nScrap)("MaterialCode").ToString.Trim)

                            If matToAddScrapTo.ReturnStatus Then
                                ' materialCode starts as "" and carries across every SC file in
                                ' one call. For rows with codes A, A, B, old scrap is deleted for
                                ' A once and for B once.
                                If materialCode <> scrapDataView.Item(nScrap)("MaterialCode") Then
                                    materialCode = CStr(scrapDataView.Item(nScrap)("MaterialCode"))

                                    lblMaterialProgress.Visible = True
                                    lblMaterialProgress.Text = "Loading Materials"
                                    pbProgressBar.Visible = True
                                    pbProgressBar.Maximum = aScrap.Count
                                    Application.DoEvents()

                                    ' Existing in-trolley and out-trolley scrap for the material
                                    ' is removed before the new rows are inserted, so the file
                                    ' replaces the scrap instead of adding to it.
                                    bsPublicVariables.dbData.DeleteScrapByMatID(matToAddScrapTo.MaterialID, CInt(rcNewDataLayer.Scrap.eMaterialLocation.meInTrolley))
                                    bsPublicVariables.dbData.DeleteScrapByMatID(matToAddScrapTo.MaterialID, CInt(rcNewDataLayer.Scrap.eMaterialLocation.meOutTrolley))
                                End If

                                pbProgressBar.Value = 0
                                Dim newScrap As New rcNewDataLayer.Scrap
                                newScrap.MaterialID = matToAddScrapTo.MaterialID
                                newScrap.YDim = CStr(scrapDataView.Item(nScrap)("YDim"))
                                newScrap.XDim = CStr(scrapDataView.Item(nScrap)("XDim"))
                                ' CInt throws on a non-numeric Qty or Priority. The outer Catch
                                ' then stops the import, leaving the rows inserted so far in
                                ' place.
                                newScrap.Qty = CInt(scrapDataView.Item(nScrap)("Qty"))
                                newScrap.Priority = CInt(scrapDataView.Item(nScrap)("Priority"))
                                newScrap.Description = CStr(scrapDataView.Item(nScrap)("Description"))
                                newScrap.MaterialCode = CStr(scrapDataView.Item(nScrap)("MaterialCode"))
                                newScrap.StockType = CStr(scrapDataView.Item(nScrap)("StockType"))
                                newScrap.Cost = CStr(scrapDataView.Item(nScrap)("Cost"))

                                bsPublicVariables.dbData.InsertNewScrapData(newScrap)
                            End If

                            pbSecondaryProgressBar.Increment(1)
                        Next nScrap
                        pbSecondaryProgressBar.Value = 0
                        ' Removing the row is safe because the loop runs downward, so the rows
                        ' still to visit keep their indexes.
                        dt.Rows.RemoveAt(nRow)
                    End If
                    pbProgressBar.Increment(1)
                Next nRow
                pbProgressBar.Value = 0

                dt = Nothing
            End If
        Catch ex As Exception
            ' The error is reported and logged but not rethrown, so Unpack goes on with the next
            ' loader.
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

    Public Sub Unpack()
        Try
            ' The lists are created only once. A second call keeps the entries gathered by earlier
            ' calls.
            If JobGUIDList Is Nothing Then
                JobGUIDList = New clsGenericStrings
                PartGUIDList = New clsGenericStrings
                MaterialIDList = New clsGenericStrings
            End If
            ProgressBar1.Minimum = 1
            ' With three tables the bar runs from 1 to 2, and the loop below handles lists 0 and 1
            ' with temp folders 1 and 2. List n always pairs with temp folder n+1.
            ProgressBar1.Maximum = dtPackingList.Length - 1
            ' True only for the first pass; it is set back to False at the end of each pass.
            firstTimeThrough = True
            topLevelFolderGUID = ""
            Dim nIndex As Integer
            For nIndex = 0 To dtPackingList.Length - 2
                ProgressBar1.Visible = True
                PackingListIndex = nIndex
                TempFolderIndex = nIndex + 1
                ProgressBar1.Value = TempFolderIndex

                'move the defaults here for oversized files
                LoadSystemDefaults()
                ' These file saves run after the system defaults for the same pass are loaded.
                SaveDrawings()
                SaveKNODrawings()
                SaveDOITFiles()
                SavePostFiles()

                LoadMaterialData()
                LoadJobRecord()
                LoadPartData()
                LoadDynVars()
                LoadTaggedVars()

                LoadOutsideLayerList()
                LoadStartupDrawings()
                LoadNCVarFile()
                LoadRCIMLabelTemplates()
                LoadProductVersionsFile()
                LoadJobOutputFiles()
                LoadIncLayerList()
                LoadExcLayerList()
                LoadWizFormats()
                LoadInQueueFiles()
                LoadImportWizardRegistrySettings()

                'We were seeing ``7 pop ups of the same info, if you click the table and it says, check yes or no for each pop up.
                '' just immediately click yes when adding the conn table to the DB to prevent this.
                firstTimeThrough = False
            Next

            ' This is reached when the loop made no passes (fewer than two tables) and
            ' TempFolderIndex is still 0. It then runs a single pass against temp folder 0, and
            ' only this pass also calls LoadScrap.
            If TempFolderIndex = 0 Then
                'move the defaults here for oversized files
                LoadSystemDefaults()
                SaveDrawings()
                SaveKNODrawings()
                SaveDOITFiles()
                SavePostFiles()

                LoadMaterialData()
                LoadJobRecord()
                LoadPartData()
                LoadDynVars()
                LoadTaggedVars()
                LoadJobOutputFiles()

                LoadOutsideLayerList()
                LoadStartupDrawings()
                LoadNCVarFile()
                LoadRCIMLabelTemplates()
                LoadProductVersionsFile()
                LoadIncLayerList()
                LoadExcLayerList()
                LoadWizFormats()
                LoadScrap()
                LoadInQueueFiles()
                LoadImportWizardRegistrySettings()
            End If
            ' A DBNull MatDescCode is replaced with 0.
            If IsDBNull(bsPublicVariables.dbData.SysDef.MatDescCode) = True Then
                bsPublicVariables.dbData.SysDef.MatDescCode = CType(0, Long?)
            End If

            ProgressBar1.Visible = False

            ' The selected local drive is stored for the next run.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
                                              "PackNGoDefaultDrive", cboLocalDrives.Text)

            Dim folder As String = sTempFolder(0)
            ' The cleanup works on the part of the first temp folder before its last backslash:
            ' "abc\def" gives "abc". With no backslash, or one only at position 0, every folder
            ' cleanup below is skipped.
            Dim idx As Integer = folder.LastIndexOf("\")

            If idx > 0 Then
                folder = folder.Substring(0, idx)

                If System.IO.Directory.Exists(zipFile.ExtractedFolder) Then
                    System.IO.Directory.Delete(zipFile.ExtractedFolder, True)
                End If

                ' The same relative folder is deleted recursively under each of three fixed roots,
                ' if it exists there.
                If System.IO.Directory.Exists("C:\rseltevia_work\" & folder) Then
                    System.IO.Directory.Delete("C:\rseltevia_work\" & folder, True)
                End If

                If System.IO.Directory.Exists("C:\Router-SELTEVIA\" & folder) Then
                    System.IO.Directory.Delete("C:\Router-SELTEVIA\" & folder, True)
                End If
                If System.IO.Directory.Exists("C:\Router-SELTEVIA\Automation\PackAndGo\" & folder) Then
                    System.IO.Directory.Delete("C:\Router-SELTEVIA\Automation\PackAndGo\" & folder, True)
                End If

                'clean out the InQueue folder that is left over when we get a runtime file
                If System.IO.Directory.Exists("C:\Router-SELTEVIA\Automation\PackAndGo\InQueue") AndAlso
                    Not IsDirectoryEmpty("C:\Router-SELTEVIA\Automation\PackAndGo\InQueue") Then
                    ' The folder's contents are removed, but the InQueue folder itself is kept.
                    DeleteDirectoryContents("C:\Router-SELTEVIA\Automation\PackAndGo\InQueue")
                End If
            End If

            ' This writes the flags that the loaders set during the passes.
            importDefaults.SaveValuesToRegistry()
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        ' The form closes whether or not an exception was caught.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the combined path unchanged, but first checks that its resolved full path lies under
    ''' the folder's resolved path. The check ignores case, and a trailing backslash is added so
    ''' that "C:\t2\a" does not match "C:\t". For example, folder "C:\t" with name "..\x.xml"
    ''' resolves to "C:\x.xml" and throws.
    ''' </summary>
    Private Function CombineInTempFolder(ByVal folder As String, ByVal name As String) As String
        Dim combined As String = folder & "\" & name
        ' The trailing backslashes are trimmed and exactly one is added back below, so the prefix
        ' test compares whole folder names.
        Dim baseFull As String = IO.Path.GetFullPath(folder & "\").Replace("/", "\").TrimEnd("\"c)
        If Not baseFull.EndsWith("\") Then baseFull &= "\"
        Dim full As String = IO.Path.GetFullPath(combined).Replace("/", "\")
        If Not full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then
            Throw New IO.IOException("The packing list entry '" & name & "' does not lie inside the extraction folder.")
        End If
        Return combined
    End Function

    Private Function IsDirectoryEmpty(ByVal path As String) As Boolean
        ' Any stops at the first entry found. EnumerateFileSystemEntries throws on a missing path,
        ' which is why Unpack checks Exists first.
        Return Not IO.Directory.EnumerateFileSystemEntries(path).Any()
    End Function
    Private Sub DeleteDirectoryContents(ByVal path As String)
        ' Check if the path exists
        If IO.Directory.Exists(path) Then
            ' Delete all files in the folder
            For Each filePath As String In IO.Directory.GetFiles(path)
                ' Files are deleted first and then each subfolder recursively. A file that cannot
                ' be deleted raises an exception that reaches Unpack's Catch.
                IO.File.Delete(filePath)
            Next
            ' Delete all subfolders and their contents
            For Each DirectoryName As String In IO.Directory.GetDirectories(path)
                IO.Directory.Delete(DirectoryName, True)
            Next
        End If
    End Sub

    Private Sub LoadSystemDefaults()

        importDefaults.SystemDefaults = True

        Dim tempFile As String
        Dim SQL_String As String

        ' The column index starts at 1, so column 0 is never rewritten; it is reset to 1 after
        ' each row.
        Dim nColumn As Int16 = 1

        Try
            If bXMLFormat Then
                Dim dt As DataTable

                Dim i As Integer
                Dim nLastColumn As Int16
                Dim nRow As Integer

                dt = dtPackingList(PackingListIndex)
                SQL_String = "'SD'"

                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading System Defaults"
                pbProgressBar.Visible = True
                pbProgressBar.Minimum = 0
                pbProgressBar.Maximum = dt.Rows.Count

                'we need to work backwards to make sure that we get everything and that the rows don't disappear as we go over them.
                'because we remove the rows from the datatable as we go along to prevent doubling up.
                For nRow = dt.Rows.Count - 1 To 0 Step -1
                    ' IIf evaluates both branches; a DBNull Extract counts as False.
                    If dt.Rows(nRow)("FileType") = "SD" And
                    IIf(IsDBNull(dt.Rows(nRow)("Extract")), False, dt.Rows(nRow)("Extract")) Then

                        Dim sysDefDataSet As New DataSet
                        importDefaults.SystemDefaults = True

                        tempFile = Mid(CStr(dt.Rows(nRow)("FileName")), 4)
                        tempFile = CombineInTempFolder(sTempFolder(TempFolderIndex), tempFile)

                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then
                            Dim SysDef As New rcNewDataLayer.SystemDefault
                            Dim SysDefList As New rcNewDataLayer.SystemDefault_List
                            Dim rcNewSchema As List(Of rc_wcf_RemoteCommAPI.clsGlobalStructures.PropertyData) = SysDef.ReturnPropertyList
                            SysDefList.WriteXmlSchema(Replace(tempFile, ".xml", ".xsd"), rcNewSchema)
                        End If
                        sysDefDataSet.ReadXmlSchema(Replace(tempFile, ".xml", ".xsd"))
                        sysDefDataSet.ReadXml(tempFile)
                        ' nColumnCountAdjustment is set to 7 only when the first column is
                        ' RETURNSTATUS. It is never set to any other value here.
                        If sysDefDataSet.Tables(0).Columns(0).ColumnName.ToUpper = "RETURNSTATUS" Then nColumnCountAdjustment = 7

                        dtSysDef = sysDefDataSet.Tables(0).Copy

                        nLastColumn = CShort(dtSysDef.Columns.Count - 1)
                        pbSecondaryProgressBar.Maximum = dtSysDef.Rows.Count
                        For i = 0 To dtSysDef.Rows.Count - 1
                            Do While nColumn <= nLastColumn
                                Try
                                    ' A value starting with "\\" loses its second character and
                                    ' gains "C:", so "\\srv\x" becomes "C:\srv\x". A value
                                    ' starting with a single "\" just gains "C:". Cells that
                                    ' cannot be read as strings, such as DBNull, throw, and the
                                    ' empty Catch skips them.
                                    If Mid(dtSysDef.Rows(i)(nColumn), 1, 2) = "\\" Then
                                        dtSysDef.Rows(i)(nColumn) = "C:" & dtSysDef.Rows(i)(nColumn).ToString.Remove(1, 1)
                                    ElseIf Mid(dtSysDef.Rows(i)(nColumn), 1, 1) = "\" Then
                                        dtSysDef.Rows(i)(nColumn) = "C:" & dtSysDef.Rows(i)(nColumn)
                                    End If
                                Catch cellEx As Exception

                                End Try

                                nColumn += 1
                            Loop
                            nColumn = 1

                            ' Each row, after its path cells are rewritten, is applied to the
                            ' system defaults.
                            UpdateSystemDefaultFromDataRow(dtSysDef.Rows(i))

                            pbSecondaryProgressBar.Increment(1)
                        Next
                        pbSecondaryProgressBar.Value = 0

                        dt.Rows.RemoveAt(nRow)
                    End If
                    pbProgressBar.Increment(1)
                Next nRow
                pbProgressBar.Value = 0

                dt = Nothing
            Else
                With rsPackingList

                    SQL_String = "'SD'"
                    ' The ADO filter limits the packing list to SD rows marked for extraction; it
                    ' is cleared at the end so later loaders see every row again.
                    .Filter = "FileType=" & SQL_String & " and Extract=True"

                    ' MoveFirst runs only when the filter matched something, and the RecordCount
                    ' check inside the loop guards the empty case.
                    If .RecordCount > 0 Then .MoveFirst()
                    Do Until .EOF

                        If .RecordCount = 0 Then Exit Do

                        tempFile = Mid(CStr(.Fields("FileName").Value), 4)
                        tempFile = CombineInTempFolder(sTempFolder(TempFolderIndex), tempFile)
                        ' The Finally block closes the recordset even if a row update throws, so
                        ' it can be opened again for the next file.
                        rsSysDef.Open(tempFile)
                        Try

                        Do While rsSysDef.EOF <> True

                            UpdateSystemDefaultFromDataRow(rsSysDef.Fields)

                            nColumn = 1
                            rsSysDef.MoveNext()
                        Loop

                        Finally
                            rsSysDef.Close()
                        End Try

                        ' The packing-list record is deleted once it is imported, so no later pass
                        ' imports it again; MoveNext then goes to the next filtered record.
                        .Delete(ADODB.AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop

                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub
End Class
