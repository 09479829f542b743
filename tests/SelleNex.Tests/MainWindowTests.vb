' Behind the gate: the main window on the database (through the SQL Server stand-in).
Imports System.Data.SqlClient
Imports Xunit

<Collection("sql")>
Public Class MainWindowTests
    Private Const AutomationDb As String = "data source=.\RCIMSQLDATA2012;initial catalog=Automation;user id=sa;password=<sa_password>"

    <Fact>
    Public Sub MainWindowShowsTheJobLibraryAndSavesItsLayout()
        Dim folder As String = "Folder" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim folderGUID As String = Guid.NewGuid.ToString
        Dim jobGUIDs As String() = {Guid.NewGuid.ToString, Guid.NewGuid.ToString}
        Using cn As New SqlConnection(AutomationDb)
            cn.Open()
            Exec(cn, "INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @n, '', GETDATE(), '', 1)", "@g", folderGUID, "@n", folder)
            Exec(cn, "INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, DateCreated, DateUpdated) VALUES (@g, @f, @n, GETDATE(), GETDATE())", "@g", jobGUIDs(0), "@f", "", "@n", folder & "_Top")
            Exec(cn, "INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, DateCreated, DateUpdated) VALUES (@g, @f, @n, GETDATE(), GETDATE())", "@g", jobGUIDs(1), "@f", folderGUID, "@n", folder & "_Inner")
            If CInt(New SqlCommand("SELECT COUNT(*) FROM LabelCaptions", cn).ExecuteScalar()) = 0 Then
                Exec(cn, "INSERT INTO LabelCaptions (PartDesc, JobInfo1, JobInfo2, JobInfo3, JobInfo4, JobInfo5, JobInfo6, JobInfo7, JobInfo8) VALUES ('Part Desc', 'Info 1', 'Info 2', 'Info 3', 'Info 4', 'Info 5', 'Info 6', 'Info 7', 'Info 8')")
            End If
        End Using
        Dim oldOrder As String = GetSetting("Mac2Code", "Buttons", "Order", "1")
        Dim topLevel As New List(Of String), inFolder As New List(Of String)
        Dim path As String = ""
        Try
            Dim texts = RunWithDialogs(
                Sub()
                    Dim forms As Object = Member(Asm.GetType("SelleNex.My.MyProject"), "Forms")
                    Dim mdi As Form = CType(Member(forms, "frmMDIMain"), Form)
                    AddHandler mdi.Shown, Sub()
                                              Dim main As Object = Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain")
                                              Dim lv As ListView = CType(Member(main, "lvJobs"), ListView)
                                              For Each it As ListViewItem In lv.Items
                                                  topLevel.Add(it.Text)
                                              Next
                                              ' Open the folder as a double click does.
                                              For Each it As ListViewItem In lv.Items
                                                  it.Selected = (it.Text = folder)
                                              Next
                                              If lv.SelectedItems.Count = 1 Then
                                                  CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                                  For Each it As ListViewItem In lv.Items
                                                      inFolder.Add(it.Text)
                                                  Next
                                                  path = CType(Member(main, "tslJob"), ToolStripItem).Text
                                              End If
                                              ' The user resizes the window and drags Run Job to the front of the toolbar.
                                              mdi.Size = New Size(1010, 700)
                                              Dim ts As ToolStrip = CType(Member(main, "tsMain"), ToolStrip)
                                              ts.Items.Insert(0, ts.Items.Cast(Of ToolStripItem)().First(Function(i) i.Name = "tsbRunJob"))
                                              mdi.Close()
                                          End Sub
                    Application.Run(mdi)
                End Sub)
            Assert.Empty(texts)
            Assert.True(topLevel.Contains(folder), String.Join("|", topLevel))
            Assert.Contains(folder & "_Top", topLevel)
            Assert.DoesNotContain(folder & "_Inner", topLevel)
            Assert.Contains(folder & "_Inner", inFolder)
            Assert.Equal("\Job Library\" & folder, path)
            Using cn As New SqlConnection(AutomationDb)
                cn.Open()
                Using r = New SqlCommand("SELECT WindowWidth, WindowHeight FROM SystemDefaults", cn).ExecuteReader()
                    r.Read()
                    Assert.Equal(1010, CInt(r(0)))
                    Assert.Equal(700, CInt(r(1)))
                End Using
            End Using
            Assert.StartsWith("tsbRunJob,tsbNewFolder,", GetSetting("Mac2Code", "Buttons", "Order", ""))
        Finally
            SaveSetting("Mac2Code", "Buttons", "Order", oldOrder)
            Using cn As New SqlConnection(AutomationDb)
                cn.Open()
                Exec(cn, "DELETE FROM JobRecord WHERE JobGUID IN (@a, @b)", "@a", jobGUIDs(0), "@b", jobGUIDs(1))
                Exec(cn, "DELETE FROM FolderStructure WHERE FolderGUID = @g", "@g", folderGUID)
            End Using
        End Try
    End Sub

    Private Shared Sub Exec(ByVal cn As SqlConnection, ByVal sql As String, ByVal ParamArray nameValues() As String)
        Using cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(nameValues(i), nameValues(i + 1))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
