' Creates a new job row in the dataset's JobRecords table for one folder and returns its name and
' GUID. The job gets a name that is unique within the folder, found by probing dvJobRecords
' through its RowFilter. Its settings are copied from the first row of dvJobDefaults, with some
' values replaced by the primary post's PostInfo when that lookup succeeds. One DynVars row is
' then added for each row in dvMaterials. The method changes the shared dvJobRecords filter while
' it works and clears it again before it builds the row, and it needs at least one row in
' dvJobDefaults and dvSystemDefaults.
Imports rcMiscFunctions.clsUtility
Partial Public Class clsData

    ''' <summary>
    ''' Returns "name|GUID" for the new job, for example "NewJob_2|" followed by the GUID;
    ''' pbRightClick only chooses the base name "RightClickJob" instead of "NewJob".
    ''' </summary>
    Public Function AddJob(pstrFolderGUID As String, _
                         pbRightClick As Boolean) As String

        Dim strBasicJobName As String
        ' -- init counter var.  this used in dup processing
        Dim nJobCounter As Integer
        ' -- Get pointer to new row from Job table in ds.
        Dim drJobNewRow As DataRow
        ' Filled from the default primary post; its Found flag and its NCCodeExtension,
        ' NestingStart and SheetOrigin values decide whether those three job columns come from the
        ' post or from the defaults row.
        Dim PI As PostInfo

        ' dvJobDefaults(0) is indexed directly here and throughout, so the defaults view must hold
        ' at least one row or this line throws.
        PI = GetPostInfo(dvJobDefaults(0)("PrimaryPost"))
        ' -- create basic name
        If pbRightClick Then
            strBasicJobName = "RightClickJob"
        Else
            strBasicJobName = "NewJob"
        End If

        ' -- Filter the "joblookup" dataview
        dvJobRecords.RowFilter = "JobName = '" & strBasicJobName & _
                                "' AND FolderGUID = '" & pstrFolderGUID & "'"

        ' -- Get count of duplicates and add to end of name
        nJobCounter = 0
        ' Probes consecutive suffixes until one is free in this folder, matching JobName and
        ' FolderGUID exactly. If NewJob and NewJob_1 exist, the counter goes 1, then 2, the
        ' NewJob_2 filter matches nothing, and the loop stops at 2. Because the probe starts at
        ' _1, a gap is reused: with only NewJob and NewJob_2 present the result is NewJob_1. A job
        ' with the same name in another folder does not count.
        Do While dvJobRecords.Count > 0
            ' The counter ends as the first free suffix; it stays 0 when the bare base name is
            ' unused, so no suffix is added.
            nJobCounter = nJobCounter + 1
            ' Each pass replaces the whole filter, so the loop reads dvJobRecords.Count for one
            ' candidate name at a time.
            dvJobRecords.RowFilter = "JobName = '" & strBasicJobName & "_" & nJobCounter & _
                "' AND FolderGUID = '" & pstrFolderGUID & "'"
        Loop

        ' -- CHANGE JOB NAME HERE!
        ' -- if dup, adjust
        If nJobCounter > 0 Then strBasicJobName = strBasicJobName & "_" & nJobCounter

        ' -- Set the dataview back to all records
        dvJobRecords.RowFilter = ""

        ' -- Genereate new JobGUID
        Dim strNewJobGUID As String
        ' This GUID keys the job row, is written into every DynVars row below, and is part of the
        ' return value.
        strNewJobGUID = Utilities.ReturnGUID()

        ' -- Get a new row from the DataSet
        drJobNewRow = ds.Tables("JobRecords").NewRow

        ' -- Load the required data into the new row
        With drJobNewRow
            ' Name, GUID and folder tie the row to the folder whose duplicates were checked above.
            .Item("JobName") = strBasicJobName
            .Item("JobGUID") = strNewJobGUID
            .Item("FolderGUID") = pstrFolderGUID
            ' Only the date is kept, with the time dropped, and it is stored as a short-date
            ' string, so its text form follows the current culture's date format.
            .Item("DateCreated") = Now.Date.ToShortDateString
            .Item("DateUpdated") = Now.Date.ToShortDateString
            ' The fixed blanks and zero here are not read from the defaults row.
            .Item("RowHeader") = ""
            .Item("Mac2CodeVersion") = ""
            .Item("NumOfDynamicVars") = 0
            ' Most columns below are copied from the defaults row through Utilities.CheckNull with
            ' a type tag, string or long, that matches the column.
            .Item("PrimaryDrawing") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryDrawing"), nVarType.cTypeString)
            .Item("PrimaryPost") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryPost"), nVarType.cTypeString)
            .Item("SecondaryDrawing") = Utilities.CheckNull(dvJobDefaults(0)("SecondaryDrawing"), nVarType.cTypeString)
            ' The secondary drawing falls back to the primary drawing when the default is DBNull
            ' or only spaces; the first check keeps Trim from running on a DBNull value.
            If IsDBNull(dvJobDefaults(0)("SecondaryDrawing")) Then
                .Item("SecondaryDrawing") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryDrawing"), nVarType.cTypeString)
            ElseIf Trim(dvJobDefaults(0)("SecondaryDrawing")) = "" Then
                .Item("SecondaryDrawing") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryDrawing"), nVarType.cTypeString)
            Else
                .Item("SecondaryDrawing") = Utilities.CheckNull(dvJobDefaults(0)("SecondaryDrawing"), nVarType.cTypeString)
            End If
            ' Same fallback for posts: a null or blank SecondaryPost becomes the PrimaryPost, so a
            ' new job always has a secondary post value whenever a primary one is set.
            If IsDBNull(dvJobDefaults(0)("SecondaryPost")) Then
                .Item("SecondaryPost") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryPost"), nVarType.cTypeString)
            ElseIf Trim(dvJobDefaults(0)("SecondaryPost")) = "" Then
                .Item("SecondaryPost") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryPost"), nVarType.cTypeString)
            Else
                .Item("SecondaryPost") = Utilities.CheckNull(dvJobDefaults(0)("SecondaryPost"), nVarType.cTypeString)
            End If
            .Item("DOITFile") = Utilities.CheckNull(dvJobDefaults(0)("DOITFile"), nVarType.cTypeString)
            .Item("Empty") = ""
            .Item("PrintNest") = Utilities.CheckNull(dvJobDefaults(0)("PrintNest"), nVarType.cTypeLong)
            .Item("PrintSingleParts") = Utilities.CheckNull(dvJobDefaults(0)("PrintSingleParts"), nVarType.cTypeLong)
            .Item("PartNameRecNum") = Utilities.CheckNull(dvJobDefaults(0)("PartNameRecNum"), nVarType.cTypeLong)
            .Item("MeasurementSystem") = Utilities.CheckNull(dvJobDefaults(0)("MeasurementSystem"), nVarType.cTypeLong)
            ' The post's extension wins only when the post was found and its extension is
            ' non-empty; in both other cases the defaults row supplies it.
            If PI.Found Then
                If PI.NCCodeExtension.ToString <> "" Then
                    .Item("NCCodeExtension") = PI.NCCodeExtension
                Else
                    .Item("NCCodeExtension") = Utilities.CheckNull(dvJobDefaults(0)("NCCodeExtension"), nVarType.cTypeString)
                End If
            Else
                .Item("NCCodeExtension") = Utilities.CheckNull(dvJobDefaults(0)("NCCodeExtension"), nVarType.cTypeString)
            End If
            .Item("PrimaryDrawingScrap") = Utilities.CheckNull(dvJobDefaults(0)("PrimaryDrawingScrap"), nVarType.cTypeLong)
            .Item("SecondaryDrawingScrap") = Utilities.CheckNull(dvJobDefaults(0)("SecondaryDrawingScrap"), nVarType.cTypeLong)
            ' The value set here is replaced further down by DefaultPrinter from dvSystemDefaults,
            ' so the final printer comes from the system defaults.
            .Item("DefaultACADPrinter") = Utilities.CheckNull(Defaults.AcadPrinter, nVarType.cTypeString)
            .Item("DefaultMaterial") = Utilities.CheckNull(dvJobDefaults(0)("DefaultMaterial"), nVarType.cTypeString)
            .Item("DefaultQty") = Utilities.CheckNull(dvJobDefaults(0)("DefaultQty"), nVarType.cTypeLong)
            .Item("NameSpace1") = Utilities.CheckNull(dvJobDefaults(0)("NameSpace1"), nVarType.cTypeLong)
            .Item("NameSpace2") = Utilities.CheckNull(dvJobDefaults(0)("NameSpace2"), nVarType.cTypeLong)
            .Item("NameSpace3") = Utilities.CheckNull(dvJobDefaults(0)("NameSpace3"), nVarType.cTypeLong)
            .Item("NameSpace4") = Utilities.CheckNull(dvJobDefaults(0)("NameSpace4"), nVarType.cTypeLong)
            .Item("NameSpace5") = Utilities.CheckNull(dvJobDefaults(0)("NameSpace5"), nVarType.cTypeLong)
            ' A new job is always marked as not imported.
            .Item("Imported") = False
            .Item("DXFLaser") = Utilities.CheckNull(dvJobDefaults(0)("DXFLaser"), nVarType.cTypeLong)
            .Item("SaveNest") = Utilities.CheckNull(dvJobDefaults(0)("SaveNest"), nVarType.cTypeLong)
            .Item("SaveAnestParts") = Utilities.CheckNull(dvJobDefaults(0)("SaveAnestParts"), nVarType.cTypeLong)
            .Item("Delimiter2") = Utilities.CheckNull(dvJobDefaults(0)("Delimiter2"), nVarType.cTypeString)
            .Item("Delimiter3") = Utilities.CheckNull(dvJobDefaults(0)("Delimiter3"), nVarType.cTypeString)
            .Item("Delimiter4") = Utilities.CheckNull(dvJobDefaults(0)("Delimiter4"), nVarType.cTypeString)
            .Item("Delimiter5") = Utilities.CheckNull(dvJobDefaults(0)("Delimiter5"), nVarType.cTypeString)
            .Item("LabelInfo1") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo1"), nVarType.cTypeString)
            .Item("LabelInfo2") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo2"), nVarType.cTypeString)
            .Item("LabelInfo3") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo3"), nVarType.cTypeString)
            .Item("LabelInfo4") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo4"), nVarType.cTypeString)
            .Item("CNCNameSpace1") = Utilities.CheckNull(dvJobDefaults(0)("CNCNameSpace1"), nVarType.cTypeLong)
            .Item("CNCNameSpace2") = Utilities.CheckNull(dvJobDefaults(0)("CNCNameSpace2"), nVarType.cTypeLong)
            .Item("CNCNameSpace3") = Utilities.CheckNull(dvJobDefaults(0)("CNCNameSpace3"), nVarType.cTypeLong)
            .Item("CNCNameSpace4") = Utilities.CheckNull(dvJobDefaults(0)("CNCNameSpace4"), nVarType.cTypeLong)
            .Item("CNCNameSpace5") = Utilities.CheckNull(dvJobDefaults(0)("CNCNameSpace5"), nVarType.cTypeLong)
            .Item("JobDescription") = Utilities.CheckNull(dvJobDefaults(0)("JobDescription"), nVarType.cTypeString)
            .Item("SPCNCNameSpace1") = Utilities.CheckNull(dvJobDefaults(0)("SPCNCNameSpace1"), nVarType.cTypeLong)
            .Item("SPCNCNameSpace2") = Utilities.CheckNull(dvJobDefaults(0)("SPCNCNameSpace2"), nVarType.cTypeLong)
            .Item("SPCNCNameSpace3") = Utilities.CheckNull(dvJobDefaults(0)("SPCNCNameSpace3"), nVarType.cTypeLong)
            .Item("SPCNCNameSpace4") = Utilities.CheckNull(dvJobDefaults(0)("SPCNCNameSpace4"), nVarType.cTypeLong)
            .Item("SPCNCNameSpace5") = Utilities.CheckNull(dvJobDefaults(0)("SPCNCNameSpace5"), nVarType.cTypeLong)
            ' The long from CheckNull is turned into a Boolean: 0 gives False and any other number
            ' gives True.
            .Item("UsePrimaryKnowDrawing") = Convert.ToBoolean(Utilities.CheckNull(dvJobDefaults(0)("UsePrimaryKnowDrawing"), nVarType.cTypeLong))
            .Item("UsePrimaryPost") = Utilities.CheckNull(dvJobDefaults(0)("UsePrimaryPost"), nVarType.cTypeLong)
            .Item("Template") = Utilities.CheckNull(dvJobDefaults(0)("Template"), nVarType.cTypeLong)
            .Item("SaveGeometry") = Utilities.CheckNull(dvJobDefaults(0)("SaveGeometry"), nVarType.cTypeLong)
            .Item("RepeatedLayout") = Utilities.CheckNull(dvJobDefaults(0)("RepeatedLayout"), nVarType.cTypeLong)
            .Item("QtyPrintLabel") = Utilities.CheckNull(dvJobDefaults(0)("QtyPrintLabel"), nVarType.cTypeLong)
            .Item("PrintSingleBarCode") = Utilities.CheckNull(dvJobDefaults(0)("PrintSingleBarCode"), nVarType.cTypeLong)
            .Item("UseAnestDefaults") = Utilities.CheckNull(dvJobDefaults(0)("UseAnestDefaults"), nVarType.cTypeLong)
            .Item("SecondShiftName") = Utilities.CheckNull(dvJobDefaults(0)("SecondShiftName"), nVarType.cTypeString)
            .Item("PackingDirection") = Utilities.CheckNull(dvJobDefaults(0)("PackingDirection"), nVarType.cTypeLong)
            ' A found post overrides NestingStart only when its value is non-zero; a zero means
            ' the defaults row is used.
            If PI.Found Then
                If PI.NestingStart <> 0 Then
                    .Item("NestingStart") = PI.NestingStart
                Else
                    .Item("NestingStart") = Utilities.CheckNull(dvJobDefaults(0)("NestingStart"), nVarType.cTypeString)
                End If
            Else
                .Item("NestingStart") = Utilities.CheckNull(dvJobDefaults(0)("NestingStart"), nVarType.cTypeString)
            End If
            .Item("LabelParts") = Utilities.CheckNull(dvJobDefaults(0)("LabelParts"), nVarType.cTypeLong)
            .Item("LabelRepParts") = Utilities.CheckNull(dvJobDefaults(0)("LabelRepParts"), nVarType.cTypeLong)
            .Item("LabelTextSize") = Utilities.CheckNull(dvJobDefaults(0)("LabelTextSize"), nVarType.cTypeString)
            .Item("SummaryReport") = Utilities.CheckNull(dvJobDefaults(0)("SummaryReport"), nVarType.cTypeLong)
            .Item("SummaryTextSize") = Utilities.CheckNull(dvJobDefaults(0)("SummaryTextSize"), nVarType.cTypeString)
            .Item("Accuracy") = Utilities.CheckNull(dvJobDefaults(0)("Accuracy"), nVarType.cTypeLong)
            .Item("FileFormat") = Utilities.CheckNull(dvJobDefaults(0)("FileFormat"), nVarType.cTypeString)
            .Item("ShapeDone") = Utilities.CheckNull(dvJobDefaults(0)("ShapeDone"), nVarType.cTypeLong)
            ' SheetOrgin follows the same rule: a found post with a non-zero SheetOrigin wins,
            ' otherwise the defaults row supplies the value. The column name must stay as written
            ' to match the table.
            If PI.Found Then
                If PI.SheetOrigin <> 0 Then
                    .Item("SheetOrgin") = PI.SheetOrigin
                Else
                    .Item("SheetOrgin") = Utilities.CheckNull(dvJobDefaults(0)("SheetOrgin"), nVarType.cTypeLong)
                End If
            Else
                .Item("SheetOrgin") = Utilities.CheckNull(dvJobDefaults(0)("SheetOrgin"), nVarType.cTypeLong)
            End If
            .Item("PartShapeDone") = Utilities.CheckNull(dvJobDefaults(0)("PartShapeDone"), nVarType.cTypeLong)
            .Item("SheetNumberPersist") = Utilities.CheckNull(dvJobDefaults(0)("SheetNumberPersist"), nVarType.cTypeLong)
            .Item("PrintJobReports") = Utilities.CheckNull(dvJobDefaults(0)("PrintJobReports"), nVarType.cTypeLong)
            .Item("StartPointLong") = Utilities.CheckNull(dvJobDefaults(0)("StartPointLong"), nVarType.cTypeLong)
            .Item("Bridge") = Utilities.CheckNull(dvJobDefaults(0)("Bridge"), nVarType.cTypeLong)
            .Item("BridgeWidth") = Utilities.CheckNull(dvJobDefaults(0)("BridgeWidth"), nVarType.cTypeLong)
            .Item("MinCornerOffset") = Utilities.CheckNull(dvJobDefaults(0)("MinCornerOffset"), nVarType.cTypeLong)
            .Item("MinAngle") = Utilities.CheckNull(dvJobDefaults(0)("MinAngle"), nVarType.cTypeLong)
            .Item("MinBridgePerPart") = Utilities.CheckNull(dvJobDefaults(0)("MinBridgePerPart"), nVarType.cTypeLong)
            .Item("CodeAsSinglePart") = Utilities.CheckNull(dvJobDefaults(0)("CodeAsSinglePart"), nVarType.cTypeLong)
            .Item("NestPart") = Utilities.CheckNull(dvJobDefaults(0)("NestPart"), nVarType.cTypeLong)
            .Item("CommonLine") = Utilities.CheckNull(dvJobDefaults(0)("CommonLine"), nVarType.cTypeLong)
            .Item("NestAndCodeSinglePart") = Utilities.CheckNull(dvJobDefaults(0)("NestAndCodeSinglePart"), nVarType.cTypeLong)
            .Item("RenameLayers") = Utilities.CheckNull(dvJobDefaults(0)("RenameLayers"), nVarType.cTypeLong)
            .Item("SmallArea") = Utilities.CheckNull(dvJobDefaults(0)("SmallArea"), nVarType.cTypeLong)
            .Item("SequenceSort") = Utilities.CheckNull(dvJobDefaults(0)("SequenceSort"), nVarType.cTypeLong)
            .Item("CreateSummaryReport") = Utilities.CheckNull(dvJobDefaults(0)("CreateSummaryReport"), nVarType.cTypeLong)
            .Item("DefaultFillerQty") = Utilities.CheckNull(dvJobDefaults(0)("DefaultFillerQty"), nVarType.cTypeLong)
            ' The part-type flags copied here are checked together below to settle the nesting
            ' mode.
            .Item("IsIrregularPart") = Utilities.CheckNull(dvJobDefaults(0)("IsIrregularPart"), nVarType.cTypeLong)
            .Item("HasBacksidePart") = Utilities.CheckNull(dvJobDefaults(0)("HasBacksidePart"), nVarType.cTypeLong)

            ' -- For Jobs
            .Item("LabelInfo5") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo5"), nVarType.cTypeString)
            .Item("LabelInfo6") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo6"), nVarType.cTypeString)
            .Item("LabelInfo7") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo7"), nVarType.cTypeString)
            .Item("LabelInfo8") = Utilities.CheckNull(dvJobDefaults(0)("LabelInfo8"), nVarType.cTypeString)
            ' The remaining label and nesting layout columns follow the same copy rule as the ones
            ' above.
            .Item("AssemblyUseMasterSettings") = Utilities.CheckNull(dvJobDefaults(0)("AssemblyUseMasterSettings"), nVarType.cTypeLong)
            .Item("NestHorzSpacing") = Utilities.CheckNull(dvJobDefaults(0)("NestHorzSpacing"), nVarType.cTypeString)
            .Item("NestVertSpacing") = Utilities.CheckNull(dvJobDefaults(0)("NestVertSpacing"), nVarType.cTypeString)
            .Item("NestLayoutsPerRow") = Utilities.CheckNull(dvJobDefaults(0)("NestLayoutsPerRow"), nVarType.cTypeString)
            .Item("NestSummaryLocation") = Utilities.CheckNull(dvJobDefaults(0)("NestSummaryLocation"), nVarType.cTypeString)
            .Item("NestSummaryLength") = Utilities.CheckNull(dvJobDefaults(0)("NestSummaryLength"), nVarType.cTypeString)
            .Item("AssemblyLabelsInheritSetting") = Utilities.CheckNull(dvJobDefaults(0)("AssemblyLabelsInheritSetting"), nVarType.cTypeLong)

            'Contrary to the docs, (the drawings/Anest Config Chart) default jobs attributes are the unique
            'characteristic of the basic default job
            'If Folder defaults OR System defaults change, it changes the basic default job (in the db and the ds) to those settings.
            '
            'When new jobs are created the basic default gets stamped onto new jobs.
            ' We need this copy to have a derived copy of the basic default to aviod the NestPart checkbox confusion from showing up BUT 
            ' the Defaults (global) stay as default settings.
            If .Item("CodeAsSinglePart") = 0 And _
                             .Item("NestPart") = 0 And _
                              .Item("NestAndCodeSinglePart") = 0 And _
                             .Item("IsIrregularPart") = 0 And _
                              .Item("HasBacksidePart") = 0 Then

                ' Runs only when all five part-mode flags are 0. For example, defaults with every
                ' flag at 0 give a job with NestPart 1. The change is made only on this new row;
                ' the defaults row keeps its zeros. Because And is used instead of AndAlso, all
                ' five comparisons are evaluated.
                .Item("NestPart") = 1
            End If


            'Adding this for the Derived default, must match the system default
            .Item("DefaultACADPrinter") = dvSystemDefaults(0)("DefaultPrinter")
            ' These two columns are copied without CheckNull, so a DBNull in the defaults row is
            ' carried into the job row as it is.
            .Item("BacksideNesting") = dvJobDefaults(0)("BacksideNesting")
            ' Assigned last inside the With block, after every other job column has been set from
            ' the defaults or the post.
            .Item("OpenCartControlCBOKey") = dvJobDefaults(0)("OpenCartControlCBOKey")
        End With
        ' -- Add the new row to the dataset
        ds.Tables("JobRecords").Rows.Add(drJobNewRow)

        ' nJobCounter is reused as the loop index here because the job name is already fixed. The
        ' job row is added to JobRecords before any DynVars row that carries its GUID. When
        ' dvMaterials is empty, no DynVars rows are added.
        For nJobCounter = 0 To dvMaterials.Count - 1
            ' The variable now holds a DynVars row; the job row it held before is already in the
            ' table.
            drJobNewRow = ds.Tables("DynVars").NewRow
            ' Each dynamic variable row gets its own GUID, separate from the job's.
            drJobNewRow("DynGuid") = Utilities.ReturnGUID
            drJobNewRow("JobGUID") = strNewJobGUID
            ' The material code becomes the variable name and the thickness becomes its value, one
            ' pair per material row, in the order of dvMaterials.
            drJobNewRow("DynVarName") = dvMaterials(nJobCounter)("MatCode")
            drJobNewRow("VarValue") = dvMaterials(nJobCounter)("Thickness")
            ' -- Add the new row to the dataset
            ds.Tables("DynVars").Rows.Add(drJobNewRow)
        Next
        ' The name and GUID are joined with a pipe. Both base names are fixed and the suffix is a
        ' number, so the name part holds no pipe and the text splits back into exactly two parts.
        AddJob = strBasicJobName & "|" & strNewJobGUID
    End Function

End Class
