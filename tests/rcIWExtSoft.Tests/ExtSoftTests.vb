Imports System.IO
Imports Microsoft.Win32
Imports Xunit

Public Class ExtSoftTests
    Private Shared Function Import(folder As String) As rcIWDataCollection.clsDataCollection
        ' NCPLocation is set before every run, so each import starts from the same registry value.
        Registry.SetValue("HKEY_CURRENT_USER\Software\NC Fenmebex\NC Polaris", "NCPLocation", "C:\Router-SELTEVIA")
        Return Run("frmMain", Sub(f)
                                  ' Path is set late-bound through Object on the folder control
                                  ' before the import button is clicked.
                                  Field(Of Object)(f, "DirExtSwDir").Path = folder
                                  Field(Of Button)(f, "btnImportExtSwDXFs").PerformClick()
                              End Sub, Function() New rcIWExtSoft.clsExSWMain().ExSWmain())
    End Function

    <Fact>
    Public Sub FolderOfDxfFilesGivesOnePartPerExtremeDrawing()
        Dim d = NewFolder("extsw")
        WriteDxf(Path.Combine(d, "DOOR1G.dxf").Replace("\", "/"), {"INFORMATION", "JobName:KITCHEN"}, {"INFORMATION", "Cabinet Number:C12"}, {"INFORMATION", "Part Name:DOOR"},
                 {"INFORMATION", "Width:12"}, {"INFORMATION", "Length:30"}, {"INFORMATION", "Thickness:0.75"}, {"INFORMATION", "Material:MAPLE 3/4"})
        ' text on another layer, and a drawing without the seven fields, are not Extreme parts
        WriteDxf(Path.Combine(d, "OTHER.dxf").Replace("\", "/"), {"NOTES", "Material:OAK"}, {"INFORMATION", "Part Name:SHELF"})
        Dim dc = Import(d)
        Assert.Empty(Messages)
        ' Only DOOR1G has all seven INFORMATION texts; OTHER's Material text is on layer NOTES and
        ' it lacks the other fields, so it yields no part.
        Assert.Equal(1, dc.ImpDataItems.Count)
        Dim p = dc.ImpDataItems(1)
        ' PartName is the folder plus file name in backslash form, although the drawing was
        ' written through a forward-slash path.
        Assert.Equal({d & "\DOOR1G.dxf", "MAPLE 3/4", "1", "DOOR", "0", "C12", "", "90", "Same as Material", "0"},
                     {p.PartName, p.PartMaterial, p.Qty, p.Description, p.Backside, p.LabelInfo1, p.XDim, p.RotateAngle, p.PartNestRotation, p.MirrorType})
    End Sub

    <Fact>
    Public Sub EmptyFolderIsReportedAndGivesNothing()
        Dim dc = Import(NewFolder("extsw"))
        Assert.Equal(0, dc.ImpDataItems.Count)
        ' Run records each message box it closes, so the warning is looked for among Messages.
        Assert.Contains(Messages, Function(m) m.Contains("No DXF files in the current directory!"))
    End Sub

    <Fact>
    Public Sub CaptionExportListsEachControlOnce()
        ' The export writes frmIWExtreme.txt into this folder, so it is made first;
        ' CreateDirectory does nothing if it already exists.
        Directory.CreateDirectory("C:\AutomationDocs\Multilingual")
        Registry.SetValue("HKEY_CURRENT_USER\Software\NC Fenmebex\NC Polaris", "NCPLocation", "C:\Router-SELTEVIA")
        Run("frmMain", Sub(f)
                           Dim t = Field(Of fennoTra.clsData)(f, "Translator")
                           t.OpenFile("frmIWExtreme")
                           ' GetAllControls between OpenFile and CloseFile writes one
                           ' tab-separated line per control of the wizard form.
                           t.GetAllControls(f)
                           t.CloseFile()
                       End Sub, Function() New rcIWExtSoft.clsExSWMain().ExSWmain())
        ' The first tab-separated field of each line is the control name; the expected array has
        ' each name once, in the order written.
        Dim names = File.ReadAllLines("C:\AutomationDocs\Multilingual\frmIWExtreme.txt").Select(Function(l) l.Split(ControlChars.Tab)(0))
        Assert.Equal({"btnImportExtSwDXFs", "gbOptions", "lblSetAsDefault", "lblFolder"}, names)
    End Sub
End Class
