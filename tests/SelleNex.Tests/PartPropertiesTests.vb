' Behind the gate: a part's properties dialog, opened from the main window's Part Properties button.
Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Runs serially with the other sql-collection classes, since each of them writes rows through
''' Exec.
''' </summary>
<Collection("sql")>
Public Class PartPropertiesTests

    <Fact>
    Public Sub PartPropertiesLoadThePartAndSaveEveryChange()
        Dim jobGUID As String = Guid.NewGuid.ToString, partGUID As String = Guid.NewGuid.ToString
        ' Used as both description and code; the GUID part keeps it unique per run.
        Dim matCode As String = "M" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Exec("INSERT INTO Materials (MatDesc, MatCode) VALUES (@g, @g)", matCode)
        ' The new material's ID becomes the part's MaterialID.
        Dim matId As String = Query("SELECT MaterialID FROM Materials WHERE MatCode = @g", matCode)(0)
        ' The job's secondary drawing is Back.dwg and its secondary post Mill5.pst, with neither
        ' use-primary flag set.
        Exec("INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, DateCreated, DateUpdated, DefaultQty, PrimaryDrawing, SecondaryDrawing, DOITFile, PrimaryPost, SecondaryPost, UsePrimaryKnowDrawing, UsePrimaryPost) VALUES (@g, '', 'Kitchen', GETDATE(), GETDATE(), 2, 'Front.dwg', 'Back.dwg', 'Cab.doit', 'Mill3.pst', 'Mill5.pst', 0, 0)", jobGUID)
        ' A DWG part as the main window adds one (Data.AddPart), coded as a single part with its own secondary post.
        Exec("INSERT INTO PartRecord (PartGUID, JobGUID, PartName, MaterialID, XDim, YDim, ZDim, Qty, Description, IgnorePanel, Backside, ManualOrgin, ShapeDone, PartType, DOITFilePrimary, DOITFileSEcondary, KnowDrawPrim, KnowDrawSec, PostPrim, PostSec, RotatePart, RotateAngle, PartNum, StartPointLong, InheritLabelData, InheritPrimDOIT, InheritPrimKnow, InheritPrimPost, InheritSecDOIT, InheritSecKnow, InheritSecPost, NestPartRotation, FillerQty, Mirror, MirrorType) " &
             "VALUES (@g, @h, 'C:\Work\Door.dwg', @i, '', '', '', '2', '', 0, '2', '', 0, 'DWG', 'Cab.doit', 'Cab.doit', 'Front.dwg', 'Back.dwg', 'Mill3.pst', 'Mill3.pst', 0, 90, 1, 0, 0, 1, 1, 1, 1, 1, 0, 'Same as Material', 0, 0, '0')",
             partGUID, jobGUID, matId)
        ' Filled inside the timer handler and checked after the window closes.
        Dim loaded As String = "", maxQty As String = ""
        Try
            Dim texts = RunWithDialogs(
                Sub()
                    ' The MDI main window, reached by reflection through the project's default
                    ' form instances.
                    Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                    ' Clicking Edit Part shows the properties dialog modally, and the click
                    ' returns only when the dialog closes; a timer polling every 300 ms keeps
                    ' ticking under the dialog's message loop and drives it from there.
                    Dim driver As New System.Windows.Forms.Timer With {.Interval = 300}
                    AddHandler driver.Tick, Sub()
                                                ' Waits until the dialog is both visible and enabled
                                                ' before touching it.
                                                Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "frmPartProperties" AndAlso x.Visible AndAlso x.Enabled)
                                                If f Is Nothing Then Return
                                                ' Stopped first so the steps run only once.
                                                driver.Stop()
                                                ' Finds a control by name anywhere in the dialog's
                                                ' nested controls; a missing name throws.
                                                Dim c = Function(n As String) f.Controls.Find(n, True)(0)
                                                ' Expected as material code, quantity 2 and filler
                                                ' 0, the values the part row was inserted with.
                                                loaded = c("cboMaterials").Text & "|" & c("txtQty").Text & "|" & c("txtFillerQty").Text
                                                ' Knowledge Information: restore the job's secondary settings.
                                                CType(c("tcMain"), TabControl).SelectedIndex = 1
                                                ' The part row was saved with PostSec Mill3.pst and
                                                ' InheritSecPost 0; restoring takes the job's
                                                ' Mill5.pst and sets the inherit flag, as the saved
                                                ' row later shows.
                                                CType(c("btnRestore_sec"), Button).PerformClick()
                                                CType(c("tcMain"), TabControl).SelectedIndex = 0
                                                ' Saved as Backside 1 in place of the inserted 2.
                                                CType(c("optHasBacksideMacro"), RadioButton).Checked = True
                                                c("txtQty").Text = "7"
                                                c("txtRotateAngle").Text = "45"
                                                ' Index 3 of the nest rotations is saved as "0 90".
                                                CType(c("cboNestRotations"), ComboBox).SelectedIndex = 3
                                                CType(c("chkMirror"), CheckBox).Checked = True
                                                CType(c("cboMirrorAxis"), ComboBox).SelectedIndex = 1
                                                c("txtFillerQty").Text = "3"
                                                ' Ticking the max box shows -1 in the quantity box,
                                                ' and unticking brings back the 7 typed before,
                                                ' giving "-1|7".
                                                CType(c("chkMaxQty"), CheckBox).CheckState = CheckState.Checked
                                                maxQty = c("txtQty").Text
                                                CType(c("chkMaxQty"), CheckBox).CheckState = CheckState.Unchecked
                                                maxQty &= "|" & c("txtQty").Text
                                                ' OK saves the changes and closes the dialog, so the
                                                ' toolbar click returns.
                                                CType(c("btnOk"), Button).PerformClick()
                                            End Sub
                    AddHandler mdi.Shown, Sub()
                                              ' The main child window comes from the startup
                                              ' module's newFrmMain field.
                                              Dim main As SelleNex.frmMainExpert = CType(Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain"), SelleNex.frmMainExpert)
                                              main.ShowMe(jobGUID, False)
                                              main.LoadDgParts()
                                              CType(Member(main, "dgParts"), DataGridView).Rows(0).Selected = True
                                              ' Started before the click, since PerformClick does
                                              ' not return while the dialog is open.
                                              driver.Start()
                                              CType(Member(main, "tsbEditPart"), ToolStripButton).PerformClick()
                                              ' Closing the MDI window ends Application.Run.
                                              mdi.Close()
                                          End Sub
                    ' Application.Run gives the forms a message loop; the Shown handler does the
                    ' rest.
                    Application.Run(mdi)
                End Sub)
            Assert.Empty(texts)
            Assert.Equal(matCode & "|2|0", loaded)
            Assert.Equal("-1|7", maxQty)
            Using cn As New SqlConnection(AutomationDb)
                cn.Open()
                Using r = New SqlCommand("SELECT Qty, RotateAngle, NestPartRotation, Mirror, MirrorType, FillerQty, Backside, PostSec, InheritSecPost FROM PartRecord WHERE PartGUID = '" & partGUID & "'", cn).ExecuteReader()
                    Assert.True(r.Read())
                    ' Each field as text, with bit columns read as True; the joined row checks
                    ' every change the dialog made, from quantity 7 to the inherited secondary
                    ' post.
                    Assert.Equal("7|45|0 90|True|1|3|1|Mill5.pst|True", String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i).ToString())))
                End Using
            End Using
        Finally
            ' Parts go before their job, and the job before the material it refers to.
            Exec("DELETE FROM PartRecord WHERE JobGUID = @g", jobGUID)
            Exec("DELETE FROM JobRecord WHERE JobGUID = @g", jobGUID)
            Exec("DELETE FROM Materials WHERE MatCode = @g", matCode)
        End Try
    End Sub

    ' A part saved without rotate settings (RotatePart and RotateAngle NULL) still opens with all its fields.
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub PartsWithoutRotateSettingsOpenWithTheirLabels(ByVal nParts As Integer)
        Dim jobGUID As String = Guid.NewGuid.ToString
        Exec("INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, DateCreated, DateUpdated, DefaultQty, PrimaryDrawing, SecondaryDrawing, DOITFile, PrimaryPost, SecondaryPost, UsePrimaryKnowDrawing, UsePrimaryPost) VALUES (@g, '', 'Shelves', GETDATE(), GETDATE(), 1, 'Front.dwg', 'Back.dwg', 'Cab.doit', 'Mill3.pst', 'Mill5.pst', 0, 0)", jobGUID)
        ' Two parts are made only when nParts is 2, and then RotatePart is NULL as well as
        ' RotateAngle; with one part RotatePart is 0.
        For n As Integer = 1 To nParts
            ' Every part carries label 1 Top and label 5 Oak, so with two parts selected both
            ' agree on the labels shown.
            Exec("INSERT INTO PartRecord (PartGUID, JobGUID, PartName, MaterialID, XDim, YDim, ZDim, Qty, Description, IgnorePanel, Backside, ManualOrgin, ShapeDone, PartType, DOITFilePrimary, DOITFileSEcondary, KnowDrawPrim, KnowDrawSec, PostPrim, PostSec, RotatePart, RotateAngle, PartNum, StartPointLong, InheritLabelData, InheritPrimDOIT, InheritPrimKnow, InheritPrimPost, InheritSecDOIT, InheritSecKnow, InheritSecPost, NestPartRotation, FillerQty, Mirror, MirrorType, LabelInfo1, LabelInfo5) " &
                 "VALUES (@g, @h, 'C:\Work\Shelf.dwg', 0, '', '', '', '1', '', 0, '0', '', 0, 'DWG', 'Cab.doit', 'Cab.doit', 'Front.dwg', 'Back.dwg', 'Mill3.pst', 'Mill3.pst', " & If(nParts > 1, "NULL", "0") & ", NULL, @i, 0, 0, 1, 1, 1, 1, 1, 1, 'Same as Material', 0, 0, '0', 'Top', 'Oak')", Guid.NewGuid.ToString, jobGUID, CStr(n))
        Next
        Dim loaded As String = ""
        Try
            Dim texts = RunMain(Sub(m)
                                    Dim main As SelleNex.frmMainExpert = CType(m, SelleNex.frmMainExpert)
                                    main.ShowMe(jobGUID, False)
                                    main.LoadDgParts()
                                    ' Selecting every row makes the two-part case open the dialog
                                    ' on a multiple selection.
                                    For Each r As DataGridViewRow In CType(Member(main, "dgParts"), DataGridView).Rows
                                        r.Selected = True
                                    Next
                                    ' Registered before the click, because the dialog appears
                                    ' during it; it reads the two labels and cancels so nothing is
                                    ' saved.
                                    AnswerDialog("frmPartProperties", Sub(f)
                                                                          loaded = f.Controls.Find("txtGenLabel1", True)(0).Text & "|" & f.Controls.Find("txtGenLabel5", True)(0).Text
                                                                          CType(f.Controls.Find("btnCancel", True)(0), Button).PerformClick()
                                                                      End Sub)
                                    CType(Member(main, "tsbEditPart"), ToolStripButton).PerformClick()
                                End Sub)
            ' (Leaving the blank angle box may still ask for a number; no load error is shown.)
            Assert.DoesNotContain(texts, Function(t) t.Contains("Exception"))
            Assert.Equal("Top|Oak", loaded)
        Finally
            ' DeleteJobs removes the job made here.
            DeleteJobs({jobGUID})
        End Try
    End Sub
End Class
