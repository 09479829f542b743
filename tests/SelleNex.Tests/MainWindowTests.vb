' Behind the gate: the main window on the database (through the SQL Server stand-in).
Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Starts the program's MDI main window and, once it is shown, reads the job list, opens a test
''' folder as a double click would, resizes the window, moves Run Job to the front of the toolbar
''' and closes it. The test then checks that the top-level list and the folder's list each hold the
''' right job, and that the status path names the folder. It also checks that closing stored the
''' window size in SystemDefaults and the button order in the Mac2Code settings. A Finally block
''' restores the button order and deletes the inserted rows whatever the outcome.
''' </summary>
<Collection("sql")>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowShowsTheJobLibraryAndSavesItsLayout()
        Dim folder As String = "Folder" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim folderGUID As String = Guid.NewGuid.ToString
        Dim jobGUIDs As String() = {Guid.NewGuid.ToString, Guid.NewGuid.ToString}
        Exec("INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) VALUES (@g, @h, '', GETDATE(), '', 1)", folderGUID, folder)
        ' An empty FolderGUID puts this job at the top level, while the next one belongs to the
        ' new folder.
        Exec("INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, DateCreated, DateUpdated) VALUES (@g, @h, @i, GETDATE(), GETDATE())", jobGUIDs(0), "", folder & "_Top")
        Exec("INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, DateCreated, DateUpdated) VALUES (@g, @h, @i, GETDATE(), GETDATE())", jobGUIDs(1), folderGUID, folder & "_Inner")
        ' A caption row is added only when the table is empty, so an existing row is never
        ' changed, and cleanup leaves the added one in place.
        If CInt(Query("SELECT COUNT(*) FROM LabelCaptions")(0)) = 0 Then
            Exec("INSERT INTO LabelCaptions (PartDesc, JobInfo1, JobInfo2, JobInfo3, JobInfo4, JobInfo5, JobInfo6, JobInfo7, JobInfo8) VALUES ('Part Desc', 'Info 1', 'Info 2', 'Info 3', 'Info 4', 'Info 5', 'Info 6', 'Info 7', 'Info 8')")
        End If
        ' Read before the run so the saved order can be restored afterwards; "1" comes back when
        ' no order was ever saved.
        Dim oldOrder As String = GetSetting("Mac2Code", "Buttons", "Order", "1")
        Dim topLevel As New List(Of String), inFolder As New List(Of String)
        Dim path As String = ""
        Try
            Dim texts = RunWithDialogs(
                Sub()
                    ' The program's default frmMDIMain instance is reached through My.Forms by
                    ' reflection, so the window starts as the program starts it.
                    Dim forms As Object = Member(Asm.GetType("SelleNex.My.MyProject"), "Forms")
                    Dim mdi As Form = CType(Member(forms, "frmMDIMain"), Form)
                    ' Shown fires inside the message loop that Application.Run starts; closing the
                    ' window at the end ends that loop and lets the run return.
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
                                              ' The folder opens only if exactly one entry
                                              ' matched; otherwise inFolder and path stay empty,
                                              ' and the assertions fail on them.
                                              If lv.SelectedItems.Count = 1 Then
                                                  CType(main, SelleNex.frmMainExpert).OpenFolderJob()
                                                  For Each it As ListViewItem In lv.Items
                                                      inFolder.Add(it.Text)
                                                  Next
                                                  ' Once the folder is open, this is expected to read
                                                  ' "\Job Library\" followed by the folder name.
                                                  path = CType(Member(main, "tslJob"), ToolStripItem).Text
                                              End If
                                              ' The user resizes the window and drags Run Job to the front of the toolbar.
                                              mdi.Size = New Size(1010, 700)
                                              Dim ts As ToolStrip = CType(Member(main, "tsMain"), ToolStrip)
                                              ' Inserting the existing item at index 0 moves it to
                                              ' the front; the saved order should then start with
                                              ' tsbRunJob followed by tsbNewFolder.
                                              ts.Items.Insert(0, ts.Items.Cast(Of ToolStripItem)().First(Function(i) i.Name = "tsbRunJob"))
                                              mdi.Close()
                                          End Sub
                    Application.Run(mdi)
                End Sub)
            Assert.Empty(texts)
            ' The joined names serve as the failure message, so a miss shows what the list did
            ' hold.
            Assert.True(topLevel.Contains(folder), String.Join("|", topLevel))
            Assert.Contains(folder & "_Top", topLevel)
            Assert.DoesNotContain(folder & "_Inner", topLevel)
            Assert.Contains(folder & "_Inner", inFolder)
            Assert.Equal("\Job Library\" & folder, path)
            Using cn As New SqlConnection(AutomationDb)
                cn.Open()
                ' Only the first row is read; it should hold the size written when the window
                ' closed.
                Using r = New SqlCommand("SELECT WindowWidth, WindowHeight FROM SystemDefaults", cn).ExecuteReader()
                    r.Read()
                    Assert.Equal(1010, CInt(r(0)))
                    Assert.Equal(700, CInt(r(1)))
                End Using
            End Using
            Assert.StartsWith("tsbRunJob,tsbNewFolder,", GetSetting("Mac2Code", "Buttons", "Order", ""))
        Finally
            SaveSetting("Mac2Code", "Buttons", "Order", oldOrder)
            Exec("DELETE FROM JobRecord WHERE JobGUID IN (@g, @h)", jobGUIDs(0), jobGUIDs(1))
            Exec("DELETE FROM FolderStructure WHERE FolderGUID = @g", folderGUID)
        End Try
    End Sub
End Class
