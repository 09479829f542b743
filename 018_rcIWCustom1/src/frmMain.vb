Imports rcIWDataCollection
''' <summary>
''' The Custom1 (CSV with a saved format) wizard: the comma-delimited wizard of rcIWCommaDel, whose
''' imported rows are handed back as DataCollection items.
''' </summary>
Friend Class frmMain
    Inherits rcIWCommaDel.frmMain

    Public DataCollection As clsDataCollection
    Private bCollected As Boolean

    ''' <summary>
    ''' The automated run never shows the form, so what its Load builds is built here first.
    ''' </summary>
    Public Shadows Sub ImportExcelSpreadsheet(ByRef ImportFile As String)
        If ds.Tables.Count = 0 Then InitialLoad()
        MyBase.ImportExcelSpreadsheet(ImportFile)
    End Sub

    ''' <summary>
    ''' The automated run: a blank job name in the file takes the data file's name.
    ''' </summary>
    Public Overloads Sub ProcessImportedData()
        If ds.Tables.Count = 0 Then InitialLoad()
        MyBase.ProcessImportedData(Len(FileName) > 0, FileName)
        CollectItems()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        CollectItems()
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>
    ''' Copies the DataItems rows (parts left out for missing files excluded) and VarItems rows into
    ''' DataCollection. The part GUID stays in Expansion10 and the key, as the variables name it.
    ''' </summary>
    Private Sub CollectItems()
        If bCollected OrElse ds.Tables("DataItems") Is Nothing Then Exit Sub
        bCollected = True
        For Each r As DataRow In ds.Tables("DataItems").Select()
            Dim f = Function(n As String) If(IsDBNull(r(n)), "", CStr(r(n)))
            DataCollection.ImpDataItems.Add(f("PartName"), f("PartMaterial"), f("XDim"), f("YDim"), f("ZDim"), f("Qty"), f("Description"), _
                f("IgnorePanel"), f("Backside"), f("LabelInfo1"), f("LabelInfo2"), f("LabelInfo3"), f("LabelInfo4"), f("CabvisOrCbware"), _
                f("ManualOrgin"), f("LabelInfo5"), f("LabelInfo6"), f("LabelInfo7"), f("LabelInfo8"), f("Expansion7"), f("Expansion8"), _
                f("Expansion9"), f("Expansion10"), f("NumberOfVars"), f("PartType"), f("IsAssembly"), f("AssemblyGUID"), f("DOITFilePrimary"), _
                f("DOITFileSecondary"), f("KnowDrawPrim"), f("KnowDrawSec"), f("PostPrim"), f("PostSec"), f("RotatePart"), f("RotateAngle"), _
                f("PassedPartName"), f("PartNum"), f("OrginX"), f("OrginY"), f("OrginZ"), f("UseSecKnow"), f("UseSecPost"), f("UseSecDOIT"), _
                f("InheritJobKnw"), f("StartPointLong"), f("InheritLabelData"), f("CNCFileNameComponent"), f("InheritPrimDOIT"), _
                f("InheritPrimKnow"), f("InheritPrimPost"), f("JobDOITFile"), f("JobKnowFile"), r("JobPrintNest"), r("JobPrintSingle"), _
                f("JobPostProcessor"), f("JobName"), r("ShapeDone"), r("FillerQty"), f("NestRotation"), r("Mirror"), f("MirrorType"), f("PartGUID"))
        Next
        For Each v As DataRow In ds.Tables("VarItems").Rows
            DataCollection.ImpVarItems.Add(v("VarName"), v("VarValue"), v("PartGUID"))
        Next
    End Sub
End Class
