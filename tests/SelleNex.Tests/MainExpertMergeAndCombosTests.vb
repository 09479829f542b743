' Behind the gate: the main window's default post on an unsaved job and Merge Jobs on folders made in the database.
Imports System.IO
Imports Xunit

<Collection("sql")>
Public Class MainExpertMergeAndCombosTests
    Implements IDisposable
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly mFolders As New List(Of String), mJobs As New List(Of String)
    Private mPost As String, mOldPost As String

    <Fact>
    Public Sub AnUnsavedJobTakesTheDefaultPostStoredAsABareName()
        mPost = Query("SELECT RcimLoc FROM SystemDefaults")(0) & "\ncpost\P" & mTag & ".pst"
        File.WriteAllText(mPost, "")
        mOldPost = Query("SELECT PrimaryPost FROM JobDefaults")(0)
        Exec("UPDATE JobDefaults SET PrimaryPost = @g", "P" & mTag & ".pst")
        Dim top As String = AddFolder("F" & mTag, "")
        mJobs.Add(InsertDefaultJob("N" & mTag, top, "PrimaryDrawing", DBNull.Value, "PrimaryPost", ""))
        Dim shown As String = Nothing
        Dim texts = RunMain(Sub(main)
                                Choose(main, "F" & mTag, "cmnu_Open")
                                SelectEntry(main, "N" & mTag)
                                shown = CType(Member(main, "cboPrimaryPosts"), ComboBox).Text
                                SelectEntry(main, "..")
                            End Sub)
        Assert.Equal("P" & mTag & ".pst", shown)
        Assert.DoesNotContain(texts, Function(t) t.StartsWith("Specified Post Processor Does Not Exist.  Setting Primary"))
    End Sub

    <Fact>
    Public Sub MergingAFolderWithAnApostropheBracketsAndAPercentInItsNameTwiceNamesBothJobs()
        Dim top As String = AddFolder("Mrg" & mTag, "")
        Dim name As String = "Bob's [2] 10% " & mTag
        mJobs.Add(InsertDefaultJob("J" & mTag, AddFolder(name, top)))
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Mrg" & mTag, "cmnu_Open")
                                Choose(main, name, "cmnu_MergeJobs")
                                Choose(main, name, "cmnu_MergeJobs")
                            End Sub)
        ' The new jobs take the blank post and DOIT file of the job defaults, which their load notes.
        Assert.Empty(texts.Where(Function(t) Not t.StartsWith("Specified ")))
        Assert.Equal({"MergedJob_" & name, "MergedJob_" & name & "_1"}, Query("SELECT JobName FROM JobRecord WHERE FolderGUID = @g ORDER BY JobName", top))
    End Sub

    <Fact>
    Public Sub EachMergedPartTakesItsOwnJobsFillerQuantity()
        Dim top As String = AddFolder("Mrg" & mTag, "")
        Dim inner As String = AddFolder("Fill" & mTag, top)
        mJobs.Add(InsertDefaultJob("A" & mTag, inner, "DefaultFillerQty", 2))
        mJobs.Add(InsertDefaultJob("B" & mTag, inner, "DefaultFillerQty", 5))
        Dim texts = RunMain(Sub(main)
                                Choose(main, "Mrg" & mTag, "cmnu_Open")
                                Choose(main, "Fill" & mTag, "cmnu_MergeJobs")
                            End Sub)
        Assert.Empty(texts.Where(Function(t) Not t.StartsWith("Specified ")))
        Assert.Equal({"A" & mTag & " 2", "B" & mTag & " 5"},
                     Query("SELECT p.PartName, p.FillerQty FROM PartRecord p JOIN JobRecord j ON j.JobGUID = p.JobGUID WHERE j.FolderGUID = @g ORDER BY p.PartName", top))
    End Sub

    Private Function AddFolder(ByVal name As String, ByVal parent As String) As String
        Dim g As String = Guid.NewGuid.ToString
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), @i, 1)", g, name, parent)
        mFolders.Add(g)
        Return g
    End Function

    ' Selects the one list entry with this text, as a click does.
    Private Shared Sub SelectEntry(ByVal main As Object, ByVal text As String)
        For Each it As ListViewItem In CType(Member(main, "lvJobs"), ListView).Items
            it.Selected = (it.Text = text)
        Next
    End Sub

    ' Selects an entry, opens the job list's context menu on it and chooses the item.
    Private Shared Sub Choose(ByVal main As Object, ByVal text As String, ByVal item As String)
        SelectEntry(main, text)
        Dim menu As ContextMenuStrip = CType(Member(main, "ContextMenuStrip1"), ContextMenuStrip)
        menu.Show(CType(Member(main, "lvJobs"), ListView), New Point(10, 10))
        Dim mi As ToolStripItem = CType(Member(main, item), ToolStripItem)
        Assert.True(mi.Enabled, item & " is disabled on " & text)
        mi.PerformClick()
        menu.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mOldPost IsNot Nothing Then Exec("UPDATE JobDefaults SET PrimaryPost = @g", mOldPost)
        If mPost IsNot Nothing Then File.Delete(mPost)
        mJobs.AddRange(Query("SELECT JobGUID FROM JobRecord WHERE FolderGUID IN ('" & String.Join("', '", mFolders) & "')"))
        DeleteJobs(mJobs.Distinct())
        For Each g As String In mFolders
            Exec("DELETE FROM FolderStructure WHERE FolderGUID = @g", g)
        Next
    End Sub
End Class
