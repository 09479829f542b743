Imports System.IO
Imports Xunit

<Collection("sql")>
Public Class Custom1Tests
    Public Sub New(fx As SqlFixture)
    End Sub

    ' The command-line run of 001 (import kind 2): CSV file and saved format, no window.
    Private Shared Function Custom1(data As alraLio.clsData, file As String, format As String) As rcIWDataCollection.clsDataCollection
        ' Run gets "(none)", so any window that appears, such as a message box, is recorded in
        ' Messages and closed rather than driven.
        Dim c As New rcIWCustom1.clsCustom1Main With {.Data = data, .Automated = True, .FileName = file, .SavedFormat = format, .ImpWiz = "2"}
        Return Run("(none)", Sub(f)
                             End Sub, Function() c.Custom1Main())
    End Function

    <Fact>
    Public Sub CsvWithSavedFormatGivesItsParts()
        Dim data As New alraLio.clsData(), name = "C" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The spec's types follow the line's fields in order: Qty, Part Name, an ignored field,
        ' Part Material, Description, Y Dim.
        data.Entity_List_WizFormats.Add(New rcNewDataLayer.WizFormat With {.FormatName = name, .FormatSpec = "0,Qty,Part Name,Ignore,Part Material,Description,Y Dim:", .MaterialFormat = False}, True)
        Dim csv = NewFolder("custom1") & "\ORDER12.csv"
        File.WriteAllLines(csv, {"3,C:\Parts\DOOR.dxf,x,MEL34,Door left,14", "1,""C:\Parts\BACK.dwg"",x,HDF,Back,20"})
        Dim dc = Custom1(data, csv, name)
        Assert.Empty(Messages)
        Assert.Equal(2, dc.ImpDataItems.Count)
        ' ImpDataItems is indexed from 1, so item 1 is the DOOR line.
        Dim p = dc.ImpDataItems(1)
        ' XDim is empty because no column is typed X Dim; JobName is the file name ORDER12 without
        ' its extension.
        Assert.Equal({"C:\Parts\DOOR.dxf", "MEL34", "3", "Door left", "14", "", "ORDER12", "90", "Same as Material", "False"},
                     {p.PartName, p.PartMaterial, p.Qty, p.Description, p.YDim, p.XDim, p.JobName, p.RotateAngle, p.PartNestRotation, CStr(p.Mirror)})
        Assert.Equal({"C:\Parts\BACK.dwg", "HDF", "1", "Back"}, {dc.ImpDataItems(2).PartName, dc.ImpDataItems(2).PartMaterial, dc.ImpDataItems(2).Qty, dc.ImpDataItems(2).Description})
        Assert.NotEqual("", p.Expansion10)
    End Sub

    <Fact>
    Public Sub EmptyFileNameGivesNoParts()
        ' With an empty file name nothing is read; the run ends with no parts and the
        ' required-fields message.
        Dim dc = Custom1(New alraLio.clsData(), "", "none")
        Assert.Equal(0, dc.ImpDataItems.Count)
        Assert.Contains(Messages, Function(m) m.Contains("Part Name, Part Material and Quantity are required import fields."))
    End Sub
End Class
