' Edits a material and its scrap and cross-reference rows through the shared dataset in Data: a
' new material becomes a row of the Materials table, and scrap and cross-reference grid edits are
' copied into rows found through the dvScraps and dvMatCrossRefs views. Text edits to material
' fields set per-field change flags, but only once loading is done. To edit a grid row, a view's
' RowFilter is narrowed to that single row, the row is written, and the filter is put back to the
' current material's id, so later readers of those views see the material-wide filter again. A
' scrap needs a MaterialId, so AddScrap saves an unsaved material first and reads its new id back.
' New scraps get negative ScrapIds that tie each grid row to its data row.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32


Partial Public Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

#Region "Adding and Deleting Rows"
    ''' <summary>
    ''' Builds a Materials row from the form's controls and appends it to the dataset table only;
    ''' nothing is written to storage here, which is why AddScrap calls Data.SaveMaterials right
    ''' after it.
    ''' </summary>
    Private Sub AddNewRow()
        dim dr As DataRow
        ' Starts empty, so if none of the three rotation options is checked the Rotation column
        ' gets an empty string.
        dim strRotation As String = ""
        ' Maps the option buttons to the stored rotation text: allow gives "ALL", no rotation
        ' gives "0", and grain gives "0 180".
        If optRotationAllow.Checked = True Then
            strRotation = "ALL"
        ElseIf optRotationNo.Checked = True Then
            strRotation = "0"
        ElseIf optRotationGrain.Checked = True Then
            strRotation = "0 180"
        End If

        ' NewRow only creates a row with the table's columns; the row is not part of the table
        ' until Rows.Add below, so a failure while filling it leaves the table unchanged.
        dr = Data.ds.Tables("Materials").NewRow
        dr.Item("MatDesc") = txtMatDesc.Text
        dr.Item("MatCode") = txtMatCode.Text
        dr.Item("Thickness") = txtZDim.Text
        dr.Item("MinDropOff") = txtMinDropOff.Text
        dr.Item("XDim") = txtXDim.Text
        dr.Item("YDim") = txtYDim.Text
        dr.Item("BridgeWidth") = txtBridgeWidth.Text
        dr.Item("LEdgeAllowance") = txtLEdgeAllowance.Text
        dr.Item("REdgeAllowance") = txtREdgeAllowance.Text
        dr.Item("TEdgeAllowance") = txtTEdgeAllowance.Text
        dr.Item("BEdgeAllowance") = txtBEdgeAllowance.Text
        dr.Item("IrEdgeAllowance") = txtIrEdgeAllowance.Text
        dr.Item("Rotation") = strRotation
        dr.Item("Attribute1") = txtAttribute1.Text
        dr.Item("Attribute2") = txtAttribute2.Text
        dr.Item("Attribute3") = txtAttribute3.Text
        dr.Item("Attribute4") = txtAttribute4.Text
        dr.Item("Attribute5") = txtAttribute5.Text
        dr.Item("CutScrap") = chkCutScrap.Checked
        dr.Item("MinDropOff") = txtMinDropOff.Text
        dr.Item("ScrapCutDistFromPart") = txtScrapCutDistanceFromPart.Text
        dr.Item("InventoryScrap") = chkInventoryScrap.Checked
        dr.Item("UseScrap") = chkUseScrap.Checked
        dr.Item("Z0IsTop") = chkZ0IsTop.Checked
        dr.Item("MaterialHandlingCode") = txtMatHandlingCode.Text
        ' Columns with no control on this form get fixed starting values: not deleted, zero cost,
        ' nest type "0", quantity 999 and priority 10.
        dr.Item("Deleted") = 0
        dr.Item("Cost") = "0.00"
        dr.Item("NestType") = "0"
        dr.Item("JobsPerCart") = txtJobsPerCart.Text
        dr.Item("OpenCartThreshold") = txtOpenCartThreshold.Text
        dr.Item("Qty") = 999
        dr.Item("Priority") = 10
        dr.Item("AltMatDecreaseQty") = False

        ' Adding the row makes it visible to dvMaterials and other views over the Materials table,
        ' subject to their current RowFilter.
        Data.ds.Tables("Materials").Rows.Add(dr)
    End Sub
#End Region

#Region "Form Control events"

    ''' <summary>
    ''' Each TextChanged handler below only sets its field's change flag while mbDoneLoading is
    ''' True, so text filled in while that flag is still False is not counted as a user change.
    ''' </summary>
    Private Sub txtMinDropOff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinDropOff.TextChanged
        If mbDoneLoading Then mbMinDropOffChanged = True
    End Sub

    Private Sub txtXDim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtXDim.TextChanged
        If mbDoneLoading Then mbXDimChanged = True
    End Sub

    Private Sub txtYDim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtYDim.TextChanged
        If mbDoneLoading Then mbYDimChanged = True
    End Sub

    Private Sub txtZDim_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZDim.TextChanged
        If mbDoneLoading Then mbZDimChanged = True
    End Sub

    Private Sub txtBridgeWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBridgeWidth.TextChanged
        If mbDoneLoading Then mbBridgeWidthChanged = True
    End Sub

    Private Sub txtLEdgeAllowance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLEdgeAllowance.TextChanged
        If mbDoneLoading Then mbLEdgeAllowanceChanged = True
    End Sub

    Private Sub txtREdgeAllowance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREdgeAllowance.TextChanged
        If mbDoneLoading Then mbREdgeAllowanceChanged = True
    End Sub

    Private Sub txtTEdgeAllowance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTEdgeAllowance.TextChanged
        If mbDoneLoading Then mbTEdgeAllowanceChanged = True
    End Sub

    Private Sub txtBEdgeAllowance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBEdgeAllowance.TextChanged
        If mbDoneLoading Then mbBEdgeAllowanceChanged = True
    End Sub

    Private Sub txtAttribute1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAttribute1.TextChanged
        If mbDoneLoading Then mbAtt1Changed = True
    End Sub

    Private Sub txtAttribute2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAttribute2.TextChanged
        If mbDoneLoading Then mbAtt2Changed = True
    End Sub

    Private Sub txtAttribute3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAttribute3.TextChanged
        If mbDoneLoading Then mbAtt3Changed = True
    End Sub

    Private Sub txtAttribute4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAttribute4.TextChanged
        If mbDoneLoading Then mbAtt4Changed = True
    End Sub

    Private Sub txtAttribute5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAttribute5.TextChanged
        If mbDoneLoading Then mbAtt5Changed = True
    End Sub

#End Region

#Region "Scrap Events"

    ''' <summary>
    ''' The toolbar button and the context-menu item share AddScrap, so both paths give the same
    ''' new-row behaviour.
    ''' </summary>
    Private Sub tsbAddScrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddScrap.Click
        AddScrap()
    End Sub

    Private Sub cmnuScrap_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuScrap_Add.Click
        AddScrap()
    End Sub

    ''' <summary>
    ''' Adds one empty scrap row to both the dataset and the grid, tied together by a new negative
    ''' ScrapId; dgScraps_CellValidated later copies edited cells into the data row by that id.
    ''' </summary>
    Private Sub AddScrap()
        'check whether this material has already been saved
        If mlngMaterialId = 0 Then
            'This is a new material - save it so we have and id when we add the scrap
            AddNewRow()
            ' The filter is cleared before saving, then set to the typed description so the
            ' just-saved row can be found; if several materials share the description, the first
            ' row of the filtered view supplies the id.
            Data.dvMaterials.RowFilter = ""
            Data.SaveMaterials()
            ' Single quotes are doubled for the filter expression, so a description O'Brien
            ' becomes MatDesc = 'O''Brien'.
            Data.dvMaterials.RowFilter = "MatDesc = '" + txtMatDesc.Text.Replace("'", "''") + "'"
            mlngMaterialId = Data.dvMaterials.Item(0).Item("MaterialId")
        End If

        ' Finds the smallest ScrapId among the rows dvScraps currently shows, starting from 0. For
        ' ids 5, -1 and -3 the lowest is -3 and the new id is -4; with no negative ids the new id
        ' is -1.
        Dim i As Integer
        Dim drScraps As DataRow
        Dim intLowestId As Integer
        intLowestId = 0
        For i = 0 To Data.dvScraps.Count - 1
            If Data.dvScraps.Item(i).Item("ScrapId") < intLowestId Then
                intLowestId = Data.dvScraps.Item(i).Item("ScrapId")
            End If
        Next
        intTmpScrapId = intLowestId - 1

        drScraps = Data.ds.Tables("Scraps").NewRow

        'Retrieve the lowest assigned scrapid and assign to datagrid
        drScraps.Item("XDim") = 0
        drScraps.Item("YDim") = 0
        drScraps.Item("Qty") = 0
        drScraps.Item("Priority") = 0
        drScraps.Item("ScrapId") = intTmpScrapId
        drScraps.Item("MaterialId") = mlngMaterialId
        ' The material code comes from the first row of dvMaterials under whatever filter it has
        ' at this point, not from txtMatCode.
        drScraps.Item("MaterialCode") = Data.dvMaterials.Item(0).Item("MatCode")
        drScraps.Item("Description") = ""
        drScraps.Item("Cost") = "0.00"
        drScraps.Item("StockType") = "0"

        ' In copy mode the data row is built but not added to the Scraps table, while the grid row
        ' below is still added.
        If mode <> RecordMode.Copy Then
            Data.ds.Tables("Scraps").Rows.Add(drScraps)
        End If
        ' The grid row is filled by hand with the same zero values and temporary id, because it is
        ' not bound to the data row.
        With dgScraps
            .Rows.Add()
            .Item("XDim", .RowCount - 1).Value = 0
            .Item("YDim", .RowCount - 1).Value = 0
            .Item("Qty", .RowCount - 1).Value = 0
            .Item("Priority", .RowCount - 1).Value = 0
            .Item("ScrapId", .RowCount - 1).Value = intTmpScrapId
        End With
        dgScraps.Select()
    End Sub

    ''' <summary>
    ''' Runs after a cell passes dgScraps_CellValidating; it finds the data row by ScrapId and
    ''' MaterialId and copies the cell value into it, so edits reach the dataset one cell at a time.
    ''' </summary>
    Private Sub dgScraps_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgScraps.CellValidated
        Dim intDecPtPos As Byte
        Dim strArr() As String

        With dgScraps
            Data.dvScraps.RowFilter = "ScrapId = " & .Item("ScrapId", e.RowIndex).Value & " AND MaterialId = " & mlngMaterialId
            ' When no data row matches, as for grid rows added in copy mode, the grid keeps the
            ' value and nothing is copied.
            If Data.dvScraps.Count > 0 Then
                If .Columns.Item(e.ColumnIndex).Name = "XDim" Then
                    ' InStr is 1-based and returns 0 when there is no decimal point, so 0 means a
                    ' whole number such as "5", which becomes "5.0000".
                    intDecPtPos = InStr(1, .Item("XDim", e.RowIndex).Value, ".")
                    'Ensure 4 decimal places if user enters something like "5", enter 5.0000
                    If intDecPtPos = 0 Then
                        .Item("XDim", e.RowIndex).Value = .Item("XDim", e.RowIndex).Value & ".0000"
                    Else
                        'Pad the part after the "." to four decimal places
                        Dim xdim As String = .Item("XDim", e.RowIndex).Value.ToString
                        ' The padding depends on how many digits follow the point: "5." gets
                        ' "0000", "5.2" becomes "5.2000", "5.125" becomes "5.1250", and four or
                        ' more digits are left as typed.
                        strArr = xdim.Split(".")

                        If strArr(1).Length = 0 Then
                            .Item("XDim", e.RowIndex).Value = .Item("XDim", e.RowIndex).Value & "0000"
                        ElseIf strArr(1).Length = 1 Then
                            .Item("XDim", e.RowIndex).Value = .Item("XDim", e.RowIndex).Value & "000"
                        ElseIf strArr(1).Length = 2 Then
                            .Item("XDim", e.RowIndex).Value = .Item("XDim", e.RowIndex).Value & "00"
                        ElseIf strArr(1).Length = 3 Then
                            .Item("XDim", e.RowIndex).Value = .Item("XDim", e.RowIndex).Value & "0"
                        End If

                    End If
                    ' The padded text is written to the first row of the single-row filtered view,
                    ' which is the matching scrap.
                    Data.dvScraps.Item(0).Item("XDim") = .Item("XDim", e.RowIndex).Value
                ElseIf .Columns.Item(e.ColumnIndex).Name = "YDim" Then
                    ' Same padding rule as XDim, applied to the Y column.
                    intDecPtPos = InStr(1, .Item("YDim", e.RowIndex).Value, ".")
                    'Ensure 4 decimal places if user enters something like "5", enter 5.0000
                    If intDecPtPos = 0 Then
                        .Item("YDim", e.RowIndex).Value = .Item("YDim", e.RowIndex).Value & ".0000"
                    Else
                        'Pad the part after the "." to four decimal places
                        Dim ydim As String = .Item("YDim", e.RowIndex).Value.ToString
                        strArr = ydim.Split(".")
                        If strArr(1).Length = 0 Then
                            .Item("YDim", e.RowIndex).Value = .Item("YDim", e.RowIndex).Value & "0000"
                        ElseIf strArr(1).Length = 1 Then
                            .Item("YDim", e.RowIndex).Value = .Item("YDim", e.RowIndex).Value & "000"
                        ElseIf strArr(1).Length = 2 Then
                            .Item("YDim", e.RowIndex).Value = .Item("YDim", e.RowIndex).Value & "00"
                        ElseIf strArr(1).Length = 3 Then
                            .Item("YDim", e.RowIndex).Value = .Item("YDim", e.RowIndex).Value & "0"
                        End If
                    End If
                    Data.dvScraps.Item(0).Item("YDim") = .Item("YDim", e.RowIndex).Value
                ' Quantity and priority are copied unchanged, with no padding.
                ElseIf .Columns.Item(e.ColumnIndex).Name = "Qty" Then
                    Data.dvScraps.Item(0).Item("Qty") = .Item("Qty", e.RowIndex).Value
                ElseIf .Columns.Item(e.ColumnIndex).Name = "Priority" Then
                    Data.dvScraps.Item(0).Item("Priority") = .Item("Priority", e.RowIndex).Value
                End If
            End If
            ' Restores the material-wide filter whether or not a row matched, so the view is not
            ' left narrowed to one scrap.
            Data.dvScraps.RowFilter = "MaterialId = " & mlngMaterialId
        End With
    End Sub

    ''' <summary>
    ''' Checks each scrap cell before it is committed; setting e.Cancel keeps the user in the cell
    ''' and stops dgScraps_CellValidated from copying the value.
    ''' </summary>
    Private Sub dgScraps_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgScraps.CellValidating
        With dgScraps
            If .Columns.Item(e.ColumnIndex).Name = "XDim" Then
                ' CDbl keeps fractions, so fractions are judged by their exact value. For example,
                ' -0.4 stays below 0 and does not pass as a dimension.
                If IsNumeric(e.FormattedValue) = True Then
                    If CDbl(e.FormattedValue) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case LanguageCode.Chinese
                                MessageBox.Show("X 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case Else
                                MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case LanguageCode.Chinese
                            MessageBox.Show("X 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case Else
                            MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Select
                    e.Cancel = True
                End If
            ' Same rule as XDim: a number at or above 0 passes, anything else is rejected.
            ElseIf .Columns.Item(e.ColumnIndex).Name = "YDim" Then
                If IsNumeric(e.FormattedValue) = True Then
                    If CDbl(e.FormattedValue) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case LanguageCode.Chinese
                                MessageBox.Show("Y 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case Else
                                MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case LanguageCode.Chinese
                            MessageBox.Show("Y 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case Else
                            MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Select
                    e.Cancel = True
                End If
            ' CInt rounds to the nearest whole number, with halves going to the even number, so
            ' 0.4 and 0.5 become 0 and are rejected while 0.6 becomes 1 and passes.
            ElseIf .Columns.Item(e.ColumnIndex).Name = "Qty" Then
                If IsNumeric(e.FormattedValue) = True Then
                    If CInt(e.FormattedValue) <= 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                MessageBox.Show("Quantity can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case LanguageCode.Chinese
                                MessageBox.Show("量能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case Else
                                MessageBox.Show("Quantity can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            MessageBox.Show("Quantity can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case LanguageCode.Chinese
                            MessageBox.Show("量能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case Else
                            MessageBox.Show("Quantity can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Select
                    e.Cancel = True
                End If
            ' Priority uses the same CInt rounding and the same rule as quantity: the value must
            ' be at least 1 after rounding.
            ElseIf .Columns.Item(e.ColumnIndex).Name = "Priority" Then
                If IsNumeric(e.FormattedValue) = True Then
                    If CInt(e.FormattedValue) <= 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case LanguageCode.Chinese
                                MessageBox.Show("优先权能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Case Else
                                MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case LanguageCode.Chinese
                            MessageBox.Show("优先权能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Case Else
                            MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End Select
                    e.Cancel = True
                End If
            End If
        End With
    End Sub

    Private Sub dgScraps_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgScraps.KeyDown
        ' If the user answers No, the key press is suppressed so the grid
        ' keeps its rows. If the user answers Yes, only the data rows are deleted here.
        If e.KeyValue = Keys.Delete Then
            ' With no rows the Delete key is neither confirmed nor suppressed and reaches the grid
            ' unchanged.
            If dgScraps.RowCount > 0 Then
                Dim dlgResult As DialogResult
                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        dlgResult = MessageBox.Show("Are you sure you want to delete the selected scrap(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case LanguageCode.Chinese
                        dlgResult = MessageBox.Show("你肯定你想删除被选择的碎片吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Else
                        dlgResult = MessageBox.Show("Are you sure you want to delete the selected scrap(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End Select

                If dlgResult = Windows.Forms.DialogResult.Yes Then
                    ' True tells DeleteScraps to leave the grid rows in place, because the key
                    ' press is not suppressed and the grid itself still handles it.
                    DeleteScraps(True)
                Else
                    e.SuppressKeyPress = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation and, on Yes, removes the selected scraps from both the grid and the
    ''' dataset.
    ''' </summary>
    Private Sub tsbDeleteScrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteScrap.Click
        Cursor.Current = Cursors.WaitCursor
        If dgScraps.RowCount > 0 Then
            Dim dlgResult As DialogResult
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    dlgResult = MessageBox.Show("Are you sure you want to delete the selected scrap(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageCode.Chinese
                    dlgResult = MessageBox.Show("你肯定你想删除被选择的碎片吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    dlgResult = MessageBox.Show("Are you sure you want to delete the selected scrap(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select

            If dlgResult = Windows.Forms.DialogResult.Yes Then
                DeleteScraps(False)
            End If

        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same behaviour as the toolbar delete button.
    ''' </summary>
    Private Sub cmnuScrap_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuScrap_Delete.Click
        Cursor.Current = Cursors.WaitCursor
        If dgScraps.RowCount > 0 Then
            Dim dlgResult As DialogResult
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    dlgResult = MessageBox.Show("Are you sure you want to delete the selected scrap(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageCode.Chinese
                    dlgResult = MessageBox.Show("你肯定你想删除被选择的碎片吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    dlgResult = MessageBox.Show("Are you sure you want to delete the selected scrap(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select

            If dlgResult = Windows.Forms.DialogResult.Yes Then
                DeleteScraps(False)
            End If

        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the data rows behind the selected grid rows; when bFromKeyDown is False it also
    ''' removes the grid rows itself.
    ''' </summary>
    Private Sub DeleteScraps(ByVal bFromKeyDown As Boolean)
        Dim i As Integer
        Dim intScrapId As Integer
        Try
            With dgScraps
                If .RowCount > 0 Then
                    ' With nothing selected, the current row is selected so that it becomes the
                    ' one deleted.
                    If .SelectedRows.Count = 0 Then
                        .CurrentRow.Selected = True
                    End If

                    ' Walks the selection backwards and reads each ScrapId before removing its
                    ' grid row, because RemoveAt shrinks SelectedRows and shifts the later
                    ' indexes.
                    For i = .SelectedRows.Count - 1 To 0 Step -1
                        intScrapId = .Item("ScrapId", .SelectedRows(i).Index).Value
                        If bFromKeyDown = False Then .Rows.RemoveAt(.SelectedRows(i).Index)
                        ' This filters by ScrapId and MaterialId. Temporary negative ids are unique
                        ' only among the ids in the view when they were assigned.
                        Data.dvScraps.RowFilter = "ScrapId = " & intScrapId & " AND MaterialId = " & mlngMaterialId
                        ' Deleting through the view marks the row deleted in the Scraps table, and
                        ' the row then drops out of the filtered view.
                        If Data.dvScraps.Count > 0 Then
                            Data.dvScraps.Item(0).Delete()
                        End If
                    Next
                    ' The filter is rebuilt from the MaterialId of the first dvMaterials row
                    ' rather than from mlngMaterialId.
                    Data.dvScraps.RowFilter = "MaterialId = " & Data.dvMaterials.Item(0).Item("MaterialId")
                End If
            End With
        Catch ex As Exception
            ' Any failure is passed to ErrorWrapper with the message, the base exception, the full
            ' exception text and this method's name, and is not rethrown to the caller.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

#End Region

#Region "Cross Reference Events"

    ''' <summary>
    ''' Finds the cross-reference data row by CrossRefId and MaterialId and copies the edited cell
    ''' into it, then restores the material-wide filter, the same pattern used for scraps.
    ''' </summary>
    Private Sub dgCrossRefs_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCrossRefs.CellValidated
        With dgCrossRefs
            Data.dvMatCrossRefs.RowFilter = "CrossRefId = " & .Item("CrossRefId", e.RowIndex).Value & " AND MaterialId = " & mlngMaterialId
            If Data.dvMatCrossRefs.Count > 0 Then
                ' The grid column names differ from the data columns: "Post" is stored in PostFile
                ' and "Knowledge" in KnowDrawing.
                If .Columns.Item(e.ColumnIndex).Name = "Post" Then
                    Data.dvMatCrossRefs.Item(0).Item("PostFile") = .Item("Post", e.RowIndex).Value
                ElseIf .Columns.Item(e.ColumnIndex).Name = "Knowledge" Then
                    Data.dvMatCrossRefs.Item(0).Item("KnowDrawing") = .Item("Knowledge", e.RowIndex).Value
                End If
            End If
            Data.dvMatCrossRefs.RowFilter = "MaterialId = " & mlngMaterialId
        End With
    End Sub

    ''' <summary>
    ''' The context-menu item and the toolbar button both run AddCrossRef, so the two paths add rows
    ''' the same way.
    ''' </summary>
    Private Sub cmnuCrossRef_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCrossRef_Add.Click
        AddCrossRef()
    End Sub

    Private Sub tsbAddCrossRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddCrossRef.Click
        AddCrossRef()
    End Sub

#End Region

End Class
