' Behind the gate: running jobs from the main window on jobs of three parts made in the database:
' batch jobs, a single part, Cancel, and the buttons that start AutoCAD; a single part of a job made with New Job.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Drives the program's main window through RunMain to run jobs as a user would, then asserts on
''' the collected dialog texts, the database and the files left on disk. AddJob puts a job with
''' three parts on a material of its own into the database. SelectItems and Choose work the job list
''' and its context menu, and Shown captures what the list shows. RunEngine shows the job run engine
''' and plays the nesting side through the queue folders, while AcadProcesses finds AutoCAD
''' processes by reading /proc. Each created job's GUID goes into mJobs, and Dispose uses it
''' together with the name tag to remove everything a test made.
''' </summary>
<Collection("sql")>
Public Class RunJobTests
    Implements IDisposable
    ''' <summary>
    ''' Base of the Automation and Queues folders; paths are built by plain concatenation, so it
    ''' must keep its trailing backslash.
    ''' </summary>
    Private Const Root As String = "C:\Router-SELTEVIA\"
    ''' <summary>
    ''' Tests that run a job up to the lock expect this text as the only one collected.
    ''' </summary>
    Private Const LockMessage As String = "A Router-SELTEVIA Hardware Lock was not found on this computer."
    ''' <summary>
    ''' Six upper-case hex characters appended to every job, material and batch name a test makes
    ''' (e.g. "BA" plus "3F9A1C" gives "BA3F9A1C"), so that Dispose can find its leftovers by that
    ''' suffix.
    ''' </summary>
    Private ReadOnly mTag As String = Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    ''' <summary>
    ''' xUnit makes a new instance for each test, so this holds only the current test's jobs, which
    ''' Dispose deletes.
    ''' </summary>
    Private ReadOnly mJobs As New List(Of String)

    ''' <summary>
    ''' Taking the collection fixture is what ties this class to it; nothing else is done with it.
    ''' </summary>
    Public Sub New(ByVal fx As SqlFixture)
    End Sub

    ''' <summary>
    ''' Builds a batch of two jobs and saves it in one session, then in a fresh main window opens,
    ''' loads and prunes it, and runs what is left until the lock stops it.
    ''' </summary>
    <Fact>
    Public Sub ABatchIsSavedLoadedInALaterSessionPrunedAndRunUpToTheLock()
        Dim jobA As String = AddJob("BA" & mTag), jobB As String = AddJob("BB" & mTag)
        Dim built As String = "", loaded As String = "", pruned As String = "", offered As String = ""
        Dim texts = RunMain(Sub(main)
                                SelectItems(main, "BA" & mTag, "BB" & mTag)
                                Choose(main, "cmnu_AddToBatchJob")
                                Choose(main, "cmnu_GoToBatchJobFolder")
                                ' The first item of a folder listing is "..", so the expected text
                                ' is the path, a colon, then "..," and the two job names.
                                built = Shown(main)
                                ' Registered before the click, because the menu item opens the
                                ' dialog modally and Choose does not return until it closes; the
                                ' timer then finds the dialog from inside that loop.
                                AnswerDialog("frmBatchSave", Sub(f)
                                                             f.Controls.Find("txtBatchedJobName", True)(0).Text = "Night" & mTag
                                                             CType(f.Controls.Find("btnSave", True)(0), Button).PerformClick()
                                                         End Sub)
                                Choose(main, "cmnu_BatchJobOptions_Save")
                            End Sub)
        ' The program restarted: a new main window on a new data layer.
        texts.AddRange(RunMain(Sub(main)
                                   Choose(main, "cmnu_GoToBatchJobFolder")
                                   AnswerDialog("frmBatchOpen", Sub(f)
                                                                Dim lv As ListView = CType(f.Controls.Find("lvBatchedJobs", True)(0), ListView)
                                                                ' Other batches may already be saved, so the test
                                                                ' only checks that its own batch is among those
                                                                ' offered.
                                                                offered = String.Join(",", lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                                For Each i As ListViewItem In lv.Items
                                                                    ' Every item's Selected flag is set, so exactly one
                                                                    ' batch ends up selected whatever the dialog
                                                                    ' preselects.
                                                                    i.Selected = (i.Text = "Night" & mTag)
                                                                Next
                                                                CType(f.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                                            End Sub)
                                   Choose(main, "cmnu_BatchJobOptions_Load")
                                   loaded = Shown(main)
                                   SelectItems(main, "BA" & mTag)
                                   Choose(main, "cmnu_BatchJobOptions_Remove")
                                   ' After removal only BB remains shown, with the ".." entry
                                   ' still first.
                                   pruned = Shown(main)
                                   SelectItems(main, "BB" & mTag)
                                   ' Runs the batch with BB selected; the run stops at the lock,
                                   ' whose message is the only expected dialog text.
                                   Choose(main, "cmnu_BatchJobOptions_Run")
                               End Sub))
        ' Texts from both sessions combined: saving, opening, loading and removing show no dialog
        ' at all.
        Assert.Equal({LockMessage}, texts)
        Assert.Equal("\Job Library\BatchJobs:..,BA" & mTag & ",BB" & mTag, built)
        Assert.Contains("Night" & mTag, offered.Split(","c))
        Assert.Equal(built, loaded)
        Assert.Equal("\Job Library\BatchJobs:..,BB" & mTag, pruned)
        ' Remove changed only the shown list: the saved batch still holds both jobs, ordered by
        ' BatchID.
        Assert.Equal({jobA, jobB}, Query("SELECT l.JobGUID FROM BatchList l JOIN BatchedJobs b ON b.BatchGUID = l.BatchGUID WHERE b.BatchName = @g ORDER BY l.BatchID", "Night" & mTag))
    End Sub

    <Fact>
    Public Sub CutSinglePartRunsThatPartAlone()
        Dim job As String = AddJob("SP" & mTag)
        Dim prn As New List(Of String), part As String = ""
        Dim texts = RunMain(Sub(main)
                                SelectItems(main, "SP" & mTag)
                                Dim dg As DataGridView = CType(Member(main, "dgParts"), DataGridView)
                                ' Rows are zero-based, so row 1 is the job's second part, the one
                                ' named with "_2".
                                dg.CurrentCell = dg.Rows(1).Cells("PartName")
                                ' The GUID from the same row is handed to the engine, matching the
                                ' part the menu acted on.
                                part = CStr(dg.Rows(1).Cells("PartGUID").Value)
                                Dim menu As ContextMenuStrip = CType(Member(main, "cmnuDgParts"), ContextMenuStrip)
                                ' The menu is shown on the grid first, as a right-click would,
                                ' before its item is clicked and the menu closed.
                                menu.Show(dg, New Point(10, 10))
                                CType(Member(main, "cmnuDgParts_CutSinglePart"), ToolStripItem).PerformClick()
                                menu.Close()
                                ' Behind the gate: the engine as SubmitJobToProcessor sets it for one part.
                                Dim eng As New SelleNex.frmLSPEngine With {.bIsTouchAndCut = True, .sPartGUID = part, .sJobGUID = job}
                                ' With no cancel button the engine runs until its OK button is
                                ' enabled or a minute passes.
                                RunEngine(eng, prn, Nothing)
                            End Sub)
        Assert.Equal({LockMessage}, texts)
        ' Only the chosen part reaches the PRN, not the other two of the job.
        Assert.Equal({"C:\parts\SP" & mTag & "_2.dxf"}, prn)
        ' The code folder is named job, underscore, part: "SP3F9A1C_SP3F9A1C_2" for tag 3F9A1C.
        Dim folder As String = Root & "Automation\GCode\SP" & mTag & "_SP" & mTag & "_2"
        Assert.True(File.Exists(folder & "\SP" & mTag & ".nc"), folder)
    End Sub

    ' New Job, its material, Add Part and Cut Single Part as a new user does: the job names its part from the
    ' job defaults, so the part's code goes into GCode\<job>_<part>.
    <Fact>
    Public Sub ANewJobNamesItsPartsSoCutSinglePartCodesIntoJobUnderscorePart()
        ' Inserted straight into the table with the tagged code, so Dispose's LIKE match on the
        ' tag removes it.
        Exec("INSERT INTO Materials (MatDesc, MatCode, Thickness, MinDropOff, XDim, YDim, BridgeWidth, Rotation, Attribute1, Cost, Qty, Priority, Deleted, CutScrap, UseScrap, InventoryScrap, Z0IsTop, DisableScrap) " &
             "VALUES (@g, @h, '0.75', '12', '96', '48', '0.1', '0', '', '0', '1', '5', 0, 0, 0, 0, 0, 0)", "MDF NJ" & mTag, "NJ" & mTag)
        Directory.CreateDirectory("C:\parts")
        File.WriteAllText("C:\parts\Shelf" & mTag & ".dxf", "x")
        ' The user's stored part path is kept here and restored in Finally, so the test points the
        ' file dialog at C:\parts without changing it for good.
        Dim oldPath As String = GetSetting("Mac2Code", "Paths", "LastSelectedPartPath", "")
        SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", "C:\parts")
        Dim job As String = "", prn As New List(Of String)
        Try
            Dim texts = RunMain(Sub(main)
                                    CType(Member(main, "tsbNewJob"), ToolStripItem).PerformClick()
                                    ' New Job leaves the new job selected; its text is the
                                    ' generated job name and its fourth column its GUID.
                                    Dim it As ListViewItem = CType(Member(main, "lvJobs"), ListView).SelectedItems(0)
                                    job = it.Text
                                    mJobs.Add(it.SubItems(3).Text)
                                    Dim cbo As ComboBox = CType(Member(main, "cboMaterials"), ComboBox)
                                    cbo.SelectedItem = "MDF NJ" & mTag
                                    ' Setting SelectedItem raises no DropDownClosed; invoking the
                                    ' protected OnDropDownClosed raises it, so the program's
                                    ' handler for a closed drop-down runs as if the user had
                                    ' picked the material.
                                    GetType(ComboBox).GetMethod("OnDropDownClosed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cbo, {EventArgs.Empty})
                                    ' Registered before Add Parts because that click waits modally
                                    ' on the file dialog.
                                    AnswerDialog("frmFileOpen", Sub(f)
                                                                    CType(f.Controls.Find("lvLocalDrawings", True)(0), ListView).Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Shelf" & mTag & ".dxf").Selected = True
                                                                    CType(f.Controls.Find("btnSelectPart", True)(0), Button).PerformClick()
                                                                End Sub)
                                    CType(Member(main, "tsbAddParts"), ToolStripItem).PerformClick()
                                    Dim dg As DataGridView = CType(Member(main, "dgParts"), DataGridView)
                                    ' The job has a single part, at row 0.
                                    dg.CurrentCell = dg.Rows(0).Cells("PartName")
                                    Dim menu As ContextMenuStrip = CType(Member(main, "cmnuDgParts"), ContextMenuStrip)
                                    menu.Show(dg, New Point(10, 10))
                                    CType(Member(main, "cmnuDgParts_CutSinglePart"), ToolStripItem).PerformClick()
                                    menu.Close()
                                    ' This test adds one job only, so mJobs(0) is the new job's
                                    ' GUID.
                                    Dim eng As New SelleNex.frmLSPEngine With {.bIsTouchAndCut = True, .sPartGUID = CStr(dg.Rows(0).Cells("PartGUID").Value), .sJobGUID = mJobs(0)}
                                    RunEngine(eng, prn, Nothing)
                                End Sub)
            ' A new job names no post or DOIT file.
            Assert.Equal({"Specified Post Processor Does Not Exist.  Setting Primary Post Processor to blank.", "Specified DOIT File does not exist.", LockMessage}, texts)
        Finally
            ' Restored even when the run fails, so later sessions see the user's old part path.
            SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", oldPath)
            File.Delete("C:\parts\Shelf" & mTag & ".dxf")
        End Try
        Assert.Equal({"C:\parts\Shelf" & mTag & ".dxf"}, prn)
        ' The job's name came from the list item, and the part name is the file name without its
        ' extension.
        Dim folder As String = Root & "Automation\GCode\" & job & "_Shelf" & mTag
        Assert.True(File.Exists(folder & "\" & job & ".nc"), folder)
    End Sub

    <Fact>
    Public Sub CancelStopsAnAutomatedRun()
        ' A job of three parts, of which none is cut, since the run is cancelled.
        Dim job As String = AddJob("CA" & mTag)
        Dim cancelled As Boolean
        Dim texts = RunMain(Sub(main)
                                SelectItems(main, "CA" & mTag)
                                ' Behind the gate: the engine as SubmitJobToProcessor(, True) sets it; the user cancels once it shows.
                                Dim eng As New SelleNex.frmLSPEngine With {.bAutomated = True, .sJobGUID = job}
                                ' RunEngine clicks Cancel one second after the engine shows; its
                                ' result is what Showme returned.
                                cancelled = RunEngine(eng, New List(Of String), CType(eng.Controls.Find("btnCancel", True)(0), Button))
                            End Sub)
        Assert.True(texts.Count = 0, String.Join(" ##### ", texts))
        Assert.True(cancelled)
        ' Nothing of the finish was done: no code folder, the program still in the out queue.
        Assert.False(Directory.Exists(Root & "Automation\GCode\CA" & mTag))
        ' The NC program the test's timer wrote once the PRN appeared stays in the out queue.
        Assert.True(File.Exists(Root & "Queues\Out\CA" & mTag & ".nc"))
    End Sub

    <Fact>
    Public Sub TheCadButtonsStartTheAutoCADBothProgramsFind()
        Dim folder As String = Root & "Automation", drawing As String = folder & "\Door" & mTag & ".dwg"
        ' Files the Touch and Cut dialog picks by name; they are deleted in Finally.
        Dim knowledge As String = Root & "Automation\Knowledge\TnC" & mTag & ".dwg", doit As String = Root & "Automation\DOIT\TnC" & mTag & ".doit"
        For Each f As String In {drawing, knowledge, doit}
            File.WriteAllText(f, "x")
        Next
        Dim started As New List(Of String)
        ' AutoCAD processes already running are recorded so that only new ones are counted and
        ' killed.
        Dim before As List(Of Integer) = AcadProcesses().Keys.ToList
        Try
            Dim texts = RunMain(Sub(main)
                                    ' The CAD buttons are read from the MDI form itself, not from
                                    ' the object handed to the steps.
                                    Dim mdi As Object = Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain")
                                    CType(Member(mdi, "tsbCAD"), ToolStripItem).PerformClick()
                                    ' Touch and Cut: the drawing picked, then the knowledge drawing and DOIT file of the settings.
                                    AnswerDialog("frmFileOpen", Sub(f)
                                                                ' Typing a folder into the drive box does not list
                                                                ' it; calling LoaddgLocalDrawings fills the list
                                                                ' from that folder.
                                                                CType(Member(f, "cboLocalDrives"), ToolStripComboBox).Text = folder
                                                                f.GetType().GetMethod("LoaddgLocalDrawings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
                                                                CType(f.Controls.Find("lvLocalDrawings", True)(0), ListView).Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Door" & mTag & ".dwg").Selected = True
                                                                CType(f.Controls.Find("btnSelectPart", True)(0), Button).PerformClick()
                                                            End Sub)
                                    AnswerDialog("frmTouchAndCut", Sub(f)
                                                                   f.Controls.Find("cboKnowledgeDrawings", True)(0).Text = "TnC" & mTag & ".dwg"
                                                                   f.Controls.Find("cboDOITFiles", True)(0).Text = "TnC" & mTag & ".doit"
                                                                   CType(f.Controls.Find("btnTouchAndCut", True)(0), Button).PerformClick()
                                                               End Sub)
                                    ' Touch and Cut opens the drawing dialog, then its own; both
                                    ' answers are already waiting.
                                    CType(Member(mdi, "tsbTouchAndCut"), ToolStripItem).PerformClick()
                                End Sub)
            Assert.True(texts.Count = 0, String.Join(" ##### ", texts))
            ' The release the main window found is the one the command-line runner (001) reads and knows (5 to 7).
            Assert.Contains(GetSetting("Mac2Code", "ACADVersion", "CurVer", ""), {"5", "6", "7"})
            Dim t0 As Date = Now
            Do
                ' Polls up to ten seconds for two new processes, keeping the arguments after the
                ' second and sorting them by length, so "/nologo" comes before the drawing's
                ' entry.
                started = AcadProcesses().Where(Function(p) Not before.Contains(p.Key)).Select(Function(p) String.Join("|", p.Value.Skip(2))).OrderBy(Function(s) s.Length).ToList
                If started.Count >= 2 Or Now > t0.AddSeconds(10) Then Exit Do
                Threading.Thread.Sleep(200)
            Loop
            ' One AutoCAD on no drawing, one on the drawing handed over as one argument.
            Assert.Equal({"/nologo", drawing & "|/nologo"}, started)
        Finally
            ' Kills only processes that were not running before the test, and does so even when an
            ' assertion failed.
            For Each p As Integer In AcadProcesses().Keys.Where(Function(k) Not before.Contains(k))
                Process.GetProcessById(p).Kill()
            Next
            For Each f As String In {drawing, knowledge, doit}
                File.Delete(f)
            Next
        End Try
    End Sub

    ' The job run engine shown as the program shows it, with the AutoCAD stand-in and the job status plug-in the
    ' registry names, its LISP engine replaced by a script that reports one cut and quits. As the nesting in
    ' AutoCAD would, the test puts an NC program into the out queue once the job's PRN reaches the in queue
    ' (whose part lines go into prn). Closes the engine once it has finished, or clicks cancel once shown.
    Private Shared Function RunEngine(ByVal eng As SelleNex.frmLSPEngine, ByVal prn As List(Of String), ByVal cancel As Button) As Boolean
        ' The engine and this test's timer both read and write these queue folders, so they must
        ' exist first.
        For Each q As String In {"In", "Out", "Static"}
            Directory.CreateDirectory(Root & "Queues\" & q)
        Next
        ' Overwritten on each run, so every engine run uses the same one-cut script.
        File.WriteAllText(Root & "Automation\startup.lsp", "(setvar ""MODEMACRO"" ""Cutting part 1"")" & vbLf & "(setvar ""HYPERLINKBASE"" ""Quit"")" & vbLf)
        ' A Windows Forms timer ticks on this UI thread while Showme's loop runs; t0 is reset when
        ' the engine shows.
        Dim t As New Timer With {.Interval = 300}, t0 As Date = Now
        AddHandler t.Tick, Sub()
                               ' The engine's job name field is the file name used in both queues.
                               Dim name As String = eng.Controls.Find("txtJobName", True)(0).Text
                               ' The prn.Count check makes the PRN read and the NC written once;
                               ' in the cancel test the list is discarded.
                               If prn.Count = 0 AndAlso File.Exists(Root & "Queues\In\" & name & ".prn") Then
                                   ' Keeps only part lines and the text before their first space:
                                   ' "C:\parts\X_2.dxf 1" yields "C:\parts\X_2.dxf".
                                   prn.AddRange(File.ReadAllLines(Root & "Queues\In\" & name & ".prn").Where(Function(l) l.StartsWith("C:\parts\")).Select(Function(l) l.Split(" "c)(0)))
                                   File.WriteAllText(Root & "Queues\Out\" & name & ".nc", "G0 X10 Y10" & vbCrLf)
                               End If
                               ' Clicks on every tick after the first second, until the engine
                               ' closes.
                               If cancel IsNot Nothing AndAlso Now > t0.AddSeconds(1) Then cancel.PerformClick()
                               ' An enabled OK button marks a finished run; after a minute the
                               ' engine is closed anyway so the test cannot hang.
                               If eng.Controls.Find("btnOk", True)(0).Enabled Or Now > t0.AddSeconds(60) Then eng.Close()
                           End Sub
        AddHandler eng.Shown, Sub()
                                  t0 = Now
                                  t.Start()
                              End Sub
        RunEngine = eng.Showme()
        t.Dispose()
        eng.Dispose()
        ' The AutoCAD of the run quits once its script has run.
        Dim tEnd As Date = Now.AddSeconds(20)
        ' Waits up to twenty seconds for job.txt to go and for no AutoCAD process of this user to
        ' remain, pumping messages so this UI thread keeps running.
        Do While (File.Exists(Root & "Automation\job.txt") Or AcadProcesses().Count > 0) And Now < tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(200)
        Loop
    End Function

    ' The AutoCAD (stand-in) processes of this user (home folder): their ids and arguments.
    Private Shared Function AcadProcesses() As Dictionary(Of Integer, String())
        Dim found As New Dictionary(Of Integer, String())
        For Each d As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            ' Only numeric directory names under /proc are processes.
            If Not Integer.TryParse(Path.GetFileName(d), pid) Then Continue For
            Try
                Dim args() As String, env As String
                Using r As New StreamReader(d & "/cmdline")
                    ' Arguments are NUL-separated and end with a NUL, which is trimmed so no empty
                    ' last argument remains.
                    args = r.ReadToEnd().TrimEnd(ChrW(0)).Split(ChrW(0))
                End Using
                Using r As New StreamReader(d & "/environ")
                    env = r.ReadToEnd()
                End Using
                ' Counts a process when its second argument ends in acad.exe and its environment
                ' holds this user's exact HOME entry; the added leading NUL lets the first entry
                ' match too.
                If args.Length > 1 AndAlso args(1).EndsWith("acad.exe") AndAlso (ChrW(0) & env).Contains(ChrW(0) & "HOME=" & Environment.GetEnvironmentVariable("HOME") & ChrW(0)) Then found(pid) = args
            Catch ex As Exception
            End Try
        Next
        Return found
    End Function

    Private Shared Sub SelectItems(ByVal main As Object, ByVal ParamArray names() As String)
        For Each it As ListViewItem In CType(Member(main, "lvJobs"), ListView).Items
            ' Every item's Selected flag is set, so anything selected before is cleared.
            it.Selected = names.Contains(it.Text)
        Next
    End Sub

    ' Opens the job list's context menu on the selection and chooses the item.
    Private Shared Sub Choose(ByVal main As Object, ByVal item As String)
        Dim menu As ContextMenuStrip = CType(Member(main, "ContextMenuStrip1"), ContextMenuStrip)
        menu.Show(CType(Member(main, "lvJobs"), Control), New Point(10, 10))
        Dim mi As ToolStripItem = CType(Member(main, item), ToolStripItem)
        ' A disabled item's PerformClick does nothing, so without this check the test would go on
        ' silently.
        Assert.True(mi.Enabled, item & " is disabled")
        mi.PerformClick()
        menu.Close()
    End Sub

    ' The folder path shown and its list.
    Private Shared Function Shown(ByVal main As Object) As String
        ' For example "\Job Library\BatchJobs:..,BA1,BB1": the path label, a colon, then the shown
        ' names joined by commas.
        Return CType(Member(main, "tslJob"), ToolStripItem).Text & ":" & String.Join(",", CType(Member(main, "lvJobs"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Function

    ' A job of the library's top level made from the default job, with three parts on a material of its own.
    Private Function AddJob(ByVal name As String) As String
        Dim d As New alraLio.clsData()
        Dim m As DataRow = d.ds.Tables("Materials").NewRow
        m("MatDesc") = "MDF " & name : m("MatCode") = name : m("Thickness") = "0.75" : m("MinDropOff") = "12" : m("XDim") = "96" : m("YDim") = "48"
        m("BridgeWidth") = "0.1" : m("Rotation") = "0" : m("Attribute1") = "" : m("Cost") = "0" : m("Qty") = "1" : m("Priority") = "5"
        For Each c As String In {"Deleted", "CutScrap", "UseScrap", "InventoryScrap", "Z0IsTop", "DisableScrap"}
            m(c) = False
        Next
        d.ds.Tables("Materials").Rows.Add(m)
        ' The MaterialID is assigned on saving, so it is read back from the row found by its code.
        d.SaveMaterials()
        Dim matId As Long = CLng(d.ds.Tables("Materials").Select("MatCode = '" & name & "'")(0)("MaterialID"))
        ' A post and DOIT file that exist, as the job's settings tab expects.
        File.WriteAllText(d.dvSystemDefaults(0)("RcimLoc") & "\ncpost\RJ.pst", "")
        File.WriteAllText(d.dvSystemDefaults(0)("DOITFileDir") & "\RJ.doit", "")
        ' Built from the default job; an empty FolderGUID puts the job at the library's top level.
        Dim job As New rcNewDataLayer.JobRecord(d.Container_DefaultJob, True) With {.JobGUID = Guid.NewGuid.ToString, .JobName = name, .FolderGUID = "", .DefaultMaterial = CStr(matId),
            .PrimaryPost = "RJ.pst", .SecondaryPost = "RJ.pst", .DOITFile = "RJ.doit"}
        Assert.True(d.Job_Function_InsertNewJobRecord(job).ReturnStatus)
        mJobs.Add(job.JobGUID)
        ' Parts are numbered 1 to 3, named "C:\parts\<name>_<n>.dxf", so grid row 1 is the "_2"
        ' part.
        For n As Integer = 1 To 3
            Dim p As New rcNewDataLayer.PartRecord With {.PartGUID = Guid.NewGuid.ToString, .JobGUID = job.JobGUID, .PartName = "C:\parts\" & name & "_" & n & ".dxf",
                .PassedPartName = name & "_" & n, .PartMaterial = "MDF " & name, .MaterialID = matId, .XDim = "24", .YDim = "30", .ZDim = "0.75", .Qty = "1",
                .IgnorePanel = False, .Backside = "0", .RotatePart = False, .RotateAngle = 0, .StartPointLong = False, .IsAssembly = False, .NestPartRotation = "0",
                .PartNum = n, .FillerQty = 0, .Mirror = False, .MirrorType = "0", .OpenCartControlKey = "0", .ShapeDone = False,
                .UseSecKnow = False, .UseSecPost = False, .UseSecDOIT = False, .InheritJobKnw = True, .InheritLabelData = True, .InheritPrimDOIT = True,
                .InheritPrimKnow = True, .InheritPrimPost = True, .InheritSecDOIT = True, .InheritSecKnow = True, .InheritSecPost = True}
            Assert.True(d.PartRecord_Function_InsertNewRecord(p).ReturnStatus)
        Next
        d.CloseConn()
        Return job.JobGUID
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each g As String In mJobs
            ' BatchedJobs goes first because its subquery reads the BatchList rows deleted next.
            Exec("DELETE FROM BatchedJobs WHERE BatchGUID IN (SELECT BatchGUID FROM BatchList WHERE JobGUID = @g)", g)
            Exec("DELETE FROM BatchList WHERE JobGUID = @g", g)
        Next
        DeleteJobs(mJobs)
        ' Removes every material whose code ends with this test's tag.
        Exec("DELETE FROM Materials WHERE MatCode LIKE @g", "%" & mTag)
        For Each d As String In Directory.GetDirectories(Root & "Automation\GCode").Where(Function(x) x.Contains(mTag))
            Directory.Delete(d, True)
        Next
        ' Empties the whole out queue, including programs left by other runs.
        For Each f As String In Directory.GetFiles(Root & "Queues\Out")
            File.Delete(f)
        Next
    End Sub
End Class
