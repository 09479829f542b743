' Imports layer lists from an unpacked package into the data layer, and restores import-wizard
' registry values from a text file in the extract folder. Each of the three list loaders scans the
' shared packing list for entries of its own type that are marked for extraction. It resolves each
' file name through ResolvePackedFilePath so the file stays inside the extract folder, reads the
' layers, inserts them through dbData, and then removes the entry so it is not handled again. The
' bXMLFormat flag picks the source: XML read into DataTables with a schema, or ADO recordsets
' opened from the packed file. Each method reports its own exceptions through objExceptHandle and
' returns normally.
Option Explicit On
Imports System.Data

Imports System.Data.OleDb
Imports System.IO.Path
Imports rcNewDataLayer
Imports System.Linq

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Each table holds the first table of the XML file processed last for its list type, copied
    ''' out of a throwaway DataSet; it is overwritten for every matching packing entry.
    ''' </summary>
    Private dtOutsideLayer, dtIncLayers, dtExcLayers As DataTable


    ''' <summary>
    ''' Used only in the non-XML branch. They must already refer to recordset objects when that
    ''' branch runs, because Open is called on them directly; each is closed again after every file.
    ''' </summary>
    Private rsOutsideLayer, rsIncLayers, rsExcLayers As ADODB.Recordset
#End Region

#Region "Load Configurations"

    ''' <summary>
    ''' Reads up to seven lines in a fixed order, and writes each line to a fixed value name under
    ''' one key in the current user's registry hive. The line order in the file must match the order
    ''' of the SetValue calls.
    ''' </summary>
    Private Sub LoadImportWizardRegistrySettings()

        Try

            Dim strLine, FLPath As String

            ' The settings file sits in a fixed subfolder of the current temp folder chosen by
            ' TempFolderIndex. If that file is absent, nothing is written and no error is raised.
            FLPath = sTempFolder(TempFolderIndex) + "\Router-SELTEVIA" + "\ImportWizardRegSettings.txt"
            If System.IO.File.Exists(FLPath) Then
                Using StrReader As New System.IO.StreamReader(FLPath)
                    ' If the file has fewer than seven lines, ReadLine returns Nothing and
                    ' Registry.SetValue throws on the null value. The values already written stay,
                    ' and the catch below reports the failure.
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardAssemblyFolder", strLine)
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardFolderGUID", strLine)
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "DefaultsDefaultExt", strLine)
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardSavedFormatExcel", strLine)
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardSavedFormatCSV", strLine)
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardSavedFormatSelGo", strLine)
                    strLine = StrReader.ReadLine
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardTemplateJob", strLine)
                End Using
            End If

        Catch ex As Exception

            ' Reports the exception together with the declaring type and method name, then
            ' swallows it, so callers cannot tell that the registry was only partly updated.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub

    ''' <summary>
    ''' Returns base &amp; "\" &amp; name only when the normalized full path still lies under the
    ''' base folder; otherwise it throws IOException. Example: base "C:\T" and name "..\a.xml" give
    ''' a full path of "C:\a.xml", which does not start with "C:\T\", so the method throws.
    ''' </summary>
    Private Function ResolvePackedFilePath(ByVal sBaseFolder As String, ByVal sFileName As String) As String

        Dim sJoined As String = sBaseFolder & "\" & sFileName
        ' The base path is trimmed and then given exactly one trailing backslash, so that a
        ' sibling such as "C:\TX" cannot pass the prefix test for "C:\T".
        Dim sBaseFull As String = System.IO.Path.GetFullPath(sBaseFolder & "\").Replace("/", "\").TrimEnd("\"c) & "\"
        Dim sFull As String = System.IO.Path.GetFullPath(sJoined).Replace("/", "\")

        If Not sFull.StartsWith(sBaseFull, System.StringComparison.OrdinalIgnoreCase) Then
            Throw New System.IO.IOException("Packed file name '" & sFileName & "' lies outside the extract folder.")
        End If

        ' The joined, unnormalized path is returned rather than sFull; the check only guards it.
        Return sJoined

    End Function

#End Region

#Region "Load Layer List"

#Region "Load Outside Layer List"

    ''' <summary>
    ''' The caller must have set up dtPackingList/PackingListIndex for XML packages, or
    ''' rsPackingList for the other format, before calling this method.
    ''' </summary>
    Private Sub LoadOutsideLayerList()

        ' The flag is set before the Try, so it is true even when no OL entry matches or loading
        ' fails.
        importDefaults.OutsideLayerlist = True

        Try

            Dim sOLFile, sExtensionClause As String



            If bXMLFormat Then

                Dim nRow As Integer
                Dim currentTable As DataTable

                currentTable = dtPackingList(PackingListIndex)
                sExtensionClause = "'OL'"

                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Outside Layer List"
                pbProgressBar.Visible = True
                ' The maximum is the row count before any removal, and the loop increments once
                ' per visited row, so the bar reaches its maximum exactly at the end.
                pbProgressBar.Maximum = currentTable.Rows.Count
                Application.DoEvents()

                ' Walks backwards so that RemoveAt(nRow) on a processed row never shifts the index
                ' of a row not yet visited.
                For nRow = currentTable.Rows.Count - 1 To 0 Step -1

                    ' VB's And does not short-circuit, so the Extract value goes through CheckNull
                    ' even for rows of other types.
                    If currentTable.Rows(nRow)("FileType") = "OL" And objCommonSettings.CheckNull(currentTable.Rows(nRow)("Extract"), rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.vbBoolean, Nothing) Then

                        ' The outside layer table is cleared for each matching entry. When several
                        ' entries match, only the layers from the one processed last (the lowest
                        ' row index) remain.
                        dbData.DeleteOutsideLayerList()

                        importDefaults.OutsideLayerlist = True

                        ' Mid from position 4 drops the first three characters of the stored name;
                        ' for example, "abcLayers.xml" becomes "Layers.xml".
                        sOLFile = Mid(CStr(currentTable.Rows(nRow)("FileName")), 4)
                        sOLFile = ResolvePackedFilePath(sTempFolder(TempFolderIndex), sOLFile)

                        Dim currentDataSet As New DataSet

                        ' When enabled, a fresh .xsd is generated from the OutsideLayer property
                        ' list and written next to the XML file. This overwrites any schema
                        ' shipped in the package before it is read below.
                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then

                            Dim oList As New OutsideLayer
                            Dim olListItem As New OutsideLayers_List
                            Dim oPropertyList As List(Of rc_wcf_RemoteCommAPI.clsGlobalStructures.PropertyData) = oList.ReturnPropertyList
                            olListItem.WriteXmlSchema(Replace(sOLFile, ".xml", ".xsd"), oPropertyList)

                        End If

                        ' DTDs are rejected and no external resources are resolved for either the
                        ' schema or the data file.
                        Dim xmlSettings As New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
                        Using schemaReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(Replace(sOLFile, ".xml", ".xsd"), xmlSettings)
                            ' The schema is loaded first so that ReadXml fills typed columns,
                            ' including the LayerName column used below.
                            currentDataSet.ReadXmlSchema(schemaReader)
                        End Using
                        Using dataReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(sOLFile, xmlSettings)
                            currentDataSet.ReadXml(dataReader)
                        End Using
                        dtOutsideLayer = currentDataSet.Tables(0).Copy

                        Dim nRows As Integer
                        ' No existence check is made here, because the table was just cleared.
                        ' Every row becomes a new layer with a fresh GUID.
                        For nRows = 0 To dtOutsideLayer.Rows.Count - 1

                            Dim oOutsideLayer As New OutsideLayer
                            oOutsideLayer.OutsideLayerGUID = bsPublicVariables.objCommonSettings.ReturnGUID
                            oOutsideLayer.LayerName = CStr(dtOutsideLayer.Rows(nRows)("LayerName"))
                            ' Priority follows file order and starts at 1: the first row gets 1,
                            ' and the third row gets 3.
                            oOutsideLayer.Priority = nRows + 1
                            Dim oReturn1 = dbData.InsertNewOutsideLayer(oOutsideLayer)
                            If Not oReturn1.ReturnStatus Then
                                ' A failed insert only shows its message; the remaining rows are
                                ' still inserted.
                                MsgBox(oReturn1.ReturnStatusMessage)
                            End If
                        Next

                        ' Removing the entry from the shared packing table keeps later passes from
                        ' processing this file again.
                        currentTable.Rows.RemoveAt(nRow)

                    End If

                    pbProgressBar.Increment(1)

                Next

                pbProgressBar.Value = 0
                ' This clears only the local reference; the removals stay in
                ' dtPackingList(PackingListIndex).
                currentTable = Nothing

            Else

                sExtensionClause = "'OL'"
                ' The filter limits the visible records to outside-layer entries marked for
                ' extraction.
                rsPackingList.Filter = "FileType=" & sExtensionClause & " and Extract=True"
                ' The count is checked first because MoveFirst on an empty filtered recordset
                ' raises an error.
                If rsPackingList.RecordCount > 0 Then rsPackingList.MoveFirst()

                While Not rsPackingList.EOF
                    ' After the last visible record is deleted, the filtered count becomes 0, and
                    ' this exits before the cursor is used again.
                    If rsPackingList.RecordCount = 0 Then Exit While

                    sOLFile = Mid(CStr(rsPackingList.Fields("FileName").Value), 4)
                    sOLFile = ResolvePackedFilePath(sTempFolder(TempFolderIndex), sOLFile)
                    rsOutsideLayer.Open(sOLFile)
                    Try
                    If rsOutsideLayer.RecordCount > 0 Then rsOutsideLayer.MoveFirst()

                    While Not rsOutsideLayer.EOF
                        If rsOutsideLayer.RecordCount = 0 Then Exit While

                        ' Field index 1 is taken as the layer name. Names already present are
                        ' skipped, so this branch merges into the existing list instead of
                        ' replacing it, and it sets no priority.
                        If Not DoesOutsideLayerExist(rsOutsideLayer.Fields(1).Value) Then

                            Dim oOutsideLayer As New OutsideLayer
                            oOutsideLayer.OutsideLayerGUID = bsPublicVariables.objCommonSettings.ReturnGUID
                            oOutsideLayer.LayerName = rsOutsideLayer.Fields(1).Value
                            Dim oReturn1 = dbData.InsertNewOutsideLayer(oOutsideLayer)
                            If Not oReturn1.ReturnStatus Then
                                MsgBox(oReturn1.ReturnStatusMessage)
                            End If

                        End If

                        rsOutsideLayer.MoveNext()
                    End While

                    Finally
                        ' The Finally closes the layer recordset even when an insert throws, so
                        ' the shared object can be opened again for the next file.
                        rsOutsideLayer.Close()
                    End Try
                    ' Deleting the packing record marks this file as handled, the same way
                    ' RemoveAt does in the XML branch.
                    rsPackingList.Delete(ADODB.AffectEnum.adAffectCurrent)
                    rsPackingList.MoveNext()
                End While

                ' The filter is removed so that later code sees every remaining packing record.
                rsPackingList.Filter = ""

            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub

#End Region

#Region "Load Include Layer List"

    ''' <summary>
    ''' Follows the same path as LoadOutsideLayerList, except that the list is never cleared in
    ''' either branch. Layers whose names already exist are skipped, and no priority is assigned.
    ''' </summary>
    Private Sub LoadIncLayerList()

        importDefaults.IncludeLayerlist = True

        Try

            Dim sInLayerFile, sExtensionClause As String

            If bXMLFormat Then

                Dim nRow As Integer
                Dim currentTable As DataTable

                currentTable = dtPackingList(PackingListIndex)
                sExtensionClause = "'IL'"

                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Include Layer List"
                pbProgressBar.Visible = True
                pbProgressBar.Maximum = currentTable.Rows.Count
                Application.DoEvents()

                For nRow = currentTable.Rows.Count - 1 To 0 Step -1

                    ' Only IL rows flagged for extraction are loaded. Non-matching rows are just
                    ' counted on the progress bar.
                    If currentTable.Rows(nRow)("FileType") = "IL" And objCommonSettings.CheckNull(currentTable.Rows(nRow)("Extract"), rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.vbBoolean, Nothing) Then

                        importDefaults.IncludeLayerlist = True

                        sInLayerFile = Mid(CStr(currentTable.Rows(nRow)("FileName")), 4)
                        sInLayerFile = ResolvePackedFilePath(sTempFolder(TempFolderIndex), sInLayerFile)

                        Dim currentDataSet As New DataSet

                        ' The regenerated schema comes from the IncLayer property list and
                        ' replaces the .xsd that sits beside the XML file.
                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then

                            Dim oIncLayer As New IncLayer
                            Dim oIncLayerList As New IncLayer_List
                            Dim oPropertyList As List(Of rc_wcf_RemoteCommAPI.clsGlobalStructures.PropertyData) = oIncLayer.ReturnPropertyList
                            oIncLayerList.WriteXmlSchema(Replace(sInLayerFile, ".xml", ".xsd"), oPropertyList)

                        End If

                        Dim xmlSettings As New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
                        Using schemaReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(Replace(sInLayerFile, ".xml", ".xsd"), xmlSettings)
                            currentDataSet.ReadXmlSchema(schemaReader)
                        End Using
                        Using dataReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(sInLayerFile, xmlSettings)
                            currentDataSet.ReadXml(dataReader)
                        End Using
                        ' Only the first table in the file is used.
                        dtIncLayers = currentDataSet.Tables(0).Copy

                        Dim nRows As Integer
                        For nRows = 0 To dtIncLayers.Rows.Count - 1

                            ' The layer name is read by column position 1, not by column name, so
                            ' the column order of the schema matters here.
                            If Not DoesIncLayerExist(CStr(dtIncLayers.Rows(nRows)(1))) Then

                                Dim oIncludedLayer As New IncLayer
                                oIncludedLayer.IncLayerGUID = bsPublicVariables.objCommonSettings.ReturnGUID
                                oIncludedLayer.LayerName = CStr(dtIncLayers.Rows(nRows)(1))
                                Dim oReturn1 = dbData.InsertNewIncludedLayer(oIncludedLayer)
                                If Not oReturn1.ReturnStatus Then
                                    MsgBox(oReturn1.ReturnStatusMessage)
                                End If

                            End If

                        Next

                        ' The entry is removed even when some inserts failed, so a rerun will not
                        ' retry this file.
                        currentTable.Rows.RemoveAt(nRow)

                    End If

                    pbProgressBar.Increment(1)

                Next

                pbProgressBar.Value = 0
                currentTable = Nothing

            Else

                sExtensionClause = "'IL'"
                rsPackingList.Filter = "FileType=" & sExtensionClause & " and Extract=True"
                If rsPackingList.RecordCount > 0 Then rsPackingList.MoveFirst()

                While Not rsPackingList.EOF
                    If rsPackingList.RecordCount = 0 Then Exit While

                    sInLayerFile = Mid(CStr(rsPackingList.Fields("FileName").Value), 4)
                    sInLayerFile = ResolvePackedFilePath(sTempFolder(TempFolderIndex), sInLayerFile)
                    ' The packed file is opened straight into the shared rsIncLayers object.
                    rsIncLayers.Open(sInLayerFile)
                    Try
                    If rsIncLayers.RecordCount > 0 Then rsIncLayers.MoveFirst()

                    While Not rsIncLayers.EOF
                        If rsIncLayers.RecordCount = 0 Then Exit While

                        ' Duplicate names inside one file are inserted only once, provided that
                        ' DoesIncLayerExist sees rows inserted earlier in the same loop.
                        If Not DoesIncLayerExist(rsIncLayers.Fields(1).Value) Then

                            Dim oIncludedLayer As New IncLayer
                            oIncludedLayer.IncLayerGUID = bsPublicVariables.objCommonSettings.ReturnGUID
                            oIncludedLayer.LayerName = rsIncLayers.Fields(1).Value
                            Dim oReturn1 = dbData.InsertNewIncludedLayer(oIncludedLayer)
                            If Not oReturn1.ReturnStatus Then
                                MsgBox(oReturn1.ReturnStatusMessage)
                            End If

                        End If

                        rsIncLayers.MoveNext()
                    End While

                    Finally
                        rsIncLayers.Close()
                    End Try
                    ' The packing record is deleted only after the layer recordset has closed. If
                    ' an exception escapes, the Finally still closes it, and the outer catch skips
                    ' this delete.
                    rsPackingList.Delete(ADODB.AffectEnum.adAffectCurrent)
                    rsPackingList.MoveNext()
                End While

                rsPackingList.Filter = ""

            End If

        Catch ex As Exception

            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub

#End Region

#Region "Load Exclude Layer List"

    ''' <summary>
    ''' Mirrors LoadOutsideLayerList for XL entries: the XML branch clears the excluded list and
    ''' reinserts every row, while the recordset branch adds only names not yet present.
    ''' </summary>
    Private Sub LoadExcLayerList()

        importDefaults.ExcludeLayerlist = True

        Try

            Dim sExLayerFile, sExtensionClause As String

            If bXMLFormat Then

                Dim nRow As Integer
                Dim currentTable As DataTable

                currentTable = dtPackingList(PackingListIndex)
                sExtensionClause = "'XL'"

                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Exclude Layer List"
                pbProgressBar.Visible = True
                pbProgressBar.Maximum = currentTable.Rows.Count
                Application.DoEvents()

                For nRow = currentTable.Rows.Count - 1 To 0 Step -1

                    If currentTable.Rows(nRow)("FileType") = "XL" And objCommonSettings.CheckNull(currentTable.Rows(nRow)("Extract"), rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.vbBoolean, Nothing) Then

                        ' The clear runs once per matching entry, so with several XL entries the
                        ' last one processed (the lowest row index) determines the final list.
                        dbData.DeleteExcludedLayerList()

                        importDefaults.ExcludeLayerlist = True

                        sExLayerFile = Mid(CStr(currentTable.Rows(nRow)("FileName")), 4)
                        sExLayerFile = ResolvePackedFilePath(sTempFolder(TempFolderIndex), sExLayerFile)

                        Dim currentDataSet As New DataSet

                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then

                            Dim oExcLayer As New ExcLayer
                            Dim oExcLayerList As New ExcLayer_List
                            Dim oPropertyList As List(Of rc_wcf_RemoteCommAPI.clsGlobalStructures.PropertyData) = oExcLayer.ReturnPropertyList
                            ' The schema is rebuilt from the ExcLayer property list. Replace
                            ' changes every ".xml" in the path to ".xsd", so the schema and data
                            ' files share a name.
                            oExcLayerList.WriteXmlSchema(Replace(sExLayerFile, ".xml", ".xsd"), oPropertyList)

                        End If

                        Dim xmlSettings As New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
                        Using schemaReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(Replace(sExLayerFile, ".xml", ".xsd"), xmlSettings)
                            currentDataSet.ReadXmlSchema(schemaReader)
                        End Using
                        Using dataReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(sExLayerFile, xmlSettings)
                            currentDataSet.ReadXml(dataReader)
                        End Using
                        ' The table is copied out so it outlives the local DataSet.
                        dtExcLayers = currentDataSet.Tables(0).Copy

                        Dim nRows As Integer
                        ' Rows are inserted in file order with new GUIDs. Unlike the outside list,
                        ' no priority is set.
                        For nRows = 0 To dtExcLayers.Rows.Count - 1

                            Dim oExcludedLayer As New ExcLayer
                            oExcludedLayer.ExcLayerGUID = bsPublicVariables.objCommonSettings.ReturnGUID
                            oExcludedLayer.LayerName = CStr(dtExcLayers.Rows(nRows)("LayerName"))
                            ' The insert result is checked only to show its message; processing
                            ' continues either way.
                            Dim oReturn1 = dbData.InsertNewExcludedeLayer(oExcludedLayer)
                            If Not oReturn1.ReturnStatus Then
                                MsgBox(oReturn1.ReturnStatusMessage)
                            End If

                        Next

                        ' This is safe inside the loop because the index runs downward.
                        currentTable.Rows.RemoveAt(nRow)

                    End If

                    pbProgressBar.Increment(1)

                Next

                pbProgressBar.Value = 0
                currentTable = Nothing

            Else

                sExtensionClause = "'XL'"
                ' The recordset branch neither clears the table nor deletes existing excluded
                ' layers; it only adds names that are missing.
                rsPackingList.Filter = "FileType=" & sExtensionClause & " and Extract=True"
                If rsPackingList.RecordCount > 0 Then rsPackingList.MoveFirst()

                While Not rsPackingList.EOF
                    If rsPackingList.RecordCount = 0 Then Exit While

                    sExLayerFile = Mid(CStr(rsPackingList.Fields("FileName").Value), 4)
                    sExLayerFile = ResolvePackedFilePath(sTempFolder(TempFolderIndex), sExLayerFile)
                    ' Open is given the resolved path, so a name that escapes the extract folder
                    ' throws before any file is read.
                    rsExcLayers.Open(sExLayerFile)
                    Try
                    If rsExcLayers.RecordCount > 0 Then rsExcLayers.MoveFirst()

                    While Not rsExcLayers.EOF
                        If rsExcLayers.RecordCount = 0 Then Exit While

                        ' The second field of each record is taken as the layer name, as in the
                        ' other two loaders.
                        If Not DoesExcLayerExist(rsExcLayers.Fields(1).Value) Then

                            Dim oExcludedLayer As New ExcLayer
                            oExcludedLayer.ExcLayerGUID = bsPublicVariables.objCommonSettings.ReturnGUID
                            oExcludedLayer.LayerName = rsExcLayers.Fields(1).Value
                            Dim oReturn1 = dbData.InsertNewExcludedeLayer(oExcludedLayer)
                            If Not oReturn1.ReturnStatus Then
                                MsgBox(oReturn1.ReturnStatusMessage)
                            End If

                        End If

                        rsExcLayers.MoveNext()
                    End While

                    Finally
                        ' Closing here frees rsExcLayers for the next packing entry.
                        rsExcLayers.Close()
                    End Try
                    rsPackingList.Delete(ADODB.AffectEnum.adAffectCurrent)
                    rsPackingList.MoveNext()
                End While

                ' The filter is reset only on normal completion; the catch below does not touch
                ' it.
                rsPackingList.Filter = ""

            End If

        Catch ex As Exception

            ' Errors are logged and suppressed, and importDefaults.ExcludeLayerlist stays true
            ' even when nothing was imported.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub

#End Region

#End Region

End Class
