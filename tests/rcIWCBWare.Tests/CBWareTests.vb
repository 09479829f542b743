Imports System.IO
Imports Microsoft.Win32
Imports Xunit

Public Class CBWareTests
    ' Shows the wizard; the user names the layers of each field (Set as Default), picks the folder and imports.
    Private Shared Function Import(folder As String, ParamArray layers() As String) As rcIWDataCollection.clsDataCollection
        ' Points the install location value at the root folder that the test later reads
        ' cbware_layers.dat from.
        Registry.SetValue("HKEY_CURRENT_USER\Software\NC Fenmebex\NC Polaris", "NCPLocation", "C:\Router-SELTEVIA")
        Return Run("frmMain", Sub(f)
                                  Dim boxes = Field(Of Object)(f, "txtLayers")
                                  ' Eight layer names are needed, one per text box in order; fewer
                                  ' throw IndexOutOfRangeException.
                                  For i As Short = 0 To 7
                                      boxes(i).Text = layers(i)
                                  Next
                                  ' Set as Default writes the layer list that is checked after the
                                  ' import.
                                  Field(Of Button)(f, "cmdSetAsDefault").PerformClick()
                                  ' DirCBWareDir is reached late-bound through Object and is given
                                  ' the folder through its Path property.
                                  Field(Of Object)(f, "DirCBWareDir").Path = folder
                                  Field(Of Button)(f, "btnImportCbwareDXFs").PerformClick()
                              End Sub, Function() New rcIWCBWare.clsCBWMain().CBWmain())
    End Function

    <Fact>
    Public Sub FolderOfDxfFilesGivesOnePartPerCabnetWareDrawing()
        Dim d = NewFolder("cbw")
        ' The qty layer is written in lower case yet read through the layer named QTY, and E2's
        ' empty text becomes an empty LabelInfo2; the text on layer 0 is ignored.
        WriteDxf(Path.Combine(d, "PANEL3.dxf").Replace("\", "/"), {"PNAME", "P1"}, {"MAT", "MEL 3/4"}, {"DESC", "Left end"}, {"qty", "4"},
                 {"E1", "PVC"}, {"E2", ""}, {"E3", "PVC"}, {"E4", "NONE"}, {"0", "ignored"})
        ' no quantity text: not a CabnetWare part
        WriteDxf(Path.Combine(d, "SHELF.dxf").Replace("\", "/"), {"PNAME", "P2"}, {"MAT", "MEL 3/4"})
        Dim dc = Import(d, "PNAME", "MAT", "DESC", "QTY", "E1", "E2", "E3", "E4")
        Assert.Empty(Messages)
        Assert.Equal("Part Name,PNAME", File.ReadAllLines("C:\Router-SELTEVIA\Automation\cbware_layers.dat")(0))
        ' SHELF has no quantity text, so PANEL3 is the only item; ImpDataItems is indexed from 1.
        Assert.Equal(1, dc.ImpDataItems.Count)
        Dim p = dc.ImpDataItems(1)
        ' Fields not in the drawing take fixed defaults, such as Backside 2, RotateAngle 90 and
        ' nest rotation Same as Material; PartName comes back with backslashes although the file
        ' was written with forward slashes.
        Assert.Equal({d & "\PANEL3.dxf", "MEL 3/4", "4", "Left end", "2", "PVC", "", "PVC", "NONE", "90", "2", "", "True", "0", "Same as Material", "False", "0"},
                     {p.PartName, p.PartMaterial, p.Qty, p.Description, p.Backside, p.LabelInfo1, p.LabelInfo2, p.LabelInfo3, p.LabelInfo4, p.RotateAngle,
                      CStr(p.JobPrintNests), p.JobName, CStr(p.ShapeDone), p.FillerQty, p.PartNestRotation, CStr(p.Mirror), p.MirrorType})
    End Sub

    <Fact>
    Public Sub EmptyFolderIsReportedAndGivesNothing()
        Dim dc = Import(NewFolder("cbw"), "PNAME", "MAT", "DESC", "QTY", "E1", "E2", "E3", "E4")
        Assert.Equal(0, dc.ImpDataItems.Count)
        Assert.Contains(Messages, Function(m) m.Contains("No DXF files in the current directory!"))
    End Sub
End Class
