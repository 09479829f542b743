Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

<Collection("sql")>
Public Class CommaDelTests
    ''' <summary>
    ''' Takes the collection's SqlFixture but uses nothing from it.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    ' A comma-delimited file with one header row: part, material, qty, width, a variable, a label.
    Private Shared Function NewCsv() As String
        Dim d = NewFolder("comma")
        Dim csv = d & "\KITCHEN.csv"
        ' Row 1 quotes its path and has QTY=9 in the Var column; row 2 is unquoted and leaves Var
        ' empty.
        File.WriteAllLines(csv, {"Part,Mat,Qty,W,Var,Lbl", """C:\Parts\DOOR.dxf"",MEL34,2,12.5,QTY=9,Smith", "C:\Parts\SHELF.dxf,MEL58,4,30,,Jones"})
        Return csv
    End Function

    ' What Select File does once the file is chosen.
    Private Shared Sub LoadFile(f As Form, csv As String)
        ' Sets the public sExcelFileName and the non-public instance field sJbName to the path;
        ' the job name is later taken from it as KITCHEN.
        f.GetType().GetField("sExcelFileName").SetValue(f, csv)
        f.GetType().GetField("sJbName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, csv)
        CallOn(f, "ImportExcelSpreadsheet", csv)
        ' The controls are enabled by hand because PerformClick does nothing on a disabled button.
        For Each c In {"txtHeaderRows", "cboSavedFormat", "btnDeleteFormat", "btnRefresh", "btnImport", "btnSaveFormat"}
            Field(Of Control)(f, c).Enabled = True
        Next
    End Sub

    Private Shared Function Wizard(data As alraLio.clsData, userPart As Action(Of Form)) As DataSet
        ' Runs the wizard with Data set and XCLMain(Nothing, False); the DataSet it returns is
        ' what the tests read.
        Return Run("frmMain", userPart, Function() New rcIWCommaDel.clsXCLMain With {.Data = data}.XCLMain(Nothing, False))
    End Function

    <Fact>
    Public Sub SavedFormatIsSavedAppliedToTheImportAndDeleted()
        ' name is T plus six hex characters, so the saved format does not clash with one left from
        ' an earlier run.
        Dim data As New alraLio.clsData(), csv = NewCsv(), name = "T" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' first run: map the columns by hand and save the format
        Wizard(data, Sub(f)
                         LoadFile(f, csv)
                         Dim dg = Field(Of DataGridView)(f, "dg")
                         ' Pairs each field with its index, so column i of grid row 0 gets that
                         ' field: column 3 gets "X Dim".
                         For Each t In {"Part Name", "Part Material", "Qty", "X Dim", "Variable", "Label Info 1"}.Select(Function(v, i) (v, i))
                             dg.Item(t.i, 0).Value = t.v
                         Next
                         Field(Of TextBox)(f, "txtHeaderRows").Text = "1"
                         ' Queued as the answer to the name prompt that Save Format raises.
                         Answers.Enqueue(name)
                         Field(Of Button)(f, "btnSaveFormat").PerformClick()
                     End Sub)
        ' A new clsData reads the format from the database rather than from data's loaded tables.
        Dim saved = New alraLio.clsData().Entity_List_WizFormats.Retrieve(name)
        ' The spec begins with the header row count, followed by the column names in grid order.
        Assert.StartsWith("1,Part Name,Part Material,Qty,X Dim,Variable,Label Info 1,Select Data Type", saved.FormatSpec)

        ' second run: the saved format maps the file, and the import reads it
        Dim ds = Wizard(data, Sub(f)
                                  LoadFile(f, csv)
                                  Field(Of ComboBox)(f, "cboSavedFormat").SelectedItem = name
                                  Field(Of Button)(f, "btnImport").PerformClick()
                              End Sub)
        Assert.Empty(Messages)
        Dim rows = ds.Tables("DataItems").Rows
        Assert.Equal(2, rows.Count)
        ' The quotes around the first path are gone, the Var column's QTY=9 leaves Qty at 2, and
        ' the job name is the file name without its extension.
        Assert.Equal({"C:\Parts\DOOR.dxf", "MEL34", "2", "12.5", "Smith", "KITCHEN", "90", "2", "Same as Material"},
                     {rows(0)("PartName"), rows(0)("PartMaterial"), rows(0)("Qty"), rows(0)("XDim"), rows(0)("LabelInfo1"), rows(0)("JobName"), rows(0)("RotateAngle").ToString, rows(0)("JobPrintNest").ToString, rows(0)("NestRotation")})
        Assert.Equal({"C:\Parts\SHELF.dxf", "MEL58", "4", "30", "Jones"}, {rows(1)("PartName"), rows(1)("PartMaterial"), rows(1)("Qty"), rows(1)("XDim"), rows(1)("LabelInfo1")})
        ' Expansion10 carries a copy of the row's PartGUID.
        Assert.Equal(rows(0)("PartGUID"), rows(0)("Expansion10"))

        ' a later session: the format is deleted
        Wizard(New alraLio.clsData(), Sub(f)
                         LoadFile(f, csv)
                         ' Here the format is chosen through Text, not SelectedItem.
                         Field(Of ComboBox)(f, "cboSavedFormat").Text = name
                         Field(Of Button)(f, "btnDeleteFormat").PerformClick()
                     End Sub)
        Assert.Contains(Messages, Function(m) m.Contains("This saved format has been deleted."))
        Assert.Null(New alraLio.clsData().Entity_List_WizFormats.Retrieve(name))
    End Sub

    <Fact>
    Public Sub ImportWithoutTheRequiredColumnsIsRefused()
        Dim ds = Wizard(New alraLio.clsData(), Sub(f)
                                                   LoadFile(f, NewCsv())
                                                   ' Only Part Name is mapped, so the import stops
                                                   ' before writing any row.
                                                   Field(Of DataGridView)(f, "dg").Item(0, 0).Value = "Part Name"
                                                   Field(Of Button)(f, "btnImport").PerformClick()
                                               End Sub)
        Assert.Contains(Messages, Function(m) m.Contains("Part Name, Part Material and Quantity are required import fields."))
        Assert.Equal(0, ds.Tables("DataItems").Rows.Count)
    End Sub
End Class
