' Behind the gate: the materials properties window (Materials > New) and File > Restore Archived Database.
Imports System.IO
Imports Xunit

''' <summary>
''' Belongs to the "sql" collection, so xUnit does not run it in parallel with that collection's
''' other database test classes.
''' </summary>
<Collection("sql")>
Public Class FormFindsTests

    ' Beside an existing material, the user types a new one, adds a scrap piece for it, then
    ' renames it before OK: the new material takes the new name and no other material changes.
    <Fact>
    Public Sub ANewMaterialRenamedAfterAddingScrapKeepsItsNewName()
        ' Six hex chars of a new GUID tag every row this test makes, so the cleanup can find them
        ' with LIKE.
        Dim tag As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        ' Others leaves out descriptions ending in the tag. "Pine tag" and "Spruce tag" are
        ' excluded, but "0 Oak tag board" is kept, so the existing material is part of the
        ' comparison.
        Const Others As String = "SELECT MaterialId, MatDesc, MatCode FROM Materials WHERE MatDesc NOT LIKE @g ORDER BY MaterialId"
        Try
            Exec("INSERT INTO Materials (MatDesc, MatCode, XDim, Deleted, CutScrap, UseScrap, InventoryScrap) VALUES (@g, @h, '96', 0, 0, 0, 0)", "0 Oak " & tag & " board", "0O" & tag)
            ' Snapshot of the other materials, taken before the window runs.
            Dim before = Query(Others, "%" & tag)
            Dim texts = RunMain(Sub(main)
                                    Dim mdi As Form = CType(main, Form).MdiParent
                                    CType(Member(mdi, "tsbMaterials"), ToolStripItem).PerformClick()
                                    ' The materials window is found among the MDI children by its
                                    ' type name.
                                    Dim mat As Form = mdi.MdiChildren.First(Function(f) f.GetType().Name = "frmMaterials")
                                    AnswerDialog("frmMaterialsProperties", Sub(f)
                                                                               CType(Member(f, "txtMatDesc"), TextBox).Text = "Pine " & tag
                                                                               CType(Member(f, "txtMatCode"), TextBox).Text = "P" & tag
                                                                               ' The scrap piece is added while the material still
                                                                               ' carries its first name and code.
                                                                               CType(Member(f, "tsbAddScrap"), ToolStripItem).PerformClick()
                                                                               CType(Member(f, "txtMatDesc"), TextBox).Text = "Spruce " & tag
                                                                               CType(Member(f, "txtMatCode"), TextBox).Text = "S" & tag
                                                                               CType(Member(f, "btnOk"), Button).PerformClick()
                                                                           End Sub)
                                    ' New opens the properties window handled just above; the
                                    ' materials window is closed afterwards.
                                    CType(Member(mat, "tsbNew"), ToolStripItem).PerformClick()
                                    mat.Close()
                                End Sub)
            Assert.Empty(texts)
            ' The scrap was stored under the first code, "P" plus the tag. The material it links
            ' to must now carry the final name and code.
            Assert.Equal({"Spruce " & tag & " S" & tag}, Query("SELECT m.MatDesc, m.MatCode FROM Materials m JOIN Scrap s ON s.MaterialId = m.MaterialId WHERE s.MaterialCode = @g", "P" & tag))
            ' Every other material, the existing Oak one included, must be unchanged.
            Assert.Equal(before, Query(Others, "%" & tag))
        Finally
            Exec("DELETE FROM Scrap WHERE MaterialCode = @g", "P" & tag)
            ' This one pattern matches the Oak, Pine and Spruce rows alike.
            Exec("DELETE FROM Materials WHERE MatDesc LIKE @g", "%" & tag & "%")
        End Try
    End Sub

    ' Choosing an archive's date lists the databases the archive holds.
    <Fact>
    Public Sub ChoosingAnArchiveDateListsItsDatabases()
        ' The backup's fixed name, used both to create the zip and to find its row in the date
        ' list.
        Const Name As String = "ZALRELIODatabaseBackup_2031-07-09"
        Dim src As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(src)
        Directory.CreateDirectory("C:\ZALRELIOArchive")
        ' The archive holds a database file and a text file; only the database should be listed.
        File.WriteAllText(src & "/Shop.mdb", "db")
        File.WriteAllText(src & "/notes.txt", "notes")
        Dim zip As New rcZip.ZipFile("C:\ZALRELIOArchive\" & Name & ".zip", True, True)
        zip.Add(src & "/Shop.mdb", False)
        zip.Add(src & "/notes.txt", False)
        zip.Close()
        Dim listed As New List(Of String)
        Try
            Dim texts = RunMain(Sub(main)
                                    AnswerDialog("frmRestoreArchivedDB", Sub(f)
                                                                             Dim lvDates As ListView = CType(Member(f, "lvDates"), ListView)
                                                                             ' Subitem 1 of a date row holds the archive's file
                                                                             ' name. Selecting that row fills the databases list
                                                                             ' read next.
                                                                             lvDates.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = Name & ".zip").Selected = True
                                                                             listed.AddRange(CType(Member(f, "lvDatabases"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                                             CType(Member(f, "btnCancel"), Button).PerformClick()
                                                                         End Sub)
                                    CType(Member(main, "mnuFile_RestoreArchivedDatabase"), ToolStripMenuItem).PerformClick()
                                End Sub)
            Assert.Empty(texts)
            Assert.Equal({"Shop.mdb"}, listed)
        Finally
            Directory.Delete(src, True)
            File.Delete("C:\ZALRELIOArchive\" & Name & ".zip")
            ' A folder named after the archive is removed if one exists.
            If Directory.Exists("C:\ZALRELIOArchive\" & Name) Then Directory.Delete("C:\ZALRELIOArchive\" & Name, True)
        End Try
    End Sub

End Class
