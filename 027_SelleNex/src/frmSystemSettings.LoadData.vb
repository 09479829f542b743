' Fills the system-settings form from stored values and handles the ShapeDone folder and
' outside-layer lists on it. LoadData copies the first row of Data.dvSystemDefaults, per-user
' application settings and one registry value into the controls, and writes defaults back into
' that row where columns are null. The Format* methods build grid and list columns, and the
' matching Load* methods fill them by column name, so each Format call has to run before its
' loader. ShapeDone and outside-layer handlers edit the file system and the Data tables directly,
' keeping list items tied to rows through a hidden GUID column.
Imports Microsoft.Win32

Partial Public Class frmSystemSettings
    Inherits System.Windows.Forms.Form

    Private Sub LoadData()

        ' Item(0) needs the defaults view to hold at least one row. Every later field read in this
        ' method comes from this one row, and the edits made to it below stay in the shared row.
        Dim drvSysDefaults As DataRowView = Data.dvSystemDefaults.Item(0)

        ' The default is "TRUE", so a missing setting counts as maximize-on and is written back.
        ' Any stored value other than "TRUE" is rewritten as "FALSE", which leaves only those two
        ' strings in the store.
        If GetSetting("Mac2Code", "ACADStatus", "Maximize", "TRUE") = "TRUE" Then
            SaveSetting("Mac2Code", "ACADStatus", "Maximize", "TRUE")
            chkMaximizeAcad.Checked = True
        Else
            SaveSetting("Mac2Code", "ACADStatus", "Maximize", "FALSE")
            chkMaximizeAcad.Checked = False
        End If

        ' The default here is "", so a missing status falls to the Else branch and is saved as
        ' "FALSE". Only an exact "TRUE" turns backups on.
        If GetSetting("Mac2Code", "AutoArchive", "Status", "") = "TRUE" Then
            chkAutomaticBackups.Checked = True
        Else
            SaveSetting("Mac2Code", "AutoArchive", "Status", "FALSE")
            chkAutomaticBackups.Checked = False
        End If

        ' The stored text is compared with the number 1 under late binding, so a saved "1" checks
        ' the box and the default "0" leaves it clear.
        If GetSetting("Mac2Code", "AcadSettings", "ViewTraceWindow", "0") = 1 Then
            chkViewTraceWindow.Checked = True
        Else
            chkViewTraceWindow.Checked = False
        End If

        ' These Boolean columns are assigned straight to Checked, so each must hold a value that
        ' converts to Boolean.
        chkEnableMaterialHandling.Checked = drvSysDefaults.Item("EnableMaterialHandling")
        chkEnableScrapManagement.Checked = drvSysDefaults.Item("ScrapManagement")

        chkEnableSecondShift.Checked = drvSysDefaults.Item("EnableTiaraSS")

        ' A missing LockType value reads as the default "0", and "0" means the network lock box is
        ' checked. Any other stored value clears it.
        If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "0") = "0" Then
            chkNetworkLock.Checked = True
        Else
            chkNetworkLock.Checked = False
        End If

        chkIncludeDynamicVars.Checked = drvSysDefaults.Item("IncludeDynVars")
        chkContinuousJobId.Checked = drvSysDefaults.Item("ContinuousJobId")

        'Material Attributes
        txtMatAtt1.Text = drvSysDefaults.Item("MatAttrib1")
        txtMatAtt2.Text = drvSysDefaults.Item("MatAttrib2")
        txtMatAtt3.Text = drvSysDefaults.Item("MatAttrib3")
        txtMatAtt4.Text = drvSysDefaults.Item("MatAttrib4")
        txtMatAtt5.Text = drvSysDefaults.Item("MatAttrib5")

        'Database update for new system setting 8/17/2007
        If IsDBNull(drvSysDefaults.Item("MatDescCode")) Then
            optMatDesc.Checked = True
            drvSysDefaults.Item("MatDescCode") = 0
        Else
            If drvSysDefaults.Item("MatDescCode") = 0 Then
                optMatDesc.Checked = True
            ElseIf drvSysDefaults.Item("MatDescCode") = 1 Then
                optMatCode.Checked = True
            End If
        End If

        'PAG Materials
        If drvSysDefaults.Item("PAGMaterials") = 0 Then
            optPAGMaterials_Job.Checked = True
        ElseIf drvSysDefaults.Item("PAGMaterials") = 1 Then
            optPAGMaterials_All.Checked = True
        End If

        'RCIM Default Labels
        If drvSysDefaults.Item("LabelFile") = "STANDARD LABEL" Then optNoLabels.Checked = True
        If drvSysDefaults.Item("LabelFile") = "COMMA DELIMITED LABEL" Then optCommaDelimitedLabels.Checked = True

        'Preview Labels on Screen
        chkPreviewOnLabels.Checked = drvSysDefaults.Item("WmfFile")

        txtTNPLabel.Text = drvSysDefaults.Item("TouchNPrintLabel")

        'Shape Done Store Files
        chkEnableShapeDone.Checked = drvSysDefaults.Item("ShapeDone")

        ' A null folder is stored back as "". LoadShapeDoneGrids then sees length 0 and puts the
        ' default ShapeDone path in its place.
        If IsDBNull(drvSysDefaults.Item("ShapeDoneFolder")) Then
            drvSysDefaults.Item("ShapeDoneFolder") = ""
        End If

        txtShapeDoneFolder.Text = drvSysDefaults.Item("ShapeDoneFolder") 'this is the root

        chkLayerNameIsPrefix.Checked = drvSysDefaults.Item("OutSideLayerPrefix")
        chkRenameOutsideLayers.Checked = drvSysDefaults.Item("RenameLayers")

        txtAreaTolerance.Text = drvSysDefaults.Item("SmallArea")

        'XML, KBnx and DWG-DXF Directories
        txtKnowledgeDrawingDir.Text = drvSysDefaults.Item("KnwDwgDir")
        txtDOITFileDir.Text = drvSysDefaults.Item("DOITFileDir")
        txtDataOutputDir.Text = drvSysDefaults.Item("GCodeFileDir")
        txtSCNDir.Text = drvSysDefaults.Item("DefaultSCNDir") 'this is part of the DataSet
        txtDWGDir.Text = drvSysDefaults.Item("DefaultDWGDir") 'this is part of the DataSet
        txtDXFDir.Text = drvSysDefaults.Item("DefaultDXFDir") 'this is part of the DataSet

        'Subfolder e-transmittal files
        chkSubfolderLabels.Checked = drvSysDefaults.Item("SubfolderLabels")
        chkSubfolderReports.Checked = drvSysDefaults.Item("SubfolderReports")
        chkSubfolderNestedDWGs.Checked = drvSysDefaults.Item("SubfolderNestedDWGs")
        chkSubfolderCodeSingleDWGs.Checked = drvSysDefaults.Item("SubfolderCodeSingleDWGs")

        'Show Part Properties
        chkShowPartProperties.Checked = drvSysDefaults.Item("ShowPartProperties")

        ' This only drops the local reference. The changes made to the row above stay in the
        ' shared view.
        drvSysDefaults = Nothing

    End Sub

    ''' <summary>
    ''' Fills the version, language, file-type and import-wizard combos, then shows the current
    ''' choice in each. Values not in a combo's mapping leave its text unchanged.
    ''' </summary>
    Private Sub LoadCombos()

        'AutoCAD Version Combo
        Dim i As Integer
        ' One combo entry is added per row of the "Acad" table, in table order.
        For i = 0 To Data.ds.Tables("Acad").Rows.Count - 1
            cboAcadVersions.Items.Add(Data.ds.Tables("Acad").Rows(i).Item("AcadVersion"))
        Next

        ' Maps the numeric version code to its display text, for example code 7 selects the 2009
        ' entry. A code outside 5 to 10 leaves the combo text as it was.
        Select Case Data.Defaults.AcadVersion
            Case 5
                cboAcadVersions.Text = "AutoCAD 2007"
            Case 6
                cboAcadVersions.Text = "AutoCAD 2008"
            Case 7
                cboAcadVersions.Text = "AutoCAD 2009"
            Case 8
                cboAcadVersions.Text = "AutoCAD 2010"
            Case 9
                cboAcadVersions.Text = "AutoCAD 2011"
            Case 10
                cboAcadVersions.Text = "AutoCAD 2012"
        End Select

        ' If anything in this block throws, the language label and combo are hidden instead of
        ' showing an incomplete list.
        Try

            'Languages Combo 
            'English  = 1, 
            'Simplified Chinese = 2
            'Spanish = 3
            cboLanguages.Items.AddRange(New Object() {"English", "Simplified Chinese", "Spanish"})

            ' An unknown language id falls back to English, so the combo always shows a choice
            ' when the block completes.
            Select Case Data.Defaults.LanguageId
                Case LanguageID.English
                    cboLanguages.Text = "English"
                Case LanguageID.SimplifiedChinese
                    cboLanguages.Text = "Simplified Chinese"
                Case LanguageIdEnum.Spanish
                    cboLanguages.Text = "Spanish"
                Case Else
                    cboLanguages.Text = "English"
            End Select

        Catch ex As Exception
            lblLanguage.Visible = False
            cboLanguages.Visible = False
        End Try

        'Default File Types: DWG, DXF, SCN
        Me.cboDefaultFileTypes.Items.Add("DWG")
        Me.cboDefaultFileTypes.Items.Add("DXF")
        Me.cboDefaultFileTypes.Items.Add("SCN")
        ' The saved default extension is shown trimmed. If nothing was ever saved, the combo text
        ' is empty.
        Me.cboDefaultFileTypes.Text = (Utilities.AllTrim(GetSetting("Mac2Code", "Defaults", "DefaultExt", ""), True))

        'Default DWG Import Wizard
        cboDefaultImpWizards.Items.Clear()

        For i = 0 To Data.dvWizFormats.Count - 1
            cboDefaultImpWizards.Items.Add(Data.dvWizFormats.Item(i)("FormatName"))
        Next

        ' The default wizard is read from the first defaults row through Utilities.CheckNull with
        ' the string type flag.
        cboDefaultImpWizards.Text = Utilities.CheckNull(Data.dvSystemDefaults.Item(0)("DefaultImpWizard"), rcMiscFunctions.clsUtility.nVarType.vString)

    End Sub

    ''' <summary>
    ''' Reads every caption from the first row of Data.dvLabelCaptions, so that view must hold at
    ''' least one row.
    ''' </summary>
    Private Sub LoadFieldCaptions()

        'Module Number that support custom field captions:
        '1 - Record Entry Screen
        '2 - Job Preferences

        txtRecordEntry.Text = Data.dvLabelCaptions.Item(0)("PARTNAME")
        txtRecordMaterial.Text = Data.dvLabelCaptions.Item(0)("PartMaterial")
        txtRecordQty.Text = Data.dvLabelCaptions.Item(0)("Quantity")
        txtRecordXDim.Text = Data.dvLabelCaptions.Item(0)("XDIM")
        txtRecordYDim.Text = Data.dvLabelCaptions.Item(0)("YDIM")
        txtRecordZDim.Text = Data.dvLabelCaptions.Item(0)("ZDIM")
        txtRecordDesc.Text = Data.dvLabelCaptions.Item(0)("PartDesc")

        '8 Comment captions in Job Properties. 

        txtLabelField1.Text = Data.dvLabelCaptions.Item(0)("JobInfo1")
        txtLabelField2.Text = Data.dvLabelCaptions.Item(0)("JobInfo2")
        txtLabelField3.Text = Data.dvLabelCaptions.Item(0)("JobInfo3")
        txtLabelField4.Text = Data.dvLabelCaptions.Item(0)("JobInfo4")
        txtLabelField5.Text = Data.dvLabelCaptions.Item(0)("JobInfo5")
        txtLabelField6.Text = Data.dvLabelCaptions.Item(0)("JobInfo6")
        txtLabelField7.Text = Data.dvLabelCaptions.Item(0)("JobInfo7")
        txtLabelField8.Text = Data.dvLabelCaptions.Item(0)("JobInfo8")

    End Sub

    ''' <summary>
    ''' Builds the three columns that LoadDynamicVars fills by name. DynVarName, VarValue and
    ''' DynGUID must match the names used there.
    ''' </summary>
    Private Sub FormatDynamicVars()

        Dim col As DataGridViewTextBoxColumn

        With Me.dgDynamicVars
            col = New DataGridViewTextBoxColumn

            .RowTemplate.Height = 20

            ' With no placeholder new row, row indexes match the rows added from the view. Users
            ' can still delete rows.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = True

            With col
                .HeaderText = "Name"
                .Name = "DynVarName"
                .Width = 100

            End With

            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn

            With col
                .HeaderText = "Value"
                .Name = "VarValue"
                .Width = 300
                .ValueType = GetType(System.String)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            .Columns.Add(col)

            col = New DataGridViewTextBoxColumn

            With col
                .HeaderText = "DynGUID"
                .Name = "DynGUID"
                ' The GUID stays hidden but keeps each grid row tied to its source record.
                .Visible = False
            End With

            .Columns.Add(col)

        End With

    End Sub

    ''' <summary>
    ''' Adds one grid row per dynamic-variable record and fills it by column name. Row i matches
    ''' view item i only when the grid starts empty.
    ''' </summary>
    Private Sub LoadDynamicVars()

        Dim i As Integer

        With Data.dvDefaultDynVars

            For i = 0 To .Count - 1

                dgDynamicVars.Rows.Add()

                dgDynamicVars.Rows(i).Cells("DynVarName").Value = .Item(i)("DynVarName")
                dgDynamicVars.Rows(i).Cells("VarValue").Value = .Item(i)("VarValue")
                dgDynamicVars.Rows(i).Cells("DynGUID").Value = .Item(i)("DynGUID")

            Next

        End With

    End Sub

    ''' <summary>
    ''' Clears both ShapeDone lists and lists the subfolder names under the root folder. When the
    ''' root is empty, it sets RcimLoc plus "\ShapeDone" in the defaults row and creates that folder
    ''' if it is missing.
    ''' </summary>
    Public Sub LoadShapeDoneGrids()

        Dim sFolderPath As String
        lvShapeDoneFolders.Items.Clear()
        lvShapeDoneFiles.Items.Clear()

        If Len(Data.dvSystemDefaults.Item(0)("ShapeDoneFolder")) = 0 Then

            Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder") = Data.Defaults.RcimLoc & "\ShapeDone"

            If My.Computer.FileSystem.DirectoryExists(Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder")) = False Then
                Utilities.CreateFolder(Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder"))
            End If

        End If

        ' Any error while listing, such as a root that cannot be read, is swallowed and leaves the
        ' folder list empty.
        Try
            For Each sFolderPath In My.Computer.FileSystem.GetDirectories(Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder"))
                lvShapeDoneFolders.Items.Add(Utilities.GetPartNameFromPath(sFolderPath))
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Deletes every file and every subfolder, with all of its contents, inside root\psFoldername.
    ''' The named folder itself remains and the folder list is not refreshed.
    ''' </summary>
    Private Sub DeleteShapeDoneFilesInFolder(psFoldername As String)

        Dim sFilePath As String

        ' The file list is cleared first so it cannot show files that are about to be deleted.
        lvShapeDoneFiles.Items.Clear()

        For Each sFilePath In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder") & "\" & psFoldername)
            My.Computer.FileSystem.DeleteFile(sFilePath)
        Next

        For Each sFilePath In My.Computer.FileSystem.GetDirectories(Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder") & "\" & psFoldername)
            My.Computer.FileSystem.DeleteDirectory(sFilePath, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the file list from every selected folder, so a multi-selection shows the files of
    ''' all of them together. Only top-level files are listed, and errors go to ErrorWrapper.
    ''' </summary>
    Private Sub lvShapeDoneFolders_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lvShapeDoneFolders.SelectedIndexChanged

        lvShapeDoneFiles.Items.Clear()

        Dim sFilePath As String
        Dim i As Integer

        Try
            For i = 0 To lvShapeDoneFolders.Items.Count - 1
                If lvShapeDoneFolders.Items(i).Selected = True Then
                    For Each sFilePath In My.Computer.FileSystem.GetFiles(Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder") & "\" & lvShapeDoneFolders.Items(i).Text)
                        lvShapeDoneFiles.Items.Add(Utilities.GetPartNameFromPath(sFilePath))
                    Next
                End If
            Next

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub cmnuShapeDoneFolder_DeleteAllFiles_Click(sender As System.Object, e As System.EventArgs) Handles cmnuShapeDoneFolder_DeleteAllFiles.Click

        Dim sFolderName As String

        ' Acts only on the first selected folder, even when several are selected, and only after
        ' the user answers Yes.
        If lvShapeDoneFolders.SelectedItems.Count = 0 Then Exit Sub

        sFolderName = lvShapeDoneFolders.SelectedItems(0).Text

        If MsgBox("Delete all Files in " & sFolderName, MsgBoxStyle.YesNo, "Delete ShapeDone Files?") = MsgBoxResult.Yes Then
            DeleteShapeDoneFilesInFolder(sFolderName)
        End If

    End Sub

    Private Sub optMatDesc_CheckedChanged(sender As Object, e As System.EventArgs) Handles optMatDesc.CheckedChanged

    End Sub

    Private Sub optMatCode_CheckedChanged(sender As Object, e As System.EventArgs) Handles optMatCode.CheckedChanged

    End Sub

    ''' <summary>
    ''' The GUID column has width 0, so it is hidden but still available as SubItems(1).
    ''' DeleteOutsideLayers reads it there to find the matching row.
    ''' </summary>
    Private Sub FormatLvOutsideLayers()

        With lvOutSideLayers

            .Columns.Add("Layer", 190, HorizontalAlignment.Left)
            .Columns.Add("OutsideLayerGUID", 0, HorizontalAlignment.Left)

        End With

    End Sub

    ''' <summary>
    ''' Each item shows the layer name and carries its GUID as the second subitem, in the order of
    ''' Data.dvOutsideLayers.
    ''' </summary>
    Private Sub LoadLvOutsideLayers()

        Dim i As Integer

        For i = 0 To Data.dvOutsideLayers.Count - 1

            lvOutSideLayers.Items.Add(Data.dvOutsideLayers.Item(i)("LayerName"))

            lvOutSideLayers.Items(lvOutSideLayers.Items.Count - 1).SubItems.Add(Data.dvOutsideLayers.Item(i)("OutsideLayerGUID"))

        Next

    End Sub

    Private Sub cmnuOutside_Add_Click(sender As System.Object, e As System.EventArgs) Handles cmnuOutside_Add.Click, tsbOutsideLayer_Add.Click
        AddOutsideLayer()
    End Sub

    ''' <summary>
    ''' Adds a table row with a new GUID and the placeholder name, then appends a matching list item
    ''' and opens it for renaming. Priority is the item count plus one, so with 3 items the new row
    ''' gets 4.
    ''' </summary>
    Private Sub AddOutsideLayer()

        Dim sGuid As String
        Dim drNewBat As DataRow
        Dim i As Integer

        sGuid = Utilities.ReturnGUID()

        drNewBat = Data.ds.Tables("OutsideLayers").NewRow

        drNewBat.Item("OutsideLayerGUID") = sGuid
        drNewBat.Item("LayerName") = "NewOutsideLayer"
        drNewBat.Item("Priority") = lvOutSideLayers.Items.Count + 1

        Data.ds.Tables("OutsideLayers").Rows.Add(drNewBat)

        With lvOutSideLayers

            ' Resets every item's background to white before the new item is added.
            For i = 0 To .Items.Count - 1
                .Items(i).BackColor = Color.White
            Next

            .Items.Add("NewOutsideLayer")

            .Items(.Items.Count - 1).SubItems.Add(sGuid)

            .EnsureVisible(.Items.Count - 1)
            .Items(.Items.Count - 1).Selected = True

            ' The new item was just selected, so SelectedItems(0) is that item. Label editing must
            ' be enabled on the list for this to open an editor.
            .SelectedItems(0).BeginEdit()

            ' Clears any GUID filter left by DeleteOutsideLayers so the view shows all rows again.
            Data.dvOutsideLayers.RowFilter = ""

        End With

    End Sub

    ''' <summary>
    ''' Asks for confirmation in the current language, then deletes the selected layers. Any
    ''' language other than Simplified Chinese gets the English prompt.
    ''' </summary>
    Private Sub cmnuOutside_Delete_Click(sender As System.Object, e As System.EventArgs) Handles cmnuOutside_Delete.Click, tsbOutsideLayer_Delete.Click

        Cursor.Current = Cursors.WaitCursor

        If lvOutSideLayers.SelectedItems.Count > 0 Then

            Dim result As DialogResult

            Select Case Data.Defaults.LanguageId
                Case LanguageID.English
                    result = MessageBox.Show("Are you sure you want to delete the selected outside layer(s)?", _
                    MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                Case LanguageID.SimplifiedChinese
                    result = MessageBox.Show("你肯定你想删除被选择的外面的层吗？", _
                    MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    result = MessageBox.Show("Are you sure you want to delete the selected outside layer(s)?", _
                  MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            End Select

            If result = DialogResult.Yes Then

                DeleteOutsideLayers(False)

            End If

        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Removes each selected item and the table row with the same GUID, then renumbers the
    ''' priorities of the remaining rows.
    ''' </summary>
    Private Sub DeleteOutsideLayers(ByVal bFromKeyDown As Boolean)

        Try

            If lvOutSideLayers.SelectedItems.Count > 0 Then

                'Backward loop
                Dim i As Integer
                Dim sGuid As String

                ' The loop runs backward because Remove shrinks SelectedItems, and a forward index
                ' would skip items.
                For i = lvOutSideLayers.SelectedItems.Count - 1 To 0 Step -1

                    sGuid = lvOutSideLayers.SelectedItems(i).SubItems(1).Text
                    lvOutSideLayers.SelectedItems(i).Remove()

                    ' Filters the view to the one GUID so that Item(0) is the row to delete. If no
                    ' row matches, only the list item is removed.
                    Data.dvOutsideLayers.RowFilter = "OutsideLayerGUID = '" & sGuid & "'"

                    If Data.dvOutsideLayers.Count > 0 Then
                        Data.dvOutsideLayers.Item(0).Delete()
                    End If

                Next

                'reset priority
                Data.dvOutsideLayers.RowFilter = ""
                ' Sorting by priority and renumbering from 0 closes the gaps left by deleted rows.
                ' For example, priorities 1, 2 and 4 become 0, 1 and 2.
                Data.dvOutsideLayers.Sort = "Priority ASC"

                For i = 0 To Data.dvOutsideLayers.Count - 1
                    Data.dvOutsideLayers.Item(i)("Priority") = i
                Next
            End If


        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' As with the outside layers, a zero-width second column holds the GUID out of sight.
    ''' </summary>
    Private Sub FormatLvExcludeLayers()

        With lvExcludeLayers

            .Columns.Add("Layer", 190, HorizontalAlignment.Left)
            .Columns.Add("ExcLayerGUID", 0, HorizontalAlignment.Left)

        End With

    End Sub

    ''' <summary>
    ''' Builds three string columns that sort automatically when a header is clicked, with row
    ''' headers hidden.
    ''' </summary>
    Private Sub FormatDgvSystem()

        Dim doCol As DataGridViewTextBoxColumn

        dgvSystem.RowHeadersVisible = False

        doCol = New DataGridViewTextBoxColumn
        With doCol
            .HeaderText = "Name"
            .Name = "VarName"
            .Width = 120
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgvSystem.Columns.Add(doCol)

        doCol = New DataGridViewTextBoxColumn
        With doCol
            .HeaderText = "Value"
            .Name = "VarValue"
            .Width = 100
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgvSystem.Columns.Add(doCol)

        doCol = New DataGridViewTextBoxColumn
        With doCol
            .HeaderText = "Comments"
            .Name = "Comments"
            .Width = 450
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With

        dgvSystem.Columns.Add(doCol)

    End Sub

End Class
