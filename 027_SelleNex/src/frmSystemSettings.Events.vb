' The settings window's browse buttons, layer lists, assembly-folder drop-down, preview-off box and
' default dynamic variables.
Partial Public Class frmSystemSettings
    Inherits System.Windows.Forms.Form

#Region "Folders"

    ''' <summary>
    ''' Each folder button fills the text box beside it, which btnOK_Click saves. The ShapeDone
    ''' folder is also written to the defaults row, where LoadShapeDoneGrids reads it.
    ''' </summary>
    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKnowledgeFolder.Click, btnDoitFolder.Click, btnOutputFolder.Click, btnSCNFolder.Click, btnDWGFolder.Click, btnDXFFolder.Click, btnShapeDoneBrowse.Click
        Dim txt As TextBox
        If sender Is btnKnowledgeFolder Then
            txt = txtKnowledgeDrawingDir
        ElseIf sender Is btnDoitFolder Then
            txt = txtDOITFileDir
        ElseIf sender Is btnOutputFolder Then
            txt = txtDataOutputDir
        ElseIf sender Is btnSCNFolder Then
            txt = txtSCNDir
        ElseIf sender Is btnDWGFolder Then
            txt = txtDWGDir
        ElseIf sender Is btnDXFFolder Then
            txt = txtDXFDir
        Else
            txt = txtShapeDoneFolder
        End If

        With FolderBrowserDialog1
            .SelectedPath = ""
            .RootFolder = Environment.SpecialFolder.MyComputer
            ' On Cancel the box keeps its folder.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt.Text = .SelectedPath
                If sender Is btnShapeDoneBrowse Then
                    Data.dvSystemDefaults.Item(0).Item("ShapeDoneFolder") = txt.Text
                    LoadShapeDoneGrids()
                End If
            End If
        End With
    End Sub

    Private Sub btnBrowseTNPLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseTNPLabel.Click
        With OpenFileDialog1
            .FileName = ""
            .Filter = "Label Files (*.lwl)|*.lwl|All Files (*.*)|*.*"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtTNPLabel.Text = .FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' The drop-down button shows or hides the library folder tree under txtFolder.
    ''' </summary>
    Private Sub cmdDropDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDropDown.Click
        bShowTree = Not bShowTree
        TreeView1.Visible = bShowTree
        If bShowTree Then TreeView1.BringToFront()
    End Sub

    ''' <summary>
    ''' The chosen folder fills txtFolder, its GUID (the node's Tag) in txtFolder.Tag, as btnOK_Click
    ''' saves them; the tree folds away again.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        txtFolder.Text = e.Node.Text
        txtFolder.Tag = e.Node.Tag
        bShowTree = False
        TreeView1.Visible = False
    End Sub

    ''' <summary>The previews read the box at once; btnOK_Click's My.Settings.Save() stores it.</summary>
    Private Sub chkPreviewOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPreviewOff.CheckedChanged
        My.Settings.PreviewOff = chkPreviewOff.Checked
    End Sub

#End Region

#Region "Layer lists"

    Private Sub lvOutSideLayers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvOutSideLayers.SelectedIndexChanged
        If lvOutSideLayers.SelectedItems.Count > 0 Then
            intOutsideLayerSelectedRow = lvOutSideLayers.SelectedItems(0).Index
            strOutsideLayerName = lvOutSideLayers.SelectedItems(0).Text
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected outside layer one place up or down; the priorities then follow the list
    ''' order from 0, as DeleteOutsideLayers numbers them.
    ''' </summary>
    Private Sub btnOutsideLayers_Priority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutsideLayers_PriorityHigher.Click, btnOutsideLayers_PriorityLower.Click
        If lvOutSideLayers.SelectedItems.Count = 0 Then Exit Sub

        Dim iTo As Integer = intOutsideLayerSelectedRow + If(sender Is btnOutsideLayers_PriorityHigher, -1, 1)
        If iTo < 0 OrElse iTo >= lvOutSideLayers.Items.Count Then Exit Sub

        Dim oItem As ListViewItem = lvOutSideLayers.Items(intOutsideLayerSelectedRow)
        lvOutSideLayers.Items.RemoveAt(intOutsideLayerSelectedRow)
        lvOutSideLayers.Items.Insert(iTo, oItem)

        For i As Integer = 0 To lvOutSideLayers.Items.Count - 1
            Data.dvOutsideLayers.RowFilter = "OutsideLayerGUID = '" & lvOutSideLayers.Items(i).SubItems(1).Text & "'"
            If Data.dvOutsideLayers.Count > 0 Then Data.dvOutsideLayers.Item(0)("Priority") = i
        Next
        Data.dvOutsideLayers.RowFilter = ""
        Data.dvOutsideLayers.Sort = "Priority ASC"

        oItem.Selected = True
        oItem.EnsureVisible()
    End Sub

    ''' <summary>
    ''' A renamed layer's new name goes to its row, found by the GUID in sub-item 1. A Nothing label
    ''' means the user left the name as it was.
    ''' </summary>
    Private Sub lvLayers_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvOutSideLayers.AfterLabelEdit, lvExcludeLayers.AfterLabelEdit
        If e.Label Is Nothing Then Exit Sub

        Dim dv As DataView = If(sender Is lvOutSideLayers, Data.dvOutsideLayers, Data.dvExcLayers)
        Dim sKey As String = If(sender Is lvOutSideLayers, "OutsideLayerGUID", "ExcLayerGUID")

        dv.RowFilter = sKey & " = '" & CType(sender, ListView).Items(e.Item).SubItems(1).Text & "'"
        If dv.Count > 0 Then dv.Item(0)("LayerName") = e.Label
        dv.RowFilter = ""
    End Sub

    Private Sub lvLayers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvOutSideLayers.KeyDown, lvExcludeLayers.KeyDown
        If e.KeyCode = Keys.Delete Then
            If sender Is lvOutSideLayers Then
                DeleteOutsideLayers(True)
            Else
                DeleteExcludeLayers()
            End If
        End If
    End Sub

    Private Sub cmnuLayers_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuOutside_Edit.Click, cmnuExclude_Edit.Click
        Dim lv As ListView = If(sender Is cmnuOutside_Edit, lvOutSideLayers, lvExcludeLayers)
        If lv.SelectedItems.Count > 0 Then lv.SelectedItems(0).BeginEdit()
    End Sub

    ''' <summary>
    ''' As AddOutsideLayer: a new exclude layer row, listed, selected and opened for renaming.
    ''' </summary>
    Private Sub cmnuExclude_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExclude_Add.Click, tsbExcludeLayer_Add.Click
        Dim sGuid As String = Utilities.ReturnGUID()
        Dim dr As DataRow = Data.ds.Tables("ExcLayers").NewRow

        dr.Item("ExcLayerGUID") = sGuid
        dr.Item("LayerName") = "NewExcludeLayer"
        Data.ds.Tables("ExcLayers").Rows.Add(dr)

        With lvExcludeLayers
            .Items.Add("NewExcludeLayer").SubItems.Add(sGuid)
            .EnsureVisible(.Items.Count - 1)
            .Items(.Items.Count - 1).Selected = True
            .SelectedItems(0).BeginEdit()
        End With

        Data.dvExcLayers.RowFilter = ""
    End Sub

    Private Sub cmnuExclude_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuExclude_Delete.Click, tsbExcludeLayer_Delete.Click
        If lvExcludeLayers.SelectedItems.Count > 0 Then
            If MessageBox.Show("Are you sure you want to delete the selected exclude layer(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                DeleteExcludeLayers()
            End If
        End If
    End Sub

    ''' <summary>
    ''' As DeleteOutsideLayers: each selected layer leaves the list and its row is deleted.
    ''' </summary>
    Private Sub DeleteExcludeLayers()
        For i As Integer = lvExcludeLayers.SelectedItems.Count - 1 To 0 Step -1
            Data.dvExcLayers.RowFilter = "ExcLayerGUID = '" & lvExcludeLayers.SelectedItems(i).SubItems(1).Text & "'"
            lvExcludeLayers.SelectedItems(i).Remove()
            If Data.dvExcLayers.Count > 0 Then Data.dvExcLayers.Item(0).Delete()
        Next
        Data.dvExcLayers.RowFilter = ""
    End Sub

#End Region

#Region "Default dynamic variables"

    ''' <summary>
    ''' As frmMainExpert's AddDynVar on a job's variables: an empty row in DefaultDynVars (no job)
    ''' and in the grid, selected for the user to fill in.
    ''' </summary>
    Private Sub cmnuDynVars_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDynVars_Add.Click
        Dim dr As DataRow = Data.ds.Tables("DefaultDynVars").NewRow

        dr("DynGUID") = Utilities.ReturnGUID
        dr("DynVarName") = ""
        dr("VarValue") = ""
        Data.ds.Tables("DefaultDynVars").Rows.Add(dr)

        With dgDynamicVars
            .Rows.Add(dr("DynVarName"), dr("VarValue"), dr("DynGUID"))
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .ClearSelection()
            .Rows(.RowCount - 1).Selected = True
        End With
    End Sub

    ''' <summary>
    ''' The edited name or value goes to the row with the grid row's DynGUID. EditedFormattedValue
    ''' is the cell's new text also where the edit is committed only after this event (Mono).
    ''' </summary>
    Private Sub dgDynamicVars_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgDynamicVars.CellValidated
        Dim sColumn As String = dgDynamicVars.Columns(e.ColumnIndex).Name
        If sColumn <> "DynVarName" AndAlso sColumn <> "VarValue" Then Exit Sub

        Data.dvDefaultDynVars.RowFilter = "DynGUID = '" & dgDynamicVars("DynGUID", e.RowIndex).Value & "'"
        If Data.dvDefaultDynVars.Count > 0 Then
            Data.dvDefaultDynVars(0).Item(sColumn) = dgDynamicVars(sColumn, e.RowIndex).EditedFormattedValue
        End If
        Data.dvDefaultDynVars.RowFilter = ""
    End Sub

    Private Sub dgDynamicVars_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dgDynamicVars.CellValidating
        ' Names and values alike; the user stays in the cell until the entry is changed.
        If Data.IsReservedWord(e.FormattedValue) Then
            e.Cancel = True
            MessageBox.Show("Variable names and values must not be the same as AutoCAD or Router-SELTEVIA Reserved Words.  Please enter a name or value that is not a reserved word.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub dgDynamicVars_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgDynamicVars.KeyDown
        If e.KeyValue = Keys.Delete AndAlso dgDynamicVars.RowCount > 0 Then
            If ConfirmDeleteDynVars() Then
                ' The grid removes its own rows once KeyDown returns.
                DeleteDefaultDynVars(True)
            Else
                e.SuppressKeyPress = True
            End If
        End If
    End Sub

    Private Sub cmnuDynVars_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDynVars_Delete.Click
        If dgDynamicVars.RowCount > 0 AndAlso ConfirmDeleteDynVars() Then
            DeleteDefaultDynVars(False)
        End If
    End Sub

    Private Function ConfirmDeleteDynVars() As Boolean
        Return MessageBox.Show(If(Data.Defaults.LanguageId = LanguageID.SimplifiedChinese, "你肯定你想删除被选择的有活力的变量吗？", "Are you sure you want to delete the selected dynamic variable(s)?"),
                               MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' As frmMainExpert's DeleteDynamicVars: the selected rows (or the current one) are deleted
    ''' from DefaultDynVars, and from the grid unless the Delete key lets the grid remove them.
    ''' </summary>
    Private Sub DeleteDefaultDynVars(ByVal bFromKeyDown As Boolean)
        If dgDynamicVars.SelectedRows.Count = 0 Then dgDynamicVars.CurrentRow.Selected = True

        For i As Integer = dgDynamicVars.SelectedRows.Count - 1 To 0 Step -1
            Dim iRow As Integer = dgDynamicVars.SelectedRows(i).Index
            Data.dvDefaultDynVars.RowFilter = "DynGUID = '" & dgDynamicVars("DynGUID", iRow).Value & "'"
            If Not bFromKeyDown Then dgDynamicVars.Rows.RemoveAt(iRow)
            If Data.dvDefaultDynVars.Count > 0 Then Data.dvDefaultDynVars(0).Delete()
        Next
        Data.dvDefaultDynVars.RowFilter = ""
    End Sub

#End Region

End Class
