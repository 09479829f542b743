' A database made by New, backed up and restored through the window; a delete whose selection holds the current database.
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

Partial Public Class DatabaseMaintenanceTests

    <Fact>
    Public Sub ABackupOfANewDatabaseRestoresAsRstWithItsFilesInTheDataFolder()
        Dim name As String = NewName("C")
        ' The result code of New is not checked here, because this test checks the backup and
        ' restore that follow.
        RunWindow(Sub(w) Click(w, "tsbNew"), NewDatabaseAnswer(name))
        Dim before As New HashSet(Of String)(Directory.GetDirectories(SqlFixture.Backups))
        RunWindow(Sub(w)
                      SelectRow(w, name)
                      Click(w, "tsbBackupSelectedDatabases")
                  End Sub)
        ' Single fails unless the backup made exactly one new folder.
        Dim folder As String = Directory.GetDirectories(SqlFixture.Backups).Single(Function(d) Not before.Contains(d))
        ' The path the file dialog sees is built from WINDRIVES, the new folder's name and
        ' <name>.bak.
        Dim bak As String = Path.Combine(Environment.GetEnvironmentVariable("WINDRIVES"), "c/Router-SELTEVIA/Automation/Database/Backups", Path.GetFileName(folder), name & ".bak")
        ' the restore renames the logical files New gave the database (<name>_data, <name>_log) to rst_<name>_data and _log
        Assert.Equal(4S, RunWindow(Sub(w) Click(w, "tsbRestore"),
                                   Sub(f)
                                       f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = bak
                                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub))
        Assert.True(OnServer("rst_" & name))
        Assert.Equal("True", Row("rst_" & name)("IsDefaultDatabase"))
        ' The restored data file must be in the Data subfolder of the location held in the
        ' registry value SQLDATALOCATION.
        Assert.True(File.Exists(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "SQLDATALOCATION", "") & "\Data\rst_" & name & ".mdf"))
        Sql("DROP DATABASE [rst_" & name & "]")
        Sql("DROP DATABASE [" & name & "]")
        ' Removes both databases and the backup folder this test created.
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub DeletingWithTheCurrentDatabaseSelectedLastStillTakesTheOthersOffTheList()
        Dim name As String = NewName("D")
        Sql("CREATE DATABASE [" & name & "]")
        AddSettingsRow(name)
        Dim listed As New List(Of String)
        RunWindow(Sub(w)
                      Dim g As DataGridView = Grid(w)
                      g.ClearSelection()
                      ' the user clicks the current database, then adds the other one to the selection
                      For Each db As String In {"Automation", name}
                          g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Database").Value) = db).Selected = True
                      Next
                      Click(w, "tsbDelete")
                      ' Both lists are captured while the window is still open: the grid rows and
                      ' the rows in the settings file after the delete.
                      listed.AddRange(g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Database").Value)))
                      listed.AddRange(Settings().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Database"))))
                  End Sub)
        Assert.Contains(mMessages, Function(m) m.StartsWith("Can not delete the Automation database"))
        Assert.False(OnServer(name))
        ' Only Automation remains in the grid and in the file, so the other database was removed
        ' even though the current one was in the selection.
        Assert.Equal({"Automation", "Automation"}, listed)
    End Sub
End Class
