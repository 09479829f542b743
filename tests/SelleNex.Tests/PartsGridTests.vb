' Behind the gate: the parts grid and the job settings of the main window, on jobs made in the database.
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Same sql collection as the other classes, so these tests never touch the database at the same
''' time as theirs.
''' </summary>
<Collection("sql")>
Public Class PartsGridTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own tag, appended to
    ''' folder, job, material and file names to keep them apart.
    ''' </summary>
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    ''' <summary>
    ''' GUID of the folder row that AddJob creates with its first job; Dispose deletes it.
    ''' </summary>
    Private ReadOnly mFolder As String = Guid.NewGuid.ToString
    ''' <summary>
    ''' What this test made: Dispose deletes each listed job, material description and path.
    ''' </summary>
    Private ReadOnly mJobs As New List(Of String), mMaterials As New List(Of String), mFiles As New List(Of String)

    <Fact>
    Public Sub AJobGivenAMaterialTakesThreePartsInOneGo()
        ' Returns the new MaterialID, which the saved parts must carry.
        Dim oak As String = AddMaterial("Oak" & mTag, "OAK" & mTag, "0.75")
        ' Job B gets no parts; it checks that adding to A leaves other jobs alone.
        Dim jobA As String = AddJob("A" & mTag), jobB As String = AddJob("B" & mTag)
        ' Picker folder for this test; the picker opens at the last-selected part path, set just
        ' below.
        Dim parts As String = "C:\Temp\P" & mTag
        Directory.CreateDirectory(parts)
        File.WriteAllText(parts & "\Door.dwg", "x")
        File.WriteAllText(parts & "\Side.dxf", "x")
        ' Thirteen filler fields that pad each SCN line.
        Dim x As String = String.Join(",", Enumerable.Repeat("x", 13))
        ' The PANEL line carries 24, which shows as the Shelf part's XDim; the VAR lines give a
        ' tagged variable W (formula X*2, value 48) and a dynamic one with value 10, both checked
        ' in the database below.
        File.WriteAllLines(parts & "\Shelf.scn", {"PANEL,a,b,c,d,e,f,g,h,i,j,5,x,x,x,24,18,x,0.75," & x, "VAR,W,X*2,48,TAGGED,f,g,h,i,j,k,1,x,x,x,x,x,x,x," & x, "VAR,DV" & mTag & ",,10,DYNAMIC,f,g,h,i,j,k,1,x,x,x,x,x,x,x," & x})
        mFiles.Add(parts)
        ' Restored in Finally whatever the run does.
        Dim oldPath As String = GetSetting("Mac2Code", "Paths", "LastSelectedPartPath", "")
        SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", parts)
        Dim grid As String = ""
        Try
            Dim texts = RunMain(Sub(main)
                                    SelectItem(main, "A" & mTag)
                                    ' The user picks the material from the job's Material list.
                                    Dim cbo As ComboBox = CType(Member(main, "cboMaterials"), ComboBox)
                                    ' Setting SelectedItem in code does not raise DropDownClosed,
                                    ' so the protected OnDropDownClosed is invoked by reflection,
                                    ' as closing the list after a pick would; the DefaultMaterial
                                    ' check depends on it.
                                    cbo.SelectedItem = "Oak" & mTag
                                    GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cbo, {EventArgs.Empty})
                                    ' Add Part: the three files picked together in the part picker.
                                    AnswerDialog("frmFileOpen", Sub(f)
                                                                    ' Selects every listed entry: the three part files,
                                                                    ' the folder's only contents.
                                                                    For Each it As ListViewItem In CType(f.Controls.Find("lvLocalDrawings", True)(0), ListView).Items
                                                                        it.Selected = True
                                                                    Next
                                                                    CType(f.Controls.Find("btnSelectPart", True)(0), Button).PerformClick()
                                                                End Sub)
                                    CType(Member(main, "tsbAddParts"), ToolStripItem).PerformClick()
                                    ' Read inside the run, while the main window is still open.
                                    grid = Cells(main, "PartNum", "PartName", "MaterialId", "XDim")
                                End Sub)
            Assert.Empty(texts)
        Finally
            SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", oldPath)
        End Try
        ' Parts are numbered in name order, Door, Shelf, Side; each shows the chosen material's
        ' description, and only the SCN part has an XDim, 24 from its PANEL line.
        Assert.Equal("1|Door.dwg|Oak" & mTag & "| ; 2|Shelf.scn|Oak" & mTag & "|24 ; 3|Side.dxf|Oak" & mTag & "|", grid)
        Assert.Equal({"Oak" & mTag}, Query("SELECT DefaultMaterial FROM JobRecord WHERE JobGUID = @g", jobA))
        ' Each Query row comes back as its values joined by spaces, here part number, full path
        ' and MaterialID.
        Assert.Equal({"1 " & parts & "\Door.dwg " & oak, "2 " & parts & "\Shelf.scn " & oak, "3 " & parts & "\Side.dxf " & oak},
                     Query("SELECT PartNum, PartName, MaterialId FROM PartRecord WHERE JobGUID = @g ORDER BY PartNum", jobA))
        Assert.Empty(Query("SELECT PartName FROM PartRecord WHERE JobGUID = @g", jobB))
        ' The tagged variable as name, value and formula.
        Assert.Equal({"W 48 X*2"}, Query("SELECT t.VarName, t.VarValue, t.VarFormula FROM TagVars t JOIN PartRecord p ON p.PartGUID = t.PartGUID WHERE p.JobGUID = @g", jobA))
        ' The dynamic variable is stored against the job rather than a part.
        Assert.Equal({"10"}, Query("SELECT VarValue FROM DynVars WHERE JobGUID = @g AND DynVarName = @h", jobA, "DV" & mTag))
    End Sub

    <Fact>
    Public Sub AQuantityTypedIntoTheGridIsKeptAndTextIsRefused()
        ' A has two parts, each starting with quantity 1.
        Dim jobA As String = AddJob("A" & mTag, "Door.dwg", "Side.dxf"), jobB As String = AddJob("B" & mTag)
        Dim shown As String = ""
        Dim texts = RunMain(Sub(main)
                                SelectItem(main, "A" & mTag)
                                ' Leaving the cell commits the 7.
                                TypeInto(main, 0, "Qty", "7")
                                ' The text is refused with one message; CancelEdit and EndEdit
                                ' then drop it.
                                TypeInto(main, 1, "Qty", "many")
                                CType(Member(main, "dgParts"), DataGridView).CancelEdit()
                                CType(Member(main, "dgParts"), DataGridView).EndEdit()
                                ' Leaving A and coming back refills the grid for A, so shown
                                ' reflects what was kept.
                                SelectItem(main, "B" & mTag)
                                SelectItem(main, "A" & mTag)
                                shown = Cells(main, "PartNum", "Qty")
                            End Sub)
        ' Exactly one message, from the refused text.
        Assert.Equal({"The quantity must be a number."}, texts)
        ' Part 1 keeps 7 and part 2 its original 1, both on screen and in the database.
        Assert.Equal("1|7 ; 2|1", shown)
        Assert.Equal({"7", "1"}, Query("SELECT Qty FROM PartRecord WHERE JobGUID = @g ORDER BY PartNum", jobA))
    End Sub

    <Fact>
    Public Sub CopyPartAndRefreshTaggedVarsFromThePartsMenu()
        ' Same path pattern as the first test: C:\Temp\P plus this instance's tag.
        Dim parts As String = "C:\Temp\P" & mTag
        Directory.CreateDirectory(parts)
        mFiles.Add(parts)
        Dim x As String = String.Join(",", Enumerable.Repeat("x", 13))
        Dim scn As String = parts & "\Shelf.scn"
        ' Shelf.scn at first: XDim 24 and W = X*2 with value 48.
        File.WriteAllLines(scn, {"PANEL,a,b,c,d,e,f,g,h,i,j,5,x,x,x,24,18,x,0.75," & x, "VAR,W,X*2,48,TAGGED,f,g,h,i,j,k,1,x,x,x,x,x,x,x," & x})
        ' Door.dwg goes under C:\Temp and the full SCN path is kept; AddJob gives the SCN part a
        ' placeholder tag variable Shelf.scntag with value 1.
        Dim job As String = AddJob("A" & mTag, "Door.dwg", scn)
        Dim shown As String = ""
        Dim texts = RunMain(Sub(main)
                                SelectItem(main, "A" & mTag)
                                ' Row 1 is part 2, Shelf.scn; the copy becomes part 3.
                                ChoosePartMenu(main, 1, "cmnuDgParts_CopyPart")
                                ' The file changes after copying: XDim 30 and W = X*3 with value
                                ' 60.
                                File.WriteAllLines(scn, {"PANEL,a,b,c,d,e,f,g,h,i,j,5,x,x,x,30,18,x,0.75," & x, "VAR,W,X*3,60,TAGGED,f,g,h,i,j,k,1,x,x,x,x,x,x,x," & x})
                                ' Row 2 is the copy, part 3, which is refreshed from the changed
                                ' file.
                                ChoosePartMenu(main, 2, "cmnuDgParts_RefreshTaggedVars")
                                shown = Cells(main, "PartNum", "PartName", "XDim")
                            End Sub)
        Assert.Empty(texts)
        ' Only the refreshed copy shows an XDim, 30; the copied-from part keeps its blank.
        Assert.Equal("1|Door.dwg| ; 2|Shelf.scn| ; 3|Shelf.scn|30", shown)
        ' Part 2 keeps its placeholder row, whose empty formula leaves a trailing space, while
        ' part 3 ends with only the refreshed W row.
        Assert.Equal({"2 Shelf.scntag 1 ", "3 W 60 X*3"},
                     Query("SELECT p.PartNum, t.VarName, t.VarValue, t.VarFormula FROM TagVars t JOIN PartRecord p ON p.PartGUID = t.PartGUID WHERE p.JobGUID = @g ORDER BY p.PartNum", job))
    End Sub

    <Fact>
    Public Sub UsePrimaryBoxesAndTheSecondaryPostStayWithTheJob()
        ' Creates K1, K2, P1 and P2 for this tag so the combos can list them.
        MakeKnowledgeAndPosts()
        Dim job As String = AddJob("A" & mTag)
        ' B uses the primary drawing and post: switching from B to A must not carry B's ticks into A.
        Exec("UPDATE JobRecord SET PrimaryDrawing = @h, SecondaryDrawing = @h, UsePrimaryKnowDrawing = 1, PrimaryPost = @i, SecondaryPost = @i, UsePrimaryPost = 1 WHERE JobGUID = @g", AddJob("B" & mTag), "K2" & mTag & ".dwg", "P2" & mTag & ".$PP")
        Dim shown As New List(Of String)
        Dim texts = RunMain(Sub(main)
                                SelectItem(main, "A" & mTag)
                                Dim chkDrawing As CheckBox = CType(Member(main, "chkUsePrimaryDrawing"), CheckBox), chkPost As CheckBox = CType(Member(main, "chkUsePrimaryPost"), CheckBox)
                                ' Steps on A: choose the primaries, untick both boxes, choose the
                                ' secondary post, then tick the drawing box again.
                                CType(Member(main, "cboPrimaryKnows"), ComboBox).SelectedItem = "K1" & mTag & ".dwg"
                                CType(Member(main, "cboPrimaryPosts"), ComboBox).SelectedItem = "P1" & mTag & ".$PP"
                                chkDrawing.Checked = False
                                chkPost.Checked = False
                                CType(Member(main, "cboSecondaryPosts"), ComboBox).SelectedItem = "P2" & mTag & ".$PP"
                                chkDrawing.Checked = True
                                ' Drawing ticked and post unticked leave the secondary drawing
                                ' combo disabled and the secondary post combo enabled, giving
                                ' "True False False True".
                                shown.Add(chkDrawing.Checked & " " & chkPost.Checked & " " & CType(Member(main, "cboSecondaryKnows"), Control).Enabled & " " & CType(Member(main, "cboSecondaryPosts"), Control).Enabled)
                                ' Leaving for B and coming back reloads A, which must show its own
                                ' ticks and not B's.
                                SelectItem(main, "B" & mTag)
                                SelectItem(main, "A" & mTag)
                                ' With the drawing box ticked, the secondary drawing shows the
                                ' primary K1, beside the chosen P2.
                                shown.Add(chkDrawing.Checked & " " & chkPost.Checked & " " & CType(Member(main, "cboSecondaryKnows"), Control).Text & " " & CType(Member(main, "cboSecondaryPosts"), Control).Text)
                            End Sub)
        Assert.Empty(texts)
        Assert.Equal({"True False False True", "True False K1" & mTag & ".dwg P2" & mTag & ".$PP"}, shown)
        ' Saved row: K1 as both drawings with the flag set, then P1 and P2 as posts with the flag
        ' clear.
        Assert.Equal({"K1" & mTag & ".dwg K1" & mTag & ".dwg True P1" & mTag & ".$PP P2" & mTag & ".$PP False"},
                     Query("SELECT PrimaryDrawing, SecondaryDrawing, UsePrimaryKnowDrawing, PrimaryPost, SecondaryPost, UsePrimaryPost FROM JobRecord WHERE JobGUID = @g", job))
    End Sub

    <Fact>
    Public Sub ChangingThePrimaryPostLeavesInheritingPartsOnTheSecondaryPost()
        MakeKnowledgeAndPosts()
        ' Two parts; AddJob sets InheritSecPost on each.
        Dim job As String = AddJob("A" & mTag, "S1.dwg", "S2.dwg")
        ' Both parts also inherit the primary post and start with blank posts.
        Exec("UPDATE PartRecord SET InheritPrimPost = 1, PostPrim = '', PostSec = '' WHERE JobGUID = @g", job)
        Dim texts = RunMain(Sub(main)
                                SelectItem(main, "A" & mTag)
                                ' Order matters: untick, choose secondary P2, then change the
                                ' primary to P1; both parts must end with P1 as primary and still
                                ' P2 as secondary.
                                CType(Member(main, "chkUsePrimaryPost"), CheckBox).Checked = False
                                CType(Member(main, "cboSecondaryPosts"), ComboBox).SelectedItem = "P2" & mTag & ".$PP"
                                CType(Member(main, "cboPrimaryPosts"), ComboBox).SelectedItem = "P1" & mTag & ".$PP"
                            End Sub)
        Assert.Empty(texts)
        ' One "P1 P2" row per part, two in all.
        Assert.Equal(Enumerable.Repeat("P1" & mTag & ".$PP P2" & mTag & ".$PP", 2), Query("SELECT PostPrim, PostSec FROM PartRecord WHERE JobGUID = @g ORDER BY PartNum", job))
    End Sub

    <Fact>
    Public Sub OpeningAJobNamesEveryPartEvenOneWithoutAMaterial()
        Dim job As String = AddJob("A" & mTag, "N1.dwg", "N2.dwg")
        ' Only part 1 loses its material.
        Exec("UPDATE PartRecord SET PartMaterial = NULL WHERE JobGUID = @g AND PartNum = 1", job)
        Dim texts = RunMain(Sub(main) SelectItem(main, "A" & mTag))
        Assert.Empty(texts)
        ' PassedPartName is the file name without folder or extension, so C:\Temp\N1.dwg becomes
        ' N1, even for the part with a NULL material.
        Assert.Equal({"N1", "N2"}, Query("SELECT PassedPartName FROM PartRecord WHERE JobGUID = @g ORDER BY PartNum", job))
    End Sub

    <Fact>
    Public Sub AJobThatUsesThePrimaryDoesNotTakeThePreviousJobsPrimaryAsItsSecondary()
        MakeKnowledgeAndPosts()
        ' A has both boxes unticked and its own secondary; B (the job defaults) both ticked and nothing chosen.
        Exec("UPDATE JobRecord SET PrimaryDrawing = @h, SecondaryDrawing = @i, UsePrimaryKnowDrawing = 0, PrimaryPost = @j, SecondaryPost = @k, UsePrimaryPost = 0 WHERE JobGUID = @g",
             AddJob("A" & mTag), "K1" & mTag & ".dwg", "K2" & mTag & ".dwg", "P1" & mTag & ".$PP", "P2" & mTag & ".$PP")
        ' B keeps the job defaults.
        Dim job As String = AddJob("B" & mTag)
        Dim shown As New List(Of String)
        Dim texts = RunMain(Sub(main)
                                For Each name As String In {"A", "B"}
                                    SelectItem(main, name & mTag)
                                    ' Each job's secondary combos: enabled for A, disabled for B,
                                    ' where the boxes are ticked.
                                    shown.Add(CType(Member(main, "cboSecondaryKnows"), Control).Enabled & " " & CType(Member(main, "cboSecondaryPosts"), Control).Enabled)
                                Next
                                ' Selecting the .. entry moves away from B before the window
                                ' closes.
                                SelectItem(main, "..")
                            End Sub)
        Assert.Empty(texts)
        Assert.Equal({"True True", "False False"}, shown)
        ' B's saved row keeps a blank secondary drawing and post with both flags set, so A's
        ' primaries were not taken as B's secondaries; the blanks leave the leading and double
        ' spaces.
        Assert.Equal({" True  True"}, Query("SELECT SecondaryDrawing, UsePrimaryKnowDrawing, SecondaryPost, UsePrimaryPost FROM JobRecord WHERE JobGUID = @g", job))
    End Sub

    <Fact>
    Public Sub TheMaterialsButtonOpensTheMaterialsWindow()
        Dim opened As String = ""
        Dim texts = RunMain(Sub(main)
                                ' No job is made here, so RunMain opens no folder first.
                                CType(Member(main, "tsbMaterials"), ToolStripItem).PerformClick()
                                Dim mdi As Form = CType(main, Form).MdiParent
                                ' Each MDI child as type name and visibility, in MdiChildren
                                ' order.
                                opened = String.Join(",", mdi.MdiChildren.Select(Function(f) f.GetType().Name & "=" & f.Visible))
                            End Sub)
        Assert.Empty(texts)
        Assert.Equal("frmMainExpert=True,frmMaterials=True", opened)
    End Sub

    ' The knowledge drawings K1, K2 and the posts P1, P2 (this test's tag) where the job combos list them.
    Private Sub MakeKnowledgeAndPosts()
        ' Knowledge drawings go in the database's knowledge folder and posts in the ncpost folder
        ' under RcimLoc, which is created if absent.
        Dim knowledge As String = Query("SELECT KnwDwgDir FROM SystemDefaults")(0), posts As String = Query("SELECT RcimLoc FROM SystemDefaults")(0) & "\ncpost"
        Directory.CreateDirectory(posts)
        ' Empty files are enough for the combos; each is recorded for Dispose.
        For Each f As String In {knowledge & "\K1" & mTag & ".dwg", knowledge & "\K2" & mTag & ".dwg", posts & "\P1" & mTag & ".$PP", posts & "\P2" & mTag & ".$PP"}
            File.WriteAllText(f, "")
            mFiles.Add(f)
        Next
    End Sub

    ' Opens the main window as Sub Main does behind the gate (part previews off), opens this
    ' test's folder, runs steps once shown and closes it. Returns the messages shown but the notes
    ' on the blank post and DOIT file the jobs take from the blank job defaults.
    Private Function RunMain(ByVal steps As Action(Of Object)) As List(Of String)
        ' The settings instance is found by reflection; PreviewOff is forced on and its old value
        ' put back in Finally, after the window has closed.
        Dim settings As Object = Member(Asm.GetType("SelleNex.My.MySettings"), "Default")
        Dim oldPreviewOff As Object = Member(settings, "PreviewOff")
        settings.GetType().GetProperty("PreviewOff").SetValue(settings, True, Nothing)
        Try
            Return RunWithDialogs(Sub()
                                      Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                                      AddHandler mdi.Shown, Sub()
                                                                Dim main As Object = Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain")
                                                                ' Only when this test has made jobs: their folder, F
                                                                ' plus the tag, is selected and opened so the job
                                                                ' list shows them.
                                                                If mJobs.Count > 0 Then
                                                                    SelectItem(main, "F" & mTag)
                                                                    CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                                                End If
                                                                ' The steps run inside the Shown handler, with the
                                                                ' window up and the folder open.
                                                                steps(main)
                                                                ' Closing the MDI window lets Application.Run, and
                                                                ' so RunWithDialogs, return.
                                                                mdi.Close()
                                                            End Sub
                                      Application.Run(mdi)
                                  End Sub).Where(Function(t) Not t.StartsWith("Specified ")).ToList()
        Finally
            settings.GetType().GetProperty("PreviewOff").SetValue(settings, oldPreviewOff, Nothing)
        End Try
    End Function

    ' Selects the one list entry with this text, as a click does.
    Private Shared Sub SelectItem(ByVal main As Object, ByVal text As String)
        ' Every other entry is deselected, so at most one stays selected; an unknown text leaves
        ' none selected.
        Dim lv As ListView = CType(Member(main, "lvJobs"), ListView)
        For Each it As ListViewItem In lv.Items
            it.Selected = (it.Text = text)
        Next
    End Sub

    ' Types a value into a grid cell and leaves it for the next row's cell, as a user does.
    Private Shared Sub TypeInto(ByVal main As Object, ByVal row As Integer, ByVal column As String, ByVal value As String)
        Dim g As DataGridView = CType(Member(main, "dgParts"), DataGridView)
        ' Setting CurrentCell moves to the cell, and BeginEdit(True) selects its text so the
        ' editing control can be overwritten.
        g.CurrentCell = g.Rows(row).Cells(column)
        g.BeginEdit(True)
        g.EditingControl.Text = value
        ' Moving to the next row's cell commits and validates the edit; (row + 1) Mod RowCount
        ' wraps, so with two rows, leaving row 1 goes to row 0.
        g.CurrentCell = g.Rows((row + 1) Mod g.RowCount).Cells(column)
    End Sub

    ' Selects one part, opens the parts menu on it and chooses the item.
    Private Shared Sub ChoosePartMenu(ByVal main As Object, ByVal row As Integer, ByVal item As String)
        Dim g As DataGridView = CType(Member(main, "dgParts"), DataGridView)
        ' Cleared first so the menu acts on this row alone.
        g.ClearSelection()
        g.CurrentCell = g.Rows(row).Cells("PartName")
        g.Rows(row).Selected = True
        Dim menu As ContextMenuStrip = CType(Member(main, "cmnuDgParts"), ContextMenuStrip)
        ' Showing the menu over the grid raises its Opening event before the item's Enabled state
        ' is checked.
        menu.Show(g, New Point(10, 10))
        Dim mi As ToolStripItem = CType(Member(main, item), ToolStripItem)
        Assert.True(mi.Enabled, item & " is disabled")
        mi.PerformClick()
        ' Closed so it does not stay open for the next step.
        menu.Close()
    End Sub

    ' The parts grid as shown: each row's cells (formatted) joined by "|", rows by " ; ".
    Private Shared Function Cells(ByVal main As Object, ByVal ParamArray columns() As String) As String
        ' FormattedValue is the text the grid shows; an empty cell gives "", as in "1|Door.dwg|".
        Return String.Join(" ; ", CType(Member(main, "dgParts"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", columns.Select(Function(c) CStr(r.Cells(c).FormattedValue)))))
    End Function

    Private Function AddMaterial(ByVal desc As String, ByVal code As String, ByVal thickness As String) As String
        Exec("INSERT INTO Materials (MatDesc, MatCode, Thickness, Deleted) VALUES (@g, @h, @i, 0)", desc, code, thickness)
        ' The description is recorded for Dispose, which deletes by it; the ID is looked up by the
        ' same description.
        mMaterials.Add(desc)
        Return Query("SELECT MaterialID FROM Materials WHERE MatDesc = @g", desc)(0)
    End Function

    ' A job in this test's folder made from the job defaults row (as New Job makes one), with parts
    ' (files; an SCN's tagged variable named after it) numbered in order.
    Private Function AddJob(ByVal name As String, ByVal ParamArray parts() As String) As String
        ' The folder row is made with the first job only, named F plus the tag, which RunMain
        ' opens.
        If mJobs.Count = 0 Then Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), '', 1)", mFolder, "F" & mTag)
        ' InsertDefaultJob builds the job in this folder and returns its GUID.
        Dim g As String = InsertDefaultJob(name, mFolder)
        mJobs.Add(g)
        For n As Integer = 1 To parts.Length
            Dim p As String = Guid.NewGuid.ToString
            ' A bare file name is placed under C:\Temp\, while a path with a backslash is kept:
            ' "Door.dwg" becomes C:\Temp\Door.dwg.
            Dim file As String = IIf(parts(n - 1).Contains("\"), parts(n - 1), "C:\Temp\" & parts(n - 1))
            ' PartNum follows the order given, from 1; every part starts with quantity 1, a blank
            ' material and InheritSecPost set.
            Exec("INSERT INTO PartRecord (PartGUID, JobGUID, PartName, PartNum, Qty, PartMaterial, XDim, YDim, ZDim, InheritSecPost) VALUES (@g, @h, @i, " & n & ", '1', '', '', '', '', 1)", p, g, file)
            ' An SCN part gets one tagged variable named after its file, such as Shelf.scntag,
            ' with value 1 and an empty formula.
            If file.EndsWith(".scn") Then Exec("INSERT INTO TagVars (TaggedVarGUID, PartGUID, VarName, VarValue, VarFormula) VALUES (@g, @h, @i, '1', '')", Guid.NewGuid.ToString, p, Path.GetFileName(file) & "tag")
        Next
        Return g
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose after each test; jobs go first, then the folder and the materials.
        DeleteJobs(mJobs)
        Exec("DELETE FROM FolderStructure WHERE FolderGUID = @g", mFolder)
        For Each m As String In mMaterials
            Exec("DELETE FROM Materials WHERE MatDesc = @g", m)
        Next
        For Each f As String In mFiles
            ' mFiles holds both folders and single files, so each is removed in the way it needs.
            If Directory.Exists(f) Then Directory.Delete(f, True) Else File.Delete(f)
        Next
    End Sub
End Class
