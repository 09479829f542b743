' Edits stored SQL Server connection settings and creates a database from them. The settings table
' DBData is loaded from an XSD schema and an XML file when the form loads, and it is written back
' to both files and disposed when the form closes. ShowMe opens the form modally and returns
' bSuccess once it closes. Only the create button sets bSuccess from CreateDatabase's result, and
' Cancel resets it to False.
Imports Microsoft.Win32

Public Class frmMain
    ''' <summary>
    ''' Starts False and changes only in btnCreateDB_Click or btnCancel_Click.
    ''' </summary>
    Dim bSuccess As Boolean = False
    ''' <summary>
    ''' Blocks until the form closes, then reports whether database creation succeeded.
    ''' </summary>
    Public Function ShowMe() As Boolean
        Me.ShowDialog()
        Return bSuccess
    End Function
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save the Database information
        ' Commits pending edits so the written file holds only current row values. This runs on
        ' every close, including Cancel.
        DBData.AcceptChanges()
        DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        ' The table is disposed here and rebuilt in frmMain_Load the next time the form is shown.
        DBData.Dispose()
    End Sub
    ''' <summary>
    ''' Must run before frmMain_FormClosing, since closing writes and disposes the DBData table
    ''' created here.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Read stored database information
        DBData = New System.Data.DataTable
        ' The schema is read first so ReadXml fills a table whose columns are already defined.
        DBData.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        DBData.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")

        ' The txtAdv fields on the removed tab still exist and are read in btnCreateDB_Click.
        TabControl1.TabPages.Remove(TabPage2) 'remove Advanced Tab.
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only a Yes answer unlocks the server, user and password fields. The server and user
        ' fields are also unmasked, but the password field's masking is left unchanged.
        If MsgBox("This information should only be changed by someone knowledgable with your SQL Server installation." & Chr(13) & "Incorrectly modifying this information can result in Automation becoming un-usable." & Chr(13) & "Are you sure you wish to make modification to this information?", MsgBoxStyle.YesNo, "Login Information Change") = MsgBoxResult.Yes Then
            txtServerName.ReadOnly = False
            txtServerName.UseSystemPasswordChar = False
            txtUserAccount.ReadOnly = False
            txtUserAccount.UseSystemPasswordChar = False
            txtPassword.ReadOnly = False
        End If

    End Sub

    Private Sub cmdConnectionString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnectionString.Click
        ' This masks these two fields again but leaves their ReadOnly state as it is.
        txtDatabaseName.UseSystemPasswordChar = True
        txtServerName.UseSystemPasswordChar = True
    End Sub

    Private Sub ShowSQLDataRoot(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sPath As String
        Dim sKeyCheck As String
        ' The first lookup reads an instance name, and the second builds that instance's setup key
        ' path from it. Both lookups use the CurrentUser hive.
        sPath = "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL"
        sKeyCheck = RegValue(RegistryHive.CurrentUser, sPath, "RCIMSQLDATA2012", "")
        sPath = "SOFTWARE\Microsoft\Microsoft SQL Server\" & sKeyCheck & "\setup"
        MsgBox(RegValue(RegistryHive.CurrentUser, sPath, "SQLDataRoot", ""))
    End Sub
    Private Sub btnCreateDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateDB.Click
        Cursor.Current = Cursors.WaitCursor
        Dim objSQLFunc As New clsSQLFunc
        'If an advanced database name is specified (in Advanced Settings) then use the advanced settings.
        If Len(txtAdvDatabaseName.Text) <> 0 Then
            bSuccess = objSQLFunc.CreateDatabase(txtAdvServerName.Text, txtAdvDatabaseName.Text, txtAdvUserAccount.Text, txtAdvPassword.Text, txtAdvConnectionString.Text, 0)
        Else    'Otherwise use some fields from basic settings and fields in advanced settings.
            If Len(txtDatabaseName.Text) = 0 Then
                MsgBox("Database name cannot be blank.  Please enter a valid database name.")
                Exit Sub
            Else
                ' Length was checked above, so Substring is in range. For example, "1Sales" is
                ' rejected but "Sales1" is accepted.
                If IsNumeric(txtDatabaseName.Text.Substring(0, 1)) Then
                    MsgBox("Database name cannot begin with a number.  Please enter a valid database name.")
                    Exit Sub
                End If
            End If

            ' The basic fields are mixed with the advanced connection string field.
            bSuccess = objSQLFunc.CreateDatabase(txtServerName.Text, txtDatabaseName.Text, txtUserAccount.Text, txtPassword.Text, txtAdvConnectionString.Text, 0)
        End If
        Cursor.Current = Cursors.Default
        ' Closing happens whatever CreateDatabase returned, and it triggers the settings save in
        ' frmMain_FormClosing.
        Me.Close()

    End Sub

    Private Sub txtDatabaseName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub txtDatabaseName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Swallowing typed spaces keeps them out of typed database names.
        If e.KeyChar = " "c Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDatabaseName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ShowSelectDatabase(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens modally, and its result is not read here.
        Dim frmSelect As New frmSelectDatabase
        frmSelect.ShowDialog()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel makes ShowMe return False, but closing still saves the settings file.
        bSuccess = False
        Me.Close()
    End Sub
End Class
