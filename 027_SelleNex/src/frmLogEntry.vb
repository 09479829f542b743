''' <summary>
''' Dialog that shows and edits an existing log entry or adds a new one, storing the type as a
''' number and the text in the shared LogEntries data. ShowMe with a row narrows Data.dvLogEntries
''' to that row's LogGUID and fills the controls from the first match. ShowMe without arguments
''' clears the controls for a new entry. The mode set by the chosen ShowMe decides what btnOk_Click
''' writes before it calls Data.SaveLogEntry and closes. Every close passes through FormClosing,
''' which filters the view back to the first job record's JobGUID.
''' </summary>
Public Class frmLogEntry

    ''' <summary>
    ''' 0 edits the entry passed to ShowMe(dr) and 1 adds a new entry; it is set before ShowDialog
    ''' so btnOk_Click can read it.
    ''' </summary>
    Dim mode As Integer 'Show Mode
    ''' <summary>
    ''' In mode 0 this is the caller's own row, which btnOk_Click updates and ShowMe returns; in
    ''' mode 1 it is replaced by the newly added row.
    ''' </summary>
    Dim mdr As DataRow

    Public Function ShowMe(ByVal dr As DataRow) As DataRow
        'Showing from pictureview, dr = DataRow from PictureData for current seq pic.

        mode = 0

        With Data.dvLogEntries
            ' The filter stays in place until FormClosing replaces it, so .Item(0) in btnOk_Click
            ' refers to this same entry; with no match the controls keep their previous values.
            .RowFilter = "LogGUID = '" & dr("LogGUID") & "'"
            If .Count > 0 Then
                'Entry already exists in datatable. It is being viewed.
                lblDate.Text = .Item(0)("LogDate")
                ' Reverses the mapping in btnOk_Click: a stored 2 shows as Problem Note, and any
                ' code outside 1 to 3 shows as Other.
                Select Case .Item(0)("LogType")
                    Case 1
                        cboLogTypes.Text = "General Note"
                    Case 2
                        cboLogTypes.Text = "Problem Note"
                    Case 3
                        cboLogTypes.Text = "Audit Entry"
                    Case Else
                        cboLogTypes.Text = "Other"
                End Select
                txtLogText.Text = .Item(0)("LogText")
            End If
        End With

        mdr = dr

        ' Blocks until the form closes, so mdr is returned only after any edits from OK; after
        ' Cancel it comes back unchanged.
        ShowDialog()

        Return mdr

    End Function

    Public Sub ShowMe()
        'Showing to insert Log entry from JobRecordsView datagridview

        mode = 1

        ' Shown only; btnOk_Click stamps its own date when it saves.
        lblDate.Text = Now.Date.ToShortDateString
        cboLogTypes.Text = ""
        txtLogText.Text = ""

        ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs on every close, after both OK and Cancel, and reads the first row of dvJobRecords.
    ''' </summary>
    Private Sub frmLogEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Reset dvLogEntries RowFilter to main JobGUID.

        Data.dvLogEntries.RowFilter = "JobGUID = '" & Data.dvJobRecords(0)("JobGUID") & "'"

    End Sub

    Private Sub frmLogEntry_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        'Populate comboBox with log types.
        With cboLogTypes
            ' The stored codes come from the item text, not from this list order.
            .Items.Add("Audit Entry")
            .Items.Add("General Note")
            .Items.Add("Problem Note")
        End With

    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click

        ' Nothing is saved and the dialog stays open until a type is chosen; the prompt follows
        ' Defaults.LanguageId, and other languages get no message.
        If cboLogTypes.Text = "" Then
            'Must select a type.
            cboLogTypes.Select()

            With Data
                Select Case .Defaults.LanguageId
                    Case GlobalData.Language.English
                        MessageBox.Show("Select a type.", MSGBOX_CAPTION, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
                    Case GlobalData.Language.ChineseSimp
                        MessageBox.Show("选择一种类型。", MSGBOX_CAPTION, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
                    Case GlobalData.Language.Vietnamese
                        MessageBox.Show("Select a type.", MSGBOX_CAPTION, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
                End Select
            End With

            Exit Sub

        End If


        ' Writes to both the filtered view row and mdr, so choosing Audit Entry stores 3 in each;
        ' text that is not one of the three names stores -1.
        If mode = 0 Then
            'Editing mode. Edit dvLogEntries and mdr.
            With Data.dvLogEntries
                Select Case cboLogTypes.Text
                    Case "General Note"
                        .Item(0)("LogType") = 1
                        mdr("LogType") = 1
                    Case "Problem Note"
                        .Item(0)("LogType") = 2
                        mdr("LogType") = 2
                    Case "Audit Entry"
                        .Item(0)("LogType") = 3
                        mdr("LogType") = 3
                    Case Else
                        .Item(0)("LogType") = -1
                        mdr("LogType") = -1
                End Select
                .Item(0)("LogText") = txtLogText.Text
                mdr("LogText") = txtLogText.Text
            End With

        ElseIf mode = 1 Then
            'Adding a log entry to the log entry table.
            mdr = Data.ds.Tables("LogEntries").NewRow
            With mdr
                .Item("LogDate") = Now.Date.ToShortDateString
                Select Case cboLogTypes.Text
                    Case "General Note"
                        .Item("LogType") = 1
                    Case "Problem Note"
                        .Item("LogType") = 2
                    Case "Audit Entry"
                        .Item("LogType") = 3
                    Case Else
                        .Item("LogType") = -1
                End Select
                .Item("LogText") = txtLogText.Text
                ' Attaches the entry to the job in the first row of dvJobRecords, the same job
                ' that FormClosing filters back to.
                .Item("JobGUID") = Data.dvJobRecords(0)("JobGUID")
                .Item("LogGUID") = Utilities.ReturnGUID
                Data.ds.Tables("LogEntries").Rows.Add(mdr)
            End With
        End If


        ' Runs in both modes after the table changes; Close then fires FormClosing, which restores
        ' the job filter.
        Data.SaveLogEntry()

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closes without saving.
        Me.Close()
    End Sub

End Class
