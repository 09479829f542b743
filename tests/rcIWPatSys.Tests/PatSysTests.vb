Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class PatSysTests
    ' Shows the wizard through the host entry point with the version format saved as the user left
    ' it; once up, ticks the options given and reads the file the way its Select button does.
    Private Shared Function RunWizard(file As String, oldFormat As Boolean, ParamArray tick() As String) As rcIWDataCollection.clsDataCollection
        ' SaveSetting writes under the Mac2Code\PSImportWiz section. Format gets "True" or "False"
        ' from oldFormat, and XYDim is reset so each run starts from the same state.
        SaveSetting("Mac2Code", "PSImportWiz", "Format", CStr(oldFormat))
        SaveSetting("Mac2Code", "PSImportWiz", "XYDim", "False")
        ' Declared before assignment so the same delegate instance can be removed in Finally.
        Dim handler As EventHandler = Nothing
        handler = Sub(s, e)
                      ' Copied to an array because closing a form inside the loop changes
                      ' OpenForms.
                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                          ' Idle fires repeatedly; the Tag marker makes the handler act on each
                          ' wizard form just once.
                          If f.Name = "frmMain" AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                              f.Tag = "done"
                              ' Each name must be a CheckBox placed directly on the form,
                              ' otherwise the lookup or the cast throws.
                              For Each n In tick : CType(f.Controls(n), CheckBox).Checked = True : Next
                              ' Calls the private import method by reflection, passing the path as
                              ' the Select button would.
                              f.GetType().GetMethod("ImportPatSysJob", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {file})
                              ' Closing the form lets PatSysMain return its collection.
                              f.Close()
                          End If
                      Next
                  End Sub
        AddHandler Application.Idle, handler
        Try
            Return New rcIWPatSys.clsPatSysMain().PatSysMain()
        Finally
            ' Unhooked in Finally so idle events during later tests never reach this handler.
            RemoveHandler Application.Idle, handler
        End Try
    End Function

    ''' <summary>
    ''' Flattens an item into a fixed 14-field order, so one array comparison checks every mapped
    ''' property.
    ''' </summary>
    Private Shared Function Fields(p As rcIWDataCollection.ImportedDataItem) As String()
        Return {p.PartName, p.PartMaterial, p.XDim, p.YDim, p.ZDim, p.Qty, p.Description, p.Backside, p.LabelInfo1, p.LabelInfo2, p.LabelInfo3, p.LabelInfo4, p.RotatePart, p.RotateAngle}
    End Function

    <Fact>
    Public Sub Version5FileIntoCollection()
        ' GetTempFileName creates the file, which WriteAllLines then overwrites.
        Dim f = Path.GetTempFileName()
        File.WriteAllLines(f, {"""PANEL1"",2,""MDF 0.75"",12,24,""O1"",""C1"",""P100"",5,""LF1"",1,""M1"",""V1"",0.75,""S1"",0.7,0.8,""Cust"",""G1"",10,2,""LOT1""",
                               """SCRAP.DXF"",1,""DO NOT CUT"",1,1,""O1"",""C1"",""P101"",1,"""",0,""M1"",""V1"",0.75,""S1"",0.7,0.8,""Cust"",""G1"",1,1,""LOT1"""})
        Dim dc = RunWizard(f.Replace("/", "\"), False, "chkXYDim")
        ' Two records go in but only one item comes out, so the SCRAP.DXF line yields no item.
        Assert.Equal(1, dc.ImpDataItems.Count)
        ' Items are indexed from 1. With chkXYDim ticked, the file's 12 and 24 come back as XDim
        ' 24 and YDim 12, and LabelInfo4 reads "24x12".
        Assert.Equal({"PANEL1.dxf", "MDF 0.75", "24", "12", "", "2", "P100", "0", "5", "2", "10", "24x12", "0", "90"}, Fields(dc.ImpDataItems(1)))
        ' with the grain option ticked the file's grain is kept
        dc = RunWizard(f.Replace("/", "\"), False, "chkIncludeImportGrain")
        ' In this run RotatePart becomes "1" and LabelInfo4 stays empty, unlike the "0" and
        ' "24x12" of the run above.
        Assert.Equal({"1", ""}, {dc.ImpDataItems(1).RotatePart, dc.ImpDataItems(1).LabelInfo4})
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub OldFormatTakesThicknessFromMaterial_AndBadFileGivesNothing()
        Dim f = Path.GetTempFileName()
        File.WriteAllLines(f, {"""PANEL2"",""MELAMINE 0.625"",1,3,4,6"})
        ' Passing True for oldFormat makes the wizard read the record by its shorter field layout.
        Dim dc = RunWizard(f.Replace("/", "\"), True)
        ' quantity 6 and slice quantity 4 take the same places as in the version 5 call
        Assert.Equal({"PANEL2.dxf", "MELAMINE 0.625", Nothing, Nothing, "0.625", "3", Nothing, "0", "6", "4", Nothing, Nothing, Nothing, "90"}, Fields(dc.ImpDataItems(1)))
        ' a version 5 record cut short
        File.WriteAllLines(f, {"""PANEL1"",2,""MDF 0.75"",12,24,""O1"",""C1"",""P100"",5,""LF1"",1,""M1"",""V1"",0.75"})
        ' The record stops after 14 fields, and the run returns an empty collection rather than
        ' throwing.
        Assert.Equal(0, RunWizard(f.Replace("/", "\"), False).ImpDataItems.Count)
        File.Delete(f)
    End Sub
End Class
