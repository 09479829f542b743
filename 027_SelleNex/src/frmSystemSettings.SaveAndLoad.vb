' Copies the settings form's controls into per-user registry values and into the first row of the
' system-defaults and label-caption views, then saves those tables and closes. If the chosen CAD
' version code differs from the one loaded, the OK handler instead saves all working data, closes
' the CAD instance and ends the process. Cancel rolls back pending edits to the system-defaults
' table. On load the form fills its combos, lists and grids, builds the folder tree with
' LoadFolderStructure and only then reselects the stored import folder. That folder is found by
' its GUID key, so it can be selected only after the tree exists.
Imports Microsoft.Win32
Imports System.ServiceProcess
Partial Public Class frmSystemSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every assignment inside the With block goes to row 0 of Data.dvSystemDefaults, which must
    ''' exist. Nothing reaches the database until the Save calls that follow the block.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.WaitCursor

        ' Stays 0 if the combo text matches none of the branches below. In that case it differs
        ' from any nonzero Data.Defaults.AcadVersion, and the shutdown branch at the end runs.
        Dim iCurAcadVersion As Integer

        With Data.dvSystemDefaults(0)
            ' Each recognised version name maps to an integer code, from 5 to 10. The code is
            ' stored in the registry as text and kept locally for the comparison at the end of the
            ' method.
            If cboAcadVersions.Text = "AutoCAD 2007" Then
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "5")
                iCurAcadVersion = 5
            ElseIf cboAcadVersions.Text = "AutoCAD 2008" Then
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "6")
                iCurAcadVersion = 6
            ElseIf cboAcadVersions.Text = "AutoCAD 2009" Then
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "7")
                iCurAcadVersion = 7
            ElseIf cboAcadVersions.Text = "AutoCAD 2010" Then
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "8")
                iCurAcadVersion = 8
            ElseIf cboAcadVersions.Text = "AutoCAD 2011" Then
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "9")
                iCurAcadVersion = 9
            ElseIf cboAcadVersions.Text = "AutoCAD 2012" Then
                SaveSetting("Mac2Code", "ACADVersion", "CurVer", "10")
                iCurAcadVersion = 10
            End If

            ' An unmatched language name leaves both the registry value and
            ' Data.Defaults.LanguageId unchanged. The value is "val", the name clsData reads at start
            ' (Mono's registry tells names apart by case).
            If cboLanguages.Text = "English" Then
                SaveSetting("Mac2Code", "Language", "val", "1")
                Data.Defaults.LanguageId = LanguageCode.English
            ElseIf cboLanguages.Text = "Simplified Chinese" Then
                SaveSetting("Mac2Code", "Language", "val", "2")
                Data.Defaults.LanguageId = LanguageCode.Chinese
            ElseIf cboLanguages.Text = "Spanish" Then
                SaveSetting("Mac2Code", "Language", "val", "3")
                Data.Defaults.LanguageId = LanguageIdEnum.Spanish
            End If

            ' Boolean options go to the registry as text. Note that they use different encodings:
            ' "TRUE"/"FALSE" here and "1"/"0" for the trace window.
            If chkMaximizeAcad.Checked = True Then
                SaveSetting("Mac2Code", "ACADStatus", "Maximize", "TRUE")
            Else
                SaveSetting("Mac2Code", "ACADStatus", "Maximize", "FALSE")
            End If

            If chkAutomaticBackups.Checked = True Then
                SaveSetting("Mac2Code", "AutoArchive", "Status", "TRUE")
            Else
                SaveSetting("Mac2Code", "AutoArchive", "Status", "FALSE")
            End If

            If chkViewTraceWindow.Checked = True Then
                SaveSetting("Mac2Code", "AcadSettings", "ViewTraceWindow", "1")
            Else
                SaveSetting("Mac2Code", "AcadSettings", "ViewTraceWindow", "0")
            End If

            ' From here, options are written as columns of the defaults row rather than to the
            ' registry.
            .Item("ScrapManagement") = chkEnableScrapManagement.Checked
            .Item("EnableMaterialHandling") = chkEnableMaterialHandling.Checked
            .Item("EnableTiaraSS") = chkEnableSecondShift.Checked

            'Save Network Lock
            If chkNetworkLock.Checked = True Then
                'Network
                Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "0")

                'Stop the Sentinel Protection Server service
                Try
                    ' Checking CanStop first avoids an exception when the service is already
                    ' stopped. Any other failure, such as a missing service or no rights to
                    ' control it, is swallowed, so the LockType value is written either way.
                    Dim sc As New ServiceController("Sentinel Protection Server")
                    If sc.CanStop Then
                        sc.Stop()
                    End If
                Catch ex As Exception
                End Try


            Else
                'Standalone
                Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Bravinor", "LockType", "1")

                'Start the Sentinel Protection Server service
                Try
                    ' Starts the service only when it is not already running. Errors are ignored,
                    ' as in the network branch.
                    Dim sc As New ServiceController("Sentinel Protection Server")
                    If sc.Status <> ServiceControllerStatus.Running Then
                        sc.Start()
                    End If
                Catch ex As Exception
                End Try

            End If


            .Item("IncludeDynVars") = chkIncludeDynamicVars.Checked
            .Item("ContinuousJobId") = chkContinuousJobId.Checked

            ' The material lists and the parts grid on the main form are rebuilt only when the
            ' display mode actually changes. Saving with the same option checked costs nothing.
            If optMatDesc.Checked = True Then
                If .Item("MatDescCode") <> 0 Then
                    .Item("MatDescCode") = 0
                    newFrmMain.LoadMaterials()
                    If Data.dvJobRecords.Count > 0 Then
                        ' In description mode the job's DefaultMaterial is shown as stored. This
                        ' requires at least one job record, which the Count check guards.
                        newFrmMain.cboMaterials.Text = Data.dvJobRecords(0)("DefaultMaterial")
                    End If
                    newFrmMain.FormatDgParts()
                    newFrmMain.LoadDgParts()
                End If
            ElseIf optMatCode.Checked = True Then
                If .Item("MatDescCode") <> 1 Then
                    .Item("MatDescCode") = 1
                    newFrmMain.LoadMaterials()
                    If Data.dvJobRecords.Count > 0 Then
                        ' In code mode the stored default material is passed through
                        ' Data.ReturnMaterialCode, so the combo shows the code form.
                        newFrmMain.cboMaterials.Text = Data.ReturnMaterialCode(Data.dvJobRecords(0)("DefaultMaterial"))
                    End If
                    newFrmMain.FormatDgParts()
                    newFrmMain.LoadDgParts()
                End If
            End If

            ' If neither option is checked, PAGMaterials keeps its previous value.
            If optPAGMaterials_Job.Checked Then
                .Item("PAGMaterials") = 0
            ElseIf optPAGMaterials_All.Checked Then
                .Item("PAGMaterials") = 1
            End If


            .Item("MatAttrib1") = txtMatAtt1.Text
            .Item("MatAttrib2") = txtMatAtt2.Text
            .Item("MatAttrib3") = txtMatAtt3.Text
            .Item("MatAttrib4") = txtMatAtt4.Text
            .Item("MatAttrib5") = txtMatAtt5.Text

            ' These two checks are independent. If neither label option is checked, LabelFile is
            ' left as it was.
            If optNoLabels.Checked Then
                .Item("LabelFile") = "STANDARD LABEL"
            End If

            If optCommaDelimitedLabels.Checked Then
                .Item("LabelFile") = "COMMA DELIMITED LABEL"
            End If

            .Item("WmfFile") = chkPreviewOnLabels.Checked

            'ShapeDone Info
            .Item("ShapeDone") = chkEnableShapeDone.Checked
            .Item("ShapeDoneFolder") = txtShapeDoneFolder.Text
            .Item("OutSideLayerPrefix") = chkLayerNameIsPrefix.Checked
            .Item("RenameLayers") = chkRenameOutsideLayers.Checked

            .Item("KnwDwgDir") = txtKnowledgeDrawingDir.Text
            .Item("DOITFileDir") = txtDOITFileDir.Text
            .Item("GCodeFileDir") = txtDataOutputDir.Text
            .Item("DefaultSCNDir") = txtSCNDir.Text
            .Item("DefaultDWGDir") = txtDWGDir.Text
            .Item("DefaultDXFDir") = txtDXFDir.Text

            ' The default file type is trimmed and kept in the registry, not in the defaults row.
            SaveSetting("Mac2Code", "Defaults", "DefaultExt", cboDefaultFileTypes.Text.Trim)

            .Item("SubfolderLabels") = chkSubfolderLabels.Checked
            .Item("SubfolderReports") = chkSubfolderReports.Checked
            .Item("SubfolderNestedDWGs") = chkSubfolderNestedDWGs.Checked
            .Item("SubfolderCodeSingleDWGs") = chkSubfolderCodeSingleDWGs.Checked
            .Item("DefaultImpWizard") = cboDefaultImpWizards.Text

            ' A null WindowWidth is taken as a row that never had a layout saved. In that case the
            ' window and splitter sizes are seeded together, e.g. 900 by 700 with a 375 splitter
            ' distance.
            If IsDBNull(.Item("WindowWidth")) Then
                .Item("WindowWidth") = 900
                .Item("WindowHeight") = 700
                .Item("LvJobsHeight") = 400
                .Item("dgPartsHeight") = 400
                .Item("SplitContainerDistance") = 375
            End If


            'label info
            Data.dvLabelCaptions(0)("PARTNAME") = txtRecordEntry.Text
            ' Caption edits go to row 0 of dvLabelCaptions, which is written out by
            ' Data.SaveLabelCaptions below.
            Data.dvLabelCaptions(0)("PartMaterial") = txtRecordMaterial.Text
            Data.dvLabelCaptions(0)("Quantity") = txtRecordQty.Text
            Data.dvLabelCaptions(0)("XDIM") = txtRecordXDim.Text
            Data.dvLabelCaptions(0)("YDIM") = txtRecordYDim.Text
            Data.dvLabelCaptions(0)("ZDIM") = txtRecordZDim.Text
            Data.dvLabelCaptions(0)("PartDesc") = txtRecordDesc.Text

            Data.dvLabelCaptions(0)("JobInfo1") = txtLabelField1.Text
            Data.dvLabelCaptions(0)("JobInfo2") = txtLabelField2.Text
            Data.dvLabelCaptions(0)("JobInfo3") = txtLabelField3.Text
            Data.dvLabelCaptions(0)("JobInfo4") = txtLabelField4.Text
            Data.dvLabelCaptions(0)("JobInfo5") = txtLabelField5.Text
            Data.dvLabelCaptions(0)("JobInfo6") = txtLabelField6.Text
            Data.dvLabelCaptions(0)("JobInfo7") = txtLabelField7.Text
            Data.dvLabelCaptions(0)("JobInfo8") = txtLabelField8.Text

            .Item("ShowPartProperties") = chkShowPartProperties.Checked
            .Item("TouchNPrintLabel") = txtTNPLabel.Text

        End With

        ' These run after the directory columns above have been set in the row, and before
        ' anything is saved.
        Data.LoadKnowledges()
        Data.LoadDoits()

        ' Each Save call persists its own table. Only the system-defaults changes are undone by
        ' Cancel, and they cannot be once this runs.
        Data.SaveSystemDefaults()
        Data.SaveDefaultDynVars()
        Data.SaveExcLayer()
        Data.SaveIncLayer()
        Data.SaveOutsideLayer()
        Data.SaveLabelCaptions()

        ' The import folder is kept twice: in the registry, where Load reads the text and Tag, and
        ' in My.Settings, where Load reads the GUID used to select the tree node.
        SaveSetting("SelleNex", "ImportWizard", "AssemblyFolder", txtFolder.Text)
        ' With no folder chosen Tag is Nothing, which SaveSetting refuses.
        SaveSetting("SelleNex", "ImportWizard", "FolderGUID", If(txtFolder.Tag, ""))
        ' Load finds the folder again through My.Settings.
        My.Settings.AssemblyImportfolder = txtFolder.Text
        My.Settings.AssemblyImportfolderGUID = If(txtFolder.Tag, "")
        My.Settings.Save()

        ' Example: if the selected entry maps to 8 and the loaded version is 7, the two differ and
        ' the application shuts down instead of just closing the form.
        If iCurAcadVersion <> Data.Defaults.AcadVersion Then
            ' LanguageId was updated earlier in this handler, so the notice appears in the newly
            ' chosen language.
            Select Case Data.Defaults.LanguageId
                Case LanguageID.English
                    MessageBox.Show("Router-SELTEVIA Automation Suite must shut down to load the correct version of AutoCAD.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
                Case LanguageID.SimplifiedChinese
                    MessageBox.Show("Router-SELTEVIA Automation Suite 必须关闭装 AutoCAD 的正确的版本。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
                Case Else
                    MessageBox.Show("Router-SELTEVIA Automation Suite must shut down to load the correct version of AutoCAD.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
            End Select

            ' Clearing every RowFilter makes each view expose all of its rows before the full
            ' round of saves below.
            Data.dvJobRecords.RowFilter = ""
            Data.dvDynVars.RowFilter = ""
            Data.dvPartRecords.RowFilter = ""
            Data.dvTagVars.RowFilter = ""
            Data.dvLogEntries.RowFilter = ""
            Data.dvBatchedJobs.RowFilter = ""
            Data.dvBatchLists.RowFilter = ""
            Data.SaveBatchList()
            Data.SaveBatchedJobs()
            Data.SaveJobRecords()
            Data.SaveDynVars()
            Data.SavePartRecords()
            Data.SaveTagVars(False)
            Data.SaveLogEntry()
            Data.SaveLabelCaptions()
            Data.SaveJobDefaults()
            ' The exit flag is set before the documents are closed. Failures in closing or killing
            ' the CAD instance are ignored, so shutdown continues regardless.
            Try
                My.Application.objAcad.bStartingExit = True
                My.Application.objAcad.CloseAllDocs()
            Catch ex1 As Exception

            End Try

            Try
                My.Application.objAcad.KillACADInstance()
            Catch ex2 As Exception

            End Try

            ' End stops the process at once, so the import-folder settings are saved above,
            ' before this branch. The cursor is not reset on this path.
            Data.CloseConn()
            End
        End If

        ' Reached only when the version did not change.
        Cursor.Current = Cursors.Default

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Reverts pending edits in the SystemDefaults table since its last AcceptChanges. Registry
        ' values and other tables are not touched, and OK is where those are written.
        Data.ds.Tables("SystemDefaults").RejectChanges()

        Me.Close()
    End Sub

    Private Sub chkRenameOutsideLayers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRenameOutsideLayers.CheckedChanged
        ' The area tolerance controls are usable only while layer renaming is on. Load disables
        ' them at start.
        lblAreaTolerance.Enabled = chkRenameOutsideLayers.Checked
        txtAreaTolerance.Enabled = chkRenameOutsideLayers.Checked
    End Sub

    Private Sub frmSystemSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The checkbox mirrors the stored PreviewOff flag.
        If Not My.Settings.PreviewOff Then
            chkPreviewOff.Checked = False
        Else
            chkPreviewOff.Checked = True
        End If

        ' The tab is removed from view, but its grid is still formatted and loaded below.
        tcRouterSELTEVIASettings.TabPages.Remove(tpDynamicVariables)

        lblAreaTolerance.Enabled = False
        txtAreaTolerance.Enabled = False

        ' RotateFlip changes the button images in place, turning them 90 and 270 degrees to point
        ' opposite ways.
        btnOutsideLayers_PriorityHigher.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        btnOutsideLayers_PriorityLower.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)

        ' Data, combos and captions load before the lists and grids are formatted and filled.
        LoadData()
        LoadCombos()
        LoadFieldCaptions()

        FormatDynamicVars()
        FormatLvOutsideLayers()
        FormatLvExcludeLayers()

        FormatDgvSystem()
        FormatDgvGeometric()
        FormatDgvLayer()
        FormatDgvOther()

        LoadDynamicVars()
        LoadLvOutsideLayers()
        LoadLvExcludeLayers()

        ' The tree must be built here, because the lookup below can only find nodes that already
        ' exist.
        LoadFolderStructure()

        ' Text and Tag come from the registry, while the node to select is located with the GUID
        ' kept in My.Settings.
        If My.Settings.AssemblyImportfolder.Length > 0 Then
            txtFolder.Text = GetSetting("SelleNex", "ImportWizard", "AssemblyFolder", "")
            txtFolder.Tag = GetSetting("SelleNex", "ImportWizard", "FolderGUID", "")
            ' Find searches all levels by node key, and LoadFolderStructure uses each folder's
            ' GUID as that key.
            Dim nodes() As TreeNode = TreeView1.Nodes.Find(My.Settings.AssemblyImportfolderGUID, True)
            If nodes.Length > 0 Then
                TreeView1.SelectedNode = nodes(0)
            End If
        End If

        ' Removed after loading, like the dynamic variables tab.
        tcRouterSELTEVIASettings.TabPages.Remove(tpNCVars)

        lvShapeDoneFolders.Columns.Add("ShapeDone Folders", 145, HorizontalAlignment.Left)
        lvShapeDoneFiles.Columns.Add("ShapeDone Files", 145, HorizontalAlignment.Left)

        LoadShapeDoneGrids()

        ' The first ShapeDone folder is selected only when the list has any items.
        If lvShapeDoneFolders.Items.Count > 0 Then lvShapeDoneFolders.Items(0).Selected = True

        SetToolTips(Me)
    End Sub

    ''' <summary>
    ''' Builds TreeView1 from dvFolderStructures using repeated passes. Each node gets its
    ''' FolderGUID as both key and Tag, and Level is compared numerically by implicit conversion.
    ''' </summary>
    Private Sub LoadFolderStructure()
        Dim bContinue As Boolean
        Dim iFolderIdx As Integer

        Dim arrTreeNodes() As TreeNode
        Dim strFilter As String

        Dim strFolderGUID As String
        Dim strFolderName As String
        Dim strSubordinateTo As String
        Dim strLevel As String

        Dim arrNodes() As TreeNode
        Dim oNextNode As TreeNode
        Dim oNextNode1 As TreeNode
        Dim oNextNode2 As TreeNode

        ' The caller's row filter is saved so every folder row can be read, and it is restored
        ' before returning.
        strFilter = Data.dvFolderStructures.RowFilter
        Data.dvFolderStructures.RowFilter = ""

        Dim oTreeNodes As TreeNodeCollection = TreeView1.Nodes
        bContinue = True
        ' Passes repeat until one adds no node, so a child listed before its parent is placed on a
        ' later pass. Example: rows C under B, B under A, and A at level 0. Pass one adds A, pass
        ' two adds B, pass three adds C, and pass four adds nothing and stops.
        While bContinue = True
            bContinue = False
            For iFolderIdx = 0 To Data.dvFolderStructures.Count - 1
                strFolderGUID = Data.dvFolderStructures(iFolderIdx)("FolderGUID")
                strFolderName = Data.dvFolderStructures(iFolderIdx)("FolderName")
                strSubordinateTo = Data.dvFolderStructures(iFolderIdx)("SubordinateTo")
                strLevel = Data.dvFolderStructures(iFolderIdx)("Level")

                ' A folder already in the tree is skipped, so no row is added twice across passes.
                arrTreeNodes = TreeView1.Nodes.Find(strFolderGUID, True)
                If arrTreeNodes.Length = 0 Then     'folder not added in treeview
                    ' Level 0 rows become roots. Level 1 rows with no parent are also treated as
                    ' roots.
                    If strLevel = 0 Then            'Add Root folder to tree view
                        oNextNode = oTreeNodes.Add(strFolderGUID, strFolderName)
                        oNextNode.Tag = strFolderGUID
                        bContinue = True
                    ElseIf strLevel = 1 And strSubordinateTo = "" Then  'Add level 1 to tree view
                        oNextNode1 = oTreeNodes.Add(strFolderGUID, strFolderName)
                        oNextNode1.Tag = strFolderGUID
                        bContinue = True
                    End If

                    'Check if subordinate node exist
                    If strSubordinateTo <> "" Then
                        arrNodes = TreeView1.Nodes.Find(strSubordinateTo, True)
                    Else
                        arrNodes = New TreeNode() {}
                    End If
                    ' A child is attached only once its parent exists. Rows whose parent never
                    ' appears are simply never added, and the loop still ends.
                    If arrNodes.Length <> 0 Then    'Exists
                        oNextNode2 = arrNodes(0).Nodes.Add(strFolderGUID, strFolderName)
                        oNextNode2.Tag = strFolderGUID
                        bContinue = True
                    End If

                End If
            Next
        End While
        oTreeNodes = Nothing

        ' Restoring the filter before ExpandAll leaves the view as the caller had it.
        Data.dvFolderStructures.RowFilter = strFilter
        TreeView1.ExpandAll()

    End Sub

End Class
