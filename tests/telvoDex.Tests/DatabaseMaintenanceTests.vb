Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Tests in the "sql" collection run one after another and share one SqlFixture. That matters
''' because every test rewrites the same DBSettings.xml and works against the same server.
''' </summary>
<Collection("sql")>
Public Class DatabaseMaintenanceTests
    ''' <summary>
    ''' The server name written into added settings rows. The last test also expects it back as the
    ''' default server.
    ''' </summary>
    Private Const Local As String = ".\RCIMSQLDATA2012"
    ''' <summary>
    ''' xUnit creates a new instance for each test, so this list holds only the message box texts
    ''' seen during the current test.
    ''' </summary>
    Private ReadOnly mMessages As New List(Of String)

    Public Sub New(fx As SqlFixture)
        ' Every test starts from the shipped settings (Automation, the default) and lets ShowMe read them again.
        fx.RestoreSettings()
        ' The type and field are looked up by name through reflection. If either is renamed, this
        ' line fails at run time with a null reference rather than at compile time.
        GetType(telvoDex.clsSQLFunc).Assembly.GetType("telvoDex.bsFunctions").GetField("DBData").SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>Shows the Database Maintenance window (as DbMaint.exe does), runs the steps once it is shown and closes it.
    ''' Message boxes are recorded and answered Yes/OK; other dialogs go to answer.</summary>
    Private Function RunWindow(steps As Action(Of telvoDex.frmDBMaintenance), Optional answer As Action(Of Form) = Nothing) As Short
        Dim win As New telvoDex.frmDBMaintenance
        Dim failure As Exception = Nothing
        Dim seen As New HashSet(Of Form)
        ' Polls every 100 ms on the UI thread while ShowMe's loop runs. This is how dialogs that
        ' block the window's own code still get answered.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Takes a copy with ToList because answering a form can close it
                               ' and change OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' seen.Add returns False for a form that was already handled. A
                                   ' dialog that stays open across several ticks is therefore
                                   ' answered only once.
                                   If f Is win OrElse Not f.Visible OrElse Not seen.Add(f) Then Continue For
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       ' Reads the box's private text field so tests can assert on
                                       ' what the user would have read. Setting DialogResult to
                                       ' Yes then closes the modal box.
                                       mMessages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.DialogResult = DialogResult.Yes
                                   ElseIf answer IsNot Nothing Then
                                       ' posted, so the timer stays free to answer message boxes the answer opens
                                       f.BeginInvoke(Sub() answer(f))
                                   End If
                               Next
                           End Sub
        ' Any exception from the steps is kept rather than thrown, so the window still closes and
        ' ShowMe returns; it is rethrown after the timer is disposed.
        Dim run As Action = Sub()
                                Try
                                    steps(win)
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                win.Close()
                            End Sub
        ' Posting with BeginInvoke lets the Shown handler return first. The window is then fully
        ' displayed and its message loop keeps the timer ticking while the steps run.
        AddHandler win.Shown, Sub() win.BeginInvoke(run)
        ' Catches exceptions raised in UI callbacks, such as a posted answer, that the Try in run
        ' cannot see. If(failure, …) keeps the first failure only.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) failure = If(failure, e.Exception)
        AddHandler Application.ThreadException, onError
        t.Start()
        ' ShowMe returns a code for the last action taken. The tests expect 1 for New, 2 for Set
        ' as current, 3 for Backup, 4 for Restore, 5 for Delete and 0 when nothing was done.
        Dim action As Short = win.ShowMe()
        t.Dispose()
        RemoveHandler Application.ThreadException, onError
        If failure IsNot Nothing Then Throw New Exception("A step in the window failed.", failure)
        Return action
    End Function

    Private Shared Sub Click(win As Form, item As String)
        ' Backup items are not on the toolbar itself. A name such as "tsbBackupAll" starts with
        ' "tsbBackup", so it is looked up among the tsbBackup drop-down's items and clicked there.
        Dim ts As ToolStrip = CType(win.Controls("tsMain"), ToolStrip)
        If item.StartsWith("tsbBackup") Then
            CType(ts.Items("tsbBackup"), ToolStripDropDownButton).DropDownItems(item).PerformClick()
        Else
            ts.Items(item).PerformClick()
        End If
    End Sub

    Private Shared Function Grid(win As Form) As DataGridView
        Return CType(win.Controls("dgvDatabases"), DataGridView)
    End Function

    Private Shared Sub SelectRow(win As Form, database As String)
        Dim g As DataGridView = Grid(win)
        ' Clears the selection first so only matching rows end up selected. A name with no row
        ' leaves the grid with nothing selected.
        g.ClearSelection()
        For Each r As DataGridViewRow In g.Rows
            If CStr(r.Cells("Database").Value) = database Then r.Selected = True
        Next
    End Sub

    ''' <summary>Answers the New Database dialog with a name and presses Create DB (Cancel when it stays open).</summary>
    Private Shared Function NewDatabaseAnswer(name As String) As Action(Of Form)
        Return Sub(f)
                   ' Ignores every other form the timer passes in. Only frmMain is treated as the
                   ' New Database dialog.
                   If Not TypeOf f Is telvoDex.frmMain Then Return
                   Dim closed As Boolean = False
                   ' Records whether Create DB closed the dialog. When validation keeps it open,
                   ' for example for "1Plant", Cancel is pressed so the window can finish.
                   AddHandler f.FormClosed, Sub() closed = True
                   f.Controls.Find("txtDatabaseName", True)(0).Text = name
                   CType(f.Controls.Find("btnCreateDB", True)(0), Button).PerformClick()
                   If Not closed Then CType(f.Controls.Find("btnCancel", True)(0), Button).PerformClick()
               End Sub
    End Function

    Private Shared Function Settings() As DataTable
        Dim t As New DataTable
        ' Loads the schema before the data so the columns exist with their names and types. The
        ' file is read fresh on each call, so assertions see what is on disk now.
        t.ReadXmlSchema(SqlFixture.Bin & "DBSettings.xsd")
        t.ReadXml(SqlFixture.Bin & "DBSettings.xml")
        Return t
    End Function

    Private Shared Sub AddSettingsRow(database As String)
        Dim t As DataTable = Settings()
        ' Values are positional and follow the schema's column order. The new row is not the
        ' default ("False"), and the whole table is written back to the file.
        t.Rows.Add(Local, database, "sa", "<sa_password>", "data source=.\RCIMSQLDATA2012;initial catalog=" & database & ";user id=sa;password=<sa_password>", "False", "", "")
        t.WriteXml(SqlFixture.Bin & "DBSettings.xml")
    End Sub

    Private Shared Function Row(database As String) As DataRow
        ' The filter is built by concatenation and works for the names used here, which hold no
        ' quotes. FirstOrDefault returns Nothing when no row matches, which the delete test relies
        ' on.
        Return Settings().Select("Database = '" & database & "'").FirstOrDefault()
    End Function

    Private Shared Function OnServer(database As String) As Boolean
        Using cn As New SqlConnection(SqlFixture.Master)
            cn.Open()
            Return SqlFixture.DatabaseExists(cn, database)
        End Using
    End Function

    Private Shared Sub Sql(text As String)
        Using cn As New SqlConnection(SqlFixture.Master)
            cn.Open()
            SqlFixture.Exec(cn, text)
        End Using
    End Sub

    Private Shared Function NewName(prefix As String) As String
        ' The prefix plus 8 hex digits of a new GUID, for example "T" and "3f2a9c1b" giving
        ' "T3f2a9c1b". The result always starts with the letter prefix, so it passes the rule
        ' against leading digits.
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    <Fact>
    Public Sub NewDatabaseIsRestoredFromNewDBAndBecomesTheCurrentOne()
        Dim name As String = NewName("T")
        Assert.Equal(1S, RunWindow(Sub(w) Click(w, "tsbNew"), NewDatabaseAnswer(name)))
        Assert.True(OnServer(name))
        Dim r As DataRow = Row(name)
        Assert.Equal("True", r("IsDefaultDatabase"))
        ' Making the new database current also clears the flag on the shipped row.
        Assert.Equal("False", Row("Automation")("IsDefaultDatabase"))
        ' the new row's own SQL-login string opens the new database and finds the seeded defaults
        Using cn As New SqlConnection(CStr(r("ConnectionString")))
            cn.Open()
            Assert.Equal(1, CInt(New SqlCommand("SELECT COUNT(*) FROM SystemDefaults", cn).ExecuteScalar()))
        End Using
        ' Cleanup, so repeated runs do not pile up databases on the server.
        Sql("DROP DATABASE [" & name & "]")
    End Sub

    <Fact>
    Public Sub ANewDatabaseNameStartingWithADigitIsRefused()
        RunWindow(Sub(w) Click(w, "tsbNew"), NewDatabaseAnswer("1Plant"))
        Assert.Contains(mMessages, Function(m) m.StartsWith("Database name cannot begin with a number"))
        Assert.False(OnServer("1Plant"))
        ' Only the shipped Automation row remains, so a refused name adds no settings row.
        Assert.Equal(1, Settings().Rows.Count)
    End Sub

    <Fact>
    Public Sub SetAsCurrentFlagsTheSelectedDatabaseOnly()
        ' Adds a settings row without creating a database; Set as current only changes the
        ' settings file.
        AddSettingsRow("Other")
        Assert.Equal(2S, RunWindow(Sub(w)
                                       SelectRow(w, "Other")
                                       Click(w, "tsbSetAsDefault")
                                   End Sub))
        Assert.Equal("True", Row("Other")("IsDefaultDatabase"))
        Assert.Equal("False", Row("Automation")("IsDefaultDatabase"))
    End Sub

    <Fact>
    Public Sub SetAsCurrentWithNoRowSelectedLeavesTheDefault()
        ' With no row selected, the window shows a message and reports 0.
        Assert.Equal(0S, RunWindow(Sub(w)
                                       Grid(w).ClearSelection()
                                       Click(w, "tsbSetAsDefault")
                                   End Sub))
        Assert.Contains("Only one database can be selected.", mMessages)
        Assert.Equal("True", Row("Automation")("IsDefaultDatabase"))
    End Sub

    <Fact>
    Public Sub ConvertToSqlOpensTheMigrationForm()
        Dim opened As Boolean = False
        RunWindow(Sub(w) Click(w, "tsbConvert"),
                  Sub(f)
                      If Not TypeOf f Is telvoDex.frmMigration Then Return
                      opened = True
                      CType(f.Controls.Find("btnCancel", True)(0), Button).PerformClick()
                  End Sub)
        Assert.True(opened)
    End Sub

    <Fact>
    Public Sub BackUpSelectedAndAllWriteABakFilePerDatabase()
        ' Directories that exist beforehand are remembered, so only folders made by these backups
        ' are counted.
        Dim before As New HashSet(Of String)(Directory.GetDirectories(SqlFixture.Backups))
        Assert.Equal(3S, RunWindow(Sub(w)
                                       SelectRow(w, "Automation")
                                       Click(w, "tsbBackupSelectedDatabases")
                                       ' The pause between the two backups lets them create two
                                       ' separate folders, which the count of 2 below requires.
                                       ' The settings list only Automation, so "all" backs up just
                                       ' that database.
                                       Threading.Thread.Sleep(1100)
                                       Click(w, "tsbBackupAll")
                                   End Sub))
        Dim made As List(Of String) = Directory.GetDirectories(SqlFixture.Backups).Where(Function(d) Not before.Contains(d)).ToList()
        Assert.Equal(2, made.Count)
        For Each d As String In made
            Assert.True(New FileInfo(Path.Combine(d, "Automation.bak")).Length > 0)
            Directory.Delete(d, True)
        Next
    End Sub

    <Fact>
    Public Sub RestoreMakesARstDatabaseFromTheChosenBackup()
        ' The backup path is built from the WINDRIVES environment variable and the NewDB.bak file
        ' in the backups folder.
        Dim bak As String = Path.Combine(Environment.GetEnvironmentVariable("WINDRIVES"), "c/Router-SELTEVIA/Automation/Database/Backups/NewDB.bak")
        ' Drops a restored database left over from an earlier run before restoring again.
        If OnServer("rst_NewDB") Then Sql("DROP DATABASE [rst_NewDB]")
        Assert.Equal(4S, RunWindow(Sub(w) Click(w, "tsbRestore"),
                                   Sub(f)
                                       ' the file dialog: type the backup's path and press Open
                                       f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = bak
                                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub))
        Assert.True(OnServer("rst_NewDB"))
        Dim r As DataRow = Row("rst_NewDB")
        ' The restored database becomes current, and its row records the backup path it came from.
        Assert.Equal({"True", bak}, {CStr(r("IsDefaultDatabase")), CStr(r("RestoredFrom"))})
        Assert.Contains("initial catalog=rst_NewDB;", CStr(r("ConnectionString")))
        Sql("DROP DATABASE [rst_NewDB]")
    End Sub

    <Fact>
    Public Sub RenamingTheDatabaseCellRenamesTheDatabaseAndItsSettingsRow()
        Dim name As String = NewName("R"), renamed As String = name & "x"
        Using cn As New SqlConnection(SqlFixture.Master)
            cn.Open()
            SqlFixture.CreateFromScripts(cn, name)
        End Using
        AddSettingsRow(name)
        RunWindow(Sub(w)
                      Dim g As DataGridView = Grid(w)
                      ' Makes the Database cell of the new row current. BeginEdit, the text change
                      ' and EndEdit then go through the grid's edit path as a user's rename would.
                      g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Database").Value) = name).Cells("Database")
                      g.BeginEdit(True)
                      g.EditingControl.Text = renamed
                      g.EndEdit()
                  End Sub)
        Assert.False(OnServer(name))
        Assert.True(OnServer(renamed))
        Assert.Contains("initial catalog=" & renamed & ";", CStr(Row(renamed)("ConnectionString")))
        Sql("DROP DATABASE [" & renamed & "]")
    End Sub

    <Fact>
    Public Sub DeleteDropsTheSelectedDatabaseAndRemovesItsRow()
        Dim name As String = NewName("D")
        Sql("CREATE DATABASE [" & name & "]")
        AddSettingsRow(name)
        ' Delete asks for confirmation, and the timer answers it with Yes.
        Assert.Equal(5S, RunWindow(Sub(w)
                                       SelectRow(w, name)
                                       Click(w, "tsbDelete")
                                   End Sub))
        Assert.Contains(mMessages, Function(m) m.StartsWith("Are you sure"))
        Assert.False(OnServer(name))
        Assert.Null(Row(name))
    End Sub

    <Fact>
    Public Sub ReturnsTheDefaultServerDatabaseAndConnectionString()
        ' Called outside the window, this reads the restored shipped settings, whose current row
        ' is Automation.
        Dim f As New telvoDex.clsSQLFunc
        Assert.Equal(Local, f.ReturnDefaultServer())
        Assert.Equal("Automation", f.ReturnDefaultDatabase())
        Assert.Equal("data source=.\RCIMSQLDATA2012;initial catalog=Automation;user id=sa;password=<sa_password>", f.ReturnConnectionString())
    End Sub
End Class
