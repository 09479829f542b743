''' <summary>
''' Shows the batched jobs held in Data.dvBatchedJobs as a list and lets the user pick one to load
''' or delete some. The load handler fills the list with each job's name plus a zero-width second
''' column holding its BatchGUID. The double-click, OK and context-menu Load handlers read that GUID
''' from the first selected item and then close the form. ShowMe shows the form modally and returns
''' the GUID, or "" when the form closes without a pick. Deleting, by the Delete key or the context
''' menu, removes the selected jobs, their rows in Data.dvBatchLists and their list items, then
''' clears both row filters.
''' </summary>
Public Class frmBatchOpen

    ''' <summary>
    ''' Holds the chosen BatchGUID for ShowMe; it is reset to "" on each load so a dialog closed
    ''' without a pick returns nothing.
    ''' </summary>
    Dim strBatchGUID As String

    Public Function ShowMe() As String
        ShowDialog()
        Return strBatchGUID
    End Function

    Private Sub frmBatchOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        strBatchGUID = ""
        lvBatchedJobs.View = View.Details
        lvBatchedJobs.Columns.Add("Batched Job Name", 150, HorizontalAlignment.Left)
        ' Width 0 hides the GUID column but keeps it as SubItems(1), which every selection handler
        ' reads.
        lvBatchedJobs.Columns.Add("BatchGUID", 0, HorizontalAlignment.Left)

        With Data.dvBatchedJobs
            For i = 0 To .Count - 1
                lvBatchedJobs.Items.Add(.Item(i).Item("BatchName"))
                ' Items(i) lines up with row i because the list starts empty and rows are added in
                ' view order.
                lvBatchedJobs.Items(i).SubItems.Add(.Item(i).Item("BatchGUID"))
            Next
        End With

    End Sub

    Private Sub lvBatchedJobs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvBatchedJobs.DoubleClick
        strBatchGUID = lvBatchedJobs.SelectedItems(0).SubItems(1).Text
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If lvBatchedJobs.SelectedItems.Count > 0 Then
            strBatchGUID = lvBatchedJobs.SelectedItems(0).SubItems(1).Text
            Me.Close()
        Else
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    MessageBox.Show("A Batched Job must be selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageCode.Chinese
                    MessageBox.Show("A Batched Job must be selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("A Batched Job must be selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim i As Integer
        With lvBatchedJobs
            For i = 0 To .Items.Count - 1
                ' ShowMe still returns "" after Cancel, because strBatchGUID is only set by the
                ' handlers that close the form straight after.
                .Items(i).Selected = False
            Next
        End With
        Me.Close()
    End Sub

    Private Sub cmnu_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_Load.Click
        If lvBatchedJobs.SelectedItems.Count > 0 Then
            strBatchGUID = lvBatchedJobs.SelectedItems(0).SubItems(1).Text
            Me.Close()
        Else
            Select Case Data.Defaults.LanguageId
                Case LanguageCode.English
                    MessageBox.Show("A Batched Job must be selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageCode.Chinese
                    MessageBox.Show("A Batched Job must be selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("A Batched Job must be selected.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If
    End Sub

    Private Sub cmn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmn_Delete.Click
        DeleteBatchedJob()
    End Sub

    Private Sub DeleteBatchedJob()
        Dim i As Integer
        Dim j As Integer

        With Data.dvBatchedJobs
            ' The selection is walked from the end because each pass removes SelectedItems(i),
            ' which shrinks the collection; walking forward would shift the later indexes.
            For i = lvBatchedJobs.SelectedItems.Count - 1 To 0 Step -1
                ' The filter narrows the shared view to the job with this GUID, so .Item(0) below
                ' addresses that row.
                .RowFilter = "BatchGUID = '" & lvBatchedJobs.SelectedItems(i).SubItems(1).Text & "'"

                If .Count > 0 Then
                    'delete from the DV for the view
                    Data.dvBatchLists.RowFilter = "BatchGUID = '" & .Item(0).Item("BatchGUID") & "'"
                    ' Deleting a row drops it from the filtered view, so the loop counts down to
                    ' keep the remaining indexes valid.
                    For j = Data.dvBatchLists.Count - 1 To 0 Step -1
                        Data.dvBatchLists.Item(j).Delete()
                    Next
                End If

                'delete the parent
                .Item(0).Delete()
                'delete from the listview
                lvBatchedJobs.SelectedItems(i).Remove()

            Next

            ' Clears the filter so the shared job view shows all remaining jobs again.
            .RowFilter = ""

        End With

        'clean up our Batch Filter
        Data.dvBatchLists.RowFilter = ""

    End Sub

    Private Sub lvBatchedJobs_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvBatchedJobs.KeyDown
        'This will allow the user to do a batch job DELETE function by pressing the |Delete| Key
        If e.KeyCode = Keys.Delete Then
            ' Marking the key handled stops the list view from processing Delete itself.
            e.SuppressKeyPress = True
            DeleteBatchedJob()
        End If
    End Sub
End Class
