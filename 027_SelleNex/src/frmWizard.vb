Namespace CNCWizard

    ''' <summary>
    ''' Job Wizard: the new job the toolbar just added (ShowMe(JobGUID)) gets its name, knowledge
    ''' drawing, DOIT file and post in one step; Finish saves them to the job record.
    ''' </summary>
    Public Class frmWizard

        Private mdrJob As DataRow

        Public Sub ShowMe(ByVal psJobGUID As String)
            ' Quotes in the GUID are doubled so the filter stays a valid string literal; the
            ' search runs on the table itself, so the view's RowFilter cannot hide the job.
            Dim rows() As DataRow = Data.dvJobRecords.Table.Select("JobGUID = '" & psJobGUID.Replace("'", "''") & "'")
            ' With no matching job the dialog is never shown and mdrJob keeps its previous value.
            If rows.Length = 0 Then Exit Sub
            mdrJob = rows(0)
            txtJobName.Text = mdrJob("JobName").ToString
            Fill(cboKnowledge, Data.dvKnowledges, mdrJob("PrimaryDrawing").ToString)
            Fill(cboDOIT, Data.dvDOITs, mdrJob("DOITFile").ToString)
            Fill(cboPost, Data.dvPosts, mdrJob("PrimaryPost").ToString)
            Me.ShowDialog()
        End Sub

        Private Sub Fill(ByVal cbo As ComboBox, ByVal dv As DataView, ByVal sCurrent As String)
            cbo.Items.Clear()
            If dv IsNot Nothing Then
                For i As Integer = 0 To dv.Count - 1
                    cbo.Items.Add(dv(i).Item("Name").ToString)
                Next
            End If
            ' Text is set after the names are listed, so a stored value that matches a name picks
            ' that entry.
            cbo.Text = sCurrent
        End Sub

        Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
            ' A blank or all-space name keeps the dialog open with nothing written.
            If txtJobName.Text.Trim = "" Then
                MessageBox.Show("Enter a name for the job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Try
                ' Only the job name is trimmed; the three combo texts are stored as they stand,
                ' even if not in the list.
                mdrJob("JobName") = txtJobName.Text.Trim
                mdrJob("PrimaryDrawing") = cboKnowledge.Text
                mdrJob("DOITFile") = cboDOIT.Text
                mdrJob("PrimaryPost") = cboPost.Text
                Data.SaveJobRecords()
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Catch ex As Exception
                ' On failure the dialog stays open, but fields already assigned above remain
                ' changed in memory.
                ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
            End Try
        End Sub

        Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
            Me.Close()
        End Sub

    End Class

End Namespace
