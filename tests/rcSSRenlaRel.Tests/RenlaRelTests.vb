Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The test shares the "sql" collection, so it never runs at the same time as the other database
''' tests.
''' </summary>
<Collection("sql")>
Public Class RenlaRelTests
    ''' <summary>
    ''' The module reads its settings from this key, so the test writes them before it opens the
    ''' form.
    ''' </summary>
    Private Const AppKey As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"

    Public Sub New(fx As SqlFixture)
    End Sub

    <Fact>
    Public Sub CsvRowsBecomePartsWithTheirLabels_AndScnTaggedVarsGoToTheDatabase()
        Dim root = NewFolder("renla")
        Directory.CreateDirectory(root & "\CAB1")
        ' an SCN macro: header record (version in field 12) and one tagged variable W
        Dim blank = String.Join(",", Enumerable.Repeat("x", 20))
        ' The VAR record gives name W, formula X*2, value 48 and the TAGGED mark, and all three of
        ' these are checked at the end.
        File.WriteAllLines(root & "\CAB1\SIDE.scn", {"PANEL,a,b,c,d,e,f,g,h,i,j,5," & blank, "VAR,W,X*2,48,TAGGED,f,g,h,i,j,k,1," & blank})
        ' The file's name without its extension becomes the job name "ORDER7".
        Dim csv = Path.Combine(root, "ORDER7.txt")
        ' every line is a part, the last one included
        File.WriteAllLines(csv, {"""CAB1"",DOOR.dxf,2,MEL34,Smith,3,1/5/2024,PO9,1", "CAB1,SIDE.scn,1,MEL58,Jones,1,1/6/2024,PO9,0", "CAB1,TOP,4,MEL34,Smith,4,1/5/2024,PO9,2"})
        ' the folder the user browsed to last time is the default path; labels: "3" = Qty, "45" = material and customer
        Registry.SetValue(AppKey, "RenlaRel1LastSelectedPath", root)
        ' TOP has no extension, so it takes this default and becomes TOP.dxf.
        Registry.SetValue(AppKey, "DefaultsDefaultExt", "dxf")
        Registry.SetValue(AppKey, "RenlaRel1LabelOne", "3")
        ' With these captions, label two comes out as "Mat " + material + "/" + customer, for
        ' example "Mat MEL34/Smith".
        Registry.SetValue(AppKey, "RenlaRel1LabelTwo", "45")
        Registry.SetValue(AppKey, "RenlaRel1QuantityCaption", "Qty ")
        Registry.SetValue(AppKey, "RenlaRel1MatCodeCaption", "Mat ")
        Registry.SetValue(AppKey, "RenlaRel1CustomerNameCaption", "/")
        Dim data As New alraLio.clsData()
        ' The test keeps its own reference to this clsData, so it can read the tagged variables
        ' that the import stored through it.
        Dim main As New rcSSRenlaRel.clsMain With {.Data = data}
        Dim shownPath As String = Nothing
        Dim dc = Run("frmMain", Sub(f)
                                    ' The path box is read before the import, to check that it
                                    ' shows the last selected folder.
                                    shownPath = Field(Of TextBox)(f, "txtDefaultPath").Text
                                    ' what Select Data File does once the file is chosen
                                    CallOn(f, "ImportExcelSpreadsheet", csv)
                                    Field(Of TextBox)(f, "txtDataLocation").Text = csv
                                    Field(Of Button)(f, "btnImport").Enabled = True
                                    Field(Of Button)(f, "btnImport").PerformClick()
                                End Sub, Function() main.Custom1Main())
        Assert.Empty(Messages)
        Assert.Equal(root, shownPath)
        ' There are three lines and three items, indexed from 1.
        Assert.Equal(3, dc.ImpDataItems.Count)
        Dim p = dc.ImpDataItems(1)
        ' The part path is the data file's folder, then the first field as a subfolder, then the
        ' file name, and the first field also becomes the description.
        Assert.Equal({root & "\CAB1\DOOR.dxf", "MEL34", "2", "CAB1", "Qty 2", "Mat MEL34/Smith", "", "90", "ORDER7", "True", "Same as Material"},
                     {p.PartName, p.PartMaterial, p.Qty, p.Description, p.LabelInfo1, p.LabelInfo2, p.LabelInfo3, p.RotateAngle, p.JobName, CStr(p.ShapeDone), p.PartNestRotation})
        ' a name without an extension takes the default one
        Assert.Equal({root & "\CAB1\TOP.dxf", "4"}, {dc.ImpDataItems(3).PartName, dc.ImpDataItems(3).Qty})
        Dim scn = dc.ImpDataItems(2)
        Assert.Equal(root & "\CAB1\SIDE.scn", scn.PartName)
        ' Expansion10 holds the key that the SCN part's tagged variables are stored under.
        Dim vars = data.TagVar_Functions_GetTaggedVarsByPart(scn.Expansion10)
        Assert.Equal(1, vars.Count)
        Assert.Equal({"W", "48", "X*2"}, {vars(0).VarName, vars(0).VarValue, vars(0).VarFormula})
    End Sub

    <Fact>
    Public Sub LabelFieldWhoseOnlyBoxIsUntickedAgainIsSavedEmpty()
        Dim f As New rcSSRenlaRel.frmConfigLabels With {.sLabel1 = "", .sLabel2 = "", .sLabel3 = "", .sLabel4 = ""}
        Field(Of CheckBox)(f, "chkQty1").Checked = True
        ' Ticking the box and then unticking it must leave label one with no fields.
        Field(Of CheckBox)(f, "chkQty1").Checked = False
        Field(Of CheckBox)(f, "chkMatCode2").Checked = True
        ' The Save handler is private, so it is called directly instead of through a click.
        CallOn(f, "btnSave_Click", f, EventArgs.Empty)
        ' Label two is saved as "4", the material code alone; "45" in the other test adds the
        ' customer.
        Assert.Equal({"", "4", "", ""}, {"One", "Two", "Three", "Four"}.Select(Function(n) DirectCast(Registry.GetValue(AppKey, "RenlaRel1Label" & n, Nothing), String)).ToArray())
        f.Dispose()
    End Sub
End Class
