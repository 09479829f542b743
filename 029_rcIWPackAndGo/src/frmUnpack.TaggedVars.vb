' Imports tagged-variable records from an unpacked package into the database, for either an XML
' packing list held in a DataTable or an ADO packing-list recordset. LoadTaggedVars finds each
' packing-list entry of type TV, loads that entry's file from the temp folder, and sends each
' record to GetTagVarFromDataRow. Each record then gets a remapped part GUID and a new
' tagged-variable GUID and is inserted through dbData. The processed packing-list entry is removed
' afterwards. Two progress indicators track progress: one counts packing-list entries and the
' other counts records within the current file.
Imports ADODB
Imports rc_wcf_RemoteCommAPI
Imports rcNewDataLayer

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detached copy of the first table read from the current tagged-variable XML file; it is
    ''' replaced for each file in the XML branch.
    ''' </summary>
    Private dtTaggedFile As DataTable
    ''' <summary>
    ''' Recordset reused for every tagged-variable file in the ADO branch. It must be closed before
    ''' the next file is opened into it.
    ''' </summary>
    Private rsTaggedFile As ADODB.Recordset

    ''' <summary>
    ''' Secondary progress bar and label that report progress per record inside one tagged-variable
    ''' file, while pbProgressBar tracks packing-list entries.
    ''' </summary>
    Friend WithEvents pbSecondaryProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblSecondaryMessage As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' A failing insert only shows a message box, and the remaining records are still processed. An
    ''' exception stops all further files.
    ''' </summary>
    Private Sub LoadTaggedVars()
        importDefaults.TaggedVariables = True
        Dim nFieldLength As Int16
        Dim sFilterString As String
        Dim sCurrentFileName As String
        Dim sNewPartGUID As String

        Try
            If bXMLFormat Then
                Dim dt As DataTable
                dt = dtPackingList(PackingListIndex)
                sFilterString = "'TV'"

                Me.lblMaterialProgress.Visible = True
                Me.lblMaterialProgress.Text = "Loading Tagged Variable Records"
                Me.pbProgressBar.Visible = True
                Me.pbProgressBar.Minimum = 0
                ' The bar is incremented once for every packing-list row, not just TV rows, so it
                ' ends one short of full. For example, 4 rows give a maximum of 5 and a final
                ' value of 4.
                Me.pbProgressBar.Maximum = dt.Rows.Count + 1
                Application.DoEvents()

                Dim nRow As Integer

                ' The loop runs backwards so that RemoveAt inside it shifts only rows already
                ' visited. With rows 0 to 2, removing row 1 moves only row 2, which has already
                ' been handled.
                For nRow = dt.Rows.Count - 1 To 0 Step -1
                    ' An entry is imported only if it is of type TV and its Extract column
                    ' converts to True.
                    If dt.Rows(nRow).Item("FileType") = "TV" And _
                    (bsPublicVariables.objCommonSettings.CheckNull(dt.Rows(nRow).Item("Extract"), _
                                                         clsGlobalEnums.nVarType.vbBoolean, Nothing)) Then

                        Me.importDefaults.TaggedVariables = True

                        ' The file name is taken from the fourth character of the packing-list
                        ' FileName onward and resolved against the current temp folder.
                        sCurrentFileName = Mid(dt.Rows(nRow).Item("FileName"), 4)
                        sCurrentFileName = sTempFolder(TempFolderIndex) + "\" + sCurrentFileName

                        Dim objXMLDS As New DataSet()
                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then
                            Dim schemaTagVar As New TagVar
                            Dim tagvars As New TagVar_List

                            Dim props As List(Of clsGlobalStructures.PropertyData) = schemaTagVar.ReturnPropertyList()
                            ' The schema file sits beside the data file, with ".xml" swapped for
                            ' ".xsd" (so "tv.xml" becomes "tv.xsd"). The binary comparison means
                            ' an upper-case ".XML" is not replaced. When the setting is on, the
                            ' schema is rewritten from the TagVar property list before it is read.
                            tagvars.WriteXmlSchema(Replace(sCurrentFileName, ".xml", ".xsd", , , CompareMethod.Binary), props)
                        End If

                        objXMLDS.ReadXmlSchema(Replace(sCurrentFileName, ".xml", ".xsd", , , CompareMethod.Binary))
                        objXMLDS.ReadXml(sCurrentFileName)
                        ' The schema is read before the data, so the column types come from the
                        ' XSD. Copy detaches the table from the temporary DataSet.
                        Me.dtTaggedFile = objXMLDS.Tables(0).Copy

                        If Me.dtTaggedFile.Rows.Count > 0 Then
                            nFieldLength = Me.dtTaggedFile.Columns.Count - 1
                            Me.pbSecondaryProgressBar.Visible = True
                            Me.pbSecondaryProgressBar.Minimum = 0
                            Me.pbSecondaryProgressBar.Maximum = Me.dtTaggedFile.Rows.Count - 1

                            Dim CurrentRecord As Integer
                            Dim nTagRow As Integer
                            CurrentRecord = 1
                            For nTagRow = 0 To Me.dtTaggedFile.Rows.Count - 1
                                Me.lblSecondaryMessage.Text = "Inserting Tagged Variable # " & CurrentRecord & _
                                    " of " & Me.dtTaggedFile.Rows.Count
                                Me.pbSecondaryProgressBar.Increment(1)
                                CurrentRecord += 1

                                ' The part GUID stored in the file is passed through
                                ' GetNewPartGUID, and the result later overrides the PartGUId that
                                ' the row mapping sets.
                                sNewPartGUID = GetNewPartGUID(Me.dtTaggedFile.Rows(nTagRow).Item("PartGUID"))
                                Dim newTagVar As New TagVar
                                Dim returnValue As clsReturnValueBase

                                GetTagVarFromDataRow(newTagVar, Me.dtTaggedFile.Rows(nTagRow))
                                newTagVar.PartGUId = sNewPartGUID
                                ' The tagged-variable GUID read from the file is discarded in
                                ' favour of a freshly generated one.
                                newTagVar.TaggedVarGUID = bsPublicVariables.objCommonSettings.ReturnGUID()

                                returnValue = bsPublicVariables.dbData.TagVar_Functions_InsertNewTaggedVar(newTagVar)

                                If returnValue.ReturnStatus = False Then
                                    MsgBox(returnValue.ReturnStatusMessage)
                                End If

                            Next
                        End If

                        ' The handled entry is removed from the packing list so that it is not
                        ' imported again.
                        dt.Rows.RemoveAt(nRow)
                    End If


                    Me.pbProgressBar.Increment(1)

                Next

                Me.pbProgressBar.Value = 0
                dt = Nothing


            Else

                With rsPackingList

                    sFilterString = "'TV'"
                    ' Unlike the XML branch, this branch filters only on FileType and does not
                    ' check the Extract flag.
                    .Filter = "FileType=" & sFilterString

                    If .RecordCount > 0 Then
                        .MoveFirst()
                    End If

                    Do While Not .EOF

                        sCurrentFileName = Mid(CStr(.Fields("FileName").Value), 4)
                        sCurrentFileName = sTempFolder(TempFolderIndex) + "\" + sCurrentFileName

                        ' Recordset.Open with a file path loads a persisted ADO recordset from
                        ' that file.
                        rsTaggedFile.Open(sCurrentFileName)
                        nFieldLength = rsTaggedFile.Fields.Count - 1

                        If rsTaggedFile.RecordCount > 0 Then
                            rsTaggedFile.MoveFirst()
                        End If

                        Do While Not rsTaggedFile.EOF
                            If rsTaggedFile.RecordCount = 0 Then
                                Exit Do
                            End If

                            sNewPartGUID = GetNewPartGUID(CStr(rsTaggedFile.Fields.Item("PartGUID").Value))

                            Dim newTagVar As New TagVar
                            Dim returnValue As clsReturnValueBase
                            GetTagVarFromDataRow(newTagVar, rsTaggedFile.Fields)
                            newTagVar.PartGUId = sNewPartGUID
                            newTagVar.TaggedVarGUID = bsPublicVariables.objCommonSettings.ReturnGUID()

                            returnValue = bsPublicVariables.dbData.TagVar_Functions_InsertNewTaggedVar(newTagVar)

                            If returnValue.ReturnStatus = False Then
                                MsgBox(returnValue.ReturnStatusMessage)
                            End If

                            rsTaggedFile.MoveNext()
                        Loop

                        ' The reused recordset is closed before the packing-list entry is deleted
                        ' and the loop advances to the next TV entry.
                        rsTaggedFile.Close()
                        .Delete(AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop

                    ' Clearing the filter restores the full packing list for later code.
                    .Filter = ""

                End With

            End If

        Catch ex As Exception
            ' The error is reported and logged rather than rethrown. Entries already removed from
            ' the packing list stay removed.
            bsPublicVariables.objExceptHandle.ReportAndLogError(
                bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", _
                                                    System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, _
                                                    System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        Finally
            ' State is a bit mask, so the open flag is tested with And. This closes a file that
            ' was left open when an exception occurred partway through its records.
            If rsTaggedFile IsNot Nothing AndAlso (rsTaggedFile.State And ObjectStateEnum.adStateOpen) = ObjectStateEnum.adStateOpen Then
                rsTaggedFile.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills a TagVar from an XML DataRow in a fixed field order. A new column counter is created
    ''' for each row, so positions start afresh per record. The first call takes
    ''' nColumnCountAdjustment and supplies the GUID column.
    ''' </summary>
    Private Sub GetTagVarFromDataRow(ByRef tagVarItem As TagVar, ByRef row As DataRow)
        Dim colcounter As New clsColumnCounter
        tagVarItem.TaggedVarGUID = tagVarItem.TaggedVarGUID_(row.Item(colcounter.ColumnCounter(True, Me.nColumnCountAdjustment, False)))
        ' Before each read, the counter value obtained with the peek flag plus 2 is compared with
        ' the row's column count. If it exceeds the count, Nothing is passed to the setter
        ' instead. For example, a value of 4 on a 5-column row gives 6 > 5, which yields Nothing.
        tagVarItem.PartGUId = tagVarItem.PartGUId_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(colcounter.ColumnCounter(False, 0, False)), Nothing))
        tagVarItem.VarName = tagVarItem.VarName_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(colcounter.ColumnCounter(False, 0, False)), Nothing))
        tagVarItem.VarValue = tagVarItem.VarValue_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(colcounter.ColumnCounter(False, 0, False)), Nothing))
        tagVarItem.VarFormula = tagVarItem.VarFormula_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(colcounter.ColumnCounter(False, 0, False)), Nothing))
        tagVarItem.SortID = tagVarItem.SortID_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(colcounter.ColumnCounter(False, 0, False)), Nothing))
    End Sub

    ''' <summary>
    ''' Same mapping as the DataRow overload, but for the current record of an ADO recordset. It
    ''' reads each Field's Value and uses the Fields count as the bound.
    ''' </summary>
    Private Sub GetTagVarFromDataRow(ByRef tagVarItem As TagVar, ByRef row As Fields)
        Dim colcounter As New clsColumnCounter
        tagVarItem.TaggedVarGUID = tagVarItem.TaggedVarGUID_(row.Item(colcounter.ColumnCounter(True, Me.nColumnCountAdjustment, False)).Value)
        tagVarItem.PartGUId = tagVarItem.PartGUId_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(colcounter.ColumnCounter(False, 0, False)).Value, Nothing))
        tagVarItem.VarName = tagVarItem.VarName_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(colcounter.ColumnCounter(False, 0, False)).Value, Nothing))
        tagVarItem.VarValue = tagVarItem.VarValue_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(colcounter.ColumnCounter(False, 0, False)).Value, Nothing))
        tagVarItem.VarFormula = tagVarItem.VarFormula_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(colcounter.ColumnCounter(False, 0, False)).Value, Nothing))
        tagVarItem.SortID = tagVarItem.SortID_(If(colcounter.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(colcounter.ColumnCounter(False, 0, False)).Value, Nothing))
    End Sub

End Class
