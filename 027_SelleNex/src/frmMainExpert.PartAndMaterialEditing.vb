' Handles part and material editing on the main expert form. Picking a material writes it into the
' selected part rows, the part records view and the job's default material. Deleting parts removes
' their records and tagged variables, then renumbers the parts and reloads the grid. Editing
' geometry either sends variable lists to the CAD application in short chunks and then opens the
' part there, or launches the CAD executable on the part file. Several routines narrow
' Data.dvPartRecords.RowFilter to one PartGUID and then set it back to the current job's filter,
' and other code reading that view relies on the job filter being in place.
Imports rcIWDataCollection
Imports rcIWXCL
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless bRefreshMaterial is set, so code that fills or changes the combo itself
    ''' can clear that flag and leave the parts alone. The new material is applied to each selected
    ''' part, and then the job's default material is updated.
    ''' </summary>
    Private Sub cboMaterials_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaterials.SelectedIndexChanged

        Dim intCounter As Integer = 0
        If Me.bRefreshMaterial Then
            If dgParts.SelectedRows.Count > 0 Then
                With Data.dvPartRecords
                    Try
                        For intCounter = 0 To dgParts.SelectedRows.Count - 1
                            ' Narrows the part view to the single record for this grid row. If no
                            ' record matches, the record is skipped but the grid cell below is
                            ' still updated.
                            .RowFilter = "PartGUID = '" & dgParts.SelectedRows(intCounter).Cells("PartGUID").Value() & "'"
                            If .Count > 0 Then
                                ' Both the id and the description are written, so the record stays
                                ' consistent whichever column later code reads.
                                .Item(0).Item("MaterialId") = Data.ReturnMaterialId(Me.cboMaterials.Text)
                                .Item(0).Item("PartMaterial") = Data.ReturnMaterialDesc(Me.cboMaterials.Text)
                            End If
                            ' Setting the grid cell directly keeps the visible row in step with
                            ' the data without reloading the grid.
                            dgParts.SelectedRows(intCounter).Cells("MaterialId").Value = Data.ReturnMaterialId(Me.cboMaterials.Text)

                        Next
                    Catch e1 As Exception
                        ' Restores the job filter before reporting the error. Leaving the one-part
                        ' filter in place would hide the job's other parts from later reads of the
                        ' view.
                        .RowFilter = "JobGUID = '" & Me.strJobGUID & "'"
                        ErrorWrapper(e1.Message, e1.GetBaseException.ToString, e1.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
                        Exit Sub
                    End Try

                    ' Records the id just applied to the parts as the previous material.
                    Me.lngPreviousMaterialId = Data.ReturnMaterialId(Me.cboMaterials.Text)
                    ' Puts the view back on the job's filter after the per-part filtering in the
                    ' loop.
                    .RowFilter = "JobGUID = '" & Me.strJobGUID & "'"
                End With

                ' Refreshes the dynamic variables for the new material, but only when at least one
                ' part row was selected.
                Me.RefreshDynVars(Data.ReturnMaterialId(Me.cboMaterials.Text))
            End If

            ' The job's default material is updated even when no parts are selected.
            With Data.dvJobRecords
                If .Count > 0 Then
                    ' MatDescCode decides what the combo holds. With 0 the text is stored as it
                    ' stands; with 1 the combo lists codes, so the description is looked up. Any
                    ' other value leaves DefaultMaterial unchanged.
                    If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                        .Item(0).Item("DefaultMaterial") = Me.cboMaterials.Text
                    ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                        .Item(0).Item("DefaultMaterial") = Data.ReturnMaterialDesc(Me.cboMaterials.Text)
                    End If
                End If
            End With
        End If

    End Sub

    Private Sub cmnuKnowledges_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKnowledges_New.Click
        Cursor.Current = Cursors.WaitCursor

        ' The wait cursor covers the whole time NewKnowledgeDrawing runs.
        NewKnowledgeDrawing()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for confirmation in the configured language, falling back to English. It passes False
    ''' to DeleteParts so the selected grid rows are removed together with their data.
    ''' </summary>
    Private Sub tsbDeleteJobPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteJobPart.Click
        Cursor.Current = Cursors.WaitCursor
        If dgParts.SelectedRows.Count > 0 Then

            Dim rsp As DialogResult
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    rsp = MessageBox.Show("Are you sure you want to delete the selected part(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageIDs.CHS
                    rsp = MessageBox.Show("你肯定你想删除被选择的部分吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    rsp = MessageBox.Show("Are you sure you want to delete the selected part(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select

            If rsp = Windows.Forms.DialogResult.Yes Then

                Me.DeleteParts(False)

            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' bFromKeyDown = True means the grid has already removed the rows itself, so only the data
    ''' records are deleted. bDeletingPart stays set for the whole run and is cleared in Finally,
    ''' even on error, so other handlers can tell a deletion is in progress.
    ''' </summary>
    Private Sub DeleteParts(bFromKeyDown As Boolean)

        Try
            Me.bDeletingPart = True
            Dim strPartGUID As String
            If dgParts.RowCount > 0 Then

                ' With no selected rows, the current row is selected so that it becomes the one
                ' deleted.
                If Me.dgParts.SelectedRows.Count = 0 Then
                    dgParts.CurrentRow.Selected = True
                End If
                ' Runs from the last selected row to the first because removing a row shrinks
                ' SelectedRows. For example, with two selected rows, index 1 is handled before
                ' index 0, so no row is skipped.
                For intCounter As Integer = Me.dgParts.SelectedRows.Count - 1 To 0 Step -1
                    ' The GUID is read before the row is removed, since the row and its cells
                    ' disappear with RemoveAt.
                    strPartGUID = Me.dgParts.Item("PartGUID", Me.dgParts.SelectedRows(intCounter).Index).Value
                    If Not bFromKeyDown Then
                        dgParts.Rows.RemoveAt(Me.dgParts.SelectedRows(intCounter).Index)
                    End If

                    With Data.dvPartRecords
                        .RowFilter = "PartGUID = '" & strPartGUID & "'"
                        If .Count > 0 Then
                            ' The remembered row index is reset to -1 once a record is deleted,
                            ' because the grid's row positions are about to change.
                            Me.intLastRowIndex = -1
                            .Item(0).Delete()
                            With Data.dvTagVars
                                .RowFilter = "PartGUID = '" & strPartGUID & "'"
                                ' Deleting from the end backwards matters because each deleted row
                                ' leaves the filtered view and shifts the later indices down.
                                For intCounter1 As Integer = .Count - 1 To 0 Step -1
                                    .Item(intCounter1).Delete()
                                Next
                            End With

                        End If

                    End With

                Next

                'PartOrder has to stay in order in the data table so renumbering is necessary after parts are deleted
                'then the parts are re-ordered and then the datagridview is reloaded
                With Data.dvPartRecords
                    'Renumber.
                    .RowFilter = "JobGUID = '" & Me.strJobGUID & "'"

                    ' The job filter is applied before this count, so zero means the job now has
                    ' no parts and both variable grids are cleared.
                    If .Count = 0 Then
                        'the last part in the job was deleted...
                        Me.dgTaggedVars.Rows.Clear()
                        Me.dgDynamicVars.Rows.Clear()
                    Else
                        ' Otherwise the dynamic variables are refreshed from the material of the
                        ' first row still in the grid.
                        Me.RefreshDynVars(Me.dgParts.Item("MaterialId", 0).Value)
                    End If

                    ' Renumbering must come before the reload so the grid shows the new contiguous
                    ' PartOrder values.
                    Me.RenumberParts()
                    Me.LoadDgParts()

                End With

            End If
        Catch ex As Exception
            ' Errors are reported here, and Finally still clears bDeletingPart.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            Me.bDeletingPart = False

        End Try


    End Sub
    ''' <summary>
    ''' Parts can only be added when the selected list item's fifth subitem reads "Job" and that job
    ''' has a non-empty DefaultMaterial. Each failure shows a message in the configured language and
    ''' adds nothing.
    ''' </summary>
    Private Sub cmnuDgParts_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Add.Click
        If Me.lvJobs.SelectedItems.Count > 0 Then
            With Me.lvJobs.SelectedItems.Item(0)
                If .SubItems(4).Text = "Job" Then
                    ' IsDBNull is tested first, and OrElse means the comparison with "" is never
                    ' attempted on a DBNull value.
                    If IsDBNull(Data.dvJobRecords(0).Item("DefaultMaterial")) OrElse Data.dvJobRecords(0).Item("DefaultMaterial") = "" Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show("A material for the job must be selected prior to adding parts.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageIDs.CHS
                                MessageBox.Show("用于工作的一种材料必须在加部分之前被选择。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("A material for the job must be selected prior to adding parts.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        Exit Sub
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    Me.AddParts()
                    Cursor.Current = Cursors.Default
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG
                            MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageIDs.CHS
                            MessageBox.Show("在加部分之前选择一份工作。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                End If


            End With
        End If
    End Sub

    ''' <summary>
    ''' After EditParts, CancelEdit discards any cell edit still pending in the parts grid.
    ''' </summary>
    Private Sub cmnuDgParts_EditProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDgParts_EditProperties.Click
        Cursor.Current = Cursors.WaitCursor
        Me.EditParts()
        Me.dgParts.CancelEdit()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works the same way as the toolbar delete: confirm, then DeleteParts(False).
    ''' </summary>
    Private Sub cmnuDgParts_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Delete.Click
        Cursor.Current = Cursors.WaitCursor
        If dgParts.SelectedRows.Count > 0 Then

            Dim rsp As DialogResult
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    rsp = MessageBox.Show("Are you sure you want to delete the selected part(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageIDs.CHS
                    rsp = MessageBox.Show("你肯定你想删除被选择的部分吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    rsp = MessageBox.Show("Are you sure you want to delete the selected part(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select

            If rsp = Windows.Forms.DialogResult.Yes Then
                Me.DeleteParts(False)
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The context menu and the toolbar button both run the same EditGeometry routine.
    ''' </summary>
    Private Sub cmnuDgParts_EditGeometry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDgParts_EditGeometry.Click
        Cursor.Current = Cursors.WaitCursor
        Me.EditGeometry()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tsbEditGeometry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditGeometry.Click
        Cursor.Current = Cursors.WaitCursor
        Me.EditGeometry()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Requires exactly one selected part row. Scene-type parts are opened through command
    ''' expressions sent to the running CAD application, carrying the job's dynamic variables and
    ''' the part's tagged variables first. Any other part type launches the CAD executable on the
    ''' part file.
    ''' </summary>
    Private Sub EditGeometry()
        Dim bDynCRLF As Boolean = False
        Dim bTagCRLF As Boolean = False
        Dim Vars() As String
        Dim TaggedVars() As String
        Dim strPartType As String
        Dim strPartGEO As String
        Dim intCounter As Integer
        Dim strVar As String
        Dim strTagVar As String
        Dim strLisp As String
        Dim strVariables As String
        Dim strTagVariables As String
        Dim strJobGUID As String
        Dim bFirstDynPass As Boolean
        Dim bFirstTagPass As Boolean
        Dim intVarCount As Integer
        Dim intTagVarCount As Integer
        Dim intVarCounter As Integer
        Dim intTagCounter As Integer
        Dim VarLen As Integer
        Dim TagLen As Integer
        Dim iVarLen As Integer
        Dim iTagLen As Integer
        Dim strAcadPartName As String
        Dim intPartsSelected As Integer
        Dim intPartRowSelected As Integer

        Cursor.Current = Cursors.WaitCursor
        Try
            ' Counts the selected rows by scanning every row. intPartRowSelected ends on the last
            ' selected row's index, and it is only used once the count is confirmed to be exactly
            ' one.
            For intCounter = 0 To Me.dgParts.RowCount - 1
                If Me.dgParts.Rows(intCounter).Selected = True Then
                    intPartsSelected = intPartsSelected + 1
                    intPartRowSelected = intCounter
                End If
            Next intCounter

            If intPartsSelected = 0 Then
                Cursor.Current = Cursors.Default
                Select Case Data.Defaults.LanguageId

                    Case LanguageIDs.ENG
                        MessageBox.Show("Please select a part to edit.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("请选择部分编辑。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Please select a part to edit.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

                Exit Sub
            End If

            If intPartsSelected > 1 Then
                Cursor.Current = Cursors.Default
                Select Case Data.Defaults.LanguageId

                    Case LanguageIDs.ENG
                        MessageBox.Show("Only one part can be edited at a time." & ControlChars.CrLf & ControlChars.CrLf & "Please select only one part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("仅仅一部分能够一次被编辑。" & ControlChars.CrLf & ControlChars.CrLf & "Please select only one part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Only one part can be edited at a time." & ControlChars.CrLf & ControlChars.CrLf & "Please select only one part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                Exit Sub
            End If


            strAcadPartName = Me.dgParts.Item("FullPartName", intPartRowSelected).Value
            strPartType = Utilities.GetPartType(strAcadPartName)
            strLisp = ""

            strJobGUID = ""
            ' When bCopy is set, the job GUID comes from the first job record instead of the
            ' form's stored GUID.
            If bCopy Then
                strJobGUID = Data.dvJobRecords(0).Item("JobGUID")
            Else
                strJobGUID = Me.strJobGUID
            End If


            strPartGEO = Me.dgParts.Item("FullPartName", intPartRowSelected).Value

            ' UCase makes the "SCN" part-type test case-insensitive.
            If UCase(strPartType) = "SCN" Then
                'Make the scene catch the commands not the vba
                strLisp = "(MacroCatchDynamicVars " & Chr(34) & Chr(34) & " 1) "

                ' Each catcher macro first gets an empty list with argument 1, before any variable
                ' chunks are sent.
                My.Application.objAcad.AcadSendCommand(strLisp)
                strLisp = "(MacroCatchTaggedVars " & Chr(34) & Chr(34) & " 1) "

                My.Application.objAcad.AcadSendCommand(strLisp)

                ' Tagged variables are fetched for this part's path and PartGUID, while dynamic
                ' variables are fetched for the job.
                strTagVariables = GetTaggedVars(strPartGEO, CType(Me.dgParts.Rows(intPartRowSelected).Cells("PartGUID").Value, String))

                ' Splitting an empty string gives one empty element. The loops then run once, the
                ' text stays empty, and nothing is sent.
                TaggedVars = strTagVariables.Split(",")

                strVariables = GetDynamicVars(strJobGUID)

                Vars = strVariables.Split(",")


                intTagVarCount = TaggedVars.GetLength(0)
                intVarCount = Vars.GetLength(0)

                bFirstDynPass = True
                bFirstTagPass = True
                strTagVar = ""
                strVar = ""
                'Dynamic Variables
                For intVarCounter = 0 To intVarCount - 1
                    If intVarCounter = 0 Then
                        strVar = Vars(intVarCounter)
                    Else
                        If bDynCRLF Then
                            strVar = Vars(intVarCounter)
                            bDynCRLF = False
                        Else
                            strVar = strVar & "," & Vars(intVarCounter)
                        End If
                    End If
                    VarLen = strVar.Length()
                    iVarLen = 0
                    ' The last item has no next item to look at, so its lookahead length stays 0.
                    ' The loop sends it only if the text is exactly 128 characters long; otherwise
                    ' the code after the loop sends it.
                    If intVarCounter < (intVarCount - 1) Then
                        iVarLen = Vars(intVarCounter + 1).Length
                    End If
                    If VarLen <= 128 And (VarLen + iVarLen) >= 128 Then
                        strLisp = ""
                        ' The first chunk sent carries NIL and every later chunk carries T, which
                        ' separates the opening chunk from the ones that follow.
                        If bFirstDynPass Then
                            strLisp = "(MacroCatchDynamicVars " & Chr(34) & strVar & Chr(34) & " " & "NIL) "
                        Else
                            strLisp = "(MacroCatchDynamicVars " & Chr(34) & strVar & Chr(34) & " " & "T) "
                        End If
                        bFirstDynPass = False
                        bDynCRLF = True
                        ' The CAD window is shown and maximised before each chunk is sent.
                        My.Application.objAcad.ShowACAD()
                        My.Application.objAcad.MaximizeWindow()
                        My.Application.objAcad.AcadSendCommand(strLisp)
                        My.Application.objAcad.ShowACAD()
                        strVar = ""

                    End If
                Next intVarCounter
                ' Sends whatever is left after the loop, using the same first-chunk and
                ' later-chunk argument rule.
                If strVar.Length > 0 Then
                    If bFirstDynPass Then
                        strLisp = "(MacroCatchDynamicVars " & Chr(34) & strVar & Chr(34) & " " & "nil) "
                        bFirstDynPass = False
                    Else
                        strLisp = "(MacroCatchDynamicVars " & Chr(34) & strVar & Chr(34) & " " & "T) "
                    End If
                    My.Application.objAcad.ShowACAD()
                    My.Application.objAcad.AcadSendCommand(strLisp)
                    My.Application.objAcad.ShowACAD()
                End If
                'end of Dynamic Variables


                'Tagged Variables
                For intTagCounter = 0 To intTagVarCount - 1
                    If intTagCounter = 0 Then
                        strTagVar = TaggedVars(intTagCounter)
                    Else
                        If bTagCRLF Then
                            strTagVar = TaggedVars(intTagCounter)
                            bTagCRLF = False
                        Else
                            strTagVar = strTagVar & "," & TaggedVars(intTagCounter)
                        End If
                    End If
                    TagLen = strTagVar.Length()
                    iTagLen = 0
                    If intTagCounter < (intTagVarCount - 1) Then
                        iTagLen = TaggedVars(intTagCounter + 1).Length
                    End If
                    If TagLen <= 128 And (TagLen + iTagLen) >= 128 Then
                        If bFirstTagPass Then
                            strLisp = "(MacroCatchTaggedVars " & Chr(34) & strTagVar & Chr(34) & " " & "NIL) "
                        Else
                            strLisp = "(MacroCatchTaggedVars " & Chr(34) & strTagVar & Chr(34) & " " & "T) "
                        End If
                        bTagCRLF = True
                        bFirstTagPass = False
                        My.Application.objAcad.ShowACAD()
                        My.Application.objAcad.AcadSendCommand(strLisp)
                        My.Application.objAcad.ShowACAD()
                        strTagVar = ""


                    End If
                Next intTagCounter

                If strTagVar.Length > 0 Then
                    If bFirstTagPass Then
                        strLisp = "(MacroCatchTaggedVars " & Chr(34) & strTagVar & Chr(34) & " " & "nil) "
                        bFirstTagPass = False
                    Else
                        strLisp = "(MacroCatchTaggedVars " & Chr(34) & strTagVar & Chr(34) & " " & "T) "
                    End If
                    My.Application.objAcad.ShowACAD()
                    My.Application.objAcad.AcadSendCommand(strLisp)
                    My.Application.objAcad.ShowACAD()
                End If
                'end of Tag Variables





                strPartGEO = strPartGEO.Replace("\", "/")
                ' Backslashes were turned into forward slashes above so the path is not read as
                ' escape sequences inside the quoted string. The editor macro is sent last, after
                ' all the variables.
                strLisp = "(MacroEditor " & Chr(34) & strPartGEO & Chr(34) & ") "
                My.Application.objAcad.ShowACAD()
                My.Application.objAcad.AcadSendCommand(strLisp)
            Else
                ' Non-scene parts start the executable from AutoCADPath() with the path quoted, so
                ' spaces survive, plus /nologo.
                System.Diagnostics.Process.Start(AutoCADPath(), Chr(34) & Me.dgParts.Item("FullPartName", intPartRowSelected).Value & Chr(34) & " /nologo")
            End If

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub tsbAddAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddAssembly.Click

        ' Needs both a selected list item and at least one job record. Because this uses And
        ' rather than AndAlso, both sides are always evaluated.
        If Me.lvJobs.SelectedItems.Count > 0 And Data.dvJobRecords.Count > 0 Then
            If Me.lvJobs.SelectedItems.Item(0).SubItems(4).Text = "Job" Then
                'Create and show the Jobtree form
                Dim fJobTree As New frmJobTree
                ' The job tree form is shown modally and disposed as soon as it closes.
                fJobTree.ShowDialog()
                fJobTree.Dispose()
            Else
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("Select a job prior to adding an assembly.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageIDs.CHS
                        MessageBox.Show("在加一次集会之前选择一份工作。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Select a job prior to adding an assembly.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        Else
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Select a job prior to adding an assembly.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("在加一次集会之前选择一份工作。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Select a job prior to adding an assembly.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If

    End Sub

    Private Sub cmnuDoits_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDoits_New.Click
        Cursor.Current = Cursors.WaitCursor

        Dim fDoit As New frmDOIT

        ' An empty path opens the DOIT editor for a new file. LoadDoits runs after the dialog
        ' closes so the list picks up any file saved there.
        fDoit.ShowMe("")
        LoadDoits()
        fDoit.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmnuDoits_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDoits_Edit.Click
        Cursor.Current = Cursors.WaitCursor

        Dim fDoit As New frmDOIT

        ' The file path is built from the configured DOIT directory plus the combo's current text.
        fDoit.ShowMe(Data.Defaults.DOITFileDir & "\" & Me.cboDOITFiles.Text)
        LoadDoits()
        fDoit.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds the material row matching the combo selection, opens its properties dialog, and then
    ''' rebuilds the combo and reloads the parts grid so any edits show up. If no material matches,
    ''' nothing is opened or reloaded.
    ''' </summary>
    Private Sub EditMaterial() Handles cmnuMaterials_Edit.Click
        Dim intCounter As Integer
        Dim fMaterial As New frmMaterialsProperties

        Try
            With Data.dvMaterials
                ' With MatDescCode 0 the combo text is compared trimmed against the trimmed
                ' MatDesc. With 1 the combo holds a code, so its description is looked up first.
                If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                    .RowFilter = "trim(MatDesc) = '" & Trim(Me.cboMaterials.Text) & "'"
                ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                    .RowFilter = "trim(MatDesc) = '" & Data.ReturnMaterialDesc(Me.cboMaterials.Text) & "'"
                End If

                If .Count > 0 Then

                    fMaterial.ShowMe(.Item(0).Item("MaterialId"))
                    ' Clearing the filter exposes every material so the combo can be refilled with
                    ' the full list.
                    Data.dvMaterials.RowFilter = ""
                    Me.cboMaterials.Items.Clear()

                    For intCounter = 0 To Data.dvMaterials.Count - 1
                        If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                            ' Sort is set before row 0 is read, so the items are added in sorted
                            ' order: by description for 0, by code for 1.
                            Data.dvMaterials.Sort = "MatDesc ASC"
                            Me.cboMaterials.Items.Add(Data.dvMaterials.Item(intCounter).Item("MatDesc"))
                        ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                            Data.dvMaterials.Sort = "MatCode Asc"
                            Me.cboMaterials.Items.Add(Data.dvMaterials.Item(intCounter).Item("MatCode"))
                        End If
                    Next intCounter

                    ' The grid is reformatted and then reloaded, so the parts show the possibly
                    ' changed material data.
                    FormatDgParts()
                    LoadDgParts()

                End If

                ' The filter is cleared on both the found and not-found paths, and again in Catch,
                ' so other readers see all materials.
                .RowFilter = ""

            End With
        Catch ex As Exception
            Data.dvMaterials.RowFilter = ""
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            ' Finally disposes the dialog whether or not an error occurred.
            fMaterial.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' This overload hands the selected grid rows straight to the properties dialog. Unlike the
    ''' menu version, it does not rebuild the combo or reload the grid afterwards.
    ''' </summary>
    Private Sub EditMaterial(materials As DataGridViewSelectedRowCollection)
        Dim fMaterial As New frmMaterialsProperties

        Try
            With Data.dvMaterials

                fMaterial.ShowMe(materials)


            End With
        Catch ex As Exception
            Data.dvMaterials.RowFilter = ""
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            fMaterial.Dispose()
        End Try
    End Sub

End Class
