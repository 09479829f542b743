''' <summary>
''' Migration Tool: converts a prior version's Access database (.mdb) into a new SQL Server
''' database. CreateDatabase mode 1 restores ConvertDB.bak under the given name and makes it the
''' current database; ConvertAccessToSQL then copies the Access rows into it.
''' </summary>
Public Class frmMigration

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim frmOpen As New frmFileOpen
        Dim sFile As String = frmOpen.ShowMe(False)
        If sFile <> "" Then txtAccessFile.Text = sFile
    End Sub

    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click
        If Len(txtAccessFile.Text) = 0 Then
            MsgBox("Select the database file to convert.")
            Exit Sub
        End If
        If Len(txtDatabaseName.Text) = 0 Then
            MsgBox("Database name cannot be blank.  Please enter a valid database name.")
            Exit Sub
        End If
        If IsNumeric(txtDatabaseName.Text.Substring(0, 1)) Then
            MsgBox("Database name cannot begin with a number.  Please enter a valid database name.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim objSQLFunc As New clsSQLFunc
        If objSQLFunc.CreateDatabase(".\RCIMSQLDATA2012", txtDatabaseName.Text, "sa", "<sa_password>", "", 1) Then
            objSQLFunc.ConvertAccessToSQL(txtAccessFile.Text, objSQLFunc.ReturnConnectionString())
        End If
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
