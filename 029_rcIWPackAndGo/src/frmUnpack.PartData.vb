' Imports the part records of an unpacked package into the database, one packed part file at a
' time. Each file is read as an XML table or as a persisted ADO recordset, depending on
' bXMLFormat. Every part gets a fresh PartGUID, with the old and new pair kept in PartGUIDList,
' and its job and assembly GUIDs are remapped through GetNewJobGUID. The material is matched
' against the local database, and the part's path may have its drive replaced by the one chosen in
' cboLocalDrives. Each packing list entry is removed from the list once all of its parts have been
' handled.
Imports ADODB
Imports rc_wcf_RemoteCommAPI.clsGlobalEnums
Imports rc_wcf_RemoteCommAPI.clsGlobalStructures
Imports rcGlobalExceptionHandler
Imports rcNewDataLayer

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs a packaged material ID with a local material. It is consulted only in the XML path,
    ''' when the lookup by code and description fails; the first entry whose ImportMaterialID equals
    ''' the part's MaterialID wins.
    ''' </summary>
    Private importMaterialMap As List(Of MaterialMapping)
    ''' <summary>
    ''' When True, every non-assembly part path gets the cboLocalDrives drive, even if its own drive
    ''' exists on this machine.
    ''' </summary>
    Private forceImport As Boolean

    ''' <summary>
    ''' Holds each packaged PartGUID paired with the new GUID the part is inserted under.
    ''' </summary>
    Private PartGUIDList As clsGenericStrings

    ''' <summary>
    ''' Copy of the first table of the XML part file being processed; it is replaced for each file.
    ''' </summary>
    Private dtPartData As DataTable


    ''' <summary>
    ''' Holds the persisted part records opened from each file in the non-XML path; the error
    ''' handler closes it if it is still open.
    ''' </summary>
    Private rsPartData As Recordset

    Friend WithEvents Extract As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' Its first two characters, such as D:, replace the drive of imported part paths.
    ''' </summary>
    Friend WithEvents cboLocalDrives As System.Windows.Forms.ComboBox


#Region "Object data that is imported"

    ''' <summary>
    ''' Inserts every part record of each PR packing list entry and then drops that entry from the
    ''' list. Errors are reported and logged rather than rethrown, so a failure stops the remaining
    ''' files, but parts already inserted stay in the database.
    ''' </summary>
    Private Sub LoadPartData()
        Dim sXMLFileName As String
        Dim sPartGUID As String
        Dim sJobGUID As String
        Dim sAssemblyGUID As String

        Dim sWhereClause As String
        Dim dtTable As DataTable
        Dim dsFile As DataSet

        Dim i As Integer
        Dim iResults As Integer
        Dim LastFieldIndex As Short


        importDefaults.PartRecordSet = True

        Try

            If bXMLFormat Then
                ' Packing list of the current package; only rows of type PR that are ticked for
                ' extraction are read.
                dtTable = dtPackingList(PackingListIndex)


                sWhereClause = "'" & "PR" & "'"


                'Reopen the source table with the extracted parts data in it.
                'Change.  Use extracted parts Data from dtPartData table

                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Part Records"
                pbProgressBar.Visible = True

                pbProgressBar.Minimum = 0
                ' The maximum is one step per packing list row of any type, plus one, so the
                ' loop's increments alone stop one short of full.
                pbProgressBar.Maximum = dtTable.Rows.Count + 1

                ' Lets the label and bar repaint before the long loop starts.
                Application.DoEvents()

                ' Walks backwards because handled rows are removed with RemoveAt; walking forwards
                ' would skip the row that shifts into the removed slot.
                For i = dtTable.Rows.Count - 1 To 0 Step -1

                    If dtTable.Rows(i).Item("FileType") = "PR" And bsPublicVariables.objCommonSettings.CheckNull(dtTable.Rows(i).Item("Extract"), nVarType.ctBoolean) Then
                        Me.importDefaults.PartRecordSet = True
                        ' Mid from position 4 drops the first three characters of the stored name
                        ' before it is joined to the temporary folder path.
                        sXMLFileName = Mid(dtTable.Rows(i).Item("FileName"), 4)
                        sXMLFileName = sTempFolder(TempFolderIndex) & "\" & sXMLFileName

                        dsFile = New DataSet

                        ' When set, the .xsd beside the data file is overwritten with one built
                        ' from PartRecord's properties, so the read below uses that schema instead
                        ' of the packaged one.
                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then
                            Dim objEntityTmplt = New PartRecord()
                            Dim objEntityTmplts As PartRecord_List

                            objEntityTmplts = New PartRecord_List

                            objEntityTmplts.WriteXmlSchema(Replace(sXMLFileName, ".xml", ".xsd"), objEntityTmplt.ReturnPropertyList)
                        End If

                        ' The schema is loaded before the data so that the columns get their
                        ' declared types; an .xsd must exist beside the .xml.
                        dsFile.ReadXmlSchema(Replace(sXMLFileName, ".xml", ".xsd"))
                        dsFile.ReadXml(sXMLFileName)

                        dtPartData = dsFile.Tables(0).Copy
                        LastFieldIndex = dtPartData.Columns.Count - 1

                        For iResults = 0 To dtPartData.Rows.Count - 1

                            sPartGUID = bsPublicVariables.objCommonSettings.ReturnGUID

                            PartGUIDList.Add(CStr(dtPartData.Rows(iResults).Item("PartGUID")), sPartGUID)

                            sJobGUID = GetNewJobGUID(dtPartData.Rows(iResults).Item("JobGUID"))

                            ' sAssemblyGUID is set only for assembly rows and is read only for
                            ' them when assigned below.
                            If bsPublicVariables.objCommonSettings.CheckBooleanNull(dtPartData.Rows(iResults).Item("IsAssembly")) Then
                                sAssemblyGUID = GetNewJobGUID(dtPartData.Rows(iResults).Item("AssemblyGUID"))
                            End If

                            Dim objPart = New PartRecord()
                            GetPartRecordFromDataRow(objPart, dtPartData.Rows(iResults))

                            Dim objReturn = bsPublicVariables.dbData.Material_Function_GetEntity_Using_BothCodeAndDesc(objPart.PartMaterial)
                            If objReturn.ReturnStatus Then
                                objPart.MaterialID = objReturn.MaterialID
                                objPart.PartMaterial = objReturn.MatDesc
                            Else
                                'Could not find material matching the MaterialDesc sent over from another DB...Try matching with the MaterialID Field
                                Dim bMaterialIDMatch = False
                                ' Fallback match on the packaged MaterialID. On a hit, both the ID
                                ' and the description are taken from the mapping.
                                For Each Material As MaterialMapping In importMaterialMap

                                    If Material.ImportMaterialID = objPart.MaterialID Then
                                        bMaterialIDMatch = True
                                        objPart.MaterialID = Material.NewMaterialID
                                        objPart.PartMaterial = Material.ImportMatDesc
                                        Exit For
                                    End If
                                Next
                                ' The part is still inserted with its packaged material values;
                                ' the message only warns.
                                If Not bMaterialIDMatch Then
                                    MessageBox.Show("Part Material " & objPart.PartMaterial & " not found. Could not match to original MaterialID -" & objPart.MaterialID)
                                End If
                            End If


                            If bsPublicVariables.objCommonSettings.CheckBooleanNull(objPart.IsAssembly) Then
                                objPart.AssemblyGUID = sAssemblyGUID
                            End If
                            objPart.PartGUID = sPartGUID
                            objPart.JobGUID = sJobGUID

                            ' Fetched by the remapped JobGUID to supply the cluster defaults
                            ' below.
                            Dim objJobTmp = bsPublicVariables.dbData.Job_Function_GetJobRecordByGUID(objPart.JobGUID)

                            If Not bsPublicVariables.objCommonSettings.CheckBooleanNull(objPart.IsAssembly) Then
                                ' Example with cboLocalDrives showing D:\ : C:\Jobs\a.prt becomes
                                ' D: plus \Jobs\a.prt, giving D:\Jobs\a.prt. A UNC path
                                ' \\srv\share\a.prt keeps everything from its second character,
                                ' giving D:\srv\share\a.prt.
                                If DoesDriveExist(Mid(objPart.PartName, 1, 1)) = False Or forceImport = True Then
                                    If Mid(objPart.PartName, 1, 2) = "\\" Then
                                        objPart.PartName = Mid(cboLocalDrives.Text, 1, 2) & Mid(objPart.PartName, 2)
                                    Else
                                        objPart.PartName = Mid(cboLocalDrives.Text, 1, 2) & Mid(objPart.PartName, 3)
                                    End If
                                End If
                            Else
                                ' Assembly parts take the name of the job their remapped
                                ' AssemblyGUID points to; if none is found, the packaged name
                                ' stays.
                                Dim objJobReturn = bsPublicVariables.dbData.Job_Function_GetJobNameFromJobGUID(objPart.AssemblyGUID)
                                If objJobReturn.ReturnStatus Then
                                    objPart.PartName = objJobReturn.ReturnValueString
                                Else
                                    MsgBox("Job Record Not Found")
                                End If
                            End If

                            ' Cluster values left null in the package fall back to the parent
                            ' job's values, one field at a time.
                            If IsDBNull(objPart.ClusterName) Then objPart.ClusterName = objJobTmp.ClusterName
                            If IsDBNull(objPart.ClusterLocationPoint) Then objPart.ClusterLocationPoint = objJobTmp.ClusterLocationPoint
                            If IsDBNull(objPart.ClusterNormalVector) Then objPart.ClusterNormalVector = objJobTmp.ClusterNormalVector
                            If IsDBNull(objPart.ClusterRotation) Then objPart.ClusterRotation = objJobTmp.ClusterRotation
                            If IsDBNull(objPart.ClusterExpansion1) Then objPart.ClusterExpansion1 = objJobTmp.ClusterExpansion1
                            If IsDBNull(objPart.ClusterExpansion2) Then objPart.ClusterExpansion2 = objJobTmp.ClusterExpansion2


                            ' A failed insert only shows its message; the loop carries on with the
                            ' next part.
                            Dim objRecordInsertReturn = bsPublicVariables.dbData.PartRecord_Function_InsertNewRecord(objPart)
                            If Not objRecordInsertReturn.ReturnStatus Then
                                MsgBox(objRecordInsertReturn.ReturnStatusMessage)
                            End If

                        Next

                        ' The row is removed only after all of its parts are processed, so an
                        ' exception midway leaves the entry in the list.
                        dtTable.Rows.RemoveAt(i)

                    End If
                    pbProgressBar.Increment(1)
                Next

                pbProgressBar.Value = 0
                dtTable = Nothing
            Else


                sWhereClause = "'" & "PR" & "'"

                ' This filter selects every PR entry; unlike the XML path, there is no check of
                ' the Extract column.
                rsPackingList.Filter = "FileType=" & sWhereClause

                'Loop through all the FileNames
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Part Records"
                pbProgressBar.Visible = True

                pbProgressBar.Minimum = 0
                pbProgressBar.Maximum = rsPackingList.RecordCount


                Application.DoEvents()

                If rsPackingList.RecordCount > 0 Then rsPackingList.MoveFirst()

                Do While Not rsPackingList.EOF
                    If rsPackingList.RecordCount = 0 Then Exit Do
                    sXMLFileName = Mid(rsPackingList.Fields("FileName").Value, 4)
                    sXMLFileName = sTempFolder(TempFolderIndex) & "\" & sXMLFileName
                    ' Recordset.Open with a file name as its source loads the recordset persisted
                    ' in that file.
                    rsPartData.Open(sXMLFileName)

                    LastFieldIndex = rsPartData.Fields.Count - 1

                    If rsPartData.RecordCount > 0 Then rsPartData.MoveFirst()

                    Do While Not rsPartData.EOF
                        If rsPartData.RecordCount = 0 Then Exit Do

                        sPartGUID = bsPublicVariables.objCommonSettings.ReturnGUID

                        PartGUIDList.Add(CStr(rsPartData.Fields("PartGUID").Value), sPartGUID)

                        sJobGUID = GetNewJobGUID(rsPartData.Fields("JobGUID").Value)

                        If bsPublicVariables.objCommonSettings.CheckBooleanNull(rsPartData.Fields("IsAssembly").Value) Then
                            sAssemblyGUID = GetNewJobGUID(rsPartData.Fields("AssemblyGUID").Value)
                        End If

                        Dim objPart = New PartRecord()
                        ' Same helper as the XML path, fed the recordset's Fields collection
                        ' instead of a DataRow.
                        GetPartRecordFromDataRow(objPart, rsPartData.Fields)

                        ' In this format the material lookup is applied only when it succeeds;
                        ' otherwise a message is shown and the part keeps its imported values.
                        ' importMaterialMap is not consulted, as LoadMaterialData fills it for XML
                        ' packages only.
                        Dim objMaterial = bsPublicVariables.dbData.Material_Function_GetEntity_Using_BothCodeAndDesc(objPart.PartMaterial)
                        If objMaterial.ReturnStatus Then
                            objPart.MaterialID = objMaterial.MaterialID

                            objPart.PartMaterial = objMaterial.MatDesc
                        Else
                            MessageBox.Show("Part Material " & objPart.PartMaterial & " not found. Could not match to original MaterialID -" & objPart.MaterialID)
                        End If


                        ' Unlike the XML path, assembly parts keep their packaged PartName here,
                        ' and cluster values are not filled from the job.
                        If bsPublicVariables.objCommonSettings.CheckBooleanNull(objPart.IsAssembly) Then objPart.AssemblyGUID = sAssemblyGUID
                        objPart.PartGUID = sPartGUID
                        objPart.JobGUID = sJobGUID

                        If Not bsPublicVariables.objCommonSettings.CheckBooleanNull(objPart.IsAssembly) Then
                            If DoesDriveExist(Mid(objPart.PartName, 1, 1)) = False Or forceImport = True Then
                                ' The drive letter is replaced; a UNC path keeps one backslash
                                ' after the drive.
                                If Mid(objPart.PartName, 1, 2) = "\\" Then
                                    objPart.PartName = Mid(cboLocalDrives.Text, 1, 2) & Mid(objPart.PartName, 2)
                                Else
                                    objPart.PartName = Mid(cboLocalDrives.Text, 1, 2) & Mid(objPart.PartName, 3)
                                End If
                            End If
                        End If

                        Dim objRecordInsertReturn = bsPublicVariables.dbData.PartRecord_Function_InsertNewRecord(objPart)
                        If Not objRecordInsertReturn.ReturnStatus Then
                            MsgBox(objRecordInsertReturn.ReturnStatusMessage)
                        End If


                        rsPartData.MoveNext()
                    Loop

                    rsPartData.Close()

                    'Delete this row from the original recordset
                    rsPackingList.Delete(AffectEnum.adAffectCurrent)
                    ' Delete removes the current record; MoveNext then steps to the next entry in
                    ' the filtered view.
                    rsPackingList.MoveNext()
                    pbProgressBar.Increment(1)
                Loop

                pbProgressBar.Value = 0

                ' Clearing the filter restores the view of the remaining packing list entries of
                ' every type.
                rsPackingList.Filter = ""

            End If

        Catch Ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(Ex, , System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
            ' Only the recordset path opens rsPartData; closing it here releases the file when an
            ' error leaves it open.
            If rsPartData IsNot Nothing AndAlso rsPartData.State <> CInt(ObjectStateEnum.adStateClosed) Then rsPartData.Close()
        End Try

    End Sub

#End Region


End Class
