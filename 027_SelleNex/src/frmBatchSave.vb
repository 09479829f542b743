' Asks for a name for a new batched job and hands it back only when it passes checks. Save is run
' by the Save button or by Enter in the name box. It uses a row filter on the shared
' Data.dvBatchedJobs to reject a name that already exists. It then rejects an empty name or one
' that Utilities.HasSpecialCharacters flags, and shows a message in the current language for each
' case. Only an accepted name sets DialogResult to OK, so ShowMe returns the text then and ""
' otherwise; the form adds no rows itself.
Imports System.Windows.Forms

Public Class frmBatchSave

    Public Function ShowMe() As String
        ' The caller gets "" unless Save accepted the name (Cancel or the close box).
        If ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return ""
        Return txtBatchedJobName.Text
    End Function


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'Save the batched JOB
        Save()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'return an empty string back to the calling process
        Me.txtBatchedJobName.Text = ""
        Me.Close()
    End Sub

    Private Sub frmBatchSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtBatchedJobName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBatchedJobName.KeyDown
        'This will allow the user to do a batch job SAVE function by pressing the ENTER key after they
        'enter a batch job name
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same checks as the Save button, so a rejected name leaves the dialog
            ' open for another try.
            Save()
        End If
    End Sub

    Private Sub Save()
        With Data.dvBatchedJobs
            ' Doubling single quotes escapes them inside the filter literal, so a name such as
            ' it's becomes 'it''s' and is compared as text instead of breaking the expression.
            .RowFilter = "BatchName = '" & txtBatchedJobName.Text.Replace("'", "''") & "'"

            ' A count of 0 means no existing job has this name; the filter is cleared at once so
            ' the shared view shows all jobs again whatever follows.
            If .Count = 0 Then
                .RowFilter = ""

                If (txtBatchedJobName.Text <> "") Then
                    If Not Utilities.HasSpecialCharacters(txtBatchedJobName.Text) Then
                        .RowFilter = ""
                        'Clean up the batchlist DV
                        Data.dvBatchLists.RowFilter = ""
                        ' Setting DialogResult to OK is what makes ShowMe return the typed name;
                        ' Close then ends ShowDialog.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        Select Case Data.Defaults.LanguageId
                            Case LanguageCode.English
                                MessageBox.Show("Special characters such as ?, ., &, and * are not allowed in the batched job name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case LanguageCode.Chinese
                                MessageBox.Show("字例如？， &，以及 * 不在被配料的工作名字中被允许。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Special characters such as ?, ., &, and * are not allowed in the batched job name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                    End If
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageCode.English
                            MessageBox.Show("Enter a batched job name prior to saving.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageCode.Chinese
                            MessageBox.Show("在储蓄之前进入一个工作名字。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Enter a batched job name prior to saving.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                End If

            Else
                ' The filter is cleared before the message too, so the shared view is never left
                ' narrowed to the duplicate.
                .RowFilter = ""
                Select Case Data.Defaults.LanguageId
                    Case LanguageCode.English
                        MessageBox.Show("The name already exists.  Enter another name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case LanguageCode.Chinese
                        MessageBox.Show("名字已经存在。进入另一个名字。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("The name already exists.  Enter another name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If

        End With

    End Sub


End Class
