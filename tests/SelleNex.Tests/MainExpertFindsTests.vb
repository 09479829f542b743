' Behind the gate: the job settings of the main window filled from jobs made in the database.
Imports Xunit

<Collection("sql")>
Public Class MainExpertFindsTests
    Implements IDisposable
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly mFolder As String = Guid.NewGuid.ToString
    Private ReadOnly mJobs As New List(Of String)

    <Fact>
    Public Sub AJobWhoseSettingsWereNeverSavedTakesTheDefaultSecondaryDrawing()
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), '', 1)", mFolder, "F" & mTag)
        Dim job As String = InsertDefaultJob("N" & mTag, mFolder, "PrimaryDrawing", DBNull.Value, "SecondaryDrawing", DBNull.Value)
        mJobs.Add(job)
        Dim shown As String = Nothing
        Dim texts = RunMain(Sub(main)
                                SelectEntry(main, "F" & mTag)
                                CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                SelectEntry(main, "N" & mTag)
                                shown = CType(Member(main, "cboSecondaryKnows"), ComboBox).Text
                                SelectEntry(main, "..")
                            End Sub)
        ' The job takes the blank post and DOIT file of the job defaults, which its load notes.
        Assert.Empty(texts.Where(Function(t) Not t.StartsWith("Specified ")))
        Dim defaults As String = Query("SELECT SecondaryDrawing FROM JobDefaults")(0)
        Assert.Equal(defaults, shown)
        Assert.Equal({defaults}, Query("SELECT SecondaryDrawing FROM JobRecord WHERE JobGUID = @g AND SecondaryDrawing IS NOT NULL", job))
    End Sub

    ' Selects the one list entry with this text, as a click does.
    Private Shared Sub SelectEntry(ByVal main As Object, ByVal text As String)
        For Each it As ListViewItem In CType(Member(main, "lvJobs"), ListView).Items
            it.Selected = (it.Text = text)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteJobs(mJobs)
        Exec("DELETE FROM FolderStructure WHERE FolderGUID = @g", mFolder)
    End Sub
End Class
