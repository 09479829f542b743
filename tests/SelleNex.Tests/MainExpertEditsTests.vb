' Behind the gate: what is typed into the number boxes of the open job's settings in the main window.
Imports System.Reflection
Imports Xunit

<Collection("sql")>
Public Class MainExpertEditsTests
    Implements IDisposable
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly mFolder As String = Guid.NewGuid.ToString
    Private ReadOnly mJobs As New List(Of String)

    <Fact>
    Public Sub LettersInTheJobsNumberBoxesAreNotKeptAndABlankLabelSizeLeavesTheLabel()
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), '', 1)", mFolder, "F" & mTag)
        Dim job As String = InsertDefaultJob("N" & mTag, mFolder, "BridgeWidth", 0.25, "MinCornerOffset", 3, "MinAngle", 4, "MinBridgePerPart", 5)
        mJobs.Add(job)
        Dim shown As String = Nothing, size As String = Nothing
        Dim texts = RunMain(Sub(main)
                                SelectEntry(main, "F" & mTag)
                                CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                SelectEntry(main, "N" & mTag)
                                Dim boxes = {"txtBridgeWidth", "txtMinCornerOffset", "txtMinBridgeAngle", "txtMaxBridgesPerPart"}.Select(Function(n) CType(Member(main, n), TextBox)).ToList()
                                For Each box As TextBox In boxes
                                    box.Text = "ab"
                                    Raise(box, "OnKeyUp", New KeyEventArgs(Keys.B))
                                Next
                                shown = String.Join(" ", boxes.Select(Function(b) b.Text))
                                Dim panel As Panel = CType(Member(main, "pnlLabelDesigner"), Panel)
                                Dim before As Size = panel.Size
                                For Each n As String In {"txtLabelWidth", "txtLabelHeight"}
                                    Dim box As TextBox = CType(Member(main, n), TextBox)
                                    box.Text = ""
                                    Raise(box, "OnValidated", EventArgs.Empty)
                                    box.Text = "x"
                                    Raise(box, "OnValidated", EventArgs.Empty)
                                Next
                                size = (panel.Size = before).ToString
                                SelectEntry(main, "..")
                            End Sub)
        Assert.Equal({"Minimum Corner Offset must be a whole number.", "Minimum Bridge Angle must be a whole number.", "Maximum Bridges per Part must be a whole number."}, texts.Where(Function(t) Not t.StartsWith("Specified ")))
        Assert.Equal("ab 3 4 5", shown)
        Assert.Equal("True", size)
        Assert.Equal({"0.2500000000 3 4 5"}, Query("SELECT BridgeWidth, MinCornerOffset, MinAngle, MinBridgePerPart FROM JobRecord WHERE JobGUID = @g", job))
    End Sub

    ' Raises a control's event the way the user's key or focus change does.
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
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
