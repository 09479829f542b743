' Members of frmMainExpert that its other files call: the grids of
' the current job (parts, dynamic and tagged variables, log entries), the parts-grid layout save,
' new folder/job/knowledge drawing, deleting from the job library and the batch folder.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Grids of the current job"

    ''' <summary>
    ''' Fills dgParts from the parts in dvPartRecords (under its current filter, the current job),
    ''' in PartNum order, with the columns FormatDgParts built. The dimension columns show while at
    ''' least one part is an SCN macro, as AddPartToDataGrid does.
    ''' </summary>
    Public Sub LoadDgParts()
        Dim bSCN As Boolean = False
        bLoadingDGParts = True
        Try
            dgParts.Rows.Clear()
            Dim dvParts As New DataView(Data.dvPartRecords.Table, Data.dvPartRecords.RowFilter, "PartNum", DataViewRowState.CurrentRows)
            For Each drv As DataRowView In dvParts
                Dim sPath As String = Utilities.CheckNull(drv("PartName"), rcMiscFunctions.clsUtility.nVarType.vString, "")
                Dim sType As String = Utilities.GetPartType(sPath.ToUpper)
                Dim sBackside As String = Trim(Utilities.CheckNull(drv("BackSide"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
                Dim bManualOrigin As Boolean = (Trim(Utilities.CheckNull(drv("ManualOrgin"), rcMiscFunctions.clsUtility.nVarType.vString, "")) = "MANUAL ORIGIN")
                Dim r As Integer = dgParts.Rows.Add()
                With dgParts.Rows(r)
                    Select Case sType
                        Case "SCN" : .Cells("Image").Value = ImageList_Parts.Images(0) : bSCN = True
                        Case "DWG" : .Cells("Image").Value = ImageList_Parts.Images(1)
                        Case "DXF" : .Cells("Image").Value = ImageList_Parts.Images(2)
                        Case Else : .Cells("Image").Value = ImageList_Parts.Images(3)
                    End Select
                    .Cells("PartNum").Value = CInt(Utilities.CheckNull(drv("PartNum"), rcMiscFunctions.clsUtility.nVarType.nvLong, 0))
                    .Cells("PartName").Value = Utilities.GetPartNameFromPath(sPath)
                    .Cells("Qty").Value = CStr(Utilities.CheckNull(drv("Qty"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
                    If Not IsDBNull(drv("MaterialId")) Then .Cells("MaterialId").Value = CLng(drv("MaterialId"))
                    .Cells("XDim").Value = CStr(Utilities.CheckNull(drv("XDim"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
                    .Cells("YDim").Value = CStr(Utilities.CheckNull(drv("YDim"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
                    .Cells("ZDim").Value = CStr(Utilities.CheckNull(drv("ZDim"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
                    .Cells("FullPartName").Value = sPath
                    .Cells("RotatePart").Value = Utilities.CheckBooleanNull(drv("RotatePart"))
                    .Cells("IgnorePanel").Value = Utilities.CheckBooleanNull(drv("IgnorePanel"))
                    .Cells("StartPointLong").Value = Utilities.CheckBooleanNull(drv("StartPointLong"))
                    .Cells("ManualOrgin").Value = bManualOrigin
                    ' Orientation codes as frmPartProperties writes them: 0 nest, 1 backside macro,
                    ' 2 code as single part, 4 both; with a manual origin 1 nest, 2 single, 3 backside.
                    If bManualOrigin Then
                        .Cells("NestPart").Value = (sBackside = "1")
                        .Cells("CodeAsSinglePart").Value = (sBackside = "2")
                        .Cells("HasBacksideMacro").Value = (sBackside = "3")
                        .Cells("NestAndCodeAsSinglePart").Value = False
                    Else
                        .Cells("NestPart").Value = (sBackside = "0")
                        .Cells("HasBacksideMacro").Value = (sBackside = "1")
                        .Cells("CodeAsSinglePart").Value = (sBackside = "2")
                        .Cells("NestAndCodeAsSinglePart").Value = (sBackside = "4")
                    End If
                    .Cells("ShapeDone").Value = Utilities.CheckBooleanNull(drv("ShapeDone"))
                    .Cells("PartGUID").Value = drv("PartGUID")
                    .Cells("JobGUID").Value = drv("JobGUID")
                End With
            Next
            dgParts.Columns("XDim").Visible = bSCN
            dgParts.Columns("YDim").Visible = bSCN
            dgParts.Columns("ZDim").Visible = bSCN
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        Finally
            bLoadingDGParts = False
        End Try
    End Sub

    ''' <summary>Columns of dgDynamicVars: name, value and the hidden DynGUID that ties a row to its record.</summary>
    Private Sub FormatDynamicVars()
        With dgDynamicVars
            .Columns.Clear()
            .RowTemplate.Height = 20
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            AddTextColumn(dgDynamicVars, "DynVarName", "Name", 150, True)
            AddTextColumn(dgDynamicVars, "VarValue", "Value", 300, True)
            AddTextColumn(dgDynamicVars, "DynGUID", "DynGUID", 0, False)
        End With
    End Sub

    ''' <summary>Columns of dgTaggedVars: name (not editable, see CellBeginEdit), value, formula and the hidden TaggedVarGUID.</summary>
    Private Sub FormatDgTaggedVars()
        With dgTaggedVars
            .Columns.Clear()
            .RowTemplate.Height = 20
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            AddTextColumn(dgTaggedVars, "VarName", "Name", 120, True)
            AddTextColumn(dgTaggedVars, "VarValue", "Value", 100, True)
            AddTextColumn(dgTaggedVars, "VarFormula", "Formula", 200, True)
            AddTextColumn(dgTaggedVars, "TaggedVarGUID", "TaggedVarGUID", 0, False)
        End With
    End Sub

    ''' <summary>Columns of dgLogEntries: type, date, text and the hidden LogGUID.</summary>
    Private Sub FormatDgLogEntries()
        With dgLogEntries
            .Columns.Clear()
            .RowTemplate.Height = 20
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ReadOnly = True
            AddTextColumn(dgLogEntries, "EntryType", "Entry Type", 100, True)
            AddTextColumn(dgLogEntries, "EntryDate", "Entry Date", 130, True)
            AddTextColumn(dgLogEntries, "EntryText", "Entry Text", 340, True)
            AddTextColumn(dgLogEntries, "LogGUID", "LogGUID", 0, False)
        End With
    End Sub

    Private Sub AddTextColumn(ByVal dg As DataGridView, ByVal psName As String, ByVal psHeader As String, ByVal pnWidth As Integer, ByVal pbVisible As Boolean)
        Dim col As New DataGridViewTextBoxColumn
        col.Name = psName
        col.HeaderText = psHeader
        If pnWidth > 0 Then col.Width = pnWidth
        col.Visible = pbVisible
        col.ValueType = GetType(System.String)
        dg.Columns.Add(col)
    End Sub

    ''' <summary>Fills dgDynamicVars from dvDynVars (current job filter), in SortID order.</summary>
    Private Sub LoadDynamicVars()
        dgDynamicVars.Rows.Clear()
        Dim sSort As String = IIf(Data.dvDynVars.Table.Columns.Contains("SortID"), "SortID", "")
        For Each drv As DataRowView In New DataView(Data.dvDynVars.Table, Data.dvDynVars.RowFilter, sSort, DataViewRowState.CurrentRows)
            Dim r As Integer = dgDynamicVars.Rows.Add()
            dgDynamicVars.Item("DynVarName", r).Value = CStr(Utilities.CheckNull(drv("DynVarName"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgDynamicVars.Item("VarValue", r).Value = CStr(Utilities.CheckNull(drv("VarValue"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgDynamicVars.Item("DynGUID", r).Value = drv("DynGUID")
        Next
    End Sub

    ''' <summary>
    ''' Shows the open job's own dynamic variables again after its parts or their material
    ''' changed: those AddJob gave it (one per material, named after the material code, holding
    ''' its thickness), those its SCN parts brought and those the user added. The material the
    ''' callers pass needs nothing more, as the job already holds a variable for every material.
    ''' </summary>
    Friend Sub RefreshDynVars(ByVal plngMaterialId As Long)
        Try
            Data.dvDynVars.RowFilter = "JobGUID = '" & strJobGUID & "'"
            LoadDynamicVars()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>Fills dgTaggedVars with the tagged variables of one part.</summary>
    Private Sub LoadDgTaggedVars(ByVal psPartGUID As String)
        dgTaggedVars.Rows.Clear()
        For Each drv As DataRowView In New DataView(Data.dvTagVars.Table, "PartGUID = '" & Replace(psPartGUID, "'", "''") & "'", "", DataViewRowState.CurrentRows)
            Dim r As Integer = dgTaggedVars.Rows.Add()
            dgTaggedVars.Item("VarName", r).Value = CStr(Utilities.CheckNull(drv("VarName"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgTaggedVars.Item("VarValue", r).Value = CStr(Utilities.CheckNull(drv("VarValue"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgTaggedVars.Item("VarFormula", r).Value = CStr(Utilities.CheckNull(drv("VarFormula"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgTaggedVars.Item("TaggedVarGUID", r).Value = drv("TaggedVarGUID")
        Next
    End Sub

    ''' <summary>
    ''' Fills dgLogEntries with the log of the current job (dvJobRecords row 0), newest first, with
    ''' the type names EditLogEntry uses.
    ''' </summary>
    Private Sub LoadDgLogEntries()
        dgLogEntries.Rows.Clear()
        If Data.dvJobRecords.Count = 0 Then Exit Sub
        Dim sJobGUID As String = Data.dvJobRecords(0)("JobGUID")
        For Each drv As DataRowView In New DataView(Data.dvLogEntries.Table, "JobGUID = '" & sJobGUID & "'", "LogDate DESC", DataViewRowState.CurrentRows)
            Dim r As Integer = dgLogEntries.Rows.Add()
            Select Case CInt(Utilities.CheckNull(drv("LogType"), rcMiscFunctions.clsUtility.nVarType.nvLong, 0))
                Case 1 : dgLogEntries.Item("EntryType", r).Value = "General Note"
                Case 2 : dgLogEntries.Item("EntryType", r).Value = "Problem Note"
                Case 3 : dgLogEntries.Item("EntryType", r).Value = "Audit Entry"
                Case Else : dgLogEntries.Item("EntryType", r).Value = "Other"
            End Select
            dgLogEntries.Item("EntryDate", r).Value = CStr(Utilities.CheckNull(drv("LogDate"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgLogEntries.Item("EntryText", r).Value = CStr(Utilities.CheckNull(drv("LogText"), rcMiscFunctions.clsUtility.nVarType.vString, ""))
            dgLogEntries.Item("LogGUID", r).Value = drv("LogGUID")
        Next
    End Sub

    ''' <summary>
    ''' Stores each parts-grid column's layout under Mac2Code\DGPartsCols\&lt;column&gt; in the form
    ''' GetDGColumnProperties reads: visibility (1 character), display index (2) and width (4),
    ''' e.g. "1050050".
    ''' </summary>
    Private Sub SaveDGColumnProperties()
        For Each col As DataGridViewColumn In dgParts.Columns
            SaveSetting("Mac2Code", "DGPartsCols", col.Name, _
                        IIf(col.Visible, "1", "0") & Format(Math.Min(col.DisplayIndex, 99), "00") & Format(Math.Min(col.Width, 9999), "0000"))
        Next
    End Sub

#End Region

#Region "Job library"

    ''' <summary>
    ''' Adds a folder named NewFolder (NewFolder_1, _2 ... when taken) in the folder shown, saves it,
    ''' reloads the list and opens the new name for editing.
    ''' </summary>
    Private Sub NewFolder()
        Try
            Dim sParent As String = arrayFolderLevels(mintArrayIndex)
            If sParent = Data.Defaults.BatchJobFolderGUID Then Exit Sub
            Dim sName As String = "NewFolder"
            Dim n As Integer = 0
            Do While New DataView(Data.dvFolderStructures.Table, "FolderName = '" & sName & "' AND SubordinateTo = '" & sParent & "'", "", DataViewRowState.CurrentRows).Count > 0
                n += 1
                sName = "NewFolder_" & n
            Loop

            Dim dr As DataRow = Data.ds.Tables("FolderStructures").NewRow
            dr("FolderGUID") = Utilities.ReturnGUID
            dr("FolderName") = sName
            dr("FolderDesc") = ""
            dr("CreateDate") = Now.ToShortDateString
            dr("SubordinateTo") = sParent
            dr("Level") = mintArrayIndex + 1
            Data.ds.Tables("FolderStructures").Rows.Add(dr)
            ' A rename leaves the view filtered; cleared, the save also sees the new row.
            Data.dvFolderStructures.RowFilter = ""
            Data.SaveFolderStructure()

            LoadlvJobsData(sParent, False)
            EditNewItem(CStr(dr("FolderGUID")))
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a job to the folder shown through Data.AddJob (from the job defaults; a right-click job
    ''' is named RightClickJob), saves it with its dynamic variables, reloads the list, selects the
    ''' job and returns its GUID ("" on failure).
    ''' </summary>
    Private Function NewJob(ByVal pbRightClick As Boolean) As String
        NewJob = ""
        Try
            Dim sFolder As String = arrayFolderLevels(mintArrayIndex)
            Dim arrReturn() As String = Split(Data.AddJob(sFolder, pbRightClick), "|")
            Data.SaveJobRecords()
            ' The variables AddJob gave the new job are saved too, not only the open job's.
            Data.dvDynVars.RowFilter = ""
            Data.SaveDynVars()
            LoadlvJobsData(sFolder, False)
            EditNewItem(arrReturn(1))
            NewJob = arrReturn(1)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Function

    ''' <summary>Selects the list item with this GUID and starts editing its name.</summary>
    Private Sub EditNewItem(ByVal psGUID As String)
        For Each lvi As ListViewItem In lvJobs.Items
            lvi.Selected = (lvi.SubItems.Count > 3 AndAlso lvi.SubItems(3).Text = psGUID)
            If lvi.Selected Then
                lvi.EnsureVisible()
                If lvJobs.LabelEdit Then lvi.BeginEdit()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the selected folders and jobs after asking. A job goes with its parts, their tagged
    ''' variables, its dynamic variables and log entries; a folder with everything filed under it.
    ''' The BatchJobs folder is kept.
    ''' </summary>
    Private Sub Delete()
        Dim dr As DialogResult
        Select Case Data.Defaults.LanguageId
            Case LanguageIDs.CHS
                dr = MessageBox.Show("你肯定你想删除被选择的条款吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
            Case Else
                dr = MessageBox.Show("Are you sure you want to delete the selected item(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo)
        End Select
        If dr <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Try
            For Each lvi As ListViewItem In lvJobs.SelectedItems
                If lvi.Text = ".." Then Continue For
                If lvi.SubItems(4).Text = "Job" Then
                    DeleteJobRows(lvi.SubItems(3).Text)
                ElseIf lvi.SubItems(4).Text = "Folder" AndAlso lvi.SubItems(3).Text <> Data.Defaults.BatchJobFolderGUID Then
                    DeleteFolderRows(lvi.SubItems(3).Text)
                End If
            Next
            SaveJobAndRelatedInfo(False)
            ' The filter holds the folder shown; cleared, the save also sees the deleted subfolders.
            Data.dvFolderStructures.RowFilter = ""
            Data.SaveFolderStructure()
            LoadJob("")
            LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub DeleteFolderRows(ByVal psFolderGUID As String)
        For Each drv As DataRowView In New DataView(Data.dvFolderStructures.Table, "SubordinateTo = '" & psFolderGUID & "'", "", DataViewRowState.CurrentRows)
            DeleteFolderRows(CStr(drv("FolderGUID")))
        Next
        For Each drv As DataRowView In New DataView(Data.dvJobRecords.Table, "FolderGUID = '" & psFolderGUID & "'", "", DataViewRowState.CurrentRows)
            DeleteJobRows(CStr(drv("JobGUID")))
        Next
        DeleteRows(Data.dvFolderStructures.Table, "FolderGUID = '" & psFolderGUID & "'")
    End Sub

    Private Sub DeleteJobRows(ByVal psJobGUID As String)
        For Each drv As DataRowView In New DataView(Data.dvPartRecords.Table, "JobGUID = '" & psJobGUID & "'", "", DataViewRowState.CurrentRows)
            DeleteRows(Data.dvTagVars.Table, "PartGUID = '" & CStr(drv("PartGUID")) & "'")
        Next
        DeleteRows(Data.dvPartRecords.Table, "JobGUID = '" & psJobGUID & "'")
        DeleteRows(Data.dvDynVars.Table, "JobGUID = '" & psJobGUID & "'")
        DeleteRows(Data.dvLogEntries.Table, "JobGUID = '" & psJobGUID & "'")
        DeleteRows(Data.dvJobRecords.Table, "JobGUID = '" & psJobGUID & "'")
    End Sub

    Private Sub DeleteRows(ByVal dt As DataTable, ByVal psFilter As String)
        For Each dr As DataRow In dt.Select(psFilter)
            dr.Delete()
        Next
    End Sub

    ''' <summary>Takes the selected jobs out of the batch list (the jobs themselves stay).</summary>
    Private Sub RemoveJobsFromBatchedJob()
        For Each lvi As ListViewItem In lvJobs.SelectedItems
            If lvi.Text = ".." Then Continue For
            For i As Integer = dvBatchJobRecords.Count - 1 To 0 Step -1
                If CStr(dvBatchJobRecords(i)("JobGUID")) = lvi.SubItems(3).Text Then dvBatchJobRecords.Delete(i)
            Next
        Next
        LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
    End Sub

    ''' <summary>
    ''' Runs the jobs of the batch list one after another in the engine, behind the same lock
    ''' check as a single run.
    ''' </summary>
    Private Sub RunBatchJob()
        If My.Application.SentLoc.DetermineLockLocation() = ServerLoc.Local Then
            If DoesLockExist() = False Then Exit Sub
        ElseIf My.Application.SentLoc.DetermineLockLocation() = ServerLoc.Net Then
            If My.Application.NetworkLock.LockValid = False Then Exit Sub
        End If
        If dvBatchJobRecords.Count = 0 Then Exit Sub

        Try
            Dim batchList As New rcIWPackAndGo.clsGenericStrings
            For i As Integer = 0 To dvBatchJobRecords.Count - 1
                batchList.Add(CStr(dvBatchJobRecords(i)("JobGUID")), CStr(dvBatchJobRecords(i)("JobName")))
            Next
            SaveJobAndRelatedInfo(False)
            frmLSPEngine.bBatch = True
            frmLSPEngine.sBatchList = batchList
            frmLSPEngine.Showme()
            frmLSPEngine.Dispose()
            frmLSPEngine = Nothing
            Data.SaveScrap()
            LoadDgLogEntries()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens AutoCAD on a new drawing to make a knowledge drawing, the way EditKnowledgeDrawing
    ''' opens an existing one; the user saves it into KnwDwgDir from AutoCAD.
    ''' </summary>
    Private Sub NewKnowledgeDrawing()
        Try
            mbNewEditKnowledge = True
            Dim objFileWriter As New System.IO.StreamWriter("C:\JalreMex\Automation\kno.txt")
            objFileWriter.WriteLine("")
            objFileWriter.Close()
            Process.Start(AutoCADPath(), "/nologo")
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

#End Region

End Class
