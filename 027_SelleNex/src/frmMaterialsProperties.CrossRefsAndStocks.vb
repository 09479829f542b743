' Runs the cross-reference, alternate stock, scrap-cut and text/tooltip parts of the materials
' properties form, and keeps each DataGridView in step with rows in the shared Data dataset. New
' cross references and alternate sizes get a temporary negative id, one below the lowest id in the
' view. That id goes into both the DataRow and a hidden grid column, so a later delete can find
' the data row again. Deletes walk the selected grid rows, narrow the matching DataView's
' RowFilter to one id at a time, delete the match, and then restore the filter to the current
' material. FormatDGVAlternateStock must build the alternate stock columns before
' LoadScrapAndAlternateStocks or AddAlternateSize write cells by column name.
Partial Public Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

#Region "CrossRefs"
    ''' <summary>
    ''' Appends a new cross reference to both the MatCrossRefs table and dgCrossRefs, seeded from
    ''' the first job-defaults row, under a temporary negative CrossRefId shared by both.
    ''' </summary>
    Private Sub AddCrossRef()
        Dim row As DataRow
        Dim i As Integer

        ' Starts at 0 and keeps the lowest id seen, so only ids below zero lower it. With ids 5,
        ' -1 and -3 in the view the result is -3 and the new row gets -4; with only positive ids
        ' the result stays 0 and the new row gets -1.
        Dim lngCrossRefId As Integer = 0
        For i = 0 To Data.dvMatCrossRefs.Count - 1
            If Data.dvMatCrossRefs.Item(i).Item("CrossRefId") < lngCrossRefId Then
                lngCrossRefId = CInt(Data.dvMatCrossRefs.Item(i).Item("CrossRefId"))
            End If
        Next
        ' The id is stored in the form-level intTmpCrossRefId as well as in the row and the grid
        ' cell.
        intTmpCrossRefId = lngCrossRefId - 1

        row = Data.ds.Tables("MatCrossRefs").NewRow
        row("PostFile") = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
        row("KnowDrawing") = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
        row("CrossRefId") = intTmpCrossRefId
        row("MaterialId") = mlngMaterialId
        Data.ds.Tables("MatCrossRefs").Rows.Add(row)

        ' The grid row is filled by hand rather than bound, so the hidden CrossRefId cell is what
        ' DeleteCrossRefs later reads to find the DataRow.
        With dgCrossRefs
            .Rows.Add()
            .Item("Post", .RowCount - 1).Value = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
            .Item("Knowledge", .RowCount - 1).Value = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
            .Item("CrossRefId", .RowCount - 1).Value = intTmpCrossRefId
        End With
    End Sub

    ''' <summary>
    ''' Context-menu delete: asks for confirmation and, on Yes, removes both the grid rows and their
    ''' data rows by passing False.
    ''' </summary>
    Private Sub cmnuCrossRef_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCrossRef_Delete.Click
        Dim results As DialogResult
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' An empty grid skips the prompt entirely.
        If dgCrossRefs.RowCount > 0 Then
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                              MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question)
                Case LanguageCode.Chinese
                    results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                               MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question)
                Case Else
                    results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                              MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question)
            End Select

            If results = Windows.Forms.DialogResult.Yes Then
                DeleteCrossRefs(False)
            End If
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Toolbar delete: same confirmation and DeleteCrossRefs(False) call as the context-menu
    ''' handler, so the grid rows are removed in code.
    ''' </summary>
    Private Sub tsbDeleteCrossRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteCrossRef.Click
        Dim results As DialogResult
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If dgCrossRefs.RowCount > 0 Then
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                              MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question)
                Case LanguageCode.Chinese
                    results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                               MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question)
                Case Else
                    results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                              MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question)
            End Select

            If results = Windows.Forms.DialogResult.Yes Then
                DeleteCrossRefs(False)
            End If
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Delete-key path: passes True so DeleteCrossRefs deletes only the data rows and leaves
    ''' removal of the grid rows to the grid's own Delete-key handling.
    ''' </summary>
    Private Sub dgCrossRefs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgCrossRefs.KeyDown
        Dim results As DialogResult

        If e.KeyValue = Keys.Delete Then
            If dgCrossRefs.RowCount > 0 Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                                  MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                                  MessageBoxIcon.Question)
                    Case LanguageCode.Chinese
                        results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                                   MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question)
                    Case Else
                        results = MessageBox.Show("Are you sure you want to delete the selected cross reference(s)?", _
                                                  MSGBOX_CAPTION, MessageBoxButtons.YesNo, _
                                                  MessageBoxIcon.Question)
                End Select

                ' On No, SuppressKeyPress marks the key handled, so the grid does not go on to
                ' remove the selected rows.
                If results = Windows.Forms.DialogResult.Yes Then
                    DeleteCrossRefs(True)
                Else
                    e.SuppressKeyPress = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected cross references. If no row is selected, the current row is selected
    ''' first so a single focused row can still be deleted; a grid with no current row would then
    ''' fail and fall into the Catch.
    ''' </summary>
    Private Sub DeleteCrossRefs(ByVal bFromKeyDown As Boolean)
        Dim idx As Integer
        Dim lngCrossRefId As Integer
        Try
            If dgCrossRefs.RowCount > 0 Then
                If dgCrossRefs.SelectedRows.Count = 0 Then
                    dgCrossRefs.CurrentRow.Selected = True
                End If

                ' Walks the selection from last to first so that removing a grid row does not
                ' shift entries not yet read.
                For idx = dgCrossRefs.SelectedRows.Count - 1 To 0 Step -1
                    ' Reads the id before any RemoveAt, while the row index is still valid.
                    lngCrossRefId = CInt(dgCrossRefs.Item("CrossRefId", dgCrossRefs.SelectedRows(idx).Index).Value)

                    If bFromKeyDown = False Then
                        dgCrossRefs.Rows.RemoveAt(dgCrossRefs.SelectedRows(idx).Index)
                    End If

                    ' Narrows the view to the one row with this id. Item(0).Delete marks it
                    ' deleted in the dataset, so the change is applied when the data is next
                    ' saved.
                    Data.dvMatCrossRefs.RowFilter = "CrossRefId = " & lngCrossRefId
                    If Data.dvMatCrossRefs.Count > 0 Then
                        Data.dvMatCrossRefs.Item(0).Delete()
                    End If
                Next

                ' Puts the view back to this material's rows, since the loop left it filtered on a
                ' single id.
                Data.dvMatCrossRefs.RowFilter = "MaterialId = " & mlngMaterialId
            End If
        Catch ex As Exception
            ' Any exception is reported through ErrorWrapper with the method name and is not
            ' rethrown.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
#End Region

#Region "Tooltip Text and Control Text"
    ''' <summary>
    ''' Walks a control tree and calls GetToolTip for each control whose name starts with one of the
    ''' listed prefixes, with "tt" prepended to the name as the lookup key. A prefix longer than the
    ''' name compares against the whole name.
    ''' </summary>
    Private Sub SetToolTips(ByVal cntrl As Control)
        If Strings.Left(cntrl.Name, 3) = "lbl" Or _
            Strings.Left(cntrl.Name, 3) = "btn" Or Strings.Left(cntrl.Name, 3) = "mnu" Or _
            Strings.Left(cntrl.Name, 4) = "cmnu" Or Strings.Left(cntrl.Name, 3) = "opt" Or _
            Strings.Left(cntrl.Name, 3) = "chk" Or Strings.Left(cntrl.Name, 2) = "gb" Or _
            Strings.Left(cntrl.Name, 3) = "tsb" Then
            GetToolTip(cntrl, "tt" & cntrl.Name, cntrl.Text, Data.Defaults.LanguageId)
        End If

        ' Children that have their own children are recursed into first, and each direct child is
        ' then checked against the prefixes here.
        For i As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(i).Controls.Count > 0 Then
                SetToolTips(cntrl.Controls(i))
            End If

            If Strings.Left(cntrl.Controls(i).Name, 3) = "lbl" Or Strings.Left(cntrl.Controls(i).Name, 3) = "btn" Or _
                        Strings.Left(cntrl.Controls(i).Name, 3) = "mnu" Or Strings.Left(cntrl.Controls(i).Name, 4) = "cmnu" Or _
                        Strings.Left(cntrl.Controls(i).Name, 3) = "opt" Or Strings.Left(cntrl.Controls(i).Name, 3) = "chk" Or _
                        Strings.Left(cntrl.Controls(i).Name, 2) = "gb" Or Strings.Left(cntrl.Controls(i).Name, 3) = "tsb" Then
                GetToolTip(cntrl.Controls(i), "tt" & cntrl.Controls(i).Name, cntrl.Controls(i).Text, Data.Defaults.LanguageId)
            End If
        Next
    End Sub

    Private Function GetToolTip(ByVal cntrl As Control, ByVal cntrlName As String, ByVal txt As String, ByVal intLangId As Integer) As String
    End Function

    ''' <summary>
    ''' Validates the scrap-cut distance as it is typed, once mbDoneLoading shows the form has
    ''' finished filling its controls.
    ''' </summary>
    Private Sub txtScrapCutDistanceFromPart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScrapCutDistanceFromPart.TextChanged
        If mbDoneLoading = True Then
            ' A leading minus rejects negative input, and the box is reset to the stored
            ' ScrapCutDistFromPart of the first materials row. Setting Text raises this event
            ' again with that stored value.
            If Strings.Left(txtScrapCutDistanceFromPart.Text, 1) = "-" Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        MessageBox.Show("Distance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageCode.Chinese
                        MessageBox.Show("Distance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Distance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                txtScrapCutDistanceFromPart.Text = CStr(Data.dvMaterials.Item(0).Item("ScrapCutDistFromPart"))
            ElseIf Not IsNumeric(txtScrapCutDistanceFromPart.Text) Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        MessageBox.Show("Distance must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageCode.Chinese
                        MessageBox.Show("Distance must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Distance must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                txtScrapCutDistanceFromPart.Text = CStr(Data.dvMaterials.Item(0).Item("ScrapCutDistFromPart"))
            End If

            ' The change flag is set after every post-load edit, including ones that were rejected
            ' and reset.
            mbScrapCutDistanceFromPartChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The minimum drop-off, scrap-cut distance and inventory-scrap controls are usable only while
    ''' scrap cutting is checked.
    ''' </summary>
    Private Sub chkCutScrap_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCutScrap.CheckStateChanged
        If chkCutScrap.Checked = True Then
            txtMinDropOff.Enabled = True
            txtScrapCutDistanceFromPart.Enabled = True
            chkInventoryScrap.Enabled = True
        Else
            txtMinDropOff.Enabled = False
            txtScrapCutDistanceFromPart.Enabled = False
            chkInventoryScrap.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same tree walk as SetToolTips, but it also matches the "tp" prefix and replaces each
    ''' matching control's Text with the result of GetText.
    ''' </summary>
    Private Sub SetControlText(ByVal cntrl As Control)
        If Strings.Left(cntrl.Name, 3) = "lbl" Or Strings.Left(cntrl.Name, 3) = "btn" Or _
            Strings.Left(cntrl.Name, 3) = "mnu" Or Strings.Left(cntrl.Name, 4) = "cmnu" Or _
            Strings.Left(cntrl.Name, 3) = "opt" Or Strings.Left(cntrl.Name, 3) = "chk" Or _
            Strings.Left(cntrl.Name, 2) = "gb" Or Strings.Left(cntrl.Name, 2) = "tp" Or _
            Strings.Left(cntrl.Name, 3) = "tsb" Then
            cntrl.Text = GetText(cntrl.Name, cntrl.Text, Data.Defaults.LanguageId)
        End If

        For i As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(i).Controls.Count > 0 Then
                SetControlText(cntrl.Controls(i))
            End If

            If Strings.Left(cntrl.Controls(i).Name, 3) = "lbl" Or Strings.Left(cntrl.Controls(i).Name, 3) = "btn" Or _
                Strings.Left(cntrl.Controls(i).Name, 3) = "mnu" Or Strings.Left(cntrl.Controls(i).Name, 4) = "cmnu" Or _
                Strings.Left(cntrl.Controls(i).Name, 3) = "opt" Or Strings.Left(cntrl.Controls(i).Name, 3) = "chk" Or _
                Strings.Left(cntrl.Controls(i).Name, 2) = "gb" Or Strings.Left(cntrl.Controls(i).Name, 2) = "tp" Or _
                Strings.Left(cntrl.Controls(i).Name, 3) = "tsb" Then
                cntrl.Controls(i).Text = GetText(cntrl.Controls(i).Name, cntrl.Controls(i).Text, Data.Defaults.LanguageId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the passed text unchanged, so SetControlText leaves every caption as it already is.
    ''' </summary>
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Return txt
    End Function

#End Region

#Region "Alternate Stocks"
    ''' <summary>
    ''' Builds the alternate stock grid's columns in code. Their Name values are the keys that the
    ''' load and add routines use to write cells.
    ''' </summary>
    Private Sub FormatDGVAlternateStock()
        With dgvAlternateStock
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            ' Full-row selection lets DeleteAlternateSize work on whole rows through SelectedRows.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            Dim dgvXDimTextBoxColumn As New DataGridViewTextBoxColumn
            With dgvXDimTextBoxColumn
                .Name = "XDim"
                .Width = 75
                .ValueType = GetType(System.Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgvXDimTextBoxColumn)

            Dim dgvYDimTextBoxColumn As New DataGridViewTextBoxColumn
            With dgvYDimTextBoxColumn
                .Name = "YDim"
                .Width = 75
                .ValueType = GetType(System.Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgvYDimTextBoxColumn)

            Dim dgvQtyTextBoxColumn As New DataGridViewTextBoxColumn
            With dgvQtyTextBoxColumn
                .Name = "Qty"
                .Width = 55
                .ValueType = GetType(System.Int16)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Visible = True
            End With
            .Columns.Add(dgvQtyTextBoxColumn)

            Dim dgvPriorityTextBoxColumn As New DataGridViewTextBoxColumn
            With dgvPriorityTextBoxColumn
                .Name = "Priority"
                .Width = 55
                .ValueType = GetType(System.Int16)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgvPriorityTextBoxColumn)

            Dim dgvDimTextBoxColumn As New DataGridViewTextBoxColumn
            With dgvDimTextBoxColumn
                .Name = "Cost"
                .Width = 55
                .ValueType = GetType(System.String)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgvDimTextBoxColumn)

            ' The hidden ScrapId column carries the Scraps row id, which DeleteAlternateSize uses
            ' to find the data row.
            Dim dgvScrapIdColumn As New DataGridViewTextBoxColumn
            With dgvScrapIdColumn
                .HeaderText = "ScrapId"
                .Name = "ScrapId"
                .Width = 75
                .Visible = False
            End With
            .Columns.Add(dgvScrapIdColumn)
        End With
    End Sub

    ''' <summary>
    ''' Copies this material's Scraps rows into the two grids when mbCopyScrap is set: StockType "0"
    ''' goes to dgScraps, "1" goes to dgvAlternateStock, and any other value is skipped.
    ''' </summary>
    Private Sub LoadScrapAndAlternateStocks()
        Dim i As Integer
        Dim dvScrap As DataView

        Try
            If mbCopyScrap = True Then
                ' dvScrap refers to the same DataView object as Data.dvScraps, so the RowFilter
                ' changes below also change the shared view.
                dvScrap = Data.dvScraps

                dvScrap.RowFilter = "MaterialId = " & mlngMaterialId
                For i = 0 To dvScrap.Count - 1
                    ' A null StockType is written back into the data row as "0", so such rows load
                    ' as ordinary scrap.
                    If IsDBNull(dvScrap.Item(i).Item("StockType")) Then
                        dvScrap.Item(i).Item("StockType") = "0"
                    End If
                    If dvScrap.Item(i).Item("StockType") = "0" Then
                        dgScraps.Rows.Add()
                        dgScraps.Rows(dgScraps.Rows.Count - 1).Cells("XDim").Value = CDbl(dvScrap.Item(i).Item("xdim"))
                        dgScraps.Rows(dgScraps.Rows.Count - 1).Cells("YDim").Value = CDbl(dvScrap.Item(i).Item("ydim"))
                        dgScraps.Rows(dgScraps.Rows.Count - 1).Cells("Qty").Value = CInt(dvScrap.Item(i).Item("Qty"))
                        dgScraps.Rows(dgScraps.Rows.Count - 1).Cells("Priority").Value = CInt(dvScrap.Item(i).Item("Priority"))

                        If mode = RecordMode.Copy Then
                            ' In Copy mode the rows get fresh negative ids from their position
                            ' instead of the source ids. The first row gets -1 and the third gets
                            ' -3.
                            dgScraps.Rows(dgScraps.Rows.Count - 1).Cells("ScrapId").Value = -(i + 1)
                        Else
                            dgScraps.Rows(dgScraps.Rows.Count - 1).Cells("ScrapId").Value = CInt(dvScrap.Item(i).Item("ScrapId"))
                        End If
                    ElseIf dvScrap.Item(i).Item("StockType") = "1" Then
                        dgvAlternateStock.Rows.Add()
                        dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("XDim").Value = CDbl(dvScrap.Item(i).Item("xdim"))
                        dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("YDim").Value = CDbl(dvScrap.Item(i).Item("ydim"))
                        dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("Qty").Value = CInt(dvScrap.Item(i).Item("Qty"))
                        dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("Priority").Value = CInt(dvScrap.Item(i).Item("Priority"))
                        dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("Cost").Value = dvScrap.Item(i).Item("Cost")
                        If mode = RecordMode.Copy Then
                            dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("ScrapId").Value = -(i + 1)
                        Else
                            dgvAlternateStock.Rows(dgvAlternateStock.Rows.Count - 1).Cells("ScrapId").Value = CInt(dvScrap.Item(i).Item("ScrapId"))
                        End If
                    End If
                Next

                ' After a copy, the view is filtered to MaterialId -1, which hides the source
                ' material's rows from it.
                If mode = RecordMode.Copy Then
                    dvScrap.RowFilter = "MaterialId = -1"
                End If

                ' Only the local reference is cleared; Data.dvScraps itself is unaffected.
                dvScrap = Nothing
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a blank alternate size (0 by 0, quantity 1, priority 1, cost "0.00", StockType "1") for
    ''' the current material. If the material has no id yet, it is saved first so the new row can
    ''' carry its MaterialId.
    ''' </summary>
    Private Sub AddAlternateSize()
        Dim row As DataRow
        Dim i As Integer

        If mlngMaterialId = 0 Then
            AddNewRow()

            ' The filter is cleared before saving and then set to the description to find the
            ' saved row. Quotes are doubled for filter syntax, so O'Neil becomes 'O''Neil', and
            ' the id is taken from the first match.
            Data.dvMaterials.RowFilter = ""
            Data.SaveMaterials()

            Data.dvMaterials.RowFilter = "MatDesc = '" & txtMatDesc.Text.Replace("'", "''") & "'"
            mlngMaterialId = CLng(Data.dvMaterials.Item(0).Item("MaterialId"))
        End If

        ' Same lowest-negative-id scheme as AddCrossRef, but over the Scraps view. With ids 4 and
        ' -2 the new id is -3.
        Dim lngScrapId As Integer = 0
        For i = 0 To Data.dvScraps.Count - 1
            If Data.dvScraps.Item(i).Item("ScrapId") < lngScrapId Then
                lngScrapId = CInt(Data.dvScraps.Item(i).Item("ScrapId"))
            End If
        Next
        intTmpScrapId = lngScrapId - 1

        row = Data.ds.Tables("Scraps").NewRow
        row("XDim") = 0
        row("YDim") = 0
        row("Qty") = 1
        row("Priority") = 1
        row("ScrapId") = intTmpScrapId
        row("MaterialId") = mlngMaterialId
        ' MaterialCode comes from the first row of dvMaterials, so that view must be showing this
        ' material at this point.
        row("MaterialCode") = Data.dvMaterials.Item(0).Item("MatCode")
        row("Description") = ""
        row("Cost") = "0.00"
        row("StockType") = "1"
        ' In Copy mode the row is only created and never added to the Scraps table, so just the
        ' grid row appears.
        If Not mode = RecordMode.Copy Then
            Data.ds.Tables("Scraps").Rows.Add(row)
        End If

        With dgvAlternateStock
            .Rows.Add()
            .Item("XDim", .RowCount - 1).Value = 0
            .Item("YDim", .RowCount - 1).Value = 0
            .Item("Qty", .RowCount - 1).Value = 1
            .Item("Priority", .RowCount - 1).Value = 1
            .Item("ScrapId", .RowCount - 1).Value = intTmpScrapId
            .Item("Cost", .RowCount - 1).Value = "0.00"
        End With
        ' Gives focus to the alternate stock grid so the new row can be edited at once.
        dgvAlternateStock.Select()
    End Sub

    Private Sub tsbAddAltSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddAltSize.Click
        AddAlternateSize()
    End Sub

    ''' <summary>
    ''' Deletes the selected alternate sizes. It mirrors DeleteCrossRefs: it selects the current row
    ''' if nothing is selected, walks the selection from last to first, and leaves grid-row removal
    ''' to the caller when bFromKeyDown is True.
    ''' </summary>
    Private Sub DeleteAlternateSize(ByVal bFromKeyDown As Boolean)
        Dim idx As Integer
        Dim lngScrapId As Integer
        Try
            If (dgvAlternateStock.RowCount > 0) Then
                If dgvAlternateStock.SelectedRows.Count = 0 Then
                    dgvAlternateStock.CurrentRow.Selected = True
                End If

                For idx = dgvAlternateStock.SelectedRows.Count - 1 To 0 Step -1
                    lngScrapId = CInt(dgvAlternateStock.Item("ScrapId", dgvAlternateStock.SelectedRows(idx).Index).Value)

                    If Not bFromKeyDown = True Then
                        dgvAlternateStock.Rows.RemoveAt(dgvAlternateStock.SelectedRows(idx).Index)
                    End If

                    ' The filter matches both ScrapId and MaterialId, so a temporary id can only
                    ' remove a row belonging to this material.
                    Data.dvScraps.RowFilter = "ScrapId = " & lngScrapId & " AND MaterialId = " & mlngMaterialId
                    If Data.dvScraps.Count > 0 Then
                        Data.dvScraps.Item(0).Delete()
                    End If
                Next

                ' Restores the view to the material in the first dvMaterials row rather than to
                ' mlngMaterialId.
                Data.dvScraps.RowFilter = "MaterialId = " & Data.dvMaterials.Item(0).Item("MaterialId")
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
#End Region

End Class
