' The finish step of a job run (frmLSPEngine.FinishJob) on the files the nesting host leaves in the
' out queue, and what it calls: OrganizeCodeFolderFiles and clsPostProcessing.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports SelleNex
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' This is the same "sql" collection as SystemSettingsTests, and together with the assembly setting
''' that turns off parallel runs, no two of these tests touch the database or disk at once.
''' </summary>
<Collection("sql")>
Public Class EngineTests
    Implements IDisposable
    ''' <summary>
    ''' With public and non-public instance members both included, SetField and Run can reach any
    ''' field or method of frmLSPEngine.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    ''' <summary>
    ''' The process id in the root path keeps two test processes on one machine from sharing
    ''' folders.
    ''' </summary>
    Private ReadOnly mRoot As String = "C:\Temp\SelleNexEngine" & Process.GetCurrentProcess().Id

    ' The program's module (Friend) holds the data layer and the utilities its code uses.
    Private Shared ReadOnly StartUp As Type = GetType(frmLSPEngine).Assembly.GetType("SelleNex.modStartUp")
    ''' <summary>
    ''' This property reads and replaces the start-up module's shared Data field by reflection,
    ''' which is the data layer the program code under test reads.
    ''' </summary>
    Private Shared Property Data As alraLio.clsData
        Get
            Return CType(StartUp.GetField("Data").GetValue(Nothing), alraLio.clsData)
        End Get
        Set(ByVal value As alraLio.clsData)
            StartUp.GetField("Data").SetValue(Nothing, value)
        End Set
    End Property

    ''' <summary>
    ''' xUnit creates a new instance for each test, so before every test this clears the root,
    ''' creates Out, installs fresh utilities and data, and points the default folders at the root.
    ''' </summary>
    Public Sub New(ByVal fx As SqlFixture)
        If Directory.Exists(mRoot) Then Directory.Delete(mRoot, True)
        Directory.CreateDirectory(mRoot & "\Out")
        StartUp.GetField("Utilities").SetValue(Nothing, New rcMiscFunctions.clsUtility)
        Data = New alraLio.clsData()
        ' The first system-defaults row is the one this code redirects, so the program writes
        ' under mRoot.
        With Data.dvSystemDefaults(0)
            .Item("GCodeFileDir") = mRoot & "\GCode"
            .Item("DefaultOutQueue") = mRoot & "\Out"
            .Item("ZALNENIXPath") = mRoot & "\Zalnenix"
            .Item("RcimLoc") = mRoot
            .Item("AutoPrintLimitCheckRpt") = False
        End With
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose runs after each test and removes everything under mRoot.
        If Directory.Exists(mRoot) Then Directory.Delete(mRoot, True)
    End Sub

    ' A job of the library (in memory), the current row of dvJobRecords.
    Private Function NewJob(ByVal name As String) As String
        ' AddJob returns fields separated by "|", and the second field is the new job's GUID.
        Dim guid As String = Data.AddJob("", False).Split("|"c)(1)
        ' With this filter in place, dvJobRecords(0) is the new job, and the tests then edit it
        ' through index 0.
        Data.dvJobRecords.RowFilter = "JobGUID = '" & guid & "'"
        Data.dvJobRecords(0)("JobName") = name
        Return guid
    End Function

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        GetType(frmLSPEngine).GetField(name, Flags).SetValue(o, value)
    End Sub

    Private Shared Sub Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object)
        ' An exception inside the invoked method comes back wrapped in a
        ' TargetInvocationException.
        GetType(frmLSPEngine).GetMethod(name, Flags).Invoke(o, args)
    End Sub

    ' Runs body on a UI thread; closes the dialogs it opens, collecting the limits rows shown and
    ' any message or error report.
    Private Shared Function RunUi(ByVal body As Action, ByVal limitRows As List(Of String)) As List(Of String)
        Dim texts As New List(Of String)
        Dim failure As Exception = Nothing
        ' The body runs on its own thread without Application.Run, so the timer created there
        ' ticks only while a modal dialog or ShowDialog started by the body pumps that thread's
        ' messages.
        Dim th As New Thread(Sub()
                                 Dim t As New System.Windows.Forms.Timer With {.Interval = 300}
                                 AddHandler t.Tick, Sub()
                                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                            ' Each limits row is recorded as "file|axis|value",
                                                            ' for example "sheet2.nc|X|150".
                                                            If TypeOf f Is frmLimitsCheckResults Then
                                                                For Each r As DataGridViewRow In CType(f.Controls.Find("dgLimits", True)(0), DataGridView).Rows
                                                                    limitRows.Add(r.Cells("CodeFile").Value & "|" & r.Cells("Axis").Value & "|" & r.Cells("EffectiveValue").Value)
                                                                Next
                                                                f.Close()
                                                            ElseIf f.GetType().Name = "frmError" Then
                                                                texts.Add(f.Controls.Find("lblFullErrorMessage", True)(0).Text)
                                                                f.Close()
                                                            ElseIf f.GetType().Name = "MessageBoxForm" Then
                                                                texts.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                                                                f.Close()
                                                            End If
                                                        Next
                                                    End Sub
                                 t.Start()
                                 Try
                                     body()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                                 t.Dispose()
                             End Sub)
        ' Windows Forms needs a single-threaded apartment for its dialogs.
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        ' If the run takes longer than two minutes (120000 ms), the test fails instead of hanging.
        Assert.True(th.Join(120000), "the run did not finish")
        If failure IsNot Nothing Then Throw New Exception("run failed", failure)
        Return texts
    End Function

    <Fact>
    Public Sub FinishJobScansTheProgramsMovesThemAndLogsTheRun()
        Dim job As String = NewJob("EngJob")
        ' The job's primary post matches the machine row's PostName, which links this job to the
        ' limits settings of that machine.
        Data.dvJobRecords(0)("PrimaryPost") = "ENGPOST"
        Dim m As DataRow = Data.dvMachines.Table.NewRow
        m("MachineGUID") = Guid.NewGuid.ToString : m("MachineName") = "Router" : m("PostName") = "ENGPOST" : m("LimitsChecking") = True
        ' Only X is checked, with limits 0 to 100; Y and Z are switched off with XEnable-style
        ' values of 0.
        m("XEnable") = 3 : m("XLower") = 0 : m("XUpper") = 100
        m("YEnable") = 0 : m("YLower") = 0 : m("YUpper") = 0 : m("ZEnable") = 0 : m("ZLower") = 0 : m("ZUpper") = 0
        Data.dvMachines.Table.Rows.Add(m)
        ' What the nesting host leaves: two programs and the schedule naming them.
        File.WriteAllText(mRoot & "\Out\schedule_file.sch", "1,sheet1.nc,MDF,1,96,48" & vbCrLf & "2,sheet2.nc,MDF,1,96,48" & vbCrLf)
        ' sheet1 moves no farther than X90, inside the range; sheet2 reaches X150, past the upper
        ' limit of 100.
        File.WriteAllText(mRoot & "\Out\sheet1.nc", "G0 X10 Y10" & vbCrLf & "G1 X90 Y20" & vbCrLf)
        File.WriteAllText(mRoot & "\Out\sheet2.nc", "G0 X10 Y10" & vbCrLf & "G1 X150 Y20" & vbCrLf)

        Dim shown As New List(Of String)
        Dim texts = RunUi(Sub()
                              Using f As New frmLSPEngine
                                  SetField(f, "sFolderJobName", "EngJob")
                                  SetField(f, "sJobName", "EngJob")
                                  SetField(f, "sJobGUID", job)
                                  SetField(f, "sActivePost", "ENGPOST")
                                  SetField(f, "PostProcess", New clsPostProcessing)
                                  ' FinishJob gets the job GUID after the fields it reads have
                                  ' been set above.
                                  Run(f, "FinishJob", job)
                              End Using
                          End Sub, shown)

        Assert.Empty(texts)
        ' Only sheet2 breaks a limit (150 > 100), so the limits window shows a single row.
        Assert.Equal({"sheet2.nc|X|150"}, shown)
        Dim jobFolder As String = mRoot & "\GCode\EngJob"
        Assert.True(File.Exists(jobFolder & "\sheet1.nc"))
        Assert.True(File.Exists(jobFolder & "\schedule_file.sch"))
        ' The failing program ends up in the Failed_GCodeScan subfolder and not at the top of the
        ' job folder.
        Assert.True(File.Exists(jobFolder & "\Failed_GCodeScan\sheet2.nc"))
        Assert.False(File.Exists(jobFolder & "\sheet2.nc"))
        ' Every file the host left in Out, the schedule included, has been moved away.
        Assert.Empty(Directory.GetFiles(mRoot & "\Out"))
        Dim log = Data.ds.Tables("LogEntries").Select("JobGUID = '" & job & "'")
        Assert.Contains(log, Function(r) r("LogText").ToString.StartsWith("Job EngJob Completed Successfully."))
    End Sub

    ' Labels but no saved AutoNest parts and tasks, so the job folder has no AnestTasks folder;
    ' the label file ends with an empty line.
    <Fact>
    Public Sub AJobWithLabelsButNoSavedAnestFilesFinishesWithItsLabelArchive()
        Dim job As String = NewJob("LblJobArc")
        ' No AutoNest parts are saved and no reports are printed, and labels are not put in a
        ' subfolder.
        Data.dvJobRecords(0)("SaveAnestParts") = False : Data.dvJobRecords(0)("PrintJobReports") = False
        Data.dvSystemDefaults(0)("SubfolderLabels") = False
        File.WriteAllText(mRoot & "\Out\label.txt", "1,DOOR1,,,,MATERIAL# Oak" & vbCrLf & vbCrLf)
        Directory.CreateDirectory("C:\JalreMex\Automation\bin")
        File.WriteAllText("C:\JalreMex\Automation\bin\jalremex.lwl", "")
        ' The queue folder is removed first, so the final assert reflects only this run.
        If Directory.Exists("C:\JalreMex\Queues\LblJobArc") Then Directory.Delete("C:\JalreMex\Queues\LblJobArc", True)

        Dim done As Boolean
        Dim texts = RunUi(Sub()
                              Using f As New frmLSPEngine
                                  SetField(f, "sFolderJobName", "LblJobArc")
                                  SetField(f, "sJobName", "LblJobArc")
                                  SetField(f, "sJobGUID", job)
                                  SetField(f, "PostProcess", New clsPostProcessing)
                                  Run(f, "FinishJob", job)
                                  ' btnOk is read inside the Using block, before the form is
                                  ' disposed; the test takes it being enabled to mean the finish
                                  ' got to its end.
                                  done = f.Controls.Find("btnOk", True)(0).Enabled
                              End Using
                          End Sub, New List(Of String))

        ' If this fails, the collected messages are joined into the failure text.
        Assert.True(done, String.Join(" ##### ", texts))
        ' The label archive is named after the job and sits in the job folder.
        Assert.True(File.Exists(mRoot & "\GCode\LblJobArc\LblJobArc.tnp"))
        Assert.False(Directory.Exists("C:\JalreMex\Queues\LblJobArc"))
    End Sub

    ' A batch run whose static queue cannot be cleared (here the folder is missing): the run
    ' stops at the message, with no batch folder made.
    <Fact>
    Public Sub ABatchStopsWhenTheStaticQueueCannotBeCleared()
        Dim job As String = NewJob("QueueJob")
        ' The static queue path under mRoot is never created, so clearing it fails.
        Data.dvSystemDefaults(0)("DefaultStaticQueue") = mRoot & "\Static"
        Dim batch As New rcIWPackAndGo.clsGenericStrings
        batch.Add(job, "QueueJob")

        Dim texts = RunUi(Sub()
                              ' ShowDialog runs the batch form modally, and that modal loop is
                              ' what lets RunUi's timer close the message.
                              Using f As New frmLSPEngine With {.bBatch = True, .sBatchList = batch}
                                  f.ShowDialog()
                              End Using
                          End Sub, New List(Of String))

        ' Only the first line of each message, up to the carriage return, is compared.
        Assert.Equal({"An error occurred while attempting to delete ."}, texts.Select(Function(t) t.Split(CChar(vbCr))(0)))
        ' The run stops before any GCode folder is created.
        Assert.False(Directory.Exists(mRoot & "\GCode"))
    End Sub

    <Fact>
    Public Sub OrganizeSortsDrawingsAndReportsAsTheSettingsSay()
        Dim job As String = NewJob("OrgJob")
        Dim p As DataRow = Data.ds.Tables("PartRecords").NewRow
        ' DOOR1 is the job's only part; the test expects Door1.dwg to be sorted as a single-part
        ' drawing and Sheet_1.dwg as a nested one.
        p("PartGUID") = Guid.NewGuid.ToString : p("JobGUID") = job : p("PartName") = "C:\parts\door.dxf" : p("PassedPartName") = "DOOR1"
        Data.ds.Tables("PartRecords").Rows.Add(p)
        With Data.dvSystemDefaults(0)
            ' The single and nested drawing subfolders are on and the reports subfolder is off, so
            ' the PDF should stay where it is.
            .Item("SubfolderCodeSingleDWGs") = True : .Item("SubfolderNestedDWGs") = True : .Item("SubfolderReports") = False
        End With
        Dim folder As String = mRoot & "\GCode\OrgJob"
        Directory.CreateDirectory(folder)
        For Each name As String In {"Door1.dwg", "Sheet_1.dwg", "MaterialUsage.pdf", "sheet1.nc"}
            File.WriteAllText(folder & "\" & name, name)
        Next

        Using f As New frmLSPEngine
            Run(f, "OrganizeCodeFolderFiles", folder)
        End Using

        Assert.True(File.Exists(folder & "\CodeSingleDWGs\Door1.dwg"))
        Assert.True(File.Exists(folder & "\NestedDWGs\Sheet_1.dwg"))
        Assert.True(File.Exists(folder & "\MaterialUsage.pdf"))
        Assert.True(File.Exists(folder & "\sheet1.nc"))
        ' Only the PDF and the program are left at the top of the folder.
        Assert.Equal(2, Directory.GetFiles(folder).Length)
    End Sub

    <Fact>
    Public Sub LabelFileGoesToTheLabelsSubfolderOnlyWhenAsked()
        NewJob("LblJob")
        Dim folder As String = mRoot & "\GCode\LblJob"
        Directory.CreateDirectory(folder)
        File.WriteAllText(folder & "\label.txt", "1,DOOR1,,,,MATERIAL# Oak")
        Dim post As New clsPostProcessing

        ' With False, the label file stays in the job folder.
        post.CreateLabelFile(-1, folder, False)
        Assert.True(File.Exists(folder & "\label.txt"))

        ' With True, the file moves to Labels with its content unchanged.
        post.CreateLabelFile(-1, folder, True)
        Assert.False(File.Exists(folder & "\label.txt"))
        Assert.Equal("1,DOOR1,,,,MATERIAL# Oak", File.ReadAllText(folder & "\Labels\label.txt"))
    End Sub

    <Fact>
    Public Sub SheetFilesTakeTheScrapPiecesCutOutOfStock()
        NewJob("SymJob")
        ' DontInventoryScrap is set to False, so the sheets that were cut are taken out of the
        ' scrap stock.
        Data.dvJobRecords(0)("DontInventoryScrap") = False
        Data.dvJobRecords(0)("Accuracy") = 1
        Dim code As String = "E" & Guid.NewGuid.ToString("N").Substring(0, 7)
        Dim mat As DataRow = Data.ds.Tables("Materials").NewRow
        mat("MatDesc") = "Engine board " & code : mat("MatCode") = code : mat("XDim") = "96" : mat("YDim") = "48" : mat("Deleted") = False
        Data.ds.Tables("Materials").Rows.Add(mat)
        ' The scrap is added as 20.5 by 30.25 with a quantity of 3.
        Data.AddScrap(0, "20.5", "30.25", 3, 1, "offcut", code)
        Dim folder As String = mRoot & "\GCode\SymJob"
        Directory.CreateDirectory(folder)
        ' Two pieces of the scrap and one full sheet were cut.
        File.WriteAllText(folder & "\" & code & ".sym", "JOB = " & code & vbCrLf & "Stock Sheet (30.25 20.5) x 2" & vbCrLf & "Stock Sheet (96 48) x 1" & vbCrLf)

        Call New clsPostProcessing().ReadSYMfiles(folder)

        Dim rows = Data.ds.Tables("Scraps").Select("MaterialCode = '" & code & "'")
        ' The scrap stays a single row with its quantity lowered, not a second row.
        Assert.Single(rows)
        Assert.Equal(1, CInt(rows(0)("Qty")))
    End Sub

    <Fact>
    Public Sub UsageReportListsEachMaterialsSheetsOnce()
        NewJob("UseJob")
        Dim folder As String = mRoot & "\GCode\UseJob"
        Directory.CreateDirectory(folder & "\AnestTasks")
        Dim codes As New List(Of String)
        For Each wood As String In {"Oak", "Ash"}
            ' Each material gets its own unique code, "U" plus seven hex digits, so the rows from
            ' this test can be found.
            Dim code As String = "U" & Guid.NewGuid.ToString("N").Substring(0, 7)
            Dim mat As DataRow = Data.ds.Tables("Materials").NewRow
            mat("MatDesc") = wood & " " & code : mat("MatCode") = code : mat("XDim") = "96" : mat("YDim") = "48" : mat("Deleted") = False
            Data.ds.Tables("Materials").Rows.Add(mat)
            ' Each material's .sym file lists one 96 by 48 sheet.
            File.WriteAllText(folder & "\AnestTasks\" & code & ".sym", "JOB = " & code & vbCrLf & "(1x0.750 (96 48)" & vbCrLf & "Stock Sheet (96 48) x 1" & vbCrLf)
            codes.Add(code)
        Next
        ' Oak, Ash, then Oak again; the file ends with an empty line.
        File.WriteAllText(folder & "\label.txt", "1,DOOR1,,,,MATERIAL# Oak " & codes(0) & vbCrLf & "2,SHELF1,,,,MATERIAL# Ash " & codes(1) & vbCrLf & "3,DOOR2,,,,MATERIAL# Oak " & codes(0) & vbCrLf & vbCrLf)
        Dim report As New clsReportInformation

        ' The report runs inside RunUi so that any window it opens is closed and its text is
        ' collected.
        Dim texts = RunUi(Sub() report.ProcessMatUsageReportInformation(True, False, folder, "UseJob", Nothing), New List(Of String))

        Assert.Empty(texts)
        ' The report's rows are read from its private dt field.
        Dim dt = CType(GetType(clsReportInformation).GetField("dt", Flags).GetValue(report), DataTable)
        ' The part of each material entry before "-" is the code; Oak appears twice in the labels
        ' but once in the report, in first-seen order, followed by Ash.
        Assert.Equal({codes(0), codes(1)}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("material").ToString.Split("-"c)(0)).ToArray)
    End Sub

End Class
