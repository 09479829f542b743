' Behind the gate: Pack-and-Go of jobs from the main window's job list and Tools menu, and the import
' of the combined package through the Pack-and-Go wizard (029) opened from the main window's menu.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports rcNewDataLayer
Imports Xunit

''' <summary>
''' Packs jobs from the main window's job list or Tools menu and checks the packages, then unpacks a
''' combined package into a second database through the import wizard. The constructor creates two
''' tagged jobs: A with two parts and B with three. Each has its own material, part drawings,
''' knowledge drawings, a tagged variable and a dynamic variable, and the constructor notes which
''' packages already existed. ClickOnJobs drives the main window, and Contents extracts a package
''' and lists its entries. Dispose removes the jobs, materials, tagged files, new packages and
''' extracted folders; the tag t keeps each instance's names and files apart.
''' </summary>
<Collection("sql")>
Public Class PackAndGoTests
    Implements IDisposable

    ''' <summary>
    ''' Fixed install folders: the program's bin folder holding DBSettings.xml, the package output
    ''' folder and the knowledge drawing folder.
    ''' </summary>
    Private Const Bin As String = "C:\Router-SELTEVIA\Automation\bin\"
    Private Const PagDir As String = "C:\Router-SELTEVIA\Automation\PackAndGo\"
    Private Const Know As String = "C:\Router-SELTEVIA\Automation\Knowledge\"
    ''' <summary>
    ''' Six upper-case hex characters; A and B then read, for example, PGA1A2B3C and PGB1A2B3C.
    ''' </summary>
    Private ReadOnly t As String = Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
    Private ReadOnly A As String = "PGA" & t, B As String = "PGB" & t
    ''' <summary>
    ''' Maps job name to GUID; filled by MakeJob and used in package names and cleanup.
    ''' </summary>
    Private ReadOnly JobGUID As New Dictionary(Of String, String)
    Private ReadOnly Unzipped As String = "C:\Temp\PagTest" & t
    ''' <summary>
    ''' Packages already present before the fact; they are excluded so only the fact's new ones are
    ''' found or deleted.
    ''' </summary>
    Private ReadOnly PagsBefore As String()

    ''' <summary>
    ''' xUnit injects the fixture through the "sql" collection; the jobs are built through the
    ''' program's data layer, starting from its default job.
    ''' </summary>
    Public Sub New(ByVal fx As SqlFixture)
        Directory.CreateDirectory("C:\parts")
        Directory.CreateDirectory(PagDir)
        ' Recorded before any fact packs, so Except can single out the new files.
        PagsBefore = Directory.GetFiles(PagDir, "*.pag")
        Dim d As New alraLio.clsData()
        MakeJob(d, A, 2)
        MakeJob(d, B, 3)
        d.CloseConn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteJobs(JobGUID.Values)
        Exec("DELETE FROM Materials WHERE MatCode IN (@g, @h)", "M" & A, "M" & B)
        ' Only files containing the tag, and packages not in PagsBefore, are deleted; anything
        ' else in those folders stays.
        For Each f As String In Directory.GetFiles("C:\parts", "*" & t & "*").Concat(Directory.GetFiles(Know, "*" & t & "*")).Concat(Directory.GetFiles(PagDir, "*.pag").Except(PagsBefore))
            File.Delete(f)
        Next
        ' Extracted folders and the Unzipped tree are removed only if they exist, since a fact may
        ' fail before creating them.
        For Each d As String In Directory.GetDirectories(PagDir, "*" & t & "*").Concat({Unzipped}).Where(Function(f) Directory.Exists(f))
            Directory.Delete(d, True)
        Next
    End Sub

    ''' <summary>A job with its own material, parts with their drawing and knowledge drawing on disk, a tagged and a dynamic variable.</summary>
    Private Sub MakeJob(ByVal d As alraLio.clsData, ByVal name As String, ByVal nParts As Integer)
        ' The material is added to the data layer's table and saved, then its MaterialID is read
        ' back from that same table by code.
        Dim m As DataRow = d.ds.Tables("Materials").NewRow
        m("MatDesc") = "Mat " & name : m("MatCode") = "M" & name : m("Thickness") = "0.75" : m("MinDropOff") = "12" : m("XDim") = "96" : m("YDim") = "48"
        m("BridgeWidth") = "0.1" : m("Rotation") = "0" : m("Deleted") = False : m("CutScrap") = True : m("UseScrap") = True
        m("InventoryScrap") = False : m("Z0IsTop") = False : m("DisableScrap") = False : m("Cost") = "46.08" : m("Qty") = "50" : m("Priority") = "5"
        d.ds.Tables("Materials").Rows.Add(m)
        d.SaveMaterials()
        ' The filter uses the tagged code, for example MatCode = 'MPGA1A2B3C', and takes the first
        ' match.
        Dim matId As Long = CLng(d.ds.Tables("Materials").Select("MatCode = 'M" & name & "'")(0)("MaterialID"))
        Dim job As New JobRecord(d.Container_DefaultJob, True)
        job.JobGUID = Guid.NewGuid.ToString : job.JobName = name : job.FolderGUID = "" : job.JobDescription = "Job " & name
        job.CNCNameSpace1 = 1 : job.CNCNameSpace2 = 2 : job.CNCNameSpace3 = 6 : job.CNCNameSpace4 = 6 : job.CNCNameSpace5 = 6
        job.SPCNCNameSpace1 = 1 : job.SPCNCNameSpace2 = 2 : job.SPCNCNameSpace3 = 6 : job.SPCNCNameSpace4 = 6 : job.SPCNCNameSpace5 = 6
        ' A failed insert stops the constructor at once through ReturnStatus.
        Assert.True(d.Job_Function_InsertNewJobRecord(job).ReturnStatus)
        JobGUID(name) = job.JobGUID
        ' Part n gets C:\parts\<name>_<n>.dxf and knowledge drawing K<name><n>.dwg; both are
        ' written to disk with text the import fact reads back.
        For n As Integer = 1 To nParts
            Dim p As New PartRecord With {.PartGUID = Guid.NewGuid.ToString, .JobGUID = job.JobGUID, .PartName = "C:\parts\" & name & "_" & n & ".dxf",
                .PassedPartName = name & "_" & n, .PartMaterial = "Mat " & name, .MaterialID = matId, .XDim = "24", .YDim = "30", .ZDim = "0.75",
                .Qty = "1", .Description = name & " side " & n, .IgnorePanel = False, .Backside = "0", .RotatePart = False, .RotateAngle = 0,
                .StartPointLong = False, .IsAssembly = False, .NestPartRotation = "0", .PartNum = n, .FillerQty = 0, .Mirror = False, .MirrorType = "0",
                .LabelInfo1 = "", .LabelInfo2 = "", .LabelInfo3 = "", .LabelInfo4 = "", .KnowDrawPrim = "K" & name & n & ".dwg", .OpenCartControlKey = "0"}
            Assert.True(d.PartRecord_Function_InsertNewRecord(p).ReturnStatus)
            File.WriteAllText(p.PartName, "drawing " & name & n)
            File.WriteAllText(Know & CStr(p.KnowDrawPrim), "knowledge " & name & n)
            ' Only part 1 carries the tagged variable, so each job has exactly one, as the import
            ' fact expects.
            If n = 1 Then d.TagVar_Functions_InsertNewTaggedVar(New TagVar With {.PartGUId = p.PartGUID, .VarName = "EDGE" & name, .VarValue = "1", .VarFormula = ""})
        Next
        ' Changes are saved once all parts exist, and only then is the job's dynamic variable
        ' added.
        d.SaveChanges("test")
        d.DynVar_Functions_Insert_New_DynVar(New DynVar With {.JobGUID = job.JobGUID, .DynVarName = "W" & name, .VarValue = "12"})
    End Sub

    ''' <summary>Opens the main window as Sub Main does behind the gate, selects the named jobs in the job list and clicks menuItem.</summary>
    Private Shared Function ClickOnJobs(ByVal menuItem As String, ByVal ParamArray names() As String) As List(Of String)
        Return RunWithDialogs(
            Sub()
                Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                ' Shown runs inside the window's message loop; the click happens there, and
                ' closing the window ends Application.Run.
                AddHandler mdi.Shown, Sub()
                                          Dim main As Object = Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain")
                                          For Each it As ListViewItem In CType(Member(main, "lvJobs"), ListView).Items
                                              ' Every entry whose text is among the names is
                                              ' selected and all others are cleared, so the click
                                              ' acts on exactly those jobs.
                                              it.Selected = names.Contains(it.Text)
                                          Next
                                          CType(Member(main, menuItem), ToolStripMenuItem).PerformClick()
                                          mdi.Close()
                                      End Sub
                Application.Run(mdi)
            End Sub)
    End Function

    ''' <summary>The files a package holds, by their stored paths (extracted as the wizard does).</summary>
    Private Function Contents(ByVal pag As String) As String()
        ' Each package extracts into its own folder under Unzipped, named after the package.
        Dim folder As String = Unzipped & "\" & Path.GetFileNameWithoutExtension(pag)
        Dim zip As New rcZip.ZipFile(pag, False, True)
        zip.ExtractAll(folder)
        zip.Close()
        ' Paths become relative with forward slashes, so
        ' C:\Temp\PagTest1A2B3C\pag_x\parts\PGA1A2B3C_1.dxf turns into parts/PGA1A2B3C_1.dxf; the
        ' + 1 drops the separator after the folder.
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(folder.Length + 1).Replace("\", "/")).ToArray
    End Function

    Private Sub AssertHoldsOnlyItsOwnJob(ByVal files As String(), ByVal name As String, ByVal nParts As Integer)
        ' The sorted parts/ entries must equal name_1 to name_n exactly, so a part from the other
        ' job or a missing part fails the check. Text order matches numeric order here because no
        ' job has ten parts.
        Assert.Equal(Enumerable.Range(1, nParts).Select(Function(n) "parts/" & name & "_" & n & ".dxf"), files.Where(Function(f) f.StartsWith("parts/")).OrderBy(Function(f) f))
        Assert.Contains(files, Function(f) f.EndsWith("/" & name & ".xml"))
        Assert.Contains(files, Function(f) f.EndsWith("/" & name & "DynVars.xml"))
        ' The job XML, DynVars XML and startup.dwg may sit in any folder of the package.
        Assert.Contains(files, Function(f) f.EndsWith("/startup.dwg"))
    End Sub

    <Fact>
    Public Sub PackAndGoOfTwoJobsFromTheJobListMakesOnePackageHoldingEachJobsOwn()
        Dim texts = ClickOnJobs("cmnu_pag", A, B)
        Assert.Contains("Pack N Go has completed processing. Clicking OK will open the folder where your Pack N Go file is located.", texts)
        ' Single requires exactly one new combined package whose name starts with pag_.
        Dim combined As String = Directory.GetFiles(PagDir, "pag_*.pag").Except(PagsBefore).Single
        ' The combined package holds nothing but one inner package per job, each named
        ' <job>_<GUID>.pag.
        Assert.Equal({A & "_" & JobGUID(A) & ".pag", B & "_" & JobGUID(B) & ".pag"}, Contents(combined).OrderBy(Function(f) f))
        ' The inner packages came out with the combined one and are extracted again into folders
        ' of their own.
        AssertHoldsOnlyItsOwnJob(Contents(Unzipped & "\" & Path.GetFileNameWithoutExtension(combined) & "\" & A & "_" & JobGUID(A) & ".pag"), A, 2)
        AssertHoldsOnlyItsOwnJob(Contents(Unzipped & "\" & Path.GetFileNameWithoutExtension(combined) & "\" & B & "_" & JobGUID(B) & ".pag"), B, 3)
        ' The per-job package must not be left beside the combined one in the output folder.
        Assert.False(File.Exists(PagDir & A & "_" & JobGUID(A) & ".pag"))
    End Sub

    <Fact>
    Public Sub PackAndGoFromTheToolsMenuPacksTheSelectedJob()
        Dim texts = ClickOnJobs("mnuTools_PackAndGo", B)
        Assert.Contains("Pack N Go has completed processing. Clicking OK will open the folder where your Pack N Go file is located.", texts)
        ' From the Tools menu, the package is named after the job alone and sits directly in the
        ' output folder.
        AssertHoldsOnlyItsOwnJob(Contents(PagDir & B & ".pag"), B, 3)
    End Sub

    <Fact>
    Public Sub TheCombinedPackageUnpacksIntoADatabaseLackingAMaterialAndThePartFiles()
        ' The texts are not checked here; the first fact covers them.
        ClickOnJobs("cmnu_pag", A, B)
        Dim combined As String = Directory.GetFiles(PagDir, "pag_*.pag").Except(PagsBefore).Single
        ' The other machine: a database made from the install scripts that holds the first job's material only, and no drawings.
        Dim db As String = "PAG" & t
        Dim settings As String = File.ReadAllText(Bin & "DBSettings.xml")
        Using cn As New SqlConnection(SqlFixture.Master)
            cn.Open()
            ' A new database built from the install scripts, named PAG plus the tag.
            SqlFixture.CreateFromScripts(cn, db)
        End Using
        Try
            ' Both forms of the database name in DBSettings.xml are swapped, so catalog=Automation
            ' becomes, for example, catalog=PAG1A2B3C; the data layer created next then works on
            ' the new database, and Finally writes the original text back.
            File.WriteAllText(Bin & "DBSettings.xml", settings.Replace(">Automation<", ">" & db & "<").Replace("catalog=Automation", "catalog=" & db))
            Dim d As New alraLio.clsData()
            ' Only A's material exists there, with just its description, code and Deleted flag, so
            ' the import must reuse it for A and add B's.
            Dim m As DataRow = d.ds.Tables("Materials").NewRow
            m("MatDesc") = "Mat " & A : m("MatCode") = "M" & A : m("Deleted") = False
            d.ds.Tables("Materials").Rows.Add(m)
            d.SaveMaterials()
            d.CloseConn()
            ' The tagged drawings are deleted so that the files checked later can only have come
            ' from the package.
            For Each f As String In Directory.GetFiles("C:\parts", "*" & t & "*").Concat(Directory.GetFiles(Know, "*" & t & "*"))
                File.Delete(f)
            Next
            ' Pack and Go import, as a user works the wizard: Open, the package chosen in the file dialog, Unpack.
            Dim wizard As New Timer With {.Interval = 300}
            Dim opened As Boolean
            AddHandler wizard.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                            ' The opened flag makes sure the wizard is driven only
                                            ' once, although later ticks still see it open.
                                            If f.GetType.Name = "frmUnpack" AndAlso Not opened Then
                                                opened = True
                                                ' BeginInvoke lets this tick return before Open
                                                ' shows its file dialog, so later ticks can still
                                                ' run and fill in that dialog.
                                                f.BeginInvoke(New Action(Sub()
                                                                             Try
                                                                                 CType(f.Controls.Find("btnOpen", True)(0), Button).PerformClick()
                                                                                 CType(f.Controls.Find("btnUnpack", True)(0), Button).PerformClick()
                                                                             Finally
                                                                                 ' Closed afterwards unless Unpack has already
                                                                                 ' disposed it.
                                                                                 If Not f.IsDisposed Then f.Close()
                                                                             End Try
                                                                         End Sub))
                                            ElseIf f.GetType.Name = "DialogForm" Then
                                                ' The dialog form's private owner field leads to the
                                                ' file dialog, whose private name box and Open
                                                ' button are then filled and clicked as a user
                                                ' would.
                                                Dim dlg As Object = f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                                CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), ComboBox).Text = combined
                                                CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), Button).PerformClick()
                                            End If
                                        Next
                                    End Sub
            Dim texts = RunWithDialogs(Sub()
                                           ' Started inside the run so that the message loop
                                           ' running there serves the timer's ticks.
                                           wizard.Start()
                                           Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                                           AddHandler mdi.Shown, Sub()
                                                                     CType(Member(Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain"), "mnuIW_PackAndGo"), ToolStripMenuItem).PerformClick()
                                                                     mdi.Close()
                                                                 End Sub
                                           Application.Run(mdi)
                                           ' Disposed once the loop ends so that no tick fires
                                           ' after the windows are gone.
                                           wizard.Dispose()
                                       End Sub)
            ' Proves the wizard window appeared and was worked.
            Assert.True(opened)
            Assert.Empty(texts)
            Using cn As New SqlConnection(AutomationDb.Replace("catalog=Automation", "catalog=" & db))
                cn.Open()
                For Each job As String In {A, B}
                    Dim parts As String = Query(cn, "SELECT p.Description, p.PartMaterial, m.MatCode FROM PartRecord p JOIN JobRecord j ON j.JobGUID = p.JobGUID JOIN Materials m ON m.MaterialID = p.MaterialID WHERE j.JobName = @p0 ORDER BY p.PartNum", job)
                    ' For A this expects "PGA1A2B3C side 1|Mat PGA1A2B3C|MPGA1A2B3C,PGA1A2B3C side
                    ' 2|Mat PGA1A2B3C|MPGA1A2B3C", in part order, with each part joined to its own
                    ' job's material.
                    Assert.Equal(String.Join(",", Enumerable.Range(1, If(job = A, 2, 3)).Select(Function(n) job & " side " & n & "|Mat " & job & "|M" & job)), parts)
                    ' Each job's dynamic and tagged variables came across with it.
                    Assert.Equal("W" & job & "|12", Query(cn, "SELECT v.DynVarName, v.VarValue FROM DynVars v JOIN JobRecord j ON j.JobGUID = v.JobGUID WHERE j.JobName = @p0", job))
                    Assert.Equal("EDGE" & job, Query(cn, "SELECT v.VarName FROM TagVars v JOIN PartRecord p ON p.PartGUID = v.PartGUID JOIN JobRecord j ON j.JobGUID = p.JobGUID WHERE j.JobName = @p0", job))
                    ' The drawing and knowledge files are back on disk with the text MakeJob
                    ' wrote.
                    Assert.Equal("drawing " & job & "1", File.ReadAllText("C:\parts\" & job & "_1.dxf"))
                    Assert.Equal("knowledge " & job & "2", File.ReadAllText(Know & "K" & job & "2.dwg"))
                Next
                ' Exactly one row per code: A's existing material was reused rather than copied,
                ' and B's was added.
                Assert.Equal("M" & A & ",M" & B, Query(cn, "SELECT MatCode FROM Materials WHERE MatCode LIKE @p0 ORDER BY MatCode", "M%" & t))
            End Using
        Finally
            File.WriteAllText(Bin & "DBSettings.xml", settings)
            ' Pooled connections can keep the new database open; clearing them lets DROP DATABASE
            ' succeed.
            SqlConnection.ClearAllPools()
            Using cn As New SqlConnection(SqlFixture.Master)
                cn.Open()
                SqlFixture.Exec(cn, "DROP DATABASE [" & db & "]")
            End Using
        End Try
    End Sub

    ''' <summary>The rows of a query, comma-joined, each with its columns joined by |.</summary>
    Private Shared Function Query(ByVal cn As SqlConnection, ByVal sql As String, ByVal ParamArray values() As String) As String
        Dim rows As New List(Of String)
        Using cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                ' Values bind by position to @p0, @p1 and so on.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Using r As SqlDataReader = cmd.ExecuteReader()
                Do While r.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) CStr(r(i)))))
                Loop
            End Using
        End Using
        ' When there are no rows, the result is an empty string.
        Return String.Join(",", rows)
    End Function
End Class
