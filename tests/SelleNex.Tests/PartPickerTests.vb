' Behind the gate: Add Part's picker (frmFileOpen, opened as AddParts opens it) on a folder of drawings.
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Tests in the xUnit collection named sql run one after another, never alongside the other classes
''' here that carry the same attribute.
''' </summary>
<Collection("sql")>
Public Class PartPickerTests
    ''' <summary>
    ''' Taking the fixture as a parameter makes xUnit supply it; the test itself needs nothing from
    ''' it.
    ''' </summary>
    Public Sub New(ByVal fx As SqlFixture)
    End Sub

    <Fact>
    Public Sub PickerListsTheFolderByNameAndHandsBackThePick()
        ' Eight hex characters of a new GUID keep each run's folder apart from earlier ones.
        Dim d As String = "C:\Temp\Pick" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Directory.CreateDirectory(d & "\Sub")
        ' Three drawing types, a text file the picker is expected to leave out, and one drawing
        ' inside the subfolder.
        For Each n As String In {"Door.dwg", "Side.dxf", "Shelf.scn", "notes.txt", "Sub\Back.dwg"}
            File.WriteAllText(d & "\" & n, "x")
        Next
        ' What the program's start sets up: its utilities and data layer.
        Dim startUp As Type = Asm.GetType("SelleNex.modStartUp"), dataField As FieldInfo = startUp.GetField("Data")
        ' Saved so Finally can put back the data object the program held before.
        Dim oldData As Object = dataField.GetValue(Nothing)
        ' Utilities is set only when absent and is left in place afterwards.
        If startUp.GetField("Utilities").GetValue(Nothing) Is Nothing Then startUp.GetField("Utilities").SetValue(Nothing, New rcMiscFunctions.clsUtility)
        ' Part preview off (the program's setting), so picking needs no AutoCAD.
        Dim settings As Object = Member(Asm.GetType("SelleNex.My.MySettings"), "Default")
        Dim oldPreviewOff As Boolean = CBool(Member(settings, "PreviewOff"))
        settings.GetType().GetProperty("PreviewOff").SetValue(settings, True, Nothing)
        ' The previous last-used path is kept for Finally; the picker opens on this path, so the
        ' test points it at d.
        Dim oldPath As String = GetSetting("Mac2Code", "Paths", "LastSelectedPartPath", "")
        Dim listed As New List(Of String), inSub As New List(Of String), picked As New List(Of String)
        Try
            dataField.SetValue(Nothing, New alraLio.clsData())
            SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", d)
            Dim texts = RunWithDialogs(
                Sub()
                    Dim picker As New SelleNex.frmFileOpen
                    Dim lv As ListView = CType(picker.Controls.Find("lvLocalDrawings", True)(0), ListView)
                    ' ShowMe does not return until the picker closes, so the user's steps run from
                    ' its Shown event.
                    AddHandler picker.Shown, Sub()
                                                 listed.AddRange(lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                 ' The user opens the folder Sub and picks its drawing.
                                                 For Each i As ListViewItem In lv.Items
                                                     i.Selected = (i.Text = "Sub")
                                                 Next
                                                 ' Without a Sub entry the picker is closed at once
                                                 ' so the test cannot hang, and the listing assertion
                                                 ' then fails.
                                                 If lv.SelectedItems.Count = 0 Then picker.Close() : Exit Sub
                                                 ' The private double-click handler is invoked by
                                                 ' reflection to enter the selected folder.
                                                 GetType(SelleNex.frmFileOpen).GetMethod("lvLocalDrawings_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(picker, {lv, EventArgs.Empty})
                                                 inSub.AddRange(lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                 lv.Items(0).Selected = True
                                                 ' Select Part closes the picker, and ShowMe then
                                                 ' returns the selection.
                                                 CType(picker.Controls.Find("btnSelectPart", True)(0), Button).PerformClick()
                                             End Sub
                    ' AddParts joins the folder and each picked name.
                    Dim items As ListView.SelectedListViewItemCollection = picker.ShowMe(True)
                    If items IsNot Nothing Then
                        For Each it As ListViewItem In items
                            ' The drive box holds the current folder with a trailing backslash: d
                            ' & "\Sub\" plus "Back.dwg" gives the expected d & "\Sub\Back.dwg".
                            picked.Add(CType(Member(picker, "cboLocalDrives"), ToolStripComboBox).Text & it.Text)
                        Next
                    End If
                    picker.Dispose()
                End Sub)
            Assert.Empty(texts)
            ' The subfolder comes first, then the drawings by name; notes.txt is not listed.
            Assert.Equal({"Sub", "Door.dwg", "Shelf.scn", "Side.dxf"}, listed)
            Assert.Equal({"Back.dwg"}, inSub)
            Assert.Equal({d & "\Sub\Back.dwg"}, picked)
        Finally
            ' Settings are restored in reverse order of change, then the folder is deleted with
            ' its contents.
            SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", oldPath)
            settings.GetType().GetProperty("PreviewOff").SetValue(settings, oldPreviewOff, Nothing)
            dataField.SetValue(Nothing, oldData)
            Directory.Delete(d, True)
        End Try
    End Sub

End Class
