' Behind the gate: Materials > Import from a CSV, and Tools > Automatic G-Code Scanner.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Drives the Materials import, the automatic G-code scanner and the Materials grid's validation
''' through the real main window. InMainWindow starts the MDI window, runs the given steps once it
''' is shown, always closes it, and returns the texts the run collects. OpenForm finds windows that
''' are not MDI children, and Scalar runs SQL with string parameters for setup, checks and cleanup.
''' Each fact tags its names with six GUID characters and removes its rows and files in a Finally
''' block.
''' </summary>
<Collection("sql")>
Public Class MaterialsAndScanTests

    ' Opens the main window as the program does and runs the user's steps once it is shown.
    Private Shared Function InMainWindow(ByVal steps As Action(Of Form, Object)) As List(Of String)
        ' The steps receive both the MDI window and the program's main job window.
        Return RunWithDialogs(Sub()
                                  Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                                  AddHandler mdi.Shown, Sub()
                                                            Try
                                                                steps(mdi, Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain"))
                                                            Finally
                                                                ' Closing in Finally ends Application.Run even when
                                                                ' a step throws, so a failing step cannot leave the
                                                                ' message loop running.
                                                                mdi.Close()
                                                            End Try
                                                        End Sub
                                  Application.Run(mdi)
                              End Sub)
    End Function

    Private Shared Function OpenForm(ByVal name As String) As Form
        ' First throws when no open form has that type name, so a window that never opened fails
        ' the test at this point.
        Return Application.OpenForms.Cast(Of Form)().First(Function(f) f.GetType().Name = name)
    End Function

    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray nameValues() As String) As Object
        Using cn As New SqlConnection(AutomationDb), cmd As New SqlCommand(sql, cn)
            cn.Open()
            ' Arguments alternate name and value, so ("@c", "B1a2b3") adds @c with value B1a2b3;
            ' every value is bound as a string.
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(nameValues(i), nameValues(i + 1))
            Next
            ' Returns the first column of the first row, or Nothing when there are no rows; the
            ' INSERT and DELETE calls ignore the result.
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub ImportedMaterialsOpenInTheMaterialsWindow()
        Dim tag As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim csv As String = Path.Combine(Path.GetTempPath(), "mats" & tag & ".csv")
        ' A header plus two rows, each giving only description, code and thickness, so every other
        ' column comes from the import's own defaults.
        File.WriteAllText(csv, "MatDesc,MatCode,Thickness" & vbCrLf & "Birch " & tag & ",B" & tag & ",0.709" & vbCrLf & "MDF " & tag & ",M" & tag & ",0.75" & vbCrLf)
        Dim listed As New List(Of String)
        Try
            Dim texts = InMainWindow(
                Sub(mdi, main)
                    CType(Member(mdi, "tsbMaterials"), ToolStripItem).PerformClick()
                    ' Materials opens as an MDI child, while the import window is looked up among
                    ' all open forms.
                    Dim mat As Form = mdi.MdiChildren.First(Function(f) f.GetType().Name = "frmMaterials")
                    CType(Member(mat, "ImportFromACSVOrSpreadsheetToolStripMenuItem"), ToolStripItem).PerformClick()
                    Dim imp As Form = OpenForm("frmMaterialsImport")
                    CType(Member(imp, "txtFile"), TextBox).Text = csv
                    ' Any dialog texts the import raises are collected by the run; none are
                    ' expected.
                    CType(Member(imp, "btnImport"), Button).PerformClick()
                    imp.Close()
                    ' Both windows are closed so the reopened Materials window lists the materials
                    ' as they now stand.
                    mat.Close()
                    ' The user opens Materials again.
                    CType(Member(mdi, "tsbMaterials"), ToolStripItem).PerformClick()
                    mat = mdi.MdiChildren.First(Function(f) f.GetType().Name = "frmMaterials")
                    For Each r As DataGridViewRow In CType(Member(mat, "dgMaterials"), DataGridView).Rows
                        ' Each row is reduced to description|rotation|cut scrap|quantity so it can
                        ' be compared with the expected import defaults.
                        listed.Add(r.Cells("MatDesc").Value & "|" & r.Cells("Rotation").Value & "|" & r.Cells("CutScrap").Value & "|" & r.Cells("Qty").Value)
                    Next
                End Sub)
            Assert.Empty(texts)
            Assert.Contains("Birch " & tag & "|ALL|False|999", listed)
            Assert.Contains("MDF " & tag & "|ALL|False|999", listed)
            ' Stored as a new material from the properties dialog is.
            Assert.Equal("0.125|False|0.00|10", Scalar("SELECT BridgeWidth + '|' + CASE WHEN UseScrap = 1 THEN 'True' ELSE 'False' END + '|' + Cost + '|' + Priority FROM Materials WHERE MatCode = @c", "@c", "B" & tag))
        Finally
            File.Delete(csv)
            Scalar("DELETE FROM Materials WHERE MatCode IN (@a, @b)", "@a", "B" & tag, "@b", "M" & tag)
        End Try
    End Sub

    <Fact>
    Public Sub ScannerMakesAJobOfLooseFilesOnItsInterval()
        Dim tag As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        ' A fresh folder for each run, so nothing left over from earlier runs gets scanned.
        Dim drop As String = "C:\Temp\Drop" & tag
        Directory.CreateDirectory(drop)
        ' A part takes a material; the scan needs one to exist.
        Scalar("INSERT INTO Materials (MatDesc, MatCode, Deleted, CutScrap, UseScrap, InventoryScrap) VALUES (@d, @c, 0, 0, 0, 0)", "@d", "Scan " & tag, "@c", "S" & tag)
        ' Counted first so that exactly one new job can be asserted.
        Dim jobsBefore As Integer = CInt(Scalar("SELECT COUNT(*) FROM JobRecord"))
        Dim afterEmptyScan As New List(Of String), afterTick As New List(Of String)
        Dim dwgDir As String = "", gcodeDir As String = "", jobName As String = "", jobGUID As String = ""
        Try
            Dim texts = InMainWindow(
                Sub(mdi, main)
                    ' The program's shared data object supplies the default drawing and G-code
                    ' folders that the scanned files should end up in.
                    Dim data As alraLio.clsData = CType(Member(Asm.GetType("SelleNex.modStartUp"), "Data"), alraLio.clsData)
                    dwgDir = data.dvSystemDefaults(0)("DefaultDWGDir").ToString
                    gcodeDir = data.dvSystemDefaults(0)("GCodeFileDir").ToString
                    ' Half-second ticks drive the scanner window step by step; the cap of 30 ticks
                    ' gives a scan about fifteen seconds to report.
                    Dim clock As New System.Windows.Forms.Timer With {.Interval = 500}
                    Dim ticks As Integer = 0
                    ' Each tick looks the scanner window up afresh, so the window must already be
                    ' open by the first tick.
                    AddHandler clock.Tick, Sub()
                                               Dim scan As Form = OpenForm("frmGCodeScan_Auto")
                                               Dim lst As ListBox = CType(Member(scan, "lstScan"), ListBox)
                                               ticks += 1
                                               ' First tick: point the scanner at the empty folder
                                               ' with a five-second interval and start it.
                                               If ticks = 1 Then
                                                   ' Started on an empty folder, every 5 seconds.
                                                   CType(Member(scan, "txtPartFolder"), TextBox).Text = drop
                                                   CType(Member(scan, "nudInterval"), NumericUpDown).Value = 5
                                                   CType(Member(scan, "btnStart"), Button).PerformClick()
                                               ElseIf ticks = 2 Then
                                                   ' Second tick, half a second after starting:
                                                   ' anything in the list now came from the empty
                                                   ' folder. Then two drawings and one G-code file
                                                   ' sharing the Door name are dropped in.
                                                   afterEmptyScan.AddRange(lst.Items.Cast(Of String))
                                                   File.WriteAllText(drop & "\Door" & tag & ".dwg", "door")
                                                   File.WriteAllText(drop & "\Shelf" & tag & ".dwg", "shelf")
                                                   File.WriteAllText(drop & "\Door" & tag & ".nc", "G0 X0 Y0")
                                               ElseIf lst.Items.Count > 0 OrElse ticks > 30 Then
                                                   afterTick.AddRange(lst.Items.Cast(Of String))
                                                   clock.Stop()
                                                   CType(Member(scan, "btnClose"), Button).PerformClick()
                                               End If
                                           End Sub
                    ' Started before the menu click, because the steps close the main window as
                    ' soon as the click returns; the ticks run while the scanner is open.
                    clock.Start()
                    CType(Member(main, "mnuTools_GCodeScanAuto"), ToolStripItem).PerformClick()
                End Sub)
            Assert.Empty(texts)
            Assert.Empty(afterEmptyScan)
            Assert.Equal(1, afterTick.Count)
            Assert.Equal(jobsBefore + 1, CInt(Scalar("SELECT COUNT(*) FROM JobRecord")))
            ' The job is found through its Door part, whose stored path now points into the
            ' default drawing folder.
            jobGUID = CStr(Scalar("SELECT JobGUID FROM PartRecord WHERE PartName = @p", "@p", dwgDir & "\Door" & tag & ".dwg"))
            jobName = CStr(Scalar("SELECT JobName FROM JobRecord WHERE JobGUID = @g", "@g", jobGUID))
            ' The single report line counts the two drawings as parts and the one G-code file.
            Assert.Contains("Job " & jobName & ": 2 part(s), 1 G-code file(s).", afterTick(0))
            Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM PartRecord WHERE JobGUID = @g AND PartMaterial <> ''", "@g", jobGUID)))
            Assert.True(File.Exists(dwgDir & "\Shelf" & tag & ".dwg"))
            Assert.True(File.Exists(gcodeDir & "\" & jobName & "\Door" & tag & ".nc"))
            ' Every dropped file has been moved out of the drop folder.
            Assert.Empty(Directory.GetFiles(drop))
        Finally
            Directory.Delete(drop, True)
            File.Delete(dwgDir & "\Door" & tag & ".dwg")
            File.Delete(dwgDir & "\Shelf" & tag & ".dwg")
            ' Guarded because jobName stays empty when the run failed before the job was found.
            If jobName <> "" Then Directory.Delete(gcodeDir & "\" & jobName, True)
            DeleteJobs({jobGUID})
            Scalar("DELETE FROM Materials WHERE MatCode = @c", "@c", "S" & tag)
        End Try
    End Sub

    <Fact>
    Public Sub ANegativeFractionIsRefusedInTheMaterialsGrid()
        Dim tag As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        ' XDim starts at 96, the value the grid must keep.
        Scalar("INSERT INTO Materials (MatDesc, MatCode, XDim, Deleted, CutScrap, UseScrap, InventoryScrap) VALUES (@d, @c, '96', 0, 0, 0, 0)", "@d", "Grid " & tag, "@c", "G" & tag)
        Dim kept As Object = Nothing
        Try
            Dim texts = InMainWindow(
                Sub(mdi, main)
                    CType(Member(mdi, "tsbMaterials"), ToolStripItem).PerformClick()
                    Dim mat As Form = mdi.MdiChildren.First(Function(f) f.GetType().Name = "frmMaterials")
                    Dim dg As DataGridView = CType(Member(mat, "dgMaterials"), DataGridView)
                    Dim row As DataGridViewRow = dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("MatDesc").Value) = "Grid " & tag)
                    ' The user types -0.4 as the X dimension and moves on to the next cell.
                    dg.CurrentCell = row.Cells("XDim")
                    dg.BeginEdit(True)
                    dg.EditingControl.Text = "-0.4"
                    dg.CurrentCell = row.Cells("YDim")
                    ' Read right after the move; the refused value must not have replaced 96.
                    kept = row.Cells("XDim").Value
                    ' Drops the still-pending edit so that closing the window does not run into it
                    ' again.
                    dg.CancelEdit()
                    mat.Close()
                End Sub)
            ' The refusal shows up as this message among the collected texts.
            Assert.Contains("X-Dimension can not be less than 0.", texts)
            Assert.Equal(96.0, CDbl(kept))
        Finally
            Scalar("DELETE FROM Materials WHERE MatCode = @c", "@c", "G" & tag)
        End Try
    End Sub

End Class
