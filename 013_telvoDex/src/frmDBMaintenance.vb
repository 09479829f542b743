Public Class frmDBMaintenance
    Private msAction As Short

    ''' <summary>
    ''' Loads the settings only while DBData is Nothing. The schema is read before the data so the
    ''' columns take their types from the XSD. Returns msAction: 0 for no action or cancelled, 1
    ''' new, 2 current database set, 3 backup, 4 restore, 5 delete.
    ''' </summary>
    Public Function ShowMe() As Short
        If DBData Is Nothing Then
            'Create a table that will store the database information of the user.
            DBData = New DataTable

            'Read the schema for the table from the XSD file. The schema
            'mimics the structure of the table.
            DBData.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
            'Load the records the user has stored in the XML file.
            DBData.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        End If

        ' ShowDialog blocks until the form has closed, so msAction is read after FormClosing has
        ' saved the settings.
        Me.ShowDialog()
        Return msAction
    End Function

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click

        ' The settings are saved and the grid is rebuilt after the dialog closes, whatever its
        ' result. msAction becomes 1 even if nothing was added.
        Dim frmMain As New frmMain
        frmMain.ShowDialog()
        'Save the changes to the schema in the XML file.
        DBData.AcceptChanges()
        ' The settings are written after every action rather than only on close, to the same pair
        ' of files ShowMe reads. The XSD is rewritten too, so columns added in LoadDGVDatabases
        ' for older files reach the schema.
        DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        LoadDGVDatabases()
        msAction = 1
    End Sub

    ''' <summary>
    ''' Column names must match the DBData column names, because LoadDGVDatabases and the handlers
    ''' look cells up by these names. UID, PWD, ConnectionString and IsDefaultDatabase are hidden
    ''' but still carry values.
    ''' </summary>
    Private Sub FormatDGVDatabases()
        With dgvDatabases
            Dim dgvtxt As New DataGridViewTextBoxColumn
            ' The grid itself is not read-only; edits are limited in dgvDatabases_CellBeginEdit.
            .RowTemplate.Height = 20
            'Make the DGVDatabases read only so the user does not change any information manually.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False

            'Set up the column headings
            dgvtxt.HeaderText = "Server"
            dgvtxt.Name = "Server"
            dgvtxt.Width = 180
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "Database"
            dgvtxt.Name = "Database"
            dgvtxt.Width = 180
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DefaultCellStyle.BackColor = Color.White
                .Visible = True
            End With
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "UID"
            dgvtxt.Name = "UID"
            dgvtxt.Width = dgvtxt.MinimumWidth
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "PWD"
            dgvtxt.Name = "PWD"
            dgvtxt.Width = dgvtxt.MinimumWidth
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "ConnectionString"
            dgvtxt.Name = "ConnectionString"
            dgvtxt.Width = dgvtxt.MinimumWidth
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "IsDefaultDatabase"
            dgvtxt.Name = "IsDefaultDatabase"
            dgvtxt.Width = dgvtxt.MinimumWidth
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = False
            End With
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "Created Date"
            dgvtxt.Name = "DateCreated"
            dgvtxt.Width = 130
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With
            dgvDatabases.Columns.Add(dgvtxt)

            dgvtxt = New DataGridViewTextBoxColumn
            dgvtxt.HeaderText = "Restored From"
            dgvtxt.Name = "RestoredFrom"
            dgvtxt.Width = 500
            dgvtxt.ValueType = GetType(String)
            With dgvtxt
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With
            dgvDatabases.Columns.Add(dgvtxt)
        End With
    End Sub

    Private Sub LoadDGVDatabases()
        'Load the grid with the settings for each database that the user has in the XML file.
        Dim blnDoesNewColumnExist As Boolean = True

        With DBData
            'Clear all the Rows in the grid.
            dgvDatabases.Rows.Clear()
            For x As Integer = 0 To .Rows.Count - 1
                'Add a row to the grid.
                dgvDatabases.Rows.Add()
                'Put the Server that the database resides on into the first cell in the grid.
                dgvDatabases.Rows(x).Cells("Server").Value = .Rows(x).Item("Server")
                'Put the name of the database into the second cell in the grid.
                dgvDatabases.Rows(x).Cells("Database").Value = .Rows(x).Item("Database")
                'Put the User ID into the third cell in the grid. The UID and the PWD 
                'are the credentials for logging into the database.
                dgvDatabases.Rows(x).Cells("UID").Value = .Rows(x).Item("UID")
                'Put the Password into the fourth cell in the grid. The UID and the PWD 
                'are the credentials for logging into the database.
                dgvDatabases.Rows(x).Cells("PWD").Value = .Rows(x).Item("PWD")
                'Put the Connection String into the fifth cell in the grid. The Connection String
                'combines the Server, Database, UID, and PWD and is used for connecting to the database.
                dgvDatabases.Rows(x).Cells("ConnectionString").Value = .Rows(x).Item("ConnectionString")
                'Put the value of whether or not the database is the the Default into the sixth
                'cell in the grid. When this value is True then this database will exist in the
                'drop down list on the central tab control on the Automation application.
                dgvDatabases.Rows(x).Cells("IsDefaultDatabase").Value = .Rows(x).Item("IsDefaultDatabase")
                ' Once the DateCreated column has been added for an older file, this flag is
                ' False. Every later row then gets its own timestamp and an empty RestoredFrom
                ' here, since the new columns start as DBNull in all rows.
                If blnDoesNewColumnExist = False Then
                    .Rows(x).Item("DateCreated") = Now.ToString
                    .Rows(x).Item("RestoredFrom") = ""
                End If
                ' Reading a column the table lacks throws, and the catch adds it. With an older
                ' settings file this happens on row 0 only, and the flag above fills the remaining
                ' rows.
                Try
                    dgvDatabases.Rows(x).Cells("DateCreated").Value = .Rows(x).Item("DateCreated")
                Catch ex As Exception
                    'Older version of DBSettings.XML and is missing the DateCreated and RestoredFrom fields in the XML file.
                    blnDoesNewColumnExist = False
                    'The column that needs to be added to the dataset.
                    Dim dcDateCreated As New DataColumn
                    'Setup the column.
                    dcDateCreated.ColumnName = "DateCreated"
                    dcDateCreated.ReadOnly = False
                    dcDateCreated.DataType = GetType(String)
                    'Add the column to the dataset.
                    DBData.Columns.Add(dcDateCreated)
                    ' Only row x is filled here. The other rows are filled by the flag branch
                    ' above as the loop reaches them.
                    .Rows(x).Item("DateCreated") = Now.ToString
                    dgvDatabases.Rows(x).Cells("DateCreated").Value = .Rows(x).Item("DateCreated")
                End Try
                ' This catch is not tied to the flag. On an older file both columns are added
                ' while handling row 0, so it runs at most once per load.
                Try
                    dgvDatabases.Rows(x).Cells("RestoredFrom").Value = .Rows(x).Item("RestoredFrom")
                Catch ex As Exception
                    'Older version of DBSettings.XML and is missing the DateCreated and RestoredFrom fields in the XML file.
                    'The column that needs to be added to the dataset.
                    Dim dcRestoredFrom As New DataColumn
                    'Setup the column.
                    dcRestoredFrom.ColumnName = "RestoredFrom"
                    dcRestoredFrom.ReadOnly = False
                    dcRestoredFrom.DataType = GetType(String)
                    'Add the column to the dataset.
                    DBData.Columns.Add(dcRestoredFrom)
                    .Rows(x).Item("RestoredFrom") = ""
                    dgvDatabases.Rows(x).Cells("RestoredFrom").Value = .Rows(x).Item("RestoredFrom")
                End Try

                'If the database is the Default.
                If .Rows(x).Item("IsDefaultDatabase") Then
                    'Change the background color of the row in the grid so the user can easily see which row is the
                    'database that is the default.
                    dgvDatabases.Rows(x).DefaultCellStyle.BackColor = Color.LimeGreen
                Else
                    ' These colours are compared in CellBeginEdit, so changing them alters which
                    ' row counts as active.
                    dgvDatabases.Rows(x).DefaultCellStyle.BackColor = Color.LightGray
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Runs on OK, on Cancel and on closing from the title bar alike, so every change in the table
    ''' is written back. DBData keeps its reference after Dispose, so the next ShowMe skips the
    ''' reload and uses this table.
    ''' </summary>
    Private Sub frmDBMaintenance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save the changes to the schema in the XML file.
        DBData.AcceptChanges()
        DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        'Dispose of the memory being used to store the DBData xml for this form.
        DBData.Dispose()
    End Sub

    Private Sub frmDBMaintenance_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        FormatDGVDatabases()
        SetToolBarText()
        LoadDGVDatabases()
    End Sub

    Dim mstrOrigDBName As String = ""

    Private Sub dgvDatabases_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvDatabases.CellBeginEdit
        ' Only the Database cell may be edited, because every other column is cancelled here. A
        ' server not starting with "." counts as a network server. The active row is detected by
        ' its LimeGreen back colour, so the colours set in LoadDGVDatabases and
        ' tsbSetAsDefault_Click act as the active flag.
        If dgvDatabases.Columns(e.ColumnIndex).Name = "Database" Then
            'Can not rename database when it is on a computer on the network
            If dgvDatabases.Rows(e.RowIndex).Cells("Server").Value.ToString.Substring(0, 1) <> "." Then
                MessageBox.Show("Can not rename a database on a network server.", "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
            'Can not rename a database when it is active
            If dgvDatabases.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LimeGreen Then
                MessageBox.Show("Can not rename the active database.", "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
            ' Kept so CellEndEdit can compare against it and put it back if the rename fails. It
            ' is set even when the edit is cancelled above.
            mstrOrigDBName = dgvDatabases.Rows(e.RowIndex).Cells("Database").Value
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub dgvDatabases_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDatabases.CellEndEdit
        If mstrOrigDBName <> dgvDatabases.Rows(e.RowIndex).Cells("Database").FormattedValue Then
            Dim objclsSQLFunc As New clsSQLFunc
            ' The database is renamed on the server first, and the settings change only when that
            ' succeeds. Rows are matched by name alone, and only the first match is renamed.
            If objclsSQLFunc.RenameDatabase(mstrOrigDBName, dgvDatabases.Rows(e.RowIndex).Cells("Database").FormattedValue) = True Then
                'search for database name in Automation\bin\DBSettings.xml
                For lngCtr As Integer = 0 To DBData.Rows.Count - 1
                    'database name found?
                    If DBData.Rows(lngCtr)("Database") = mstrOrigDBName Then
                        'yes. Rename database.
                        DBData.Rows(lngCtr)("Database") = dgvDatabases.Rows(e.RowIndex).Cells("Database").FormattedValue
                        DBData.Rows(lngCtr)("ConnectionString") = DBData.Rows(lngCtr)("ConnectionString").ToString.Replace("initial catalog=" & mstrOrigDBName, "initial catalog=" & DBData.Rows(lngCtr)("Database"))
                        Exit For
                    End If
                Next
                'Save the changes to the schema in the XML file.
                DBData.AcceptChanges()
                DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
                DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
            Else
                'Rename failed. Put original database name back.
                dgvDatabases.Rows(e.RowIndex).Cells("Database").Value = mstrOrigDBName
            End If
        End If
    End Sub

    Private Sub tsbConvert_Click(sender As Object, e As EventArgs) Handles tsbConvert.Click
        Dim frmMigrate As New frmMigration
        frmMigrate.ShowDialog()
        Me.Close()
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Dim blnMessage As Boolean = False

        Dim objclsSQLFunc As New clsSQLFunc

        If MessageBox.Show("Are you sure you want to delete the selected database(s)?", "Router-SELTEVIA Automation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            For x As Integer = 0 To dgvDatabases.SelectedRows.Count - 1

                ' A default database in the selection stops the loop. Rows earlier in SelectedRows
                ' have already been passed to Delete, so the settings are still written and the
                ' grid reloaded below. Only rows on exactly ".\RCIMSQLDATA2012" are deleted; other
                ' servers raise the notice shown after the loop.
                If Convert.ToBoolean(dgvDatabases.SelectedRows(x).Cells("IsDefaultDatabase").Value) = False Then
                    'Determine that database is on the same computer
                    If dgvDatabases.SelectedRows(x).Cells("Server").Value = ".\RCIMSQLDATA2012" Then
                        objclsSQLFunc.Delete(dgvDatabases.SelectedRows(x).Cells("Database").Value)
                    Else
                        blnMessage = True
                    End If

                Else
                    MessageBox.Show("Can not delete the " & dgvDatabases.SelectedRows(x).Cells("Database").Value & " database because it is being used by Automation.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit For
                End If
            Next
            'Save the changes to the schema in the XML file.
            DBData.AcceptChanges()
            DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
            DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

            LoadDGVDatabases()

            msAction = 5

            If blnMessage = True Then
                MessageBox.Show("You can only delete databases that are on this computer.  You can not delete databases that are on a server or another computer.  The administrator for that server or computer will need to delete the databases.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If

    End Sub

    Private Sub tsbRestore_Click(sender As Object, e As EventArgs) Handles tsbRestore.Click
        Dim objclsSQLFunc As New clsSQLFunc

        With OpenFileDialog1
            .FileName = ""
            .Multiselect = False
            .InitialDirectory = objCommonSettings.RCIMROOT & "\Automation\Database\Backups"
            .Filter = "Microsoft SQL Server Backup (*.bak)|*.bak"
            'Will show the .bak files in the .InitialDirectory
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Do Restore.
                Me.Refresh()
                Cursor.Current = Cursors.WaitCursor
                'Does the Database we are about to create already exist?
                If DoesDatabaseExist(IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)) Then
                    Dim intCtr As Integer = 1
                    'Get a database name that doesn't exist already
                    While DoesDatabaseExist(IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & intCtr)
                        intCtr += 1
                    End While
                    objclsSQLFunc.Restore(OpenFileDialog1.FileName, IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & intCtr)
                Else
                    objclsSQLFunc.Restore(OpenFileDialog1.FileName, IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName))
                End If
                LoadDGVDatabases()
            End If
        End With

        ' Set even when the file dialog is cancelled. btnCancel_Click keeps this value, so the
        ' caller always learns of a restore attempt.
        msAction = 4

    End Sub

    Private Function DoesDatabaseExist(DB As String) As Boolean
        Dim Results As Boolean = False
        For x As Integer = 0 To DBData.Rows.Count - 1
            ' Only rows on the local ".\RCIMSQLDATA2012" instance count.
            If DBData.Rows(x).Item("Server") = ".\RCIMSQLDATA2012" And DBData.Rows(x).Item("Database") = "rst_" & DB Then
                Results = True
                Exit For
            End If
        Next
        Return Results
    End Function

    ''' <summary>
    ''' The check rejects anything but exactly one selected row, because SelectedRows(0) is read
    ''' below. Rows match on both Database and Server, so the same name on two
    ''' servers stays distinct. The flag is stored as the text "True" or "False".
    ''' </summary>
    Private Sub tsbSetAsDefault_Click(sender As Object, e As EventArgs) Handles tsbSetAsDefault.Click
        'The current database is selected in the database grid view
        If dgvDatabases.SelectedRows.Count <> 1 Then
            MessageBox.Show("Only one database can be selected.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        With DBData
            ' Grid row x is assumed to be DBData row x. This holds because LoadDGVDatabases builds
            ' the grid in table order. Sorting the grid, or adding table rows without a reload,
            ' would flag and recolour the wrong rows.
            For x As Integer = 0 To .Rows.Count - 1
                If .Rows(x).Item("IsDefaultDatabase") Then
                    'Was the previous database the default database.
                    'Changes the value of the IsDefaultDatabase column in this row of the DBData to False so it is no longer the default.
                    .Rows(x).Item("IsDefaultDatabase") = "False"
                    dgvDatabases.Rows(x).Cells("IsDefaultDatabase").Value = "False"
                    dgvDatabases.Rows(x).DefaultCellStyle.BackColor = Color.LightGray
                End If
                'Changes the value of the IsDefaultDatabase column in the current row of 
                'the DBData to True so it is now the default.
                If DBData.Rows(x).Item("Database") = dgvDatabases.SelectedRows(0).Cells("Database").Value And DBData.Rows(x).Item("Server") = dgvDatabases.SelectedRows(0).Cells("Server").Value Then
                    DBData.Rows(x).Item("IsDefaultDatabase") = "True"
                    dgvDatabases.Rows(x).Cells("IsDefaultDatabase").Value = "True"
                    dgvDatabases.Rows(x).DefaultCellStyle.BackColor = Color.LimeGreen
                End If
            Next
        End With
        'Save the changes to the schema in the XML file.
        DBData.AcceptChanges()
        DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

        msAction = 2
    End Sub

    Private Sub tsbBackupSelectedDatabases_Click(sender As Object, e As EventArgs) Handles tsbBackupSelectedDatabases.Click

        Dim objclsSQLFunc As New clsSQLFunc
        ' Computed once, so every database in this batch gets the same stamp. Only ":", "/" and
        ' spaces are removed, so any other separators the current culture puts into Now.ToString
        ' stay in the stamp.
        Dim DateBackup As String = Now.ToString.Replace(":", "").Replace("/", "").Replace(" ", "")

        Dim blnMessage As Boolean

        For x As Integer = 0 To dgvDatabases.SelectedRows.Count - 1
            Dim strServer As String = dgvDatabases.SelectedRows(x).Cells("Server").Value
            ' Each database is backed up on the server named in its own row.
            objclsSQLFunc.Backup(dgvDatabases.SelectedRows(x).Cells("Database").Value, DateBackup, strServer)
        Next
        'Save the changes to the schema in the XML file.
        DBData.AcceptChanges()
        DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

        msAction = 3

        If blnMessage = True Then
            MessageBox.Show("You can only backup databases that are on this computer.  You can not backup databases that are on a server or another computer.  The administrator for that server or computer will need to perform the backup.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub tsbBackupAll_Click(sender As Object, e As EventArgs) Handles tsbBackupAll.Click

        Dim objclsSQLFunc As New clsSQLFunc
        objclsSQLFunc.BackupAll()

        'Save the changes to the schema in the XML file.
        DBData.AcceptChanges()
        DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

        msAction = 3
    End Sub

    ''' <summary>
    ''' Cancel undoes nothing, since FormClosing still saves the table. It only clears the returned
    ''' action, except after a restore (4).
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If msAction <> 4 Then
            msAction = 0
        End If
        Me.Close()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' SelectionBackColor belongs to the whole grid, so it is switched on each row entry to keep
    ''' the default row green while selected.
    ''' </summary>
    Private Sub dgvDatabases_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDatabases.RowEnter
        If Convert.ToBoolean(dgvDatabases.Rows(e.RowIndex).Cells("IsDefaultDatabase").Value) = False Then
            dgvDatabases.DefaultCellStyle.SelectionBackColor = Color.Blue
        Else
            dgvDatabases.DefaultCellStyle.SelectionBackColor = Color.LimeGreen
        End If
    End Sub

    ''' <summary>
    ''' Returns txt as given; cntrl and intLangId are ignored.
    ''' </summary>
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Return txt
    End Function

    ''' <summary>
    ''' Replaces the designer captions at load, so these are the texts users see. "Set As Default"
    ''' and "Convert to SQL" differ from the designer text.
    ''' </summary>
    Private Sub SetToolBarText()

        tsbNew.Text = "New"
        tsbSetAsDefault.Text = "Set As Default"
        tsbBackup.Text = "Backup"
        tsbBackupSelectedDatabases.Text = "Backup Selected Databases"
        tsbBackupAll.Text = "Backup All Databases"
        tsbRestore.Text = "Restore"
        tsbDelete.Text = "Delete"
        tsbConvert.Text = "Convert to SQL"

    End Sub

    Private Sub tsbRename_Click(sender As Object, e As EventArgs)
        dgvDatabases.Rows(dgvDatabases.CurrentRow.Index).Cells("Database").Selected = True
    End Sub

    Private Sub tsbBackup_Click(sender As Object, e As EventArgs) Handles tsbBackup.Click
    End Sub

End Class
