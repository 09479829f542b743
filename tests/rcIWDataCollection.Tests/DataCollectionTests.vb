Imports rcIWDataCollection
Imports Xunit

Public Class DataCollectionTests
    ' The 61 positional values a wizard passes (003/030 style), then the optional key.
    Private Shared Function AddPart(c As clsDataCollection, name As String, qty As String, Optional key As String = "") As ImportedDataItem
        ' Arguments go in by position only: name fills the first slot, qty the sixth and key the
        ' last, so a change to the Add signature shifts every value.
        Return c.ImpDataItems.Add(name, "MDF", "24", "12", "0.75", qty, "Desc", "", "0", "L1", "L2", "", "", _
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
            "0", "90", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
            2, 1, "", "Job1", True, 3, "Same as Material", False, "0", key)
    End Function

    <Fact>
    Public Sub CollectsPartsAndVariables()
        Dim c As New clsDataCollection
        AddPart(c, "C:\j\p1.dxf", "4.0")
        AddPart(c, "C:\j\p2.dxf", "12.75", "K2")
        c.ImpVarItems.Add("WIDTH", "24", "guid-1", "V1")
        Assert.Equal(2, c.ImpDataItems.Count)
        Dim p = c.ImpDataItems("K2")
        Assert.Equal("C:\j\p2.dxf", p.PartName)
        ' Qty keeps only the whole-number part: "12.75" is stored as "12", and "4.0" as "4"
        ' (checked below).
        Assert.Equal("12", p.Qty)
        Assert.Equal("MDF", p.PartMaterial)
        Assert.Equal("L2", p.LabelInfo2)
        Assert.Equal("90", p.RotateAngle)
        Assert.Equal("Job1", p.JobName)
        Assert.Equal(3, p.FillerQty)
        Assert.True(p.ShapeDone)
        Assert.Equal("4", c.ImpDataItems(1).Qty)
        Dim names As New List(Of String)
        For Each i As ImportedDataItem In c.ImpDataItems : names.Add(i.PartName) : Next
        Assert.Equal({"C:\j\p1.dxf", "C:\j\p2.dxf"}, names)
        c.ImpDataItems.Remove(1)
        ' Removing item 1 shifts the rest down, so the K2 part becomes item 1.
        Assert.Same(p, c.ImpDataItems(1))
        Assert.Equal("24", c.ImpVarItems("V1").VarValue)
        Assert.Equal("guid-1", c.ImpVarItems(1).PartGUID)
    End Sub

    <Fact>
    Public Sub DuplicateKeyAndMissingItemRaise()
        Dim c As New clsDataCollection
        AddPart(c, "a", "1", "K")
        ' Keys match without regard to case: "k" collides with "K", and the failed Add leaves the
        ' count at 1.
        Assert.ThrowsAny(Of ArgumentException)(Sub() AddPart(c, "b", "1", "k"))
        Assert.Equal(1, c.ImpDataItems.Count)
        ' Index 5 in a one-item collection must raise; any exception type passes.
        Assert.ThrowsAny(Of Exception)(Function() c.ImpDataItems(5))
    End Sub
End Class
