' Tests of 001 Automation_RunJob behind the lock gate: a job of the database run through the engine form.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>
''' xUnit runs the tests of the "sql" collection one at a time and supplies their SqlFixture.
''' </summary>
<Collection("sql")>
Public Class JobRunTests
    Private Const Root As String = "C:\Router-SELTEVIA\"
    Private Const OutQ As String = Root & "Queues\Out\"

    ''' <summary>
    ''' The fixture is only taken so that xUnit sets it up before these tests run; nothing of it is
    ''' kept.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    ''' <summary>The runner's module field (modStartUp is Friend).</summary>
    Private Shared Function Program(ByVal name As String) As Object
        ' GetField without binding flags finds only public fields, so name must be a public shared
        ' field. GetValue(Nothing) reads it because module fields are shared.
        Return GetType(Automation_RunJob.frmLSPEngine).Assembly.GetType("Automation_RunJob.modStartUp").GetField(name).GetValue(Nothing)
    End Function

    Private Shared Function Count(ByVal sql As String, ByVal p As String) As Integer
        ' The Replace is case-sensitive, so the Automation catalogue is used only if Master holds
        ' exactly "catalog=master". The query's single parameter must be @p.
        Using cn As New SqlConnection(SqlFixture.Master.Replace("catalog=master", "catalog=Automation"))
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@p", p)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>The AutoCAD stand-in where the registry finds it, the job status plug-in where its LOADER names it.</summary>
    Private Shared Sub InstallHost()
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "SelleNex.sln"))
            ' BaseDirectory ends with a separator, so it is trimmed first. Without the trim,
            ' GetDirectoryName of "/repo/tests/bin/" would return "/repo/tests/bin" and the loop
            ' would not move up.
            repo = Path.GetDirectoryName(repo.TrimEnd("/"c))
        Loop
        Directory.CreateDirectory("C:\Program Files\Autodesk\AutoCAD")
        For Each f As String In Directory.GetFiles(Path.Combine(repo, "stubs/AutoCAD/acad/bin/Debug/net48"))
            File.Copy(f, "C:\Program Files\Autodesk\AutoCAD\" & Path.GetFileName(f), True)
        Next
        File.Copy(Path.Combine(repo, "011_AutoCAD2008Exposer/src/bin/Debug/net48/AutoCAD2008Exposer.dll"), Root & "Automation\bin\AutoCAD2008Exposer.dll", True)
        ' The engine's settings files are written only when absent, so existing ones are kept.
        If Not File.Exists(Root & "Anest.sys") Then File.WriteAllText(Root & "Anest.sys", "@BRIDGE_CONTROL" & vbCrLf & "0 0.25" & vbCrLf & "0 5.0" & vbCrLf & "@TEXT_DISPLAY_CONTROL" & vbCrLf & "1" & vbCrLf & "1" & vbCrLf & "1" & vbCrLf & "1" & vbCrLf)
        If Not File.Exists(Root & "Anest.set") Then File.WriteAllText(Root & "Anest.set", "@LAYOUT" & vbCrLf & "1.0 1" & vbCrLf & "40" & vbCrLf & "1.2" & vbCrLf & "0" & vbCrLf & "1" & vbCrLf)
    End Sub

    <Fact>
    Public Sub AJobRunsThroughTheEngineAndItsOutputEndsInTheJobFolder()
        ' The job: one part on a material, its post on a machine whose X travel is 0..50.
        Dim d As New alraLio.clsData()
        ' t is appended to the job, material and material code, so that rows and files of this run
        ' can be found apart from earlier ones.
        Dim t As String = NewTag()
        Dim job As rcNewDataLayer.JobRecord = NewJob(d, "RJ" & t)
        Dim matId As Long = NewMaterial(d, "Birch " & t, "B" & t)
        NewPart(d, job, 1, matId, "Birch " & t, "0")
        ' Scrap in stock: an offcut the nest will use, and a piece the size of a full sheet.
        d.AddScrap(matId, "24.0", "48.0", 1, 1, "offcut", "B" & t)
        ' The 24 x 48 offcut is expected to be used up, while the 48 x 96 piece stays in stock
        ' (see the counts at the end).
        d.AddScrap(matId, "48.0", "96.0", 1, 2, "sheet size", "B" & t)
        d.SaveScrap()
        ' Machines left from earlier runs with the same post are deleted, so only the new machine
        ' answers to post1.$PP.
        For Each r As DataRow In d.dvMachines.Table.Select("PostName = 'post1.$PP'")
            r.Delete()
        Next
        Dim m As DataRow = d.dvMachines.Table.NewRow()
        m("MachineGUID") = Guid.NewGuid.ToString : m("MachineName") = "Router " & t
        ' With X limits 0..50, P1's "G1 X60" below is out of range and produces the limit row
        ' "P1.nc 3 X 60 0 50", while P2 reaching X40 passes.
        m("PostName") = "post1.$PP" : m("LimitsChecking") = True : m("XEnable") = 3 : m("XLower") = 0 : m("XUpper") = 50
        For Each c As String In {"YEnable", "YLower", "YUpper", "ZEnable", "ZLower", "ZUpper"}
            m(c) = 0
        Next
        d.dvMachines.Table.Rows.Add(m)
        d.SaveInstalledMachines()
        ' The connection is closed before the runner opens its own data.
        d.CloseConn()
        ' The host: AutoCAD with the plug-in (the release AutoCADPath asks the registry for), and the engine's script reporting as it works.
        SaveSetting("Mac2Code", "ACADVersion", "CurVer", "5")
        InstallHost()
        For Each q As String In {"In", "Out", "Static"}
            Directory.CreateDirectory(Root & "Queues\" & q)
        Next
        ' Two status messages, then the HYPERLINKBASE "Quit" end signal. The " <&>" message is
        ' expected back in red and the first one in black.
        File.WriteAllText(Root & "Automation\startup.lsp", "(setvar ""MODEMACRO"" ""Cutting part 1"")" & vbLf & "(setvar ""MODEMACRO"" "" <&>Error on part 2"")" & vbLf & "(setvar ""HYPERLINKBASE"" ""Quit"")" & vbLf)

        ' These are filled on the UI thread and read by the test only after Join.
        Dim inQueue As String() = Nothing, limits As New List(Of String), entries As New List(Of String), messages As New List(Of String), failure As Exception = Nothing
        Dim data As alraLio.clsData = Nothing
        ' The forms run on their own STA thread, because WinForms needs STA, and the join timeout
        ' then bounds the whole run.
        Dim th As New Thread(
            Sub()
                Try
                    ' What Main does once the lock is found.
                    Application.Run(New Automation_RunJob.frmSplashScreen)
                    data = CType(Program("Data"), alraLio.clsData)
                    data.dvJobRecords.RowFilter = "JobGUID = '" & job.JobGUID & "'"
                    ' The part and dynamic-variable views reuse the job filter text, so they
                    ' filter on their own JobGUID column.
                    data.dvPartRecords.RowFilter = data.dvJobRecords.RowFilter
                    data.dvDynVars.RowFilter = data.dvJobRecords.RowFilter
                    Dim engine As New Automation_RunJob.frmLSPEngine With {.sJobGUID = job.JobGUID}
                    ' A Forms timer ticks on the thread that created it, here through ShowDialog's
                    ' message loop, every 300 ms.
                    Dim tm As New System.Windows.Forms.Timer With {.Interval = 300}
                    AddHandler tm.Tick,
                        Sub()
                            ' The engine's output once AutoCAD runs: two NC programs (P1 goes past X 50) and their schedule.
                            If inQueue Is Nothing AndAlso File.Exists(Root & "Queues\In\" & job.JobName & ".prn") Then
                                inQueue = Directory.GetFiles(Root & "Queues\In").Select(Function(f) Path.GetFileName(f)).ToArray
                                File.WriteAllText(OutQ & "P1.nc", "(P1)" & vbCrLf & "G0 X10 Y10" & vbCrLf & "G1 X60 Y10" & vbCrLf)
                                File.WriteAllText(OutQ & "P2.nc", "(P2)" & vbCrLf & "G0 X10 Y10" & vbCrLf & "G1 X40 Y20" & vbCrLf)
                                File.WriteAllLines(OutQ & "B" & t & ".sym", {"JOB = B" & t, "(1x0.750 (20 10)", "Stock Sheet (48 24) x 1", "(1x0.750 (90 40)", "Stock Sheet (96 48) x 2"})
                                File.WriteAllText(OutQ & "schedule_file.sch", "1,""P1.nc"",1,96,48,""B" & t & """" & vbCrLf & "2,""P2.nc"",1,96,48,""B" & t & """" & vbCrLf)
                            End If
                            ' Message boxes are closed and their texts kept, and the test expects
                            ' none.
                            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                If f.GetType().Name = "MessageBoxForm" Then
                                    messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                    f.Close()
                                End If
                                ' Each visible limits-report row becomes its cell values joined by
                                ' spaces, and the dialog is closed so the finish can go on.
                                If f.Name = "frmLimitsCheckResults" AndAlso f.Visible Then
                                    For Each r As DataGridViewRow In CType(f.Controls.Find("dgLimits", True)(0), DataGridView).Rows
                                        limits.Add(String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))
                                    Next
                                    f.Close()
                                End If
                            Next
                            ' An enabled OK button is taken as the job's end. The grid is read
                            ' then, as colour name and text, and closing the engine ends
                            ' ShowDialog.
                            If engine.Controls.Find("btnOk", True)(0).Enabled Then
                                For Each r As DataGridViewRow In CType(engine.Controls.Find("dgEntries", True)(0), DataGridView).Rows
                                    entries.Add(r.Cells(0).Style.ForeColor.Name & " " & CStr(r.Cells(0).Value))
                                Next
                                engine.Close()
                            End If
                        End Sub
                    tm.Start()
                    engine.ShowDialog()
                    tm.Dispose()
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        ' A background thread does not keep the test process alive if Join times out.
        th.IsBackground = True
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        ' The failure message lists any message-box texts collected, as a clue to where the run
        ' stopped.
        Assert.True(th.Join(120000), "the job did not finish: " & String.Join(" | ", messages))
        Assert.Null(failure)
        Assert.Empty(messages)

        ' Files for the engine in the in-queue; job.txt read by the plug-in in AutoCAD, whose rows carry the job.
        Assert.Contains(job.JobName & ".prn", inQueue)
        Assert.Contains("_m2cstartup.dat", inQueue)
        Assert.False(File.Exists(Root & "Automation\job.txt"))
        Assert.Equal(2, Count("SELECT COUNT(*) FROM SysVarChangedEntries WHERE JobGUID = @p AND Status = 2", job.JobGUID))
        ' The status rows as polled, in their colours.
        Assert.Contains("Black Cutting part 1", entries)
        Assert.Contains("Red Error on part 2", entries)
        Assert.Contains("Black Processing has completed", entries)
        ' The finish: P1 out of limits, moved aside; the rest in the job folder; the log entry.
        Assert.Equal({"P1.nc 3 X 60 0 50"}, limits)
        Dim folder As String = Root & "Automation\GCode\" & job.JobName & "\"
        ' The out-of-limit program is moved to Failed_GCodeScan, and only P2 stays at the top of
        ' the job folder.
        Assert.True(File.Exists(folder & "Failed_GCodeScan\P1.nc"))
        Assert.True(File.Exists(folder & "P2.nc"))
        Assert.True(File.Exists(folder & "schedule_file.sch"))
        ' Every file the timer wrote to the out-queue has been moved out of it.
        Assert.Empty(Directory.GetFiles(OutQ))
        ' The sheet file read for scrap, then put in Misc: the offcut left the stock, full sheets took none.
        Assert.True(File.Exists(folder & "Misc\B" & t & ".sym"))
        ' Saved as Main saves them when the engine form closes.
        data.SaveScrap()
        data.SaveLogEntry()
        ' Together the two counts leave exactly one scrap row for the material, the 96-wide
        ' sheet-size piece, so the offcut was taken out.
        Assert.Equal(1, Count("SELECT COUNT(*) FROM Scrap WHERE MaterialCode = @p AND XDim = '96.0'", "B" & t))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM Scrap WHERE MaterialCode = @p", "B" & t))
        ' The trailing "%" lets the log text go on after "Completed Successfully.".
        Assert.Equal(1, Count("SELECT COUNT(*) FROM LogEntry WHERE LogText LIKE @p", "Job " & job.JobName & " Completed Successfully.%"))
    End Sub

    <Fact>
    Public Sub AJobWithLabelsButNoSavedAnestFilesFinishesWithItsLabelArchive()
        ' The finish of a job whose label file ends with an empty line, run with AutoNest parts
        ' and tasks not saved, so the job folder has no AnestTasks folder.
        Dim t As String = NewTag()
        Dim gcode As String = "C:\Temp\RunJobFinish" & t
        Dim name As String = "LJ" & t
        Dim d As New alraLio.clsData()
        ' Main does not run in this test, so the module's Data and Utilities, which the finish
        ' uses, are set by reflection.
        Dim startUp As Type = GetType(Automation_RunJob.frmLSPEngine).Assembly.GetType("Automation_RunJob.modStartUp")
        startUp.GetField("Data").SetValue(Nothing, d)
        startUp.GetField("Utilities").SetValue(Nothing, New rcMiscFunctions.clsUtility)
        ' AddJob returns a "|"-separated string whose second part is the new job's GUID.
        Dim guid As String = d.AddJob("", False).Split("|"c)(1)
        d.dvJobRecords.RowFilter = "JobGUID = '" & guid & "'"
        d.dvJobRecords(0)("JobName") = name : d.dvJobRecords(0)("SaveAnestParts") = False : d.dvJobRecords(0)("PrintJobReports") = False
        With d.dvSystemDefaults(0)
            ' Output, labels and the engine's folders are redirected under the per-run C:\Temp
            ' folder, which is removed at the end.
            .Item("GCodeFileDir") = gcode : .Item("DefaultOutQueue") = gcode & "\Out" : .Item("SubfolderLabels") = False
            .Item("ZALNENIXPath") = gcode & "\Zalnenix" : .Item("RcimLoc") = gcode : .Item("AutoPrintLimitCheckRpt") = False
        End With
        Directory.CreateDirectory(gcode & "\Out")
        ' The label file ends with an empty line, the case this test runs.
        File.WriteAllText(gcode & "\Out\label.txt", "1,DOOR1,,,,MATERIAL# Oak" & vbCrLf & vbCrLf)
        Directory.CreateDirectory("C:\JalreMex\Automation\bin")
        File.WriteAllText("C:\JalreMex\Automation\bin\jalremex.lwl", "")

        Dim done As Boolean, failure As Exception = Nothing
        Dim th As New Thread(
            Sub()
                ' No message loop runs while FinishJob works. The timer ticks only while a modal
                ' message box runs its own loop, which is when it is needed.
                Dim tm As New System.Windows.Forms.Timer With {.Interval = 300}
                ' The label printer program is not installed here: its message is closed.
                AddHandler tm.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If f.GetType().Name = "MessageBoxForm" Then f.Close()
                                        Next
                                    End Sub
                tm.Start()
                Try
                    Using engine As New Automation_RunJob.frmLSPEngine
                        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
                        ' The finish reads these fields rather than the form's setup. The flags
                        ' reach them whether they are public or not.
                        For Each field As String In {"sFolderJobName", "sJobName", "sJobGUID"}
                            GetType(Automation_RunJob.frmLSPEngine).GetField(field, flags).SetValue(engine, If(field = "sJobGUID", guid, name))
                        Next
                        GetType(Automation_RunJob.frmLSPEngine).GetField("PostProcess", flags).SetValue(engine, New Automation_RunJob.clsPostProcessing)
                        ' Invoke wraps an exception from FinishJob in a TargetInvocationException,
                        ' which ends up in failure.
                        GetType(Automation_RunJob.frmLSPEngine).GetMethod("FinishJob", flags).Invoke(engine, {guid})
                        ' The OK button is read before Using disposes the form that was never
                        ' shown.
                        done = engine.Controls.Find("btnOk", True)(0).Enabled
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
                tm.Dispose()
            End Sub)
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        Assert.True(th.Join(120000), "the finish did not end")
        Assert.Null(failure)

        Assert.True(done, "the job did not finish")
        ' The label archive is named after the job, inside the job's folder under the GCode
        ' folder.
        Assert.True(File.Exists(gcode & "\" & name & "\" & name & ".tnp"))
        Assert.False(Directory.Exists(Root & "Queues\" & name))
        Directory.Delete(gcode, True)
    End Sub

End Class
