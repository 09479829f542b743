' Fills the job editor's combo boxes from the views on Data and drives navigation through the job
' library folder tree shown in lvJobs. LoadCombos fills the item lists and blanks their text, and
' PopulateControls then sets each combo's text from the first row of dvJobRecords, falling back to
' dvJobDefaults when that row has no primary drawing and checking post and DOIT files on disk.
' Folder navigation keeps a stack of folder GUIDs in arrayFolderLevels with mintArrayIndex as its
' top: opening a folder pushes, going to the parent pops, and both rebuild the tslJob path text by
' filtering dvFolderStructures and then clearing the filter. Column clicks set the sort on
' dvJobRecords and dvFolderStructures and reload the list for the current level.
Imports System.IO
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.ControlChars
Imports SelleNex.modStartUp
Imports System.ServiceProcess
Imports rcIWDataCollection

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' Reads only row 0 of dvJobRecords, so that view must already hold the job to show; if it is
    ''' empty, Item(0) throws and the Catch reports it. Combo text is set here, so LoadCombos must
    ''' have filled the item lists first.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            With Data.dvJobRecords.Item(0)
                ' The checkboxes follow the record, and are set first so that the knowledge and post
                ' combos' handlers below act on this job's choices, not on the previous job's.
                chkUsePrimaryDrawing.Checked = .Item("UsePrimaryKnowDrawing")
                chkUsePrimaryPost.Checked = .Item("UsePrimaryPost")
                ' A null PrimaryDrawing takes the defaults path: values from the first
                ' dvJobDefaults row go into the combos and most of them are also written back into
                ' the record, so a later save stores them.
                If IsDBNull(.Item("PrimaryDrawing")) Then
                    .Item("DefaultQty") = Data.dvJobDefaults.Item(0).Item("DefaultQty")
                    cboPrimaryKnows.Text = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
                    cboSecondaryKnows.Text = Data.dvJobDefaults.Item(0).Item("SecondaryDrawing")
                    .Item("SecondaryDrawing") = Data.dvJobDefaults.Item(0).Item("SecondaryDrawing")
                    ' Post files are looked up in the ncpost subfolder of RcimLoc; for example,
                    ' RcimLoc "C:\R" and post "P1" gives the path "C:\R\ncpost\P1".
                    If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0).Item("RcimLoc") & "\ncpost\" & Data.dvJobDefaults.Item(0).Item("PrimaryPost")) Then
                        cboPrimaryPosts.Text = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
                        .Item("PrimaryPost") = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
                    Else
                        ' When the default post file is missing, the combo is blanked and the
                        ' record's PrimaryPost is left unchanged.
                        cboPrimaryPosts.Text = ""
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show(
                                    "Specified Post Processor Does Not Exist.  Setting Primary Post Processor to the default Post Processor.",
                                    MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Case LanguageIDs.CHS
                                MessageBox.Show(
                                    "Specified Post Processor Does Not Exist.  Setting Primary Post Processor to the default Post Processor.",
                                    MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Case Else
                                MessageBox.Show(
                                    "Specified Post Processor Does Not Exist.  Setting Primary Post Processor to the default Post Processor.",
                                    MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Select
                    End If
                    ' The secondary post is checked on disk only when the record does not use the
                    ' primary post; otherwise the combo is disabled and just shows the default
                    ' name.
                    If Not .Item("UsePrimaryPost") Then
                        If My.Computer.FileSystem.FileExists(
                            Data.dvSystemDefaults(0).Item("RcimLoc") & "\ncpost\" &
                            Data.dvJobDefaults.Item(0).Item("SecondaryPost")) Then
                            cboSecondaryPosts.Text = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
                            .Item("SecondaryPost") = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
                        Else
                            cboSecondaryPosts.Text = .Item("SecondaryPost")
                            Select Case Data.Defaults.LanguageId
                                Case LanguageIDs.ENG
                                    MessageBox.Show(
                                        "Specified Post Processor Does Not Exist.  Setting Secondary Post Processor to blank.",
                                        MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Case LanguageIDs.CHS
                                    MessageBox.Show(
                                        "Specified Post Processor Does Not Exist.  Setting Secondary Post Processor to blank.",
                                        MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Case Else
                                    MessageBox.Show(
                                        "Specified Post Processor Does Not Exist.  Setting Secondary Post Processor to blank.",
                                        MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Select
                        End If
                    Else
                        cboSecondaryPosts.Enabled = False
                        cboSecondaryPosts.Text = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
                    End If
                    cboDOITFiles.Text = Data.dvJobDefaults.Item(0).Item("DOITFile")
                    .Item("DoitFile") = Data.dvJobDefaults.Item(0).Item("DOITFile")
                    ' MatDescCode selects how materials are shown: 0 shows DefaultMaterial as
                    ' stored, and 1 passes it through ReturnMaterialCode, matching the list
                    ' LoadMaterials builds. Any other value leaves the combo text unchanged.
                    If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                        cboMaterials.Text = .Item("DefaultMaterial")
                    ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                        cboMaterials.Text = Data.ReturnMaterialCode(.Item("DefaultMaterial"))
                    End If
                    ' ShapeDone and StartPointLong are copied from the defaults only on this path;
                    ' a row that already has a drawing keeps its own values.
                    .Item("ShapeDone") = Data.dvJobDefaults.Item(0).Item("ShapeDone")
                    .Item("StartPointLong") = Data.dvJobDefaults.Item(0).Item("StartPointLong")
                Else
                    ' On an existing row the drawings come straight from the record with no file
                    ' check, unlike the posts and the DOIT file below.
                    cboPrimaryKnows.Text = .Item("PrimaryDrawing")
                    cboSecondaryKnows.Text = .Item("SecondaryDrawing")

                    If My.Computer.FileSystem.FileExists(
                        Data.dvSystemDefaults(0).Item("RcimLoc") & "\ncpost\" & Data.dvJobRecords.Item(0).Item("PrimaryPost")) Then
                        cboPrimaryPosts.Text = Data.dvJobRecords.Item(0).Item("PrimaryPost")
                        .Item("PrimaryPost") = Data.dvJobRecords.Item(0).Item("PrimaryPost")
                    Else
                        cboPrimaryPosts.Text = ""
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show(
                                    "Specified Post Processor Does Not Exist.  Setting Primary Post Processor to blank.",
                                    MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Case LanguageIDs.CHS
                                MessageBox.Show(
                                    "Specified Post Processor Does Not Exist.  Setting Primary Post Processor to blank.",
                                    MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Case Else
                                MessageBox.Show(
                                    "Specified Post Processor Does Not Exist.  Setting Primary Post Processor to blank.",
                                    MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Select
                    End If

                    ' Re-enabled here because an earlier job with UsePrimaryPost set leaves the
                    ' combo disabled.
                    If Not .Item("UsePrimaryPost") Then
                        cboSecondaryPosts.Enabled = True
                        If My.Computer.FileSystem.FileExists(
                            Data.dvSystemDefaults(0).Item("RcimLoc") & "\ncpost\" &
                            .Item("SecondaryPost")) Then
                            cboSecondaryPosts.Text = .Item("SecondaryPost")
                            .Item("SecondaryPost") = .Item("SecondaryPost")
                        Else
                            cboSecondaryPosts.Text = .Item("SecondaryPost")
                            Select Case Data.Defaults.LanguageId
                                Case LanguageIDs.ENG
                                    MessageBox.Show(
                                        "Specified Post Processor Does Not Exist.  Setting Secondary Post Processor to the default Post Processor.",
                                        MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Case LanguageIDs.CHS
                                    MessageBox.Show(
                                        "Specified Post Processor Does Not Exist.  Setting Secondary Post Processor to the default Post Processor.",
                                        MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Case Else
                                    MessageBox.Show(
                                        "Specified Post Processor Does Not Exist.  Setting Secondary Post Processor to the default Post Processor.",
                                        MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Select
                        End If
                    Else
                        cboSecondaryPosts.Enabled = False
                        cboSecondaryPosts.Text = .Item("SecondaryPost")
                    End If

                    ' DOIT files are looked up in the DOITFileDir folder. When the file is
                    ' missing, only the combo is blanked; the record keeps its DOITFile name.
                    If My.Computer.FileSystem.FileExists(
                        Data.dvSystemDefaults(0).Item("DOITFileDir") & "\" & .Item("DOITFile")) Then
                        cboDOITFiles.Text = .Item("DOITFile")
                    Else
                        cboDOITFiles.Text = ""
                        Select Case Data.Defaults.LanguageId
                            Case LanguageIDs.ENG
                                MessageBox.Show("Specified DOIT File does not exist.", MSGBOX_CAPTION,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Case LanguageIDs.CHS
                                MessageBox.Show("Specified DOIT File does not exist.", MSGBOX_CAPTION,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Case Else
                                MessageBox.Show("Specified DOIT File does not exist.", MSGBOX_CAPTION,
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Select
                    End If

                    If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                        cboMaterials.Text = .Item("DefaultMaterial")
                    ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                        cboMaterials.Text = Data.ReturnMaterialCode(.Item("DefaultMaterial"))
                    End If
                End If


                ' The secondary drawing combo can be edited only while the primary drawing is not
                ' used for both.
                If chkUsePrimaryDrawing.Checked = True Then
                    cboSecondaryKnows.Enabled = False
                Else
                    cboSecondaryKnows.Enabled = True
                End If

                ' GetPost gets the full path of the primary knowledge drawing under KnwDwgDir,
                ' built from the combo text set above, so this call must come after both branches.
                ' The sort choice is applied only if cboSequenceSortingOptions holds items once
                ' LoadSequenceTasksFromPost has run.
                GetPost(Data.dvSystemDefaults.Item(0).Item("KnwDwgDir") & "\" & cboPrimaryKnows.Text)
                LoadSequenceTasksFromPost()
                If cboSequenceSortingOptions.Items.Count > 0 Then
                    ' A null SequenceSort selects index 3, which needs at least four items.
                    ' Otherwise the stored value is used as an item index; for example,
                    ' SequenceSort 1 puts the second entry's text in the combo.
                    If IsDBNull(.Item("SequenceSort")) Then
                        cboSequenceSortingOptions.SelectedIndex = 3
                    Else
                        cboSequenceSortingOptions.Text =
                            cboSequenceSortingOptions.Items(.Item("SequenceSort"))
                    End If
                End If
            End With
        Catch ex As Exception
            ' Any failure skips the remaining steps and is passed to ErrorWrapper with this
            ' method's name.
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills every editor combo's item list and blanks the text, so no entry appears chosen until
    ''' PopulateControls runs. Accuracies and measurements are appended without clearing, so a
    ''' second call would list their entries twice; nest summary locations and printers are cleared
    ''' first.
    ''' </summary>
    Private Sub LoadCombos()
        ' LoadKnowledges and LoadDoits reload their data views first, while LoadPosts and
        ' LoadMaterials use whatever dvPosts and dvMaterials already hold.
        LoadKnowledges()
        LoadDoits()
        LoadPosts()
        LoadMaterials()
        cboPrimaryKnows.Text = ""
        cboSecondaryKnows.Text = ""
        cboPrimaryPosts.Text = ""
        cboSecondaryPosts.Text = ""
        cboDOITFiles.Text = ""
        cboMaterials.Text = ""

        With cboAccuracies.Items
            .Add("1")
            .Add("2")
            .Add("3")
            .Add("4")
        End With

        ' The four units are added in the same order for each language, so a given index names the
        ' same unit whichever language is active.
        With cboMeasurements.Items
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    .Add("Decimal Imperial")
                    .Add("Metric")
                    .Add("Architectural Imperial")
                    .Add("Engineering Imperial")
                Case LanguageIDs.CHS
                    .Add("十进制标准")
                    .Add("公制")
                    .Add("建筑学标准")
                    .Add("工程标准")
                Case Else
                    .Add("Decimal Imperial")
                    .Add("Metric")
                    .Add("Architectural Imperial")
                    .Add("Engineering Imperial")
            End Select
        End With

        With cboNestSummaryLocations.Items
            .Clear()
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    .Add("Right")
                    .Add("Top-Left")
                    .Add("Top-Right")
                Case LanguageIDs.CHS
                    .Add("Right")
                    .Add("Top-Left")
                    .Add("Top-Right")
                Case Else
                    .Add("Right")
                    .Add("Top-Left")
                    .Add("Top-Right")
            End Select
        End With

        ' The list ends up holding the name of every printer installed on the machine, in the
        ' order PrinterSettings.InstalledPrinters returns them.
        With cboPrinters.Items
            Dim prnsetting As PrinterSettings = New PrinterSettings
            Dim prndoc As PrintDocument = New PrintDocument
            Dim defaultPrinter As String = prndoc.PrinterSettings.PrinterName
            .Clear()

            For Each prnName As String In PrinterSettings.InstalledPrinters
                .Add(prnName)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Data.LoadKnowledges runs before the thread check. When the call arrives off the UI thread,
    ''' the method calls itself again through Invoke, so Data.LoadKnowledges runs a second time on
    ''' the UI thread before the combos are filled.
    ''' </summary>
    Private Sub LoadKnowledges()
        Try
            Data.LoadKnowledges()
            If cboPrimaryKnows.InvokeRequired Then
                Dim MyDelegate As New SetCallback(AddressOf LoadKnowledges)
                Me.Invoke(MyDelegate, New Object() {})
            Else
                cboPrimaryKnows.Items.Clear()
                cboSecondaryKnows.Items.Clear()
                ' Both drawing combos get the same names in the same order.
                For intLoop As Integer = 0 To Data.dvKnowledges.Count - 1
                    cboPrimaryKnows.Items.Add(Data.dvKnowledges.Item(intLoop).Item("Name"))
                    cboSecondaryKnows.Items.Add(Data.dvKnowledges.Item(intLoop).Item("Name"))
                Next
            End If
        Catch ex As Exception
            ' A hint about the Knowledge Drawing Folder setting is added to the message, since
            ' failures here are reported as coming from that folder.
            ErrorWrapper(ex.Message & vbCrLf & vbCrLf & "Go to File -> Settings -> System Folders tab to confirm the Knowledge Drawing Folder path is correct.", ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Works on cboDOITFiles directly with no Invoke check or Catch, so it expects the UI thread
    ''' and lets errors from Data.LoadDoits reach the caller.
    ''' </summary>
    Private Sub LoadDoits()
        Data.LoadDoits()

        cboDOITFiles.Items.Clear()
        For intLoop As Integer = 0 To Data.dvDOITs.Count - 1
            cboDOITFiles.Items.Add(Data.dvDOITs.Item(intLoop).Item("Name"))
        Next
    End Sub

    Private Sub LoadPosts()
        cboPrimaryPosts.Items.Clear()
        cboSecondaryPosts.Items.Clear()
        For intLoop As Integer = 0 To Data.dvPosts.Count - 1
            cboPrimaryPosts.Items.Add(Data.dvPosts.Item(intLoop).Item("Name"))
            cboSecondaryPosts.Items.Add(Data.dvPosts.Item(intLoop).Item("Name"))
        Next
    End Sub

    ''' <summary>
    ''' Sort is set inside the loop, so the first pass reorders the view before item 0 is read, and
    ''' later passes set the same sort again; the items come out sorted by description or by code.
    ''' With MatDescCode other than 0 or 1 the list stays empty. Any RowFilter already on
    ''' dvMaterials limits the items added and is then cleared.
    ''' </summary>
    Public Sub LoadMaterials()
        With Data.dvMaterials
            cboMaterials.Items.Clear()
            For intLoop As Integer = 0 To .Count - 1
                If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                    Data.dvMaterials.Sort = "MatDesc ASC"
                    cboMaterials.Items.Add(.Item(intLoop).Item("MatDesc"))
                ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                    Data.dvMaterials.Sort = "MatCode Asc"
                    cboMaterials.Items.Add(.Item(intLoop).Item("MatCode"))
                End If
            Next

            .RowFilter = ""
        End With
    End Sub

    ''' <summary>
    ''' The wait cursor is reset afterwards even on errors, because OpenFolderJob catches its own
    ''' exceptions.
    ''' </summary>
    Private Sub lvJobs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvJobs.DoubleClick
        Cursor.Current = Cursors.WaitCursor
        OpenFolderJob()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Acts on the first selected row: sub item 4 holds its kind ("Folder", "Job", "NewFolder" or
    ''' "NewJob") and sub item 3 holds the folder key. Only Folder and NewFolder have any effect
    ''' here.
    ''' </summary>
    Public Sub OpenFolderJob()
        Try
            If lvJobs.SelectedItems.Count > 0 Then
                Dim lviItem As ListViewItem = lvJobs.SelectedItems.Item(0)

                If lviItem.SubItems(4).Text = "Folder" Then
                    If lviItem.Text = ".." Then
                        GoToParentFolder()
                    Else
                        ' Pushes the folder onto the stack; for example, at index 1, opening
                        ' folder G moves the index to 2 and stores G in arrayFolderLevels(2).
                        mintArrayIndex = mintArrayIndex + 1
                        arrayFolderLevels(mintArrayIndex) = lviItem.SubItems(3).Text
                        ' The filter narrows the view to the one folder so row 0 gives its name,
                        ' and is cleared straight away so other readers of dvFolderStructures see
                        ' all rows.
                        Data.dvFolderStructures.RowFilter = "FolderGUID = '" & arrayFolderLevels(mintArrayIndex) & "'"
                        tslJob.Text &= "\" & Data.dvFolderStructures.Item(0).Item("FolderName")
                        Data.dvFolderStructures.RowFilter = ""
                    End If
                    LoadlvJobsData(lviItem.SubItems(3).Text, False)
                ElseIf lviItem.SubItems(4).Text = "Job" Then

                ElseIf lviItem.SubItems(4).Text = "NewFolder" Then
                    NewFolder()
                ElseIf lviItem.SubItems(4).Text = "NewJob" Then
                End If
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try
    End Sub

    Private Sub tsbGoToParentFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tsbGoToParentFolder.Click
        GoToParentFolder()
    End Sub

    ''' <summary>
    ''' Does nothing at index 0, the library root. Otherwise it pops one level, reloads the list for
    ''' the new top, and rebuilds the path text from "\Job Library" plus the name of each level from
    ''' 1 up to the index. For example, the stack [root, A, B] at index 2 becomes index 1 with text
    ''' "\Job Library\" followed by A's name.
    ''' </summary>
    Private Sub GoToParentFolder()
        If mintArrayIndex > 0 Then
            Dim intLoop As Integer
            mintArrayIndex = mintArrayIndex - 1
            LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
            tslJob.Text = "\Job Library"
            For intLoop = 1 To mintArrayIndex
                Data.dvFolderStructures.RowFilter = "folderGUID = '" & arrayFolderLevels(intLoop) & "'"
                tslJob.Text &= "\" & Data.dvFolderStructures.Item(0).Item("FolderName")
            Next
            Data.dvFolderStructures.RowFilter = ""

            ' The reloaded list must contain at least one row, or Items(0) throws; this method has
            ' no Catch, so the error goes to the caller.
            lvJobs.Items(0).Selected = True
            lvJobs.Items(0).EnsureVisible()

            ' Job rows are reset to image 0 so none stays marked after the move.
            For intLoop = 0 To lvJobs.Items.Count - 1
                If lvJobs.Items(intLoop).SubItems(4).Text = "Job" Then
                    lvJobs.Items(intLoop).ImageIndex = 0
                End If
            Next
            ' No job is selected after leaving a folder, so the editor fields and grids are
            ' cleared.
            txtFolderDesc.Text = ""
            cboPrimaryKnows.Text = ""
            cboSecondaryKnows.Text = ""
            cboPrimaryPosts.Text = ""
            cboSecondaryPosts.Text = ""
            cboDOITFiles.Text = ""
            cboMaterials.Text = ""
            dgParts.Rows.Clear()
            dgTaggedVars.Rows.Clear()

            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                Case LanguageIDs.CHS
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Columns 0 to 2 each keep their own direction flag. The sort follows the flag and the flag is
    ''' then flipped, so each later click on the same column reverses the order. Folders are always
    ''' sorted by name, with only the direction taken from the clicked column; clicks on other
    ''' columns are ignored.
    ''' </summary>
    Private Sub lvJobs_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
        Handles lvJobs.ColumnClick
        If e.Column = 0 Then
            If mbSortJobNameDesc = True Then
                Data.dvJobRecords.Sort = "JobName Desc"
                Data.dvFolderStructures.Sort = "FolderName Desc"
            Else
                Data.dvJobRecords.Sort = "JobName Asc"
                Data.dvFolderStructures.Sort = "FolderName Asc"
            End If
            ' Reloads the folder at the top of the stack, so the list stays on the current level
            ' with the new order.
            LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
            mbSortJobNameDesc = Not mbSortJobNameDesc
        ElseIf e.Column = 1 Then
            If mbSortDateCreatedDesc = True Then
                Data.dvJobRecords.Sort = "DateCreated Desc"
                Data.dvFolderStructures.Sort = "FolderName Desc"
            Else
                Data.dvJobRecords.Sort = "DateCreated Asc"
                Data.dvFolderStructures.Sort = "FolderName Asc"
            End If
            LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
            mbSortDateCreatedDesc = Not mbSortDateCreatedDesc
        ElseIf e.Column = 2 Then
            If mbSortDateUpdatedDesc = True Then
                Data.dvJobRecords.Sort = "DateUpdated Desc"
                Data.dvFolderStructures.Sort = "FolderName Desc"
            Else
                Data.dvJobRecords.Sort = "DateUpdated Asc"
                Data.dvFolderStructures.Sort = "FolderName Asc"
            End If
            LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
            mbSortDateUpdatedDesc = Not mbSortDateUpdatedDesc
        End If
    End Sub

End Class
