' Behind the gate: File > Settings, the system settings window on the database.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Putting this class in the xUnit collection named "sql" makes its tests run one at a time with
''' EngineTests, which joins the same collection, so the tests never change the shared database rows
''' at the same moment.
''' </summary>
<Collection("sql")>
Public Class SystemSettingsTests
    ''' <summary>
    ''' These flags reach the window's private instance fields and the protected OnKeyDown method
    ''' through reflection; PickFolder adds Public to them when it reads a tree node's RealPath.
    ''' </summary>
    Private Const NonPub As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    <Fact>
    Public Sub SettingsWindowSavesFoldersLanguageLayersAndDefaultVariables()
        ' The random tag is "T" plus six hex digits, and it is part of every folder, layer and
        ' variable name this test creates, so the asserts and the LIKE cleanup below match only
        ' this run's rows.
        Dim tag As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 6)
        ' PickFolder splits this whole string on "/" and walks the dialog tree from its "/" node,
        ' so the path has to be a slash-separated path from that root.
        Dim folder As String = Environment.GetEnvironmentVariable("WINDRIVES") & "/c/Router-SELTEVIA/" & tag
        ' The folder has to exist before the dialog can show it as a node to select.
        Directory.CreateDirectory(folder)
        ' The registry value from before the test ("1" if none is stored) is kept so the Finally
        ' block can write it back after the window saves its own choice.
        Dim oldLanguage As String = GetSetting("Mac2Code", "Language", "val", "1")
        Dim oldDir As String
        Using cn As New SqlConnection(AutomationDb)
            cn.Open()
            ' The old folder is needed twice: the window should load it into its text box, and the
            ' cleanup puts it back.
            oldDir = CStr(New SqlCommand("SELECT KnwDwgDir FROM SystemDefaults", cn).ExecuteScalar())
            ' The expected loaded text below has True for the second-shift box, and this row value
            ' is what supplies it.
            Call New SqlCommand("UPDATE SystemDefaults SET EnableTiaraSS = 1", cn).ExecuteNonQuery()
        End Using
        ' The UI callbacks write these locals, and the test reads them after RunWithDialogs
        ' returns; failure carries an exception out of the queued callback, which would not
        ' otherwise reach the test.
        Dim loaded As String = "", stillRunning As Boolean, failure As Exception = Nothing
        Try
            Dim texts = RunWithDialogs(
                Sub()
                    Dim mdi As Form = CType(Member(Member(Asm.GetType("SelleNex.My.MyProject"), "Forms"), "frmMDIMain"), Form)
                    Dim used As Boolean = False
                    ' The WinForms timer polls the open forms every 300 ms; its ticks still arrive
                    ' while the settings window and its folder dialog run modally, because their
                    ' message loops dispatch them.
                    Dim t As New Timer With {.Interval = 300}
                    AddHandler t.Tick, Sub()
                                           ' OpenForms is copied with ToList first, because forms
                                           ' opening or closing during the loop would change the
                                           ' collection while it is being walked.
                                           For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                               If f.GetType().Name = "DialogForm" Then PickFolder(f, folder)
                                               ' The used flag makes sure the settings window is
                                               ' driven just once, even though it stays open across
                                               ' many ticks.
                                               If TypeOf f Is SelleNex.frmSystemSettings AndAlso Not used Then
                                                   used = True
                                                   ' BeginInvoke queues the work on the window's own
                                                   ' message queue instead of running it inside the
                                                   ' tick handler, so the handler returns and later
                                                   ' ticks can still answer the folder dialog that
                                                   ' UseSettings opens.
                                                   f.BeginInvoke(Sub()
                                                                     Try
                                                                         loaded = UseSettings(f, tag)
                                                                     Catch ex As Exception
                                                                         failure = ex
                                                                         ' Closing the window on an error lets the modal menu
                                                                         ' click return so the run can end; the exception is
                                                                         ' rethrown after Application.Run.
                                                                         f.Close()
                                                                     End Try
                                                                 End Sub)
                                               End If
                                           Next
                                       End Sub
                    ' Shown fires once the main window is on screen, and BeginInvoke delays the
                    ' steps until after Shown has finished, so they run inside the window's
                    ' message loop.
                    AddHandler mdi.Shown, Sub() mdi.BeginInvoke(
                        Sub()
                            ' The timer starts before the click because PerformClick does not
                            ' return until the settings window closes.
                            t.Start()
                            Dim main As Object = Member(Asm.GetType("SelleNex.modStartUp"), "newFrmMain")
                            CType(Member(main, "mnuFile_RSelteviaSettings"), ToolStripMenuItem).PerformClick()
                            ' This is read after the settings window has closed, and the assert
                            ' below requires the main window to still be visible.
                            stillRunning = mdi.Visible
                            t.Dispose()
                            ' Closing the main window ends Application.Run below, which lets
                            ' RunWithDialogs return.
                            mdi.Close()
                        End Sub)
                    Application.Run(mdi)
                End Sub)
            If failure IsNot Nothing Then Throw New Exception("using the window failed", failure)
            Assert.Empty(texts)
            ' The loaded text is the old folder, the check state and the language items joined by
            ' "|"; with folder D it reads "D|True|English|Simplified Chinese|Spanish".
            Assert.Equal(oldDir & "|True|English|Simplified Chinese|Spanish", loaded)
            Assert.True(stillRunning)
            Using cn As New SqlConnection(AutomationDb)
                cn.Open()
                Assert.Equal(folder, CStr(New SqlCommand("SELECT KnwDwgDir FROM SystemDefaults", cn).ExecuteScalar()))
                ' A, B and C were added in that order, C was moved up past B and A was deleted, so
                ' by Priority the order left is C then B.
                Assert.Equal({tag & "C", tag & "B"}, Rows(cn, "SELECT LayerName FROM OutsideLayers WHERE LayerName LIKE '" & tag & "%' ORDER BY Priority"))
                ' X was deleted and Y was kept, so Y is the only exclude layer left.
                Assert.Equal({tag & "Y"}, Rows(cn, "SELECT LayerName FROM ExcLayer WHERE LayerName LIKE '" & tag & "%'"))
                Assert.Equal({"42"}, Rows(cn, "SELECT VarValue FROM DefaultDynVars WHERE DynVarName = '" & tag & "V'"))
            End Using
            ' Choosing Spanish, the third item in the list asserted above, stores "3".
            Assert.Equal("3", GetSetting("Mac2Code", "Language", "val", ""))
        Finally
            SaveSetting("Mac2Code", "Language", "val", oldLanguage)
            ' Directory.Delete without the recursive flag removes only an empty folder, which is
            ' how the test left it.
            Directory.Delete(folder)
            Using cn As New SqlConnection(AutomationDb)
                cn.Open()
                ' The cleanup puts the old folder back, sets EnableTiaraSS to 0 and deletes only
                ' rows whose names start with the tag.
                Dim cmd As New SqlCommand("UPDATE SystemDefaults SET KnwDwgDir = @d, EnableTiaraSS = 0; DELETE FROM OutsideLayers WHERE LayerName LIKE @t; DELETE FROM ExcLayer WHERE LayerName LIKE @t; DELETE FROM DefaultDynVars WHERE DynVarName LIKE @t", cn)
                cmd.Parameters.AddWithValue("@d", oldDir)
                cmd.Parameters.AddWithValue("@t", tag & "%")
                cmd.ExecuteNonQuery()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub PreviewOffIsStoredByOkAndLeftAsItWasByCancel()
        ' The generated settings' Default instance is fetched by reflection and typed as
        ' ApplicationSettingsBase, so values can be read by name and then saved or reloaded.
        Dim settings As Configuration.ApplicationSettingsBase = CType(Member(Asm.GetType("SelleNex.My.MySettings"), "Default"), Configuration.ApplicationSettingsBase)
        Dim was As Boolean = CBool(settings("PreviewOff")), stored As New List(Of Boolean)
        Try
            Dim texts = RunMain(Sub(main)
                                    ' Cancel runs first and OK second; each time the box is set to
                                    ' the opposite of was, so the reloaded values should be was
                                    ' and then Not was.
                                    For Each button As String In {"btnCancel", "btnOK"}
                                        ' The answer for the window is set up before the menu
                                        ' click that opens it.
                                        AnswerDialog("frmSystemSettings", Sub(f)
                                                                              CType(Member(f, "chkPreviewOff"), CheckBox).Checked = Not was
                                                                              CType(Member(f, button), Button).PerformClick()
                                                                          End Sub)
                                        CType(Member(main, "mnuFile_RSelteviaSettings"), ToolStripMenuItem).PerformClick()
                                        ' What the next start reads.
                                        settings.Reload()
                                        stored.Add(CBool(settings("PreviewOff")))
                                    Next
                                End Sub)
            Assert.Empty(texts)
            Assert.Equal({was, Not was}, stored)
        Finally
            ' The original value is written back and saved, so the next start reads what it read
            ' before the test.
            settings("PreviewOff") = was
            settings.Save()
        End Try
    End Sub

    ' What a user does in the window: reads what it loaded, picks the knowledge folder, chooses
    ' Spanish, adds three outside layers (the last moved up, the first deleted), two exclude
    ' layers (the first deleted) and a default dynamic variable, then OK.
    Private Shared Function UseSettings(ByVal s As Form, ByVal tag As String) As String
        ' C(n) fetches the window member named n through the Member helper.
        Dim C = Function(n As String) Member(s, n)
        ' This snapshot is taken before any edit, so it shows what the window loaded from the
        ' database and the registry.
        Dim loaded As String = CType(C("txtKnowledgeDrawingDir"), TextBox).Text & "|" & CType(C("chkEnableSecondShift"), CheckBox).Checked &
            "|" & String.Join("|", CType(C("cboLanguages"), ComboBox).Items.Cast(Of Object)())
        Dim tabs As TabControl = CType(C("tcRouterSELTEVIASettings"), TabControl)
        tabs.SelectedTab = CType(C("tpPaths"), TabPage)
        ' The click opens the folder dialog; the test's timer answers it with PickFolder, and only
        ' then does the click return.
        CType(C("btnKnowledgeFolder"), Button).PerformClick()
        CType(C("cboLanguages"), ComboBox).SelectedItem = "Spanish"

        tabs.SelectedTab = CType(C("tpLayerLists"), TabPage)
        Dim lvOut As ListView = CType(C("lvOutSideLayers"), ListView)
        ' n0 counts the layers already in the list, so the new layers A, B and C sit at n0, n0+1
        ' and n0+2.
        Dim n0 As Integer = lvOut.Items.Count
        For Each n As String In {"A", "B", "C"}
            CType(C("tsbOutsideLayer_Add"), ToolStripButton).PerformClick()
            TypeLabel(lvOut, tag & n)
        Next
        lvOut.Items(n0 + 2).Selected = True
        ' Moving C (at n0+2) up one place puts it at n0+1 and pushes B down to n0+2.
        CType(C("btnOutsideLayers_PriorityHigher"), Button).PerformClick()
        lvOut.Items(n0).Selected = True
        Press(lvOut, Keys.Delete)

        Dim lvExc As ListView = CType(C("lvExcludeLayers"), ListView)
        CType(C("tsbExcludeLayer_Add"), ToolStripButton).PerformClick()
        TypeLabel(lvExc, tag & "X")
        CType(C("cmnuExclude_Add"), ToolStripMenuItem).PerformClick()
        TypeLabel(lvExc, tag & "Y")
        ' After X and Y were added, Count - 2 points at X, so X is the one deleted.
        lvExc.Items(lvExc.Items.Count - 2).Selected = True
        Press(lvExc, Keys.Delete)

        CType(C("cmnuDynVars_Add"), ToolStripMenuItem).PerformClick()
        Dim dg As DataGridView = CType(C("dgDynamicVars"), DataGridView)
        ' r is the last grid row, which is taken to be the row the menu item just added.
        Dim r As Integer = dg.RowCount - 1
        For Each cell As String() In {New String() {"DynVarName", tag & "V"}, New String() {"VarValue", "42"}}
            dg.CurrentCell = dg(cell(0), r)
            ' BeginEdit(True) selects the cell's content, so the text set next replaces it instead
            ' of adding to it.
            dg.BeginEdit(True)
            dg.EditingControl.Text = cell(1)
        Next
        ' Moving the current cell commits the edit that is still open on VarValue, so the value 42
        ' is stored before OK.
        dg.CurrentCell = dg("DynVarName", r)

        CType(C("btnOK"), Button).PerformClick()
        Return loaded
    End Function

    ' The folder dialog: the user opens the tree from "/" down to the folder and presses OK.
    Private Shared Sub PickFolder(ByVal dialog As Form, ByVal folder As String)
        ' The tree is searched for by type name among all the nested controls of the dialog.
        Dim tree As TreeView = CType(Descendants(dialog).First(Function(c) c.GetType().Name = "FolderBrowserTreeView"), TreeView)
        ' RealPath is read by reflection whether the property is public or not.
        Dim realPath = Function(n As TreeNode) CStr(n.GetType().GetProperty("RealPath", NonPub Or BindingFlags.Public).GetValue(n, Nothing))
        Dim node As TreeNode = tree.Nodes(0)
        node.Expand()
        ' Under the first root node, the child whose RealPath is "/" is where the walk starts.
        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) realPath(n) = "/")
        ' Removing empty entries drops the leading slash, so "/c/x/Tabc" walks c, x, Tabc,
        ' expanding each node before its children are searched.
        For Each part As String In folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
        Next
        tree.SelectedNode = node
        ' The "&" is stripped from the caption because it only marks the button's access key.
        Descendants(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
    End Sub

    ' Typing a new name into the label editor the list opened (Mono keeps it in the list's item
    ' area), then Enter.
    Private Shared Sub TypeLabel(ByVal lv As ListView, ByVal text As String)
        Dim items As Object = GetType(ListView).GetField("item_control", NonPub).GetValue(lv)
        ' The editor's text box is read from two private fields, the list's item area and the box
        ' it holds, so the name can be typed the way a user's edit would be.
        Dim box As TextBox = CType(items.GetType().GetField("edit_text_box", NonPub).GetValue(items), TextBox)
        box.Text = text
        Press(box, Keys.Enter)
    End Sub

    Private Shared Sub Press(ByVal c As Control, ByVal key As Keys)
        ' OnKeyDown is protected, so it is called through reflection; that runs the control's own
        ' key handling without a real keystroke.
        c.GetType().GetMethod("OnKeyDown", NonPub).Invoke(c, New Object() {New KeyEventArgs(key)})
    End Sub

    Private Shared Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        ' The walk is depth-first: each child is followed by all of its own descendants.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Descendants(k)))
    End Function

    ''' <summary>
    ''' Each row's first column comes back as a string, in reader order, so Assert.Equal also checks
    ''' the ORDER BY result.
    ''' </summary>
    Private Shared Function Rows(ByVal cn As SqlConnection, ByVal sql As String) As String()
        Dim list As New List(Of String)
        Using r = New SqlCommand(sql, cn).ExecuteReader()
            While r.Read()
                list.Add(CStr(r(0)))
            End While
        End Using
        Return list.ToArray()
    End Function
End Class
