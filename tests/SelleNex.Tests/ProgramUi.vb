' Runs the program's own code on a UI thread the way a user meets it (shared by the 027 tests and linked into rcIWCommaDel.Tests).
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module ProgramUi
    Friend ReadOnly Asm As Assembly = GetType(SelleNex.frmMDIMain).Assembly
    Private Const AnyMember As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ' A Friend member of the program (field, property) read through reflection.
    Friend Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = If(TypeOf o Is Type, CType(o, Type), o.GetType())
        Dim target As Object = If(TypeOf o Is Type, Nothing, o)
        Dim f As FieldInfo = t.GetField(name, AnyMember)
        If f IsNot Nothing Then Return f.GetValue(target)
        Return t.GetProperty(name, AnyMember).GetValue(target, Nothing)
    End Function

    ' Runs body on an STA thread with a timer that answers the program's dialogs the way a user
    ' would: Local in the lock-location question, OK in message boxes (Yes when answerYes) and
    ' error reports (their texts are collected).
    Friend Function RunWithDialogs(ByVal body As Action, Optional ByVal answerYes As Boolean = False) As List(Of String)
        Dim texts As New List(Of String)
        Dim failure As Exception = Nothing
        Dim th As New Thread(Sub()
                                 Dim t As New System.Windows.Forms.Timer With {.Interval = 300}
                                 AddHandler t.Tick, Sub()
                                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                            Select Case f.GetType().Name
                                                                Case "frmLockLocation"
                                                                    CType(f.Controls.Find("optLocal", True)(0), RadioButton).Checked = True
                                                                    CType(f.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                                                Case "MessageBoxForm"
                                                                    texts.Add(CStr(f.GetType().GetField("msgbox_text", AnyMember).GetValue(f)))
                                                                    If answerYes Then f.DialogResult = DialogResult.Yes Else f.Close()
                                                                Case "frmError"
                                                                    texts.Add(f.Controls.Find("lblFullErrorMessage", True)(0).Text)
                                                                    f.Close()
                                                            End Select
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
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        Assert.True(th.Join(120000), "the program did not finish")
        If failure IsNot Nothing Then Throw New Exception("run failed", failure)
        Return texts
    End Function

    ' Opens the main window as Sub Main does behind the gate, runs steps on it once shown and closes it.
    Friend Function RunMain(ByVal steps As Action(Of Object), Optional ByVal answerYes As Boolean = False) As List(Of String)
        Return RunWithDialogs(Sub()
                                  Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                                  AddHandler mdi.Shown, Sub()
                                                            steps(Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain"))
                                                            mdi.Close()
                                                        End Sub
                                  Application.Run(mdi)
                              End Sub, answerYes)
    End Function

    ' Runs answer on the named dialog once it is shown (the step that opens it waits in its loop).
    Friend Sub AnswerDialog(ByVal name As String, ByVal answer As Action(Of Form))
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType().Name = name AndAlso x.Visible)
                               If f Is Nothing Then Exit Sub
                               t.Dispose()
                               answer(f)
                           End Sub
        t.Start()
    End Sub

    Friend Const AutomationDb As String = "data source=.\RCIMSQLDATA2012;initial catalog=Automation;user id=sa;password=<sa_password>"

    ' Adds a job under folder as New Job makes one (from the JobDefaults row), with the settings
    ' given as column, value pairs; returns its GUID.
    Friend Function InsertDefaultJob(ByVal name As String, ByVal folder As String, ByVal ParamArray settings() As Object) As String
        Dim g As String = Guid.NewGuid.ToString
        Using cn As New SqlConnection(AutomationDb)
            cn.Open()
            Dim defaults As New DataTable, jobs As New DataTable
            Call New SqlDataAdapter("SELECT * FROM JobDefaults", cn).Fill(defaults)
            Call New SqlDataAdapter("SELECT * FROM JobRecord WHERE JobGUID = ''", cn).Fill(jobs)
            Dim cols = defaults.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) jobs.Columns.Contains(c) AndAlso c <> "JobGUID" AndAlso c <> "JobName").ToList()
            Using cmd As New SqlCommand("INSERT INTO JobRecord (JobGUID, JobName, FolderGUID, DateCreated, DateUpdated, DefaultACADPrinter, [" & String.Join("], [", cols) & "]) VALUES (@JobGUID, @JobName, @FolderGUID, GETDATE(), GETDATE(), '', @" & String.Join(", @", cols) & ")", cn)
                For Each c As String In cols
                    cmd.Parameters.AddWithValue("@" & c, defaults.Rows(0)(c))
                Next
                For i As Integer = 0 To settings.Length - 1 Step 2
                    cmd.Parameters("@" & CStr(settings(i))).Value = settings(i + 1)
                Next
                cmd.Parameters.AddWithValue("@JobGUID", g)
                cmd.Parameters.AddWithValue("@JobName", name)
                cmd.Parameters.AddWithValue("@FolderGUID", folder)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return g
    End Function

    ' Deletes these jobs with their parts, tagged and dynamic variables and log entries.
    Friend Sub DeleteJobs(ByVal jobs As IEnumerable(Of String))
        For Each g As String In jobs
            Exec("DELETE FROM TagVars WHERE PartGUID IN (SELECT PartGUID FROM PartRecord WHERE JobGUID = @g)", g)
            For Each t As String In {"PartRecord", "DynVars", "LogEntry", "JobRecord"}
                Exec("DELETE FROM " & t & " WHERE JobGUID = @g", g)
            Next
        Next
    End Sub

    ' Runs sql on the Automation database with the values as @g, @h, @i.
    Friend Sub Exec(ByVal sql As String, ByVal ParamArray values() As String)
        Using cn As New SqlConnection(AutomationDb), cmd As New SqlCommand(sql, cn)
            cn.Open()
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@" & ChrW(AscW("g"c) + i), values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Function Query(ByVal sql As String, ByVal ParamArray values() As String) As List(Of String)
        Dim rows As New List(Of String)
        Using cn As New SqlConnection(AutomationDb), cmd As New SqlCommand(sql, cn)
            cn.Open()
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@" & ChrW(AscW("g"c) + i), values(i))
            Next
            Using r = cmd.ExecuteReader()
                While r.Read()
                    rows.Add(String.Join(" ", Enumerable.Range(0, r.FieldCount).Select(Function(i) Convert.ToString(r(i)))))
                End While
            End Using
        End Using
        Return rows
    End Function

End Module
