' Members of frmMainExpert for the parts grid and the job's settings: the grid's Material column,
' context menu, cell editing and double click, the "use primary" boxes, the secondary post, the
' secondary knowledge drawing's menu and the toolbar's CAD System, Touch and Cut and Materials.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>The secondary knowledge drawing's menu (Edit) goes on its combo, as the primary's does.</summary>
    Private Sub frmMainExpert_LoadSecondaryKnowledgeMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboSecondaryKnows.ContextMenuStrip = cmnuKnowledgesSec
    End Sub

#Region "Parts grid"

    ''' <summary>
    ''' The Material column holds the part's MaterialId and shows the material's description (or
    ''' code), the column's DisplayMember, looked up in the materials table.
    ''' </summary>
    Private Sub dgParts_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dgParts.CellFormatting
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 OrElse Not IsNumeric(e.Value) Then Exit Sub
        Dim col As DataGridViewComboBoxColumn = TryCast(dgParts.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
        If col Is Nothing OrElse col.Name <> "MaterialId" OrElse col.DisplayMember = "" Then Exit Sub
        Dim rows() As DataRow = Data.dvMaterials.Table.Select("MaterialId = " & CLng(e.Value))
        If rows.Length > 0 Then
            e.Value = CStr(rows(0)(col.DisplayMember))
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' Only the cells EditParts writes back can be edited in the grid: quantity, material,
    ''' dimensions and the RotatePart, IgnorePanel, StartPointLong and ShapeDone boxes.
    ''' </summary>
    Private Sub dgParts_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles dgParts.CellBeginEdit
        e.Cancel = Not IsPartEditColumn(dgParts.Columns(e.ColumnIndex).Name)
    End Sub

    Private Function IsPartEditColumn(ByVal psColumn As String) As Boolean
        Return Array.IndexOf(New String() {"Qty", "MaterialId", "XDim", "YDim", "ZDim", "RotatePart", "IgnorePanel", "StartPointLong", "ShapeDone"}, psColumn) >= 0
    End Function

    ''' <summary>A quantity typed into the grid must be a number (-1 is Part Properties' maximum quantity).</summary>
    Private Sub dgParts_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dgParts.CellValidating
        If dgParts.IsCurrentCellInEditMode AndAlso dgParts.Columns(e.ColumnIndex).Name = "Qty" AndAlso Not IsNumeric(e.FormattedValue) Then
            e.Cancel = True
            MessageBox.Show("The quantity must be a number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Writes an edited cell back to the part's record, as EditParts does (a material also gives
    ''' PartMaterial its description). Values that did not change are left alone.
    ''' </summary>
    Private Sub dgParts_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgParts.CellValidated
        If bLoadingDGParts OrElse e.RowIndex < 0 OrElse e.RowIndex >= dgParts.RowCount Then Exit Sub
        Dim sColumn As String = dgParts.Columns(e.ColumnIndex).Name
        If Not IsPartEditColumn(sColumn) Then Exit Sub
        Dim drParts() As DataRow = Data.dvPartRecords.Table.Select("PartGUID = '" & CStr(dgParts.Item("PartGUID", e.RowIndex).Value) & "'")
        If drParts.Length = 0 Then Exit Sub
        Dim cell As DataGridViewCell = dgParts.Item(e.ColumnIndex, e.RowIndex)
        Dim oValue As Object = cell.Value
        ' Mono raises CellValidated before it commits the edit, so the edited text is read here.
        If cell.IsInEditMode Then oValue = cell.ParseFormattedValue(cell.EditedFormattedValue, cell.InheritedStyle, Nothing, Nothing)
        If oValue Is Nothing Then oValue = DBNull.Value
        If drParts(0)(sColumn).Equals(oValue) Then Exit Sub
        drParts(0)(sColumn) = oValue
        If sColumn = "MaterialId" AndAlso Not IsDBNull(oValue) Then
            Dim drMaterials() As DataRow = Data.dvMaterials.Table.Select("MaterialId = " & CLng(oValue))
            If drMaterials.Length > 0 Then drParts(0)("PartMaterial") = drMaterials(0)("MatDesc")
        End If
    End Sub

    ''' <summary>A value the column can't hold is reported; the cell keeps the user until it is corrected.</summary>
    Private Sub dgParts_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgParts.DataError
        e.ThrowException = False
        If (e.Context And (DataGridViewDataErrorContexts.Parsing Or DataGridViewDataErrorContexts.Commit)) = 0 Then Exit Sub
        MessageBox.Show(dgParts.Columns(e.ColumnIndex).HeaderText & ": the value can't be used here." & vbCrLf & e.Exception.Message, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub dgParts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgParts.DoubleClick
        If dgParts.CurrentRow Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        EditParts()
        dgParts.CancelEdit()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enables the parts menu for the selection: the part commands need selected parts, Edit
    ''' Geometry, the preview and the single-part cut one part, Refresh Tagged Vars an SCN part,
    ''' Run Job and Select All a part in the grid.
    ''' </summary>
    Private Sub cmnuDgParts_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuDgParts.Opening
        Dim nSelected As Integer = dgParts.SelectedRows.Count
        cmnuDgParts_CopyPart.Enabled = (nSelected > 0)
        cmnuDgParts_EditProperties.Enabled = (nSelected > 0)
        cmnuDgParts_Delete.Enabled = (nSelected > 0)
        cmnuDgParts_EditMaterial.Enabled = (nSelected > 0)
        cmnuDgParts_EditGeometry.Enabled = (nSelected = 1)
        cmnRefreshPartPreview.Enabled = (nSelected = 1)
        cmnuDgParts_CutSinglePart.Enabled = (nSelected = 1)
        cmnuDgParts_RefreshTaggedVars.Enabled = (SelectedSCNParts().Count > 0)
        cmnuDgParts_RunJob.Enabled = (dgParts.RowCount > 0)
        cmnuDgParts_SelectAll.Enabled = (dgParts.RowCount > 0)
    End Sub

    ''' <summary>The selected SCN parts: PartGUID and file of each.</summary>
    Private Function SelectedSCNParts() As Dictionary(Of String, String)
        Dim colParts As New Dictionary(Of String, String)
        For Each r As DataGridViewRow In dgParts.SelectedRows
            Dim sPath As String = CStr(r.Cells("FullPartName").Value)
            If Utilities.GetPartType(UCase(sPath)) = "SCN" Then colParts(CStr(r.Cells("PartGUID").Value)) = sPath
        Next
        Return colParts
    End Function

    ''' <summary>
    ''' Copies the selected parts into the open job as Paste copies a job's parts: every column
    ''' but a new PartGUID, numbered after the job's last part, with copies of their tagged
    ''' variables. The job's parts are renumbered (new part names) and saved as Add Part saves them.
    ''' </summary>
    Private Sub cmnuDgParts_CopyPart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDgParts_CopyPart.Click
        If dgParts.SelectedRows.Count = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim tParts As DataTable = Data.ds.Tables("PartRecords")
            Dim tTagVars As DataTable = Data.ds.Tables("TagVars")
            Dim lPartNum As Long = 0
            For Each dr As DataRow In tParts.Select("JobGUID = '" & strJobGUID & "'")
                lPartNum = Math.Max(lPartNum, CLng(Utilities.CheckNull(dr("PartNum"), rcMiscFunctions.clsUtility.nVarType.nvLong, 0)))
            Next
            For Each r As DataGridViewRow In dgParts.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(x) x.Index).ToList()
                Dim sPartGUID As String = CStr(r.Cells("PartGUID").Value)
                For Each drPart As DataRow In tParts.Select("PartGUID = '" & sPartGUID & "'")
                    Dim drNew As DataRow = tParts.NewRow
                    drNew.ItemArray = drPart.ItemArray
                    drNew("PartGUID") = Utilities.ReturnGUID()
                    lPartNum += 1
                    drNew("PartNum") = lPartNum
                    tParts.Rows.Add(drNew)
                    For Each drTag As DataRow In tTagVars.Select("PartGUID = '" & sPartGUID & "'", "SortId")
                        Data.AddTaggedVar(Utilities.ReturnGUID(), CStr(drNew("PartGUID")), drTag("VarName").ToString, drTag("VarValue").ToString, drTag("VarFormula").ToString)
                    Next
                Next
            Next
            Data.dvPartRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"
            RenumberParts()
            Data.SavePartRecords()
            Data.SaveTagVars(False)
            LoadDgParts()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the tagged variables (and PANEL dimensions) of the selected SCN parts from their
    ''' files again through AddTaggedVars, in place of those the parts held, and saves them.
    ''' </summary>
    Private Sub cmnuDgParts_RefreshTaggedVars_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuDgParts_RefreshTaggedVars.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            For Each kvPart As KeyValuePair(Of String, String) In SelectedSCNParts()
                For Each drTag As DataRow In Data.ds.Tables("TagVars").Select("PartGUID = '" & kvPart.Key & "'")
                    drTag.Delete()
                Next
                ' AddTaggedVars writes the dimensions into the last part of the view: this part alone.
                Data.dvPartRecords.RowFilter = "PartGUID = '" & kvPart.Key & "'"
                AddTaggedVars(kvPart.Value, kvPart.Key)
            Next
            Data.dvPartRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"
            Data.SavePartRecords()
            Data.SaveTagVars(False)
            LoadDgParts()
            If dgParts.CurrentRow IsNot Nothing Then LoadDgTaggedVars(CStr(dgParts.CurrentRow.Cells("PartGUID").Value))
        Catch ex As Exception
            Data.dvPartRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Job settings"

    ''' <summary>
    ''' Ticked, the job uses its primary knowledge drawing for secondary operations: the secondary
    ''' takes the primary's name and its combo is locked. Stored as the job's UsePrimaryKnowDrawing,
    ''' which PopulateControls reads back. While LoadJob loads a job (bJobChange) the box only locks
    ''' or frees the combo.
    ''' </summary>
    Private Sub chkUsePrimaryDrawing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUsePrimaryDrawing.CheckedChanged
        cboSecondaryKnows.Enabled = Not chkUsePrimaryDrawing.Checked
        If bJobChange Or Data.dvJobRecords.Count = 0 Then Exit Sub
        Data.dvJobRecords(0)("UsePrimaryKnowDrawing") = chkUsePrimaryDrawing.Checked
        If chkUsePrimaryDrawing.Checked Then
            cboSecondaryKnows.Text = cboPrimaryKnows.Text
            Data.dvJobRecords(0)("SecondaryDrawing") = Trim(cboPrimaryKnows.Text)
        End If
    End Sub

    ''' <summary>
    ''' Ticked, the job's primary post serves secondary operations too: the secondary post takes
    ''' the primary's name and its combo is locked. Stored as the job's UsePrimaryPost; while a job
    ''' loads, as above.
    ''' </summary>
    Private Sub chkUsePrimaryPost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUsePrimaryPost.CheckedChanged
        cboSecondaryPosts.Enabled = Not chkUsePrimaryPost.Checked
        If bJobChange Or Data.dvJobRecords.Count = 0 Then Exit Sub
        Data.dvJobRecords(0)("UsePrimaryPost") = chkUsePrimaryPost.Checked
        If chkUsePrimaryPost.Checked Then
            cboSecondaryPosts.Text = cboPrimaryPosts.Text
            Data.dvJobRecords(0)("SecondaryPost") = cboPrimaryPosts.Text
        End If
    End Sub

    ''' <summary>The job's secondary post, and that of its parts that inherit it, as the primary post's handler does.</summary>
    Private Sub cboSecondaryPosts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSecondaryPosts.SelectedIndexChanged
        If Data.dvJobRecords.Count = 0 Then Exit Sub
        Data.dvJobRecords(0)("SecondaryPost") = cboSecondaryPosts.Text
        With Data.dvPartRecords
            For i As Integer = 0 To .Count - 1
                If Utilities.CheckBooleanNull(.Item(i)("InheritSecPost")) AndAlso .Item(i)("PostSec").ToString <> Trim(cboSecondaryPosts.Text) Then
                    .Item(i)("PostSec") = Trim(cboSecondaryPosts.Text)
                End If
            Next
        End With
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>Opens the Materials window in the main window, as frmMDIMain's Materials button does.</summary>
    Private Sub tsbMaterials_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbMaterials.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmMaterials As New frmMaterials
        frmMaterials.MdiParent = frmMDIMain
        frmMaterials.Dock = DockStyle.Fill
        frmMaterials.Show()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tsbTouchAndCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbTouchAndCut.Click
        mnuTools_TouchAndCut_Click(sender, e)
    End Sub

    ''' <summary>Starts AutoCAD as frmMDIMain's CAD System button does.</summary>
    Private Sub tsbCAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCAD.Click
        StartAutoCAD()
    End Sub

#End Region

End Class
