Imports Xunit

''' <summary>
''' Tests in the "sql" collection run one at a time and share the SqlFixture that xunit passes to
''' the constructor.
''' </summary>
<Collection("sql")>
Public Class XCLTests
    ''' <summary>
    ''' The fixture is taken only so that xunit supplies it to this collection; the body does not
    ''' use it.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    ' The wizard as 027 opens it. The workbook is read through Jet, which Mono lacks, so the grid
    ' gets here the rows that the read would put in it (row 0 keeps the column types).
    Private Shared Function Wizard(userPart As Action(Of DataGridView, Form)) As DataSet
        ' Run is given the form name, the steps to take on that form, and the call that opens the
        ' import module; Wizard returns the DataSet that this call gives back.
        Return Run("frmMain", Sub(f)
                                  Dim dg = Field(Of DataGridView)(f, "dg")
                                  ' One record has a full path and one has a bare name, so both
                                  ' ways of building PartName get tested.
                                  For Each r In {({"C:\Parts\DOOR.dxf", "MEL34", "2", "12", "Left"}), ({"SIDE.dxf", "MEL58", "1.0", "30", "Right"})}
                                      ' Rows.Add returns the index of the new row, and column c of
                                      ' that row takes the c-th value of the record.
                                      Dim i = dg.Rows.Add()
                                      For c = 0 To r.Length - 1
                                          dg.Item(c, i).Value = r(c)
                                      Next
                                  Next
                                  ' what Select File keeps of the workbook chosen
                                  f.GetType().GetField("sExcelFileName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "C:\Jobs\Kitchen.Rev2.xls")
                                  ' PerformClick raises Click only on a button that can be
                                  ' selected, and a button can't be selected while it is disabled.
                                  Field(Of Button)(f, "btnImport").Enabled = True
                                  ' userPart runs after the data rows exist and before the click,
                                  ' so it can write the column captions into row 0.
                                  userPart(dg, f)
                                  Field(Of Button)(f, "btnImport").PerformClick()
                              End Sub, Function() New rcIWXCL.clsXCLMain With {.Data = New alraLio.clsData()}.XCLMain())
    End Function

    <Fact>
    Public Sub MappedSheetRowsBecomeDataItems()
        Dim ds = Wizard(Sub(dg, f)
                            ' Select with an index pairs each caption with its column, so "Part
                            ' Name" goes over column 0 and "Description" over column 4.
                            For Each t In {"Part Name", "Part Material", "Qty", "Y Dim", "Description"}.Select(Function(v, i) (v, i))
                                dg.Item(t.i, 0).Value = t.v
                            Next
                        End Sub)
        ' Any message from the import fails the test, and the joined messages become the failure
        ' text.
        Assert.True(Messages.Count = 0, String.Join(vbLf, Messages))
        Dim rows = ds.Tables("DataItems").Rows
        Assert.Equal(2, rows.Count)
        ' RotateAngle "90" and JobName "Kitchen" are not in the grid; the import adds them.
        Assert.Equal({"C:\Parts\DOOR.dxf", "MEL34", "2", "12", "Left", "90", "Kitchen"}, {rows(0)("PartName"), rows(0)("PartMaterial"), rows(0)("Qty"), rows(0)("YDim"), rows(0)("Description"), rows(0)("RotateAngle").ToString, rows(0)("JobName")})
        ' a bare DXF name is put in the default DXF folder
        Assert.Equal({New alraLio.clsData().SysDef.DefaultDXFDir.Trim & "\SIDE.dxf", "MEL58", "1.0", "30", "Right"}, {rows(1)("PartName"), rows(1)("PartMaterial"), rows(1)("Qty"), rows(1)("YDim"), rows(1)("Description")})
    End Sub

    <Fact>
    Public Sub ImportWithoutAQtyColumnIsRefused()
        ' Part Name and Part Material are mapped, but no column is mapped as quantity.
        Dim ds = Wizard(Sub(dg, f)
                            dg.Item(0, 0).Value = "Part Name"
                            dg.Item(1, 0).Value = "Part Material"
                        End Sub)
        Assert.Contains(Messages, Function(m) m.Contains("Part Name, Part Material and Quantity are required import fields."))
        ' When the import is refused, no data item is written.
        Assert.Equal(0, ds.Tables("DataItems").Rows.Count)
    End Sub
End Class
