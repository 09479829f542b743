' The layout designer's jobs, driven through its own buttons. Layouts live in the designer's fixed
' folder C:\Router-SELTEVIA\LabelTemplates\Layouts\ (mapped by the WinPaths preload); each test uses
' its own "Test …" names and removes its files.
Public Class TemplateDesignerTests
    Implements IDisposable

    Private Const LayoutDir As String = "C:\Router-SELTEVIA\LabelTemplates\Layouts\"
    ''' <summary>
    ''' The serializer writes layout files directly for setup and reads saved files back, bypassing
    ''' the designer.
    ''' </summary>
    Private ReadOnly serializer As New LabelTemplateXMLSerializer
    ''' <summary>
    ''' Every designer shown is kept here so Dispose closes it even when a test fails partway.
    ''' </summary>
    Private ReadOnly opened As New List(Of Form)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the folder is checked before every test.
    ''' </summary>
    Public Sub New()
        If Not Directory.Exists(LayoutDir) Then Directory.CreateDirectory(LayoutDir)
    End Sub

    ''' <summary>
    ''' Dispose runs after each test and removes every file under the fixed test names, whichever of
    ''' them the test made.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In opened : f.Dispose() : Next
        For Each name In {"Test New", "Test Edit", "Test Delete", "Test Grid", "Test Renamed"}
            If File.Exists(LayoutDir & name & ".xml") Then File.Delete(LayoutDir & name & ".xml")
        Next
    End Sub

    ' An 8.5 x 11 page of rows x cols panels, 2.625 x 1 each.
    Private Shared Function Sample(name As String, rows As Single, cols As Single) As LabelLayoutTemplate
        ' Across the page the panels fill it exactly: 2 × 0.1875 + 3 × 2.625 + 2 × 0.125 = 8.5,
        ' assuming panel margins fall only between panels.
        Return New LabelLayoutTemplate With {.Name = name, .NumPanelsVertical = rows, .NumPanelsHorizontal = cols,
            .PageSizeHorizontal = 8.5F, .PageSizeVertical = 11, .PageMarginHorizontal = 0.1875F, .PageMarginVertical = 0.5F,
            .PanelSizeHorizontal = 2.625F, .PanelSizeVertical = 1, .PanelMarginHorizontal = 0.125F, .PanelMarginVertical = 0.125F}
    End Function

    ''' <summary>
    ''' Show doesn't block; DoEvents lets the load handlers run so the grid is filled before the
    ''' test reads it.
    ''' </summary>
    Private Function Open() As TemplateDesigner
        Dim designer As New TemplateDesigner
        opened.Add(designer)
        designer.Show()
        Application.DoEvents()
        Return designer
    End Function

    Private Shared Function Ctl(Of T As Control)(f As Control, name As String) As T
        ' Find searches nested controls too; indexing 0 throws when no control has the name, so a
        ' renamed control fails the test at once.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Nothing is returned when no row has the name, which the delete test asserts on.
    ''' </summary>
    Private Shared Function RowOf(designer As Form, name As String) As DataGridViewRow
        Return Ctl(Of DataGridView)(designer, "layoutGridView").Rows.Cast(Of DataGridViewRow)().
            FirstOrDefault(Function(r) CStr(r.Cells("nameDataGridViewTextBoxColumn").Value) = name)
    End Function

    Private Shared Sub SelectRow(designer As Form, name As String)
        Dim grid = Ctl(Of DataGridView)(designer, "layoutGridView")
        grid.ClearSelection()
        ' ClearSelection runs first so that only the named row is selected; a missing row throws a
        ' NullReferenceException here.
        RowOf(designer, name).Selected = True
        Application.DoEvents()
    End Sub

    ' Clicks a designer button whose handler shows TemplateCreatorForm; answer() works the dialog.
    Private Shared Sub ClickWithDialog(designer As Form, button As String, answer As Action(Of TemplateCreatorForm))
        ' PerformClick blocks while the handler shows the dialog modally; the timer still ticks
        ' inside the dialog's message loop, finds the dialog, and stops before calling answer, so
        ' answer runs once.
        Dim failure As Exception = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dlg = Application.OpenForms.OfType(Of TemplateCreatorForm)().FirstOrDefault()
                If dlg Is Nothing Then Return
                timer.Stop()
                Try
                    answer(dlg)
                Catch ex As Exception
                    ' An exception thrown in a tick would be lost in the message loop, so it is
                    ' kept and rethrown after the click returns.
                    failure = ex
                End Try
                ' If answer left the dialog open, Cancel closes it so that ShowDialog returns and
                ' the test cannot hang.
                If dlg.DialogResult = DialogResult.None Then dlg.DialogResult = DialogResult.Cancel
            End Sub
        timer.Start()
        Ctl(Of Button)(designer, button).PerformClick()
        timer.Dispose()
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Shared Sub SetNumber(dlg As Form, name As String, value As Decimal)
        ' A value outside the control's Minimum and Maximum throws ArgumentOutOfRangeException.
        Ctl(Of NumericUpDown)(dlg, name).Value = value
    End Sub

    <Fact>
    Public Sub NewLayoutIsSavedAndReopensFromItsFile()
        Dim designer = Open()
        ClickWithDialog(designer, "newButton",
            Sub(dlg)
                Ctl(Of TextBox)(dlg, "nameTextBox").Text = "Test New"
                SetNumber(dlg, "pageWidthUpDown", 8.5D) : SetNumber(dlg, "pageHeightUpDown", 11)
                SetNumber(dlg, "rowsUpDown", 10) : SetNumber(dlg, "columnsUpDown", 3)
                SetNumber(dlg, "pageMarginVerticalUpDown", 0.5D) : SetNumber(dlg, "panelMarginHorizontalUpDown", 0.125D)
                Ctl(Of Button)(dlg, "okButton").PerformClick()
            End Sub)
        Assert.True(File.Exists(LayoutDir & "Test New.xml"))

        ' A second designer reads the layouts afresh from the folder, so these values come from
        ' the saved file rather than the first window's rows.
        Dim row = RowOf(Open(), "Test New")
        ' Assert.Equal compares the boxed cell value with Equals, so the cell must hold a Single;
        ' a Decimal or Double 10 would fail.
        Assert.Equal(10.0F, row.Cells("numPanelsVerticalDataGridViewTextBoxColumn").Value)
        Assert.Equal(3.0F, row.Cells("numPanelsHorizontalDataGridViewTextBoxColumn").Value)
        Assert.Equal(8.5F, row.Cells("pageSizeHorizontalDataGridViewTextBoxColumn").Value)
        Assert.Equal(0.5F, row.Cells("pageMarginVerticalDataGridViewTextBoxColumn").Value)
        Assert.Equal(0.125F, row.Cells("panelMarginHorizontalDataGridViewTextBoxColumn").Value)
    End Sub

    <Fact>
    Public Sub EditedLayoutIsSavedAgain()
        serializer.SerializeLabelLayoutTemplate(LayoutDir & "Test Edit.xml", Sample("Test Edit", 2, 2))
        Dim designer = Open()
        SelectRow(designer, "Test Edit")
        Dim shownRows As Decimal
        ClickWithDialog(designer, "EditButton",
            Sub(dlg)
                shownRows = Ctl(Of NumericUpDown)(dlg, "rowsUpDown").Value
                SetNumber(dlg, "rowsUpDown", 4)
                Ctl(Of Button)(dlg, "okButton").PerformClick()
            End Sub)
        ' The dialog must open on the selected layout's values; the saved file keeps the untouched
        ' panel width of 2.625.
        Assert.Equal(2D, shownRows)
        Dim saved = serializer.DeserializeLabelLayoutTemplate(LayoutDir & "Test Edit.xml")
        Assert.Equal(4.0F, saved.NumPanelsVertical)
        Assert.Equal(2.625F, saved.PanelSizeHorizontal)
        Assert.Equal(4.0F, RowOf(designer, "Test Edit").Cells("numPanelsVerticalDataGridViewTextBoxColumn").Value)
    End Sub

    ' A layout's name is its file's name: one file and one row per name, through rename and reuse.
    <Fact>
    Public Sub EachLayoutNameHoldsOneFileAndOneRow()
        serializer.SerializeLabelLayoutTemplate(LayoutDir & "Test Edit.xml", Sample("Test Edit", 2, 2))
        serializer.SerializeLabelLayoutTemplate(LayoutDir & "Test Delete.xml", Sample("Test Delete", 1, 1))
        Dim designer = Open()
        Dim rename = Sub(name As String)
                         SelectRow(designer, name)
                         ClickWithDialog(designer, "EditButton",
                             Sub(dlg)
                                 Ctl(Of TextBox)(dlg, "nameTextBox").Text = "Test Renamed"
                                 Ctl(Of Button)(dlg, "okButton").PerformClick()
                             End Sub)
                     End Sub
        Dim renamedRows = Function() Ctl(Of DataGridView)(designer, "layoutGridView").Rows.Cast(Of DataGridViewRow)().
            Where(Function(r) CStr(r.Cells("nameDataGridViewTextBoxColumn").Value) = "Test Renamed").ToList()

        ' Renaming "Test Edit" moves its file to "Test Renamed"; a new layout of that name with 5
        ' rows must then replace it, leaving one row.
        rename("Test Edit")
        Assert.False(File.Exists(LayoutDir & "Test Edit.xml"))
        Assert.True(File.Exists(LayoutDir & "Test Renamed.xml"))

        ClickWithDialog(designer, "newButton",
            Sub(dlg)
                Ctl(Of TextBox)(dlg, "nameTextBox").Text = "Test Renamed"
                SetNumber(dlg, "rowsUpDown", 5)
                Ctl(Of Button)(dlg, "okButton").PerformClick()
            End Sub)
        Assert.Single(renamedRows())
        Assert.Equal(5.0F, renamedRows()(0).Cells("numPanelsVerticalDataGridViewTextBoxColumn").Value)

        ' Renaming "Test Delete" (1 row) onto the taken name removes its file and leaves a single
        ' "Test Renamed" row showing 1.
        rename("Test Delete")
        Assert.False(File.Exists(LayoutDir & "Test Delete.xml"))
        Assert.Single(renamedRows())
        Assert.Equal(1.0F, renamedRows()(0).Cells("numPanelsVerticalDataGridViewTextBoxColumn").Value)
    End Sub

    <Fact>
    Public Sub DeleteRemovesFileAndRow()
        serializer.SerializeLabelLayoutTemplate(LayoutDir & "Test Delete.xml", Sample("Test Delete", 1, 1))
        Dim designer = Open()
        SelectRow(designer, "Test Delete")
        Ctl(Of Button)(designer, "DeleteButton").PerformClick()
        Assert.False(File.Exists(LayoutDir & "Test Delete.xml"))
        Assert.Null(RowOf(designer, "Test Delete"))
    End Sub

    <Fact>
    Public Sub PreviewDrawsLabelGrid()
        Dim layout = Sample("Test Grid", 2, 3)
        serializer.SerializeLabelLayoutTemplate(LayoutDir & "Test Grid.xml", layout)
        Dim designer = Open()
        SelectRow(designer, "Test Grid")
        Dim preview = Ctl(Of templatePreview)(designer, "templatePreview1")
        Using bmp As New Bitmap(preview.Width, preview.Height)
            preview.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            ' Across the middle of the first row: 3 panels, 2 edges each; down the first column: 2 panels.
            Dim y = CInt((layout.PageMarginVertical + layout.PanelSizeVertical / 2) * bmp.Height / layout.PageSizeVertical)
            Dim x = CInt((layout.PageMarginHorizontal + layout.PanelSizeHorizontal / 2) * bmp.Width / layout.PageSizeHorizontal)
            Assert.Equal(6, Edges(Enumerable.Range(0, bmp.Width).Select(Function(i) bmp.GetPixel(i, y))))
            Assert.Equal(4, Edges(Enumerable.Range(0, bmp.Height).Select(Function(i) bmp.GetPixel(x, i))))
            ' The point (2, 2) lies in the page margin, so it must stay white.
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(2, 2).ToArgb())
        End Using
    End Sub

    Private Shared Function Edges(line As IEnumerable(Of Color)) As Integer
        ' Edges counts runs of dark pixels with brightness under 0.5, so a line several pixels
        ' thick counts once; light, dark, dark, light, dark gives 2.
        Dim count = 0, wasDark = False
        For Each c In line
            Dim dark = c.GetBrightness() < 0.5
            If dark AndAlso Not wasDark Then count += 1
            wasDark = dark
        Next
        Return count
    End Function

    <Fact>
    Public Sub EmptyNameIsRefused()
        Dim designer = Open()
        Dim rowsBefore = Ctl(Of DataGridView)(designer, "layoutGridView").Rows.Count
        Dim stayedOpen As Boolean
        ClickWithDialog(designer, "newButton",
            Sub(dlg)
                ' A name of spaces only must be refused: after OK the dialog is still open
                ' (DialogResult None), and ClickWithDialog then cancels it.
                Ctl(Of TextBox)(dlg, "nameTextBox").Text = "  "
                Ctl(Of Button)(dlg, "okButton").PerformClick()
                stayedOpen = (dlg.DialogResult = DialogResult.None)
            End Sub)
        Assert.True(stayedOpen)
        Assert.Equal(rowsBefore, Ctl(Of DataGridView)(designer, "layoutGridView").Rows.Count)
        ' ".xml" is the file that a blank name would produce.
        Assert.False(File.Exists(LayoutDir & ".xml"))
    End Sub
End Class
