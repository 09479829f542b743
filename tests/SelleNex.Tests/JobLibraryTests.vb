' Behind the gate: the job library of the main window on folders and jobs made in the database.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Belongs to the "sql" collection, so it does not run in parallel with that collection's other
''' database test classes.
''' </summary>
<Collection("sql")>
Public Class JobLibraryTests
    Implements IDisposable
    ''' <summary>
    ''' Eight hex chars of a GUID. Since each test gets a new instance, each test names its folders
    ''' and jobs with its own tag.
    ''' </summary>
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    ''' <summary>
    ''' GUIDs of the folders and jobs a test creates; Dispose deletes them after the test.
    ''' </summary>
    Private ReadOnly mFolders As New List(Of String), mJobs As New List(Of String)

    <Fact>
    Public Sub SelectingAJobLoadsItsPartsVariablesLogAndSettings()
        ' A top-level folder (parent "") holding two jobs, with default quantities 3 and 7.
        Dim top As String = AddFolder("Sel" & mTag, "")
        Dim jobA As String = AddJob("A" & mTag, top, 3, "PA1", "PA2")
        Dim jobB As String = AddJob("B" & mTag, top, 7, "PB1")
        Dim seen As New List(Of String)
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Sel" & mTag, "cmnu_Open")
                                For Each name As String In {"A" & mTag, "B" & mTag, ".."}
                                    SelectItem(main, name)
                                    ' One line per selection: job GUID, part names, tagged
                                    ' variables, dynamic variables, log entries, whether the tabs
                                    ' are enabled, then the default quantity.
                                    seen.Add(String.Join("|", Member(main, "strJobGUID"), Cells(main, "dgParts", "PartName"), Cells(main, "dgTaggedVars", "VarName"),
                                                         Cells(main, "dgDynamicVars", "DynVarName"), Cells(main, "dgLogEntries", "EntryText"), CType(Member(main, "TabControl1"), Control).Enabled) &
                                             "|" & CType(Member(main, "txtDefaultQuantity"), Control).Text)
                                Next
                            End Sub)
        Assert.Empty(texts)
        ' For job A: both part names appear, but only PA1tag in the tagged grid, not PA2tag. Then
        ' the GUID plus "dyn", the log "log " plus the GUID, tabs enabled, and quantity 3.
        Assert.Equal(jobA & "|PA1,PA2|PA1tag|" & jobA & "dyn|log " & jobA & "|True|3", seen(0))
        Assert.Equal(jobB & "|PB1|PB1tag|" & jobB & "dyn|log " & jobB & "|True|7", seen(1))
        ' On "..", no job is loaded: the GUID and every grid are empty and the tabs are disabled.
        ' The quantity after the last bar is not checked.
        Assert.StartsWith("|||||False|", seen(2))
    End Sub

    <Fact>
    Public Sub AJobWithAnUnknownAssemblyLabelsSettingShowsAndKeepsBottomUp()
        Dim top As String = AddFolder("Asm" & mTag, "")
        AddJob("A" & mTag, top, 1)
        Dim job As String = AddJob("B" & mTag, top, 1)
        ' Gives the job a setting value that the window has no option for.
        Exec("UPDATE JobRecord SET AssemblyLabelsInheritSetting = 2 WHERE JobGUID = @g", job)
        Dim shown As String = ""
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Asm" & mTag, "cmnu_Open")
                                SelectItem(main, "A" & mTag)
                                SelectItem(main, "B" & mTag)
                                ' Read while B is loaded: top-down must be unchecked and bottom-up
                                ' checked.
                                shown = CType(Member(main, "optTopDownLabels"), RadioButton).Checked & " " & CType(Member(main, "optBottomUp"), RadioButton).Checked
                                ' Moving to ".." leaves B; B's stored setting is checked
                                ' afterwards.
                                SelectItem(main, "..")
                            End Sub)
        Assert.Empty(texts)
        Assert.Equal("False True", shown)
        ' The stored value must have changed from 2 to 1.
        Assert.Equal({"1"}, Query("SELECT AssemblyLabelsInheritSetting FROM JobRecord WHERE JobGUID = @g", job))
    End Sub

    <Fact>
    Public Sub CutAndPasteMovesAJobIntoAFolder()
        Dim top As String = AddFolder("Cut" & mTag, "")
        Dim target As String = AddFolder("Into" & mTag, top)
        Dim job As String = AddJob("C" & mTag, top, 1, "PC1")
        Dim shown As String = ""
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Cut" & mTag, "cmnu_Open")
                                ' The job is cut from the opened folder and pasted onto the
                                ' subfolder.
                                Choose(main, "C" & mTag, "cmnu_Cut")
                                Choose(main, "Into" & mTag, "cmnu_Paste")
                                shown = String.Join(",", Lv(main).Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                            End Sub)
        Assert.Empty(texts)
        ' Only ".." and the subfolder remain listed; the job has left the opened folder.
        Assert.Equal("..,Into" & mTag, shown)
        ' The job's row must now point at the subfolder.
        Assert.Equal({target}, Query("SELECT FolderGUID FROM JobRecord WHERE JobGUID = @g", job))
    End Sub

    <Fact>
    Public Sub CopyingAJobWhoseCopyNameIsTooLongIntoItsOwnFolderMakesNoCopy()
        Dim top As String = AddFolder("Long" & mTag, "")
        ' Padded to 44 chars. Adding "CopyOf_" (7) makes the copy's name 51, one over the 50
        ' allowed.
        Dim name As String = ("L" & mTag).PadRight(44, "x"c)
        AddJob(name, top, 1, "PL1.dwg")
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Long" & mTag, "cmnu_Open")
                                Choose(main, name, "cmnu_Copy")
                                ' Pasting onto the job itself copies into the same folder.
                                Choose(main, name, "cmnu_Paste")
                            End Sub)
        ' Any job in the folder other than mJobs(0), the original from AddJob, is added for
        ' cleanup, so a wrongly made copy still gets deleted.
        mJobs.AddRange(Query("SELECT JobGUID FROM JobRecord WHERE FolderGUID = @g AND JobGUID <> @h", top, mJobs(0)))
        Assert.Equal({"CopyOf_" & name & " exceeds 50 characters which is the maximum length of a job name."}, texts)
        ' Only the original job may remain in the folder.
        Assert.Equal({name}, Query("SELECT JobName FROM JobRecord WHERE FolderGUID = @g", top))
    End Sub

    <Fact>
    Public Sub DeletingAFolderDeletesItsSubfoldersAndJobs()
        Dim top As String = AddFolder("Del" & mTag, "")
        Dim inner As String = AddFolder("Sub" & mTag, top)
        Dim job As String = AddJob("D" & mTag, inner, 1, "PD1")
        ' RunMain is given True here, and the delete confirmation must come back as the only text.
        Dim texts = RunMain(Sub(main) Choose(main, "Del" & mTag, "cmnu_Delete"), True)
        Assert.Equal({"Are you sure you want to delete the selected item(s)?"}, texts)
        ' The folder and its subfolder are gone, and with them the job and its parts.
        Assert.Empty(Query("SELECT FolderName FROM FolderStructure WHERE FolderGUID IN (@g, @h)", top, inner))
        Assert.Empty(Query("SELECT JobName FROM JobRecord WHERE JobGUID = @g", job))
        Assert.Empty(Query("SELECT PartName FROM PartRecord WHERE JobGUID = @g", job))
    End Sub

    <Fact>
    Public Sub MergingTheSameFolderAThirdTimeGivesANewName()
        Dim top As String = AddFolder("Mrg" & mTag, "")
        ' An apostrophe, brackets and a percent sign in the folder's name are plain text in the merged job's name.
        Dim name As String = "Bob's [2] 10% Drawers" & mTag
        ' The folder to merge sits inside the top folder and holds one job.
        AddJob("M" & mTag, AddFolder(name, top), 1, "PM1")
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Mrg" & mTag, "cmnu_Open")
                                For i As Integer = 1 To 3
                                    ' Each merge adds a job to the top folder. When the name is
                                    ' taken, the next merges get _1 and then _2.
                                    Choose(main, name, "cmnu_MergeJobs")
                                Next
                            End Sub)
        mJobs.AddRange(Query("SELECT JobGUID FROM JobRecord WHERE FolderGUID = @g", top))
        ' The new job takes the blank post and DOIT file of the job defaults, which its load notes.
        Assert.Empty(texts.Where(Function(t) Not t.StartsWith("Specified ")))
        ' Ordered by name: the plain name first, then _1, then _2.
        Assert.Equal({"MergedJob_" & name, "MergedJob_" & name & "_1", "MergedJob_" & name & "_2"},
                     Query("SELECT JobName FROM JobRecord WHERE FolderGUID = @g ORDER BY JobName", top))
    End Sub

    <Fact>
    Public Sub EachMergedPartTakesItsOwnJobsFillerQuantity()
        Dim top As String = AddFolder("Mrg" & mTag, "")
        Dim inner As String = AddFolder("Fill" & mTag, top)
        ' Two jobs built from the defaults with no parts, with filler quantities 2 and 5.
        mJobs.Add(InsertDefaultJob("A" & mTag, inner, "DefaultFillerQty", 2))
        mJobs.Add(InsertDefaultJob("B" & mTag, inner, "DefaultFillerQty", 5))
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Mrg" & mTag, "cmnu_Open")
                                Choose(main, "Fill" & mTag, "cmnu_MergeJobs")
                            End Sub)
        ' The merged job made in the top folder is registered for cleanup.
        mJobs.AddRange(Query("SELECT JobGUID FROM JobRecord WHERE FolderGUID = @g", top))
        Assert.Empty(texts.Where(Function(t) Not t.StartsWith("Specified ")))
        ' Each merged part is named after its own source job and must keep that job's filler
        ' quantity, rather than one quantity for all.
        Assert.Equal({"A" & mTag & " 2", "B" & mTag & " 5"},
                     Query("SELECT p.PartName, p.FillerQty FROM PartRecord p JOIN JobRecord j ON j.JobGUID = p.JobGUID WHERE j.FolderGUID = @g ORDER BY p.PartName", top))
    End Sub

    <Fact>
    Public Sub PackAndGoWantsASelectionAndMergeLeavesBatchJobsAlone()
        Dim enabled As New List(Of String)
        ' The job list's menu with nothing selected (then Tools > Pack and Go) and on the BatchJobs folder.
        Dim texts = RunMain(Sub(main)
                                Dim menu As ContextMenuStrip = CType(Member(main, "ContextMenuStrip1"), ContextMenuStrip)
                                ' No entry has the text "", so the first pass runs with nothing
                                ' selected. The second pass selects the BatchJobs folder.
                                For Each name As String In {"", "BatchJobs"}
                                    For Each it As ListViewItem In Lv(main).Items
                                        it.Selected = (it.Text = name)
                                    Next
                                    menu.Show(Lv(main), New Point(10, 10))
                                    ' Records "PackAndGo Merge" as the menu shows them while open.
                                    enabled.Add(CType(Member(main, "cmnu_pag"), ToolStripItem).Enabled & " " & CType(Member(main, "cmnu_MergeJobs"), ToolStripItem).Enabled)
                                    menu.Close()
                                    ' With nothing selected, Tools > Pack and Go must raise no
                                    ' message.
                                    If name = "" Then CType(Member(main, "mnuTools_PackAndGo"), ToolStripItem).PerformClick()
                                Next
                            End Sub)
        Assert.Empty(texts)
        ' With nothing selected both items are disabled; on BatchJobs, Pack and Go is enabled but
        ' Merge is not.
        Assert.Equal({"False False", "True False"}, enabled)
    End Sub

    <Fact>
    Public Sub ASecondNewFolderMadeAfterNamingTheFirstIsSaved()
        Dim top As String = AddFolder("New" & mTag, "")
        Dim texts = RunMain(Sub(main)
                                Choose(main, "New" & mTag, "cmnu_Open")
                                For Each name As String In {"Alpha", "Beta"}
                                    CType(Member(main, "tsbNewFolder"), ToolStripItem).PerformClick()
                                    ' The name typed into the new entry, as the list hands it on when the edit ends.
                                    Dim list As ListView = Lv(main)
                                    ' OnAfterLabelEdit is protected, so it is called by reflection
                                    ' with the first selected entry's index and the typed name.
                                    GetType(ListView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {New LabelEditEventArgs(list.SelectedIndices(0), name)})
                                Next
                            End Sub)
        ' Folders made under top are registered for cleanup before the asserts can fail.
        mFolders.AddRange(Query("SELECT FolderGUID FROM FolderStructure WHERE SubordinateTo = @g", top))
        Assert.Empty(texts)
        ' Both names must reach the database, the second one made after the first was named.
        Assert.Equal({"Alpha", "Beta"}, Query("SELECT FolderName FROM FolderStructure WHERE SubordinateTo = @g ORDER BY FolderName", top))
    End Sub

    <Fact>
    Public Sub APlainClickOnAJobOfAMultiSelectionOpensThatJob()
        Dim top As String = AddFolder("Multi" & mTag, "")
        Dim jobA As String = AddJob("A" & mTag, top, 1, "PA1")
        AddJob("B" & mTag, top, 1, "PB1")
        Dim seen As String = ""
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Multi" & mTag, "cmnu_Open")
                                SelectItem(main, "A" & mTag)
                                ' Single throws unless exactly one entry has B's text.
                                Dim itemB As ListViewItem = Lv(main).Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "B" & mTag)
                                ' Ctrl+click on B, then a plain click on A, which deselects only B.
                                itemB.Selected = True
                                ' Selecting and then deselecting B raises the list's selection
                                ' changes that the two clicks would, leaving only A selected.
                                itemB.Selected = False
                                ' The loaded job must be A, with its part.
                                seen = Member(main, "strJobGUID") & "|" & Cells(main, "dgParts", "PartName")
                            End Sub)
        Assert.Empty(texts)
        Assert.Equal(jobA & "|PA1", seen)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Jobs are deleted first, then each folder by its GUID.
        DeleteJobs(mJobs)
        For Each g As String In mFolders
            Exec("DELETE FROM FolderStructure WHERE FolderGUID = @g", g)
        Next
    End Sub

    Private Shared Function Lv(ByVal main As Object) As ListView
        Return CType(Member(main, "lvJobs"), ListView)
    End Function

    ' Selects the one list entry with this text, as a click does.
    Private Shared Sub SelectItem(ByVal main As Object, ByVal text As String)
        ' Every entry is deselected first so that only the chosen one ends up selected. Single
        ' throws if no entry, or more than one, has the text.
        For Each it As ListViewItem In Lv(main).Items
            it.Selected = False
        Next
        Lv(main).Items.Cast(Of ListViewItem).Single(Function(i) i.Text = text).Selected = True
    End Sub

    ' Selects an entry, opens the job list's context menu on it and chooses the item.
    Private Shared Sub Choose(ByVal main As Object, ByVal text As String, ByVal item As String)
        SelectItem(main, text)
        Dim menu As ContextMenuStrip = CType(Member(main, "ContextMenuStrip1"), ContextMenuStrip)
        ' The menu is opened before the item is read, so its enabled state is the one it has while
        ' the menu is open.
        menu.Show(Lv(main), New Point(10, 10))
        Dim mi As ToolStripItem = CType(Member(main, item), ToolStripItem)
        ' A disabled item fails the test, naming the item and the entry, instead of a click that
        ' would do nothing.
        Assert.True(mi.Enabled, item & " is disabled on " & text)
        mi.PerformClick()
        menu.Close()
    End Sub

    Private Shared Function Cells(ByVal main As Object, ByVal grid As String, ByVal column As String) As String
        ' The column's values row by row, joined with commas; a grid with no rows gives "".
        Return String.Join(",", CType(Member(main, grid), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(column).Value)))
    End Function

    Private Function AddFolder(ByVal name As String, ByVal parent As String) As String
        Dim g As String = Guid.NewGuid.ToString
        ' Every folder is stored at level 1, and a top folder gets "" as its parent.
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), @i, 1)", g, name, parent)
        mFolders.Add(g)
        Return g
    End Function

    ' A job made from the job defaults row (as New Job makes one) with an existing post and DOIT
    ' file, its parts (each with one tagged variable), one dynamic variable and one log entry.
    Private Function AddJob(ByVal name As String, ByVal folder As String, ByVal qty As Integer, ByVal ParamArray parts() As String) As String
        Dim places As New DataTable
        ' The post and DOIT folders are taken from the first SystemDefaults row.
        Call New SqlDataAdapter("SELECT RcimLoc, DOITFileDir FROM SystemDefaults", AutomationDb).Fill(places)
        ' Empty files are written there so the job's post and DOIT names refer to files that
        ' exist.
        File.WriteAllText(places.Rows(0)(0) & "\ncpost\JobLibrary.pst", "")
        File.WriteAllText(places.Rows(0)(1) & "\JobLibrary.doit", "")
        ' Both posts, the DOIT file and the default quantity are set; every other column comes
        ' from the defaults.
        Dim g As String = InsertDefaultJob(name, folder, "PrimaryPost", "JobLibrary.pst", "SecondaryPost", "JobLibrary.pst", "DOITFile", "JobLibrary.doit", "DefaultQty", qty)
        mJobs.Add(g)
        For n As Integer = 1 To parts.Length
            Dim p As String = Guid.NewGuid.ToString
            ' Parts are numbered from 1 in the order given, and each name gets a C:\Temp\ prefix.
            Exec("INSERT INTO PartRecord (PartGUID, JobGUID, PartName, PartNum, Qty, InheritPrimDOIT, InheritSecDOIT) VALUES (@g, @h, @i, " & n & ", '1', 0, 0)", p, g, "C:\Temp\" & parts(n - 1))
            ' Each part's tagged variable is its name plus "tag", for example PA1tag.
            Exec("INSERT INTO TagVars (TaggedVarGUID, PartGUID, VarName, VarValue, VarFormula) VALUES (@g, @h, @i, '1', '')", Guid.NewGuid.ToString, p, parts(n - 1) & "tag")
        Next
        Exec("INSERT INTO DynVars (DynGUID, JobGUID, DynVarName, VarValue) VALUES (@g, @h, @i, '1')", Guid.NewGuid.ToString, g, g & "dyn")
        ' The dynamic variable and the log text both embed the job's GUID, which is what the
        ' selection test compares.
        Exec("INSERT INTO LogEntry (LogGUID, JobGUID, LogType, LogDate, LogText) VALUES (@g, @h, 1, GETDATE(), @i)", Guid.NewGuid.ToString, g, "log " & g)
        Return g
    End Function
End Class
