' Handles the alternate-stock grid and the scrap-related text boxes of the materials properties
' form. Edits in the grid are first checked in CellValidating, which refuses negative dimensions,
' costs and quantities, quantities above 999 and priorities below 1, showing a message in the
' current language. Only accepted values reach CellValidated, which pads X and Y dimensions to
' four decimals and copies the value into the matching row of Data.dvScraps. The Delete key, the
' toolbar button and the context menu each ask for confirmation before calling
' DeleteAlternateSize. The TextChanged handlers set per-field changed flags only once
' mbDoneLoading is set, so values filled in while the form loads are not counted as edits.
Partial Public Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

    Friend Structure Fields
        Dim index As Integer
        Dim same As Boolean
        Dim value As Object
    End Structure

    ''' <summary>
    ''' Runs after a cell's value has passed CellValidating, so only values that met its rules
    ''' arrive here. It narrows Data.dvScraps to the scrap whose ScrapId matches the edited row and
    ''' that belongs to the current material. It copies the edited column into that scrap row and
    ''' then widens the filter again. If no scrap matches, nothing is written. Columns other than
    ''' the five named ones are only filtered and unfiltered.
    ''' </summary>
    Private Sub dgvAlternateStock_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAlternateStock.CellValidated
        ' Holds InStr's 1-based position of the point; only whether it is zero is used.
        Dim iDecPtPos As Byte
        Dim sStr As String()

        With dgvAlternateStock
            ' The filter is built by concatenation, so the row's ScrapId must render as a bare
            ' number for the expression to parse. The writes below go only to Item(0), the first
            ' row that survives the filter.
            Data.dvScraps.RowFilter = "ScrapId = " & .Item("ScrapId", e.RowIndex).Value & " AND MaterialId = " & mlngMaterialId
            If Data.dvScraps.Count > 0 Then
                If .Columns(e.ColumnIndex).Name = "XDim" Then
                    ' InStr returns 0 when there is no point, so 0 means a whole number such as
                    ' "12", which becomes "12.0000".
                    iDecPtPos = InStr(1, CStr(.Item("XDim", e.RowIndex).Value), ".")
                    If iDecPtPos = 0 Then
                        .Item("XDim", e.RowIndex).Value &= ".0000"
                    Else
                        ' enforce 4 digits after the decimal point.
                        sStr = .Item("XDim", e.RowIndex).Value.ToString.Split(CChar("."))
                        ' Splitting "12.5" on the point gives "12" and "5"; the fraction length 1
                        ' selects three zeros, giving "12.5000". "12." gives an empty fraction and
                        ' gets "0000". Fractions of four or more digits match no case and are left
                        ' as entered.
                        Select Case sStr(1).Length
                            Case 0
                                .Item("XDim", e.RowIndex).Value &= "0000"
                            Case 1
                                .Item("XDim", e.RowIndex).Value &= "000"
                            Case 2
                                .Item("XDim", e.RowIndex).Value &= "00"
                            Case 3
                                .Item("XDim", e.RowIndex).Value &= "0"
                        End Select
                    End If
                    ' The padded text, not the raw entry, is stored in the scrap row, so the grid
                    ' cell and the view hold the same value.
                    Data.dvScraps.Item(0).Item("XDim") = .Item("XDim", e.RowIndex).Value
                ElseIf .Columns(e.ColumnIndex).Name = "YDim" Then
                    ' Same padding as XDim: "7" becomes "7.0000" and "7.25" becomes "7.2500".
                    iDecPtPos = InStr(1, CStr(.Item("YDim", e.RowIndex).Value), ".")
                    If iDecPtPos = 0 Then
                        .Item("YDim", e.RowIndex).Value &= ".0000"
                    Else
                        ' enforce 4 digits after the decimal point.
                        sStr = .Item("YDim", e.RowIndex).Value.ToString.Split(CChar("."))
                        Select Case sStr(1).Length
                            Case 0
                                .Item("YDim", e.RowIndex).Value &= "0000"
                            Case 1
                                .Item("YDim", e.RowIndex).Value &= "000"
                            Case 2
                                .Item("YDim", e.RowIndex).Value &= "00"
                            Case 3
                                .Item("YDim", e.RowIndex).Value &= "0"
                        End Select
                    End If
                    Data.dvScraps.Item(0).Item("YDim") = .Item("YDim", e.RowIndex).Value

                ' Qty, Priority and Cost are copied unchanged, because their ranges were already
                ' enforced in CellValidating.
                ElseIf .Columns(e.ColumnIndex).Name = "Qty" Then
                    Data.dvScraps.Item(0).Item("Qty") = .Item("Qty", e.RowIndex).Value

                ElseIf .Columns(e.ColumnIndex).Name = "Priority" Then
                    Data.dvScraps.Item(0).Item("Priority") = .Item("Priority", e.RowIndex).Value

                ElseIf .Columns(e.ColumnIndex).Name = "Cost" Then
                    Data.dvScraps.Item(0).Item("Cost") = .Item("Cost", e.RowIndex).Value

                End If
            End If
            ' Restores the material-wide filter whether or not a scrap was matched. This leaves
            ' Data.dvScraps showing every scrap of the current material instead of the single row
            ' used for the write.
            Data.dvScraps.RowFilter = "MaterialId = " & CStr(mlngMaterialId)
        End With
    End Sub

    ''' <summary>
    ''' Rejects a bad entry before it is committed. Setting e.Cancel keeps the user in the cell, so
    ''' CellValidated never sees the refused value. Each message is chosen by
    ''' Data.Defaults.LanguageId, and Case Else falls back to the English text for any language
    ''' other than the two listed. Columns not named here are accepted as typed.
    ''' </summary>
    Private Sub dgvAlternateStock_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvAlternateStock.CellValidating
        With dgvAlternateStock
            If .Columns(e.ColumnIndex).Name = "XDim" Then
                ' e.FormattedValue is the text as typed. A non-numeric entry such as "abc", or an
                ' empty cell, fails IsNumeric and falls to the Else branch. That branch shows the
                ' same below-zero message and cancels.
                If IsNumeric(e.FormattedValue) Then
                    ' Zero is allowed; only strictly negative values such as -0.5 are refused.
                    If CDbl(e.FormattedValue) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                System.Windows.Forms.MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                System.Windows.Forms.MessageBox.Show("X 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            System.Windows.Forms.MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageCode.Chinese
                            System.Windows.Forms.MessageBox.Show("X 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    e.Cancel = True
                End If
            ElseIf .Columns(e.ColumnIndex).Name = "YDim" Then
                If IsNumeric(e.FormattedValue) Then
                    If CDbl(e.FormattedValue) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                System.Windows.Forms.MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                System.Windows.Forms.MessageBox.Show("Y 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            System.Windows.Forms.MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageCode.Chinese
                            System.Windows.Forms.MessageBox.Show("Y 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    e.Cancel = True
                End If

            ElseIf .Columns(e.ColumnIndex).Name = "Qty" Then
                If IsNumeric(e.FormattedValue) Then
                    ' CInt rounds before comparing, so a fractional quantity is judged by its
                    ' rounded value. "-0.4" rounds to 0 and passes, while "999.6" rounds to 1000
                    ' and is refused by the next test. A numeric entry outside the Integer range
                    ' makes CInt raise OverflowException.
                    If CInt(e.FormattedValue) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                System.Windows.Forms.MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                System.Windows.Forms.MessageBox.Show("量能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.Cancel = True
                    ElseIf CInt(e.FormattedValue) > 999 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                System.Windows.Forms.MessageBox.Show("Quantity must be less than 1000.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                System.Windows.Forms.MessageBox.Show("量能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("Quantity must be less than 1000.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            System.Windows.Forms.MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageCode.Chinese
                            System.Windows.Forms.MessageBox.Show("量能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    e.Cancel = True
                End If
            ElseIf .Columns(e.ColumnIndex).Name = "Priority" Then
                If IsNumeric(e.FormattedValue) Then
                    ' Priority must be at least 1. CInt uses banker's rounding, so "0.5" becomes 0
                    ' and is refused, while "1.5" becomes 2 and is accepted.
                    If CInt(e.FormattedValue) <= 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                System.Windows.Forms.MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                System.Windows.Forms.MessageBox.Show("优先权能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            System.Windows.Forms.MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageCode.Chinese
                            System.Windows.Forms.MessageBox.Show("优先权能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Priority can not be 0 or less.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    e.Cancel = True
                End If

            ElseIf .Columns(e.ColumnIndex).Name = "Cost" Then
                If IsNumeric(e.FormattedValue) Then
                    ' Cost goes through CDbl, so fractions are kept: 0 and 0.01 pass, and -0.01 is
                    ' refused.
                    If CDbl(e.FormattedValue) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                System.Windows.Forms.MessageBox.Show("Cost can not be less than 0.00.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                System.Windows.Forms.MessageBox.Show("优先权能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("Cost can not be less than 0.00.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        e.Cancel = True
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            System.Windows.Forms.MessageBox.Show("Cost can not be less than 0.00.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageCode.Chinese
                            System.Windows.Forms.MessageBox.Show("优先权能够不是 0 或者更少。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Cost can not be less than 0.00.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    e.Cancel = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The Delete key asks for confirmation whenever the grid has rows. Answering Yes runs
    ''' DeleteAlternateSize with True, the only call in this file that passes True; the toolbar and
    ''' menu paths pass False.
    ''' </summary>
    Private Sub dgvAlternateStock_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAlternateStock.KeyDown
        ' Every other key passes through untouched.
        If e.KeyValue = Keys.Delete Then
            ' With no rows there is nothing to delete, so no prompt is shown and the key is passed
            ' on.
            If dgvAlternateStock.RowCount > 0 Then
                Dim ans As DialogResult

                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected alternate size(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case LanguageCode.Chinese
                        ans = System.Windows.Forms.MessageBox.Show("你肯定你想删除被选择的碎片吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Else
                        ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected alternate size(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End Select
                ' On Yes the event is left unhandled, so it continues to the grid after
                ' DeleteAlternateSize returns. On No, setting SuppressKeyPress also marks the
                ' event handled, so the grid's own Delete processing does not run.
                If ans = System.Windows.Forms.DialogResult.Yes Then
                    Call DeleteAlternateSize(True)
                Else
                    'prevent delete action here
                    e.SuppressKeyPress = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag is raised only after mbDoneLoading is set, so text put into the box while the form
    ''' is loading does not count as a user change. The other TextChanged handlers below follow the
    ''' same rule for their own fields.
    ''' </summary>
    Private Sub txtCost_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCost.TextChanged
        If mbDoneLoading Then
            mbCostChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Once set, a changed flag stays True; nothing in this file clears it, even if the text is
    ''' typed back to its loaded value.
    ''' </summary>
    Private Sub txtIrEdgeAllowance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIrEdgeAllowance.TextChanged
        If mbDoneLoading Then
            mbIrEdgeAllowanceChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The toolbar delete shows a wait cursor while confirming and deleting, and resets it whether
    ''' the user answers Yes or No. It does nothing when the grid is empty.
    ''' </summary>
    Private Sub tsbDeleteAltSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteAltSize.Click
        Cursor.Current = Cursors.WaitCursor
        If dgvAlternateStock.RowCount > 0 Then
            Dim ans As DialogResult

            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected alternate size(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageCode.Chinese
                    ans = System.Windows.Forms.MessageBox.Show("你肯定你想删除被选择的碎片吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected alternate size(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select
            If ans = System.Windows.Forms.DialogResult.Yes Then
                DeleteAlternateSize(False)
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtJobsPerCart_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJobsPerCart.TextChanged
        If mbDoneLoading Then
            mbJobsPerCartChanged = True
        End If
    End Sub

    Private Sub txtOpenCartThreshold_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenCartThreshold.TextChanged
        If mbDoneLoading Then
            mbOpenCartThresholdChanged = True
        End If
    End Sub

    Private Sub txtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        If mbDoneLoading Then
            mbQtyChanged = True
        End If
    End Sub

    Private Sub txtPriority_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPriority.TextChanged
        If mbDoneLoading Then
            mbPriorityChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The context-menu Add forwards straight to AddAlternateSize, with no confirmation or row
    ''' check.
    ''' </summary>
    Private Sub cmnuAltSizes_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuAltSizes_Add.Click
        Call AddAlternateSize()
    End Sub

    Private Sub txtMatHandlingCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMatHandlingCode.TextChanged
        If mbDoneLoading Then
            mbMatHandlingCodeChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The context-menu Delete behaves like the toolbar button, with the same prompt, the same wait
    ''' cursor and the False argument.
    ''' </summary>
    Private Sub cmnuAltSizes_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuAltSizes_Delete.Click
        Cursor.Current = Cursors.WaitCursor
        If dgvAlternateStock.RowCount > 0 Then
            Dim ans As DialogResult

            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected alternate size(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LanguageCode.Chinese
                    ans = System.Windows.Forms.MessageBox.Show("你肯定你想删除被选择的碎片吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Else
                    ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected alternate size(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select
            If ans = System.Windows.Forms.DialogResult.Yes Then
                Call DeleteAlternateSize(False)
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Entering the scrap management group box runs no code.
    ''' </summary>
    Private Sub gbScrapManagement_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles gbScrapManagement.Enter

    End Sub
End Class
