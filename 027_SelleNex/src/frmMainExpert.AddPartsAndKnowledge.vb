' Adds drawing files to the selected job and opens knowledge drawings for editing.
' tsbAddParts_Click checks that a job with a default material is selected. AddParts then runs the
' file dialog, and for each chosen file it creates a part record through Data.AddPart, names it,
' adds a grid row with AddPartToDataGrid and reads SCN files twice: AddTaggedVars reads panel
' dimensions and part-level tagged variables, and AddDynVars reads job-level dynamic variables.
' Parts and tag variables are saved once, after the loop. AddTaggedVars writes into the newest row
' of dvPartRecords and dgParts, so it must run right after its part is added, and both readers
' rebuild the shared Macro field. The knowledge handlers pass the job's primary or secondary
' drawing to EditKnowledgeDrawing, and the combo handlers push a new primary drawing to the job
' and to parts that inherit it.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    Public Sub EditKnowledgeDrawing(ByVal strPath As String)
        'Edit the Knowledge Drawing
        'Create a file that identifies how to load AutoCAD
        Dim objFileWriter As New System.IO.StreamWriter("C:\JalreMex\Automation\kno.txt")
        objFileWriter.WriteLine("")
        objFileWriter.Close()
        ' Starts the executable returned by AutoCADPath without waiting for it. The path is
        ' wrapped in double quotes so that spaces survive: a KnwDwgDir of D:\Know Dir and a
        ' drawing a.dwg give the argument "D:\Know Dir/a.dwg" /nologo.
        Process.Start(AutoCADPath(), """" & strPath & """ /nologo")
    End Sub

    ''' <summary>
    ''' Entry point for adding parts. It passes only a selected list item whose fifth sub-item reads
    ''' Job, and the job record at row 0 of dvJobRecords must have a default material. Otherwise a
    ''' message in the user's language is shown and nothing is added.
    ''' </summary>
    Private Sub tsbAddParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    tsbAddParts.Click
        '--------------------------------------------------------------
        'PURPOSE: Asks for a drawing to be added to the current job
        'and then adds it to the list and database
        'PARAMETERS:
        'RETURNS:
        'SAMPLE CALL:
        'NOTES:
        '--------------------------------------------------------------
        If lvJobs.SelectedItems.Count > 0 Then
            With lvJobs.SelectedItems.Item(0)
                If .SubItems(4).Text = "Job" Then
                    ' IsDBNull comes first and OrElse short-circuits, so a DBNull value is never
                    ' compared with an empty string.
                    If IsDBNull(Data.dvJobRecords(0)("DefaultMaterial")) OrElse _
                        Data.dvJobRecords(0)("DefaultMaterial") = "" Then
                        ' ENG and any unknown language id show the English text, and CHS shows the
                        ' Chinese text.
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show("A material for the job must be selected prior" & " " & _
                                      "to adding parts.", MSGBOX_CAPTION, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageIDs.CHS
                                MessageBox.Show("用于工作的一种材料必须在加部分之前被选择。", MSGBOX_CAPTION, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("A material for the job must be selected prior" & " " & _
                                      "to adding parts.", MSGBOX_CAPTION, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                    Else
                        ' The wait cursor covers the file dialog and the whole add. AddParts
                        ' resets the cursor itself on success, and the line after this one resets
                        ' it after early exits and errors too.
                        Cursor.Current = Cursors.WaitCursor
                        AddParts()
                        Cursor.Current = Cursors.Default
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG
                            MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageIDs.CHS
                            MessageBox.Show("在加部分之前选择一份工作。", MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                Exit Sub
                End If
            End With
        Else
            ' Having no item selected at all gives the same message as selecting an item that is
            ' not a job.
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("在加部分之前选择一份工作。", MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Adds each file picked in frmFileOpen as a part of the job in row 0 of dvJobRecords. Paths
    ''' over 80 characters are skipped and listed afterwards. Every other file gets a record, a grid
    ''' row, and tagged and dynamic variables. Saving happens once after the loop, so an Exit Sub
    ''' inside the loop leaves the parts added earlier in the views but unsaved.
    ''' </summary>
    Private Sub AddParts()
        '--------------------------------------------------------------
        'PURPOSE: To add drawings
        'PARAMETERS:
        'RETURNS:
        'SAMPLE CALL:
        'NOTES:
        '--------------------------------------------------------------
        Dim frmFileOpen As New frmFileOpen
        Dim aFiles As ListView.SelectedListViewItemCollection
        Dim strPath As String
        Dim i As Integer
        Dim strPartGUID As String
        Dim bIsAssembly As Boolean
        Dim intNewPartNum As Integer
        Dim intNewIndex As Integer
        Dim strPartName As String
        Dim strMat As String
        Dim strFileSystemFiles As String
        Dim intGridLoop As Integer
        Dim strNestPart As String
        Dim strJobName As String

        Try
            strFileSystemFiles = ""

            ' A Nothing result ends the add at once, and the Finally block still disposes the
            ' dialog.
            aFiles = frmFileOpen.ShowMe(True)

            If aFiles Is Nothing Then
                Exit Sub
            End If

            For i = 0 To aFiles.Count - 1
                ' Joins the drive-combo text and the file name with exactly one backslash: C:\
                ' plus a.scn gives C:\a.scn, and C:\Parts plus a.scn gives C:\Parts\a.scn.
                If Mid(frmFileOpen.cboLocalDrives.Text, frmFileOpen.cboLocalDrives.Text.Length, 1) = "\" Then
                    strPath = frmFileOpen.cboLocalDrives.Text & aFiles.Item(i).Text
                Else
                    strPath = frmFileOpen.cboLocalDrives.Text & "\" & aFiles.Item(i).Text
                End If

                'Provide some error trapping since there are
                'maxstrlen limits on DOS path lengths
                If strPath.Length > 80 Then
                    ' Rejected paths are joined with line breaks so they can all appear in the
                    ' single message shown after the loop.
                    If strFileSystemFiles = "" Then
                        strFileSystemFiles = strPath
                    Else
                        strFileSystemFiles = strFileSystemFiles & vbCrLf & strPath
                    End If
                Else
                    strPartGUID = Utilities.ReturnGUID()

                    ' The next part number is one more than the PartNum in the last grid row, so
                    ' rows numbered 1 to 3 give 4, and an empty grid starts at 1.
                    If dgParts.RowCount = 0 Then
                        intNewPartNum = 1
                    Else
                        intNewPartNum = dgParts.Item("PartNum", dgParts.RowCount - 1).Value + 1
                    End If

                    'Add a part to the list and part record
                    Data.dvMaterials.RowFilter = "MatDesc = '" & Replace(Data.dvJobRecords(0)("DefaultMaterial") & "", "'", "''") & "'"
                    ' The filter matches the job's default material with single quotes doubled, so
                    ' 12' Sheet appears as 12'' Sheet in the expression. On no match the filter is
                    ' cleared and the first material in the unfiltered view is used. With no
                    ' materials at all the whole add stops. Both branches leave dvMaterials
                    ' unfiltered.
                    If Data.dvMaterials.Count > 0 Then
                        'and get the first material
                        strMat = Data.dvMaterials(0)("MatDesc")
                        Data.dvMaterials.RowFilter = ""
                    Else
                        Data.dvMaterials.RowFilter = ""

                        If Data.dvMaterials.Count > 0 Then
                            strMat = Data.dvMaterials(0)("MatDesc")
                        Else
                            MessageBox.Show("At least one material must exist prior to adding a part.", MSGBOX_CAPTION, _
                                         MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If

                    ' The first true flag in this order wins: NestPart gives 0, CodeAsSinglePart
                    ' 2, NestAndCodeSinglePart 4 and IsIrregularPart 5, while HasBacksidePart and
                    ' no flag at all both give 1. A job with only CodeAsSinglePart and
                    ' HasBacksidePart set therefore gets 2.
                    If Data.dvJobRecords(0)("NestPart") Then
                        strNestPart = "0"
                    ElseIf Data.dvJobRecords(0)("CodeAsSinglePart") Then
                        strNestPart = "2"
                    ElseIf Data.dvJobRecords(0)("NestAndCodeSinglePart") Then
                        strNestPart = "4"
                    ElseIf Data.dvJobRecords(0)("IsIrregularPart") Then
                        strNestPart = "5"
                    ElseIf Data.dvJobRecords(0)("HasBacksidePart") Then
                        strNestPart = "1"
                    Else
                        strNestPart = "1"
                    End If

                    ' Most values come from the job row. Dimensions and many text fields start
                    ' empty, and the part number is passed both as text and as a number. The code
                    ' that follows reads the new record back as the last row of dvPartRecords.
                    Data.AddPart(strPartGUID, Data.dvJobRecords(0)("JobGUID"), strPath, strMat, _
                                    Data.ReturnMaterialId(strMat), "", "", "", _
                                    Data.dvJobRecords(0)("DefaultQty"), "", False, _
                                    strNestPart, "", _
                                    "", "", "", "", "", "", "", "", "", "", "", "", Data.dvJobRecords(0)("ShapeDone"), _
                                    0, Utilities.GetPartType(strPath), False, "", Data.dvJobRecords(0)("DOITFile"), _
                                    Data.dvJobRecords(0)("DOITFile"), Data.dvJobRecords(0)("PrimaryDrawing"), _
                                        Data.dvJobRecords(0)("SecondaryDrawing"), _
                                            Data.dvJobRecords(0)("PrimaryPost"), Data.dvJobRecords(0)("SecondaryPost"), _
                                            False, 90, CStr(intNewPartNum), intNewPartNum, "", "", "", False, False, _
                                            False, True, Data.dvJobRecords(0)("StartPointLong"), _
                                            False, "", True, True, True, True, True, True, "Same as Material", _
                                            Data.dvJobRecords(0)("DefaultFillerQty"), False, "0")

                    'The part's name comes from its file, so parts added here inherit the specified Program Name.
                    strPartName = Utilities.GetPartNameFromPath(Data.dvPartRecords(Data.dvPartRecords.Count - 1)("PARTNAME"))
                    ' Only the bare file name, without its extension, goes into the generated
                    ' name.
                    strPartName = Utilities.StripExtension(strPartName)

                    ' For an assembly, the part's bare file name is passed as the job name for
                    ' naming; otherwise the job's own JobName is used.
                    If Utilities.CheckBooleanNull(Data.dvPartRecords(Data.dvPartRecords.Count - 1)("IsAssembly")) = True Then
                        bIsAssembly = True
                        strJobName = Utilities.StripExt(Utilities.GetPartNameFromPath(Data.dvPartRecords(Data.dvPartRecords.Count - 1)("PARTNAME")))
                    Else
                        bIsAssembly = False
                        strJobName = Data.dvJobRecords(0)("JobName")
                    End If

                    ' intNewIndex points at the record just added. GenPartName combines its name,
                    ' number, material code, dimensions and quantity with the job's delimiters and
                    ' label fields, and the result is stored in PassedPartName.
                    intNewIndex = Data.dvPartRecords.Count - 1

                    'Do following to write name to the dataview since it can be different than the default naming convention
                    Data.dvPartRecords.Item(intNewIndex).Item("PassedPartName") = Utilities.GenPartName(strPartName, _
                                                                            Data.dvPartRecords.Item(intNewIndex).Item("PARTNUM"), _
                                                                            Data.ReturnMaterialCode(Data.dvPartRecords.Item(intNewIndex).Item("PartMaterial")), _
                                                                            Data.dvPartRecords.Item(intNewIndex).Item("XDIM"), _
                                                                            Data.dvPartRecords.Item(intNewIndex).Item("YDIM"), _
                                                                            Data.dvPartRecords.Item(intNewIndex).Item("ZDIM"), _
                                                                            Data.dvPartRecords.Item(intNewIndex).Item("Qty"), _
                                                                             GenNameKey(True), _
                                                                            Data.dvJobRecords(0).Item("Delimiter2"), _
                                                                            Data.dvJobRecords(0).Item("Delimiter3"), _
                                                                            Data.dvJobRecords(0).Item("Delimiter4"), _
                                                                            Data.dvJobRecords(0).Item("Delimiter5"), _
                                                                            strJobName, _
                                                                            bIsAssembly, _
                                                                            Data.dvJobRecords(0).Item("LabelInfo1"), _
                                                                            Data.dvJobRecords(0).Item("LabelInfo2"), _
                                                                            Data.dvJobRecords(0).Item("LabelInfo3"), _
                                                                            Data.dvJobRecords(0).Item("LabelInfo4"))

                    'Add the part to the data grid.
                    AddPartToDataGrid(aFiles.Item(i).Text, Data.dvJobRecords(0)("DefaultQty"), _
                               Data.ReturnMaterialId(strMat), "", "", "", strPath, strPartGUID, _
                               Data.dvJobRecords(0)("JobGUID"), Utilities.GetPartType(aFiles.Item(i).Text))

                    ' The first file clears every existing selection before selecting its row.
                    ' Later files only select their own row without clearing, so the rows added in
                    ' this call end up selected together.
                    If i = 0 Then
                        For intGridLoop = 0 To dgParts.Rows.Count - 1
                            dgParts.Rows(intGridLoop).Selected = False
                        Next
                        dgParts.Rows(dgParts.Rows.Count - 1).Selected = True
                    Else
                        dgParts.Rows(dgParts.Rows.Count - 1).Selected = True
                    End If

                    ' Must follow AddPart and AddPartToDataGrid, because AddTaggedVars writes
                    ' dimensions into the last part record and the last grid row.
                    AddTaggedVars(strPath, strPartGUID)

                    'Dynamic Variables
                    AddDynVars(strPath, strJobGUID)
                End If
            Next

            ' A single message lists every path rejected for length after all other files have
            ' been added.
            If strFileSystemFiles <> "" Then
                MessageBox.Show("The maximum length of a path for a part" & _
                " drawing is 80." & vbNewLine & vbNewLine & "The following parts" & _
                " exceed 80 characters and have not been added to the job: " & vbNewLine & strFileSystemFiles, MSGBOX_CAPTION, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'Edit the part properties
            If Data.dvSystemDefaults(0)("ShowPartProperties") Then
                EditParts()
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Dynamic variables are refreshed for the material shown in cboMaterials, and then
            ' parts and tagged variables are saved, in that order.
            RefreshDynVars(Data.ReturnMaterialId(cboMaterials.Text))
            Data.SavePartRecords()

            Data.SaveTagVars(False)
            ' strPartGUID still holds the GUID of the last part added, so the tagged-variable view
            ' is filtered to that part's rows.
            Data.dvTagVars.RowFilter = "PartGUID = '" & strPartGUID & "'"

            Cursor.Current = Cursors.Default
            Exit Sub
        Catch ex As Exception
            ' Any exception goes to ErrorWrapper with its message, base exception, full text and
            ' the name of this method.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            ' Finally runs on every exit, including Exit Sub, so the dialog is disposed and focus
            ' returns to frmMDIMain.
            frmFileOpen.Dispose()
            frmMDIMain.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one grid row for a part and fills it from the arguments. Dimensions are shown as
    ''' passed, and AddParts passes empty strings that AddTaggedVars fills in later for SCN files.
    ''' </summary>
    Private Sub AddPartToDataGrid(ByVal pstrPartName As String, ByVal pintQty As Integer, _
                               ByVal plngMaterialId As Long, ByVal pstrXDim As String, ByVal pstrYDim As String, _
                               ByVal pstrZDim As String, ByVal pstrPartPath As String, _
                               ByVal pstrPartGUID As String, ByVal pstrJobGUID As String, _
                               ByVal pstrPartType As String)

        '----------------------------------------------------------------
        'PURPOSE: To add the selected file to a data grid.
        'PARAMETERS:
        'RETURNS:
        'SAMPLE CALL:
        'NOTES:
        'MODIFIED: 10/25/2006 12:16PM
        ' REASON: Took code out that calculated XDim, YDim and
        '     Zdim. Those dimensions are calculated when part is
        '     checked and also when the object is formed in the
        '     case of PCBend.
        '----------------------------------------------------------------
        dgParts.Rows.Add()

        Dim bSCN As Boolean
        Dim i As Integer

        ' Icon index by type is SCN 0, DWG 1, DXF 2 and empty type 3; any other type leaves the
        ' image cell unset.
        If pstrPartType = "SCN" Then
            dgParts.Item("Image", dgParts.RowCount - 1).Value = ImageList_Parts.Images(0)
        ElseIf pstrPartType = "DWG" Then
            dgParts.Item("Image", dgParts.RowCount - 1).Value = ImageList_Parts.Images(1)
        ElseIf pstrPartType = "DXF" Then
            dgParts.Item("Image", dgParts.RowCount - 1).Value = ImageList_Parts.Images(2)
        ElseIf pstrPartType = "" Then
            dgParts.Item("Image", dgParts.RowCount - 1).Value = ImageList_Parts.Images(3)
        End If

        ' Numbers the row one past the row above it, or 1 when it is the only row.
        If dgParts.RowCount = 1 Then
            dgParts.Item("PartNum", dgParts.RowCount - 1).Value = 1
        Else
            dgParts.Item("PartNum", dgParts.RowCount - 1).Value = dgParts.Item("PartNum", _
                                dgParts.RowCount - 2).Value + 1
        End If

        dgParts.Item("PartName", dgParts.RowCount - 1).Value = pstrPartName
        dgParts.Item("Qty", dgParts.RowCount - 1).Value = pintQty
        dgParts.Item("MaterialId", dgParts.RowCount - 1).Value = plngMaterialId

        dgParts.Item("XDim", dgParts.RowCount - 1).Value = pstrXDim
        dgParts.Item("YDim", dgParts.RowCount - 1).Value = pstrYDim
        dgParts.Item("ZDim", dgParts.RowCount - 1).Value = pstrZDim
        dgParts.Item("FullPartName", dgParts.RowCount - 1).Value = pstrPartPath
        dgParts.Item("PartGUID", dgParts.RowCount - 1).Value = pstrPartGUID
        dgParts.Item("JobGUID", dgParts.RowCount - 1).Value = pstrJobGUID

        ' Scans every row, not just the new one, so the dimension columns show while any SCN part
        ' is listed and hide once none is. The scan stops at the first SCN row.
        For i = 0 To dgParts.RowCount - 1
            If Utilities.GetPartType(dgParts.Item("FullPartName", i).Value.ToString.ToUpper) = "SCN" Then
                bSCN = True
                Exit For
            End If
        Next

        dgParts.Columns("XDim").Visible = bSCN
        dgParts.Columns("YDim").Visible = bSCN
        dgParts.Columns("ZDim").Visible = bSCN
    End Sub

    ''' <summary>
    ''' Reads an SCN file into a fresh Macro and walks its entries. PANEL entries supply XDim, YDim
    ''' and ZDim from Field16, Field17 and Field19 for the last part record and the last grid row.
    ''' Entries whose trimmed Field5 is TAGGED become tagged variables of the given part. Other file
    ''' types read nothing, but the tagged-variable grid is still reloaded.
    ''' </summary>
    Public Sub AddTaggedVars(ByVal pstrPartPath As String, ByVal pstrPartGUID As String)
        '----------------------------------------------------------------
        'PURPOSE: This module is called when a user adds parts thru
        'the expert mode direct form.
        'PARAMETERS:
        'RETURNS:
        'SAMPLE CALL:
        'NOTES:
        '----------------------------------------------------------------
        Dim r As Integer

        ' Macro is a form field, so a new instance for each call keeps entries from an earlier
        ' file out of this scan.
        Macro = Nothing
        Macro = New clsMacroFunctions

        With Macro
            r = 0

            'Tagged variables should be scanned only in case of SCN
            If Utilities.GetPartType(pstrPartPath) = "SCN" Then
                'Create the macro that is loaded into the CAD application
                .read_a_macro_from_file(pstrPartPath)

                ' r counts from 0 while SCNs is indexed from 1, so r + 1 covers entries 1 to
                ' Count.
                While r < .SCNs().Count
                    'Always read the dimensions
                    If .SCNs(r + 1).Field1 = "PANEL" Then
                        Data.dvPartRecords(Data.dvPartRecords.Count - 1)("XDim") = .SCNs(r + 1).Field16
                        Data.dvPartRecords(Data.dvPartRecords.Count - 1)("YDim") = .SCNs(r + 1).Field17
                        Data.dvPartRecords(Data.dvPartRecords.Count - 1)("ZDim") = .SCNs(r + 1).Field19

                        ' A failed grid write is ignored, and the record values written above stay
                        ' in place.
                        Try
                            dgParts.Item("XDim", dgParts.RowCount - 1).Value = _
                              .SCNs(r + 1).Field16
                            dgParts.Item("YDim", dgParts.RowCount - 1).Value = _
                              .SCNs(r + 1).Field17
                            dgParts.Item("ZDim", dgParts.RowCount - 1).Value = _
                              .SCNs(r + 1).Field19
                        Catch
                            'Do nothing
                        End Try
                    End If

                    'Tagged Variables
                    If Utilities.AllTrim(.SCNs(r + 1).Field5, True) = "TAGGED" Then
                        ' Arguments go in the order Field2, Field4, Field3, with a new GUID and
                        ' the owning part's GUID.
                        Data.AddTaggedVar(Utilities.ReturnGUID(), pstrPartGUID, .SCNs(r + 1).Field2, _
                                    .SCNs(r + 1).Field4, .SCNs(r + 1).Field3)
                    End If

                    r = r + 1
                End While
            End If

            'If there are tagged variables, add them to the gird.
        End With

        ' Releases the macro before reloading the tagged-variable grid for this part.
        Macro = Nothing

        LoadDgTaggedVars(pstrPartGUID)
    End Sub

    ''' <summary>
    ''' Reads the SCN file again in its own Macro instance. Each entry whose trimmed Field5 is
    ''' DYNAMIC is added as a dynamic variable keyed by the given job GUID rather than by a part,
    ''' using the same Field2, Field4, Field3 order as tagged variables.
    ''' </summary>
    Public Sub AddDynVars(ByVal pstrPartPath As String, ByVal pstrJobGUID As String)
        '----------------------------------------------------------------
        'PURPOSE: This module is called when a user adds parts thru
        'the expert mode direct form.
        'PARAMETERS:
        'RETURNS:
        'SAMPLE CALL:
        'NOTES:
        'MODIFIED: 06/12/2006 11:40AM
        ' REASON: Changed method of reading macro from add length
        '     to read_a_macro_from_file
        '----------------------------------------------------------------
        Dim r As Integer

        Macro = Nothing
        Macro = New clsMacroFunctions

        With Macro
            r = 0

            If Utilities.GetPartType(pstrPartPath) = "SCN" Then
                'Create the macro that is loaded into the CAD application
                .read_a_macro_from_file(pstrPartPath)

                While r < .SCNs.Count
                    'Dynamic Variables
                    If Utilities.AllTrim(.SCNs(r + 1).Field5, True) = "DYNAMIC" Then
                        AddDynVar(Utilities.ReturnGUID(), pstrJobGUID, _
                           .SCNs(r + 1).Field2, _
                                .SCNs(r + 1).Field4, .SCNs(r + 1).Field3)
                    End If

                    r = r + 1
                End While
            End If
        End With

        Macro = Nothing
    End Sub
    ''' <summary>
    ''' Opens the job's primary knowledge drawing, joined to KnwDwgDir with a forward slash.
    ''' </summary>
    Private Sub cmnuKnowledges_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKnowledges_Edit.Click
        Cursor.Current = Cursors.WaitCursor
        ' Only these handlers (the knowledge combos' Edit menus) set this flag; the File menu
        ' handlers below open the same drawings without it.
        mbNewEditKnowledge = True
        EditKnowledgeDrawing(Data.dvSystemDefaults(0)("KnwDwgDir") & "/" & Data.dvJobRecords(0)("PrimaryDrawing"))
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Does the same as the primary Edit handler, but for the job's secondary drawing.
    ''' </summary>
    Private Sub cmnuKnowledgesSec_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKnowledgesSec_Edit.Click
        Cursor.Current = Cursors.WaitCursor
        mbNewEditKnowledge = True
        EditKnowledgeDrawing(Data.dvSystemDefaults(0)("KnwDwgDir") & "/" & Data.dvJobRecords(0)("SecondaryDrawing"))
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the same primary drawing path as cmnuKnowledges_Edit_Click.
    ''' </summary>
    Private Sub mnuFile_Open_Knowledge_Primary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    mnuFile_Open_Knowledge_Primary.Click
        Cursor.Current = Cursors.WaitCursor
        EditKnowledgeDrawing(Data.dvSystemDefaults(0)("KnwDwgDir") & "/" & Data.dvJobRecords(0)("PrimaryDrawing"))
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuFile_Open_Knowledge_Secondary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    mnuFile_Open_Knowledge_Secondary.Click
        Cursor.Current = Cursors.WaitCursor
        EditKnowledgeDrawing(Data.dvSystemDefaults(0)("KnwDwgDir") & "/" & Data.dvJobRecords(0)("SecondaryDrawing"))
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cboPrimaryKnows_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    cboPrimaryKnows.DropDown
        ' The list is rebuilt through LoadKnowledges each time it opens.
        LoadKnowledges()
    End Sub

    Private Sub cboPrimaryKnows_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    cboPrimaryKnows.SelectedIndexChanged
        ' Does nothing without a job row. The trimmed choice becomes the job's PrimaryDrawing, and
        ' with chkUsePrimaryDrawing checked it is also copied to the secondary combo and to
        ' SecondaryDrawing.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("PrimaryDrawing") = Trim(cboPrimaryKnows.Text)

            If chkUsePrimaryDrawing.Checked Then
                cboSecondaryKnows.Text = cboPrimaryKnows.Text
                Data.dvJobRecords(0)("SecondaryDrawing") = Trim(cboSecondaryKnows.Text)
            End If

            'Update all parts to the new primary Knowledge
            Dim i As Integer

            With Data.dvPartRecords
                ' Only parts whose InheritPrimKnow is set follow the new drawing, and each field
                ' is written only when it differs from the trimmed choice.
                For i = 0 To .Count - 1
                    If .Item(i)("InheritPrimKnow") Then
                        If .Item(i)("KnowDrawPrim") <> Trim(cboPrimaryKnows.Text) Then
                            .Item(i)("KnowDrawPrim") = Trim(cboPrimaryKnows.Text)
                        End If
                    End If

                    If .Item(i)("InheritPrimKnow") Then
                        If .Item(i)("KnowDrawSec") <> Trim(cboPrimaryKnows.Text) Then
                            .Item(i)("KnowDrawSec") = Trim(cboPrimaryKnows.Text)
                        End If
                    End If
                Next
            End With

            ' The post is looked up only when a primary post is already chosen. This path joins
            ' with a backslash, while the Edit handlers use a forward slash.
            If cboPrimaryPosts.Text.Length > 0 Then
                GetPost(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & cboPrimaryKnows.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A material picked from the list is the user's choice: the job (and the selected parts)
    ''' take it. A text the program sets (PopulateControls, LoadCombos) leaves bRefreshMaterial off
    ''' and so changes nothing.
    ''' </summary>
    Private Sub cboMaterials_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaterials.DropDownClosed
        ' The flag is raised only around this direct call to the SelectedIndexChanged handler and
        ' lowered right after, so later program-set text changes run with it off.
        bRefreshMaterial = True
        cboMaterials_SelectedIndexChanged(sender, e)
        bRefreshMaterial = False
    End Sub

End Class
