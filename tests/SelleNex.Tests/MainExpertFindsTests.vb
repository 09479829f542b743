' Behind the gate: the job settings of the main window filled from jobs made in the database.
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Drives the main job window against jobs inserted straight into the database, and checks what its
''' settings controls show, which messages appear and what ends up stored. Each fact creates a
''' top-level folder and a job inside it. It then opens the folder, selects the job in the list,
''' reads or edits controls by name, and selects ".." to leave before the run returns its collected
''' texts. Names carry a per-instance tag. Dispose removes the jobs and folder and, when the first
''' fact changed them, puts back the default primary post and deletes the post file.
''' </summary>
<Collection("sql")>
Public Class MainExpertFindsTests
    Implements IDisposable
    ''' <summary>
    ''' Eight hex characters of a new GUID; xUnit builds a fresh instance for each fact, so each
    ''' fact's folder, job and post names are its own.
    ''' </summary>
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly mFolder As String = Guid.NewGuid.ToString
    Private ReadOnly mJobs As New List(Of String)
    ''' <summary>
    ''' These stay Nothing unless the first fact sets them, so Dispose touches JobDefaults and the
    ''' post file only after that fact.
    ''' </summary>
    Private mPost As String, mOldPost As String

    <Fact>
    Public Sub AJobWhoseSettingsWereNeverSavedTakesTheDefaultSecondaryDrawingAndPost()
        ' The default primary post is stored as a bare name, as the post list shows it.
        mPost = Query("SELECT RcimLoc FROM SystemDefaults")(0) & "\ncpost\P" & mTag & ".pst"
        ' An empty file is enough for the post to exist on disk, so no "does not exist" notice
        ' should follow.
        File.WriteAllText(mPost, "")
        ' Kept before the update so Dispose can write the original default back.
        mOldPost = Query("SELECT PrimaryPost FROM JobDefaults")(0)
        Exec("UPDATE JobDefaults SET PrimaryPost = @g", "P" & mTag & ".pst")
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), '', 1)", mFolder, "F" & mTag)
        ' Null drawings and an empty post make a job whose settings were never saved; after the
        ' name and folder, the arguments come as column and value pairs.
        Dim job As String = InsertDefaultJob("N" & mTag, mFolder, "PrimaryDrawing", DBNull.Value, "SecondaryDrawing", DBNull.Value, "PrimaryPost", "")
        mJobs.Add(job)
        Dim shown As String = Nothing, post As String = Nothing
        Dim texts = RunMain(Sub(main)
                                SelectEntry(main, "F" & mTag)
                                CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                SelectEntry(main, "N" & mTag)
                                shown = CType(Member(main, "cboSecondaryKnows"), ComboBox).Text
                                post = CType(Member(main, "cboPrimaryPosts"), ComboBox).Text
                                ' Selecting ".." leaves the job; by then the job's row is expected
                                ' to hold the default secondary drawing.
                                SelectEntry(main, "..")
                            End Sub)
        ' The job takes the blank secondary post and DOIT file of the job defaults, which its load notes.
        Assert.Empty(texts.Where(Function(t) Not t.StartsWith("Specified ")))
        ' Other "Specified " notices are tolerated, but the missing-post one must not appear
        ' because the post file was written.
        Assert.DoesNotContain(texts, Function(t) t.StartsWith("Specified Post Processor Does Not Exist.  Setting Primary"))
        Assert.Equal("P" & mTag & ".pst", post)
        Dim defaults As String = Query("SELECT SecondaryDrawing FROM JobDefaults")(0)
        Assert.Equal(defaults, shown)
        ' A non-null SecondaryDrawing equal to the default shows the default was written to the
        ' job row, not only shown in the box.
        Assert.Equal({defaults}, Query("SELECT SecondaryDrawing FROM JobRecord WHERE JobGUID = @g AND SecondaryDrawing IS NOT NULL", job))
    End Sub

    <Fact>
    Public Sub LettersInTheJobsNumberBoxesAreNotKeptAndABlankLabelSizeLeavesTheLabel()
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), '', 1)", mFolder, "F" & mTag)
        ' The stored values 0.25, 3, 4 and 5 are what the boxes should fall back to.
        Dim job As String = InsertDefaultJob("N" & mTag, mFolder, "BridgeWidth", 0.25, "MinCornerOffset", 3, "MinAngle", 4, "MinBridgePerPart", 5)
        mJobs.Add(job)
        Dim shown As String = Nothing, size As String = Nothing
        Dim texts = RunMain(Sub(main)
                                SelectEntry(main, "F" & mTag)
                                CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                SelectEntry(main, "N" & mTag)
                                ' The boxes are listed in the same order as the stored columns, so
                                ' their joined text lines up with "ab 3 4 5".
                                Dim boxes = {"txtBridgeWidth", "txtMinCornerOffset", "txtMinBridgeAngle", "txtMaxBridgesPerPart"}.Select(Function(n) CType(Member(main, n), TextBox)).ToList()
                                For Each box As TextBox In boxes
                                    box.Text = "ab"
                                    ' The key-up after the text is set runs the check: the bridge
                                    ' width box keeps "ab", while the three whole-number boxes
                                    ' revert and each raises its message.
                                    Raise(box, "OnKeyUp", New KeyEventArgs(Keys.B))
                                Next
                                shown = String.Join(" ", boxes.Select(Function(b) b.Text))
                                Dim panel As Panel = CType(Member(main, "pnlLabelDesigner"), Panel)
                                Dim before As Size = panel.Size
                                For Each n As String In {"txtLabelWidth", "txtLabelHeight"}
                                    Dim box As TextBox = CType(Member(main, n), TextBox)
                                    box.Text = ""
                                    ' Both a blank and a non-numeric size are validated; neither
                                    ' may resize the designer panel or add a message, as the exact
                                    ' list of expected texts shows.
                                    Raise(box, "OnValidated", EventArgs.Empty)
                                    box.Text = "x"
                                    Raise(box, "OnValidated", EventArgs.Empty)
                                Next
                                ' Kept as text so it can be asserted after the run returns.
                                size = (panel.Size = before).ToString
                                SelectEntry(main, "..")
                            End Sub)
        Assert.Equal({"Minimum Corner Offset must be a whole number.", "Minimum Bridge Angle must be a whole number.", "Maximum Bridges per Part must be a whole number."}, texts.Where(Function(t) Not t.StartsWith("Specified ")))
        Assert.Equal("ab 3 4 5", shown)
        Assert.Equal("True", size)
        ' The row still holds the inserted numbers, so nothing typed reached the database.
        Assert.Equal({"0.2500000000 3 4 5"}, Query("SELECT BridgeWidth, MinCornerOffset, MinAngle, MinBridgePerPart FROM JobRecord WHERE JobGUID = @g", job))
    End Sub

    ' Raises a control's event the way the user's key or focus change does.
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' OnKeyUp and OnValidated are protected members of Control, so reflection calls them; each
        ' raises its event to the form's handlers as real input would.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ' Selects the one list entry with this text, as a click does.
    Private Shared Sub SelectEntry(ByVal main As Object, ByVal text As String)
        For Each it As ListViewItem In CType(Member(main, "lvJobs"), ListView).Items
            ' Every other entry is cleared, so only matching entries stay selected, and a text
            ' that is not listed leaves none selected.
            it.Selected = (it.Text = text)
        Next
    End Sub

    ''' <summary>
    ''' Runs after each fact; the jobs are deleted before the folder that holds them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If mOldPost IsNot Nothing Then Exec("UPDATE JobDefaults SET PrimaryPost = @g", mOldPost)
        If mPost IsNot Nothing Then File.Delete(mPost)
        DeleteJobs(mJobs)
        Exec("DELETE FROM FolderStructure WHERE FolderGUID = @g", mFolder)
    End Sub
End Class
