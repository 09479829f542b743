' Creates one new job row in the in-memory JobRecords table for an import, then links a variable
' row for each material to it and returns the new job's GUID. There are two ways to build the row:
' copy every setting from a named template job found in dvJobRecords, or build it from the first
' rows of dvJobDefaults and dvSystemDefaults. Control runs in a fixed order: read post-file values
' when the product needs them, pick or build a job name, make that name unique, fill and add the
' job row, then add the DynVars rows. The shared dataset ds and the views dvJobRecords,
' dvJobDefaults, dvSystemDefaults and dvMaterials must already be loaded, because the code indexes
' row 0 with no empty check. The method adds rows only to the in-memory tables.
Imports System.Data.SqlClient
Imports rcMCDataCommonFunctions
Imports rcMiscFunctions
Partial Public Class clsData
#Region " Import from ImportWizard "

    ''' <summary>
    ''' psPrintNests and psPrintSingle are three-state: 0 forces False, 1 forces True, and 2 or any
    ''' other value keeps the source row's setting. Empty file arguments also mean "keep the source
    ''' value". psTemplateData is filled only when psTemplateName matches an existing job. The
    ''' return value is the JobGUID given to the new row.
    ''' </summary>
    Public Function ImportDataFromImportWizard(ByVal psProductName As String, Optional ByVal psJobDOITFile As String = "", _
                                              Optional ByVal psJobKNOWFile As String = "", Optional ByVal psPOSTFile As String = "", _
                                              Optional ByVal psPrintNests As Integer = 2, Optional ByVal psPrintSingle As Integer = 2, _
                                              Optional ByVal psJobName As String = "", Optional ByVal psTemplateName As String = "", _
                                              Optional ByRef psTemplateData As clsUtility.TemplatePartdata = Nothing) As String
        'Import indiviucal records
        'psPrintNests & psPrintSingle at  as supplied is the default value 
        'value 2 has been defined as default, 1 has been defined as true value 0 as false
        Dim drJobRecord As DataRow, i As Integer
        Dim strJobGUID As String, strJobName As String, strTimeArray() As String, strTimeOfDay As String, sMod As String
        Dim lHour As Integer
        Dim sDefaultJobGUID As String
        ' These four stay empty unless the product-specific post parsing below runs. Later code
        ' treats an empty value as "fall back to the job defaults", so leaving them empty is how
        ' the other products get default behaviour.
        Dim sNestingStart As String = ""
        Dim sPostNCExt As String = ""
        Dim sOrigin As String = ""
        Dim sPostInfo As String = ""
        ' Only for this one product name, the supplied post file is read three times, for the nest
        ' corner, the sheet corner and the NC extension. The results are used only in the defaults
        ' branch below. The template branch ignores them.
        If psProductName = "Tiara" Then
            ' The post lookup folder is the system default RcimLoc path with \ncpost appended. An
            ' RcimLoc of C:\R, for example, gives C:\R\ncpost.
            sPostInfo = dvSystemDefaults(0).Item("RcimLoc") & "\ncpost"
            sNestingStart = FindNestCorner(psPOSTFile, sPostInfo)
            sOrigin = FindSheetCorner(psPOSTFile, sPostInfo)
            sPostNCExt = FindNCExt(psPOSTFile, sPostInfo)
        End If
        ' Start processing the PartRecord
        If Len(psJobName) = 0 Then
            ' When no job name is supplied, the name is the product name followed by the date and
            ' time. Both parts are reshaped below so the name has no slashes, colons or spaces.
            strJobName = psProductName
            ' ToShortDateString follows the current culture, so the order of day, month and year
            ' and the separator in the name depend on the machine's regional settings.
            Dim strToday As String = Now.Date.ToShortDateString()
            Dim strJobTime As String = Now.TimeOfDay.ToString()
            ' TimeOfDay.ToString gives hh:mm:ss plus a fraction such as .1234567. Splitting on the
            ' dot and keeping element 0 drops the fraction. When the fraction is zero there is no
            ' dot, and element 0 is still the whole hh:mm:ss.
            strTimeArray = strJobTime.Split(".")

            lHour = Now.TimeOfDay.Hours
            ' Hours is on a 24-hour clock and the time text is not converted. A time of 14:05:09
            ' therefore becomes 14:05:09PM, and 09:30:00 becomes 09:30:00AM.
            sMod = IIf(lHour < 12, "AM", "PM")
            strTimeOfDay = strTimeArray(0) & sMod

            strToday = Replace(strToday, "/", "-")
            
            ' Removing colons and spaces turns 14:05:09PM into 140509PM. The final name is then
            ' product name, the dashed date, an underscore and 140509PM.
            strTimeOfDay = Replace(strTimeOfDay, ":", "")
            strTimeOfDay = Replace(strTimeOfDay, " ", "")
            strJobName += strToday & "_" & strTimeOfDay
        Else
            ' A supplied name is used as given. It still goes through the uniqueness loop, so it
            ' can come back with a numeric suffix.
            strJobName = psJobName
        End If
        'Check count and append unique suffix to make job names unique
        While True
            ' i is not initialised explicitly, so it starts at 0 and the first pass tests the bare
            ' name. Later passes test name_1, name_2 and so on. Example: if Job and Job_1 both
            ' exist but Job_2 does not, the loop ends with Job_2.
            If i = 0 Then
                ' Single quotes are doubled so a name such as O'Neil stays a valid string literal
                ' inside the RowFilter expression. Without this, the filter would throw a syntax
                ' error.
                dvJobRecords.RowFilter = "JobName = '" & Replace(strJobName, "'", "''") & "'"
                If dvJobRecords.Count = 0 Then Exit While
            Else
                ' The suffix is appended only inside the filter text, so strJobName itself changes
                ' only once a free suffix is found.
                dvJobRecords.RowFilter = "JobName = '" & Replace(strJobName, "'", "''") & "_" & i & "'"
                If dvJobRecords.Count = 0 Then
                    ' Only one suffix is ever added, because strJobName is modified just before
                    ' leaving the loop.
                    strJobName += "_" & i
                    Exit While
                End If
            End If
            ' The loop has no upper bound. It ends only when a filtered count of zero is found,
            ' which is guaranteed because each pass tests a new suffix.
            i += 1
        End While
        ' A non-empty template name selects the template branch. In that branch the job defaults,
        ' system defaults and post-file values are not used at all.
        If Len(psTemplateName) > 0 Then
            ' This replaces the uniqueness filter and is not cleared afterwards, so dvJobRecords
            ' stays filtered to the template name when the method returns.
            dvJobRecords.RowFilter = "JobName = '" + Replace(psTemplateName, "'", "''") + "'"
            ' When no job has the template name, no job row is created here and psTemplateData is
            ' left untouched. The method still goes on to the materials loop.
            If dvJobRecords.Count > 0 Then
                ' NewRow only creates a row with the table's schema. The row joins the table at
                ' Rows.Add after all columns are set.
                drJobRecord = ds.Tables("JobRecords").NewRow
                With drJobRecord
                    strJobGUID = Utilities.ReturnGUID
                    ' The template's file and post names go back to the caller through the ByRef
                    ' structure. Both DOIT fields read the template's DOITFile column.
                    psTemplateData.PrimDOIT = dvJobRecords(0).Item("DOITFile").ToString.Trim
                    psTemplateData.SecDOIT = dvJobRecords(0).Item("DOITFile").ToString.Trim
                    psTemplateData.PrimKNWFile = dvJobRecords(0).Item("PrimaryDrawing").ToString.Trim
                    psTemplateData.PrimPost = dvJobRecords(0).Item("PrimaryPost").ToString.Trim
                    psTemplateData.SecKNWFile = dvJobRecords(0).Item("SecondaryDrawing").ToString.Trim
                    psTemplateData.SecPost = dvJobRecords(0).Item("SecondaryPost").ToString.Trim

                    ' The product name is recorded in the SecondShiftName column. The defaults
                    ' branch does the same.
                    .Item("SecondShiftName") = psProductName
                    .Item("JobGUID") = strJobGUID
                    .Item("JobName") = strJobName
                    .Item("DateCreated") = Now.Date.ToShortDateString
                    .Item("DateUpdated") = Now.Date.ToShortDateString
                    ' FolderGUID is empty by default and set to "1" only for the two product names
                    ' listed.
                    .Item("FolderGUID") = ""
                    Select Case psProductName
                        Case "Spartech"
                            .Item("FolderGUID") = "1"
                        Case "Tiara"
                            .Item("FolderGUID") = "1"
                    End Select
                    .Item("DefaultACADPrinter") = dvJobRecords(0).Item("DefaultACADPrinter")

                    .Item("DefaultMaterial") = dvJobRecords(0).Item("DefaultMaterial")
                    .Item("DefaultQTY") = dvJobRecords(0).Item("DefaultQTY")
                    ' Caller-supplied DOIT, drawing and post files override the template's values.
                    ' An empty string keeps the template value.
                    If Len(psJobDOITFile) = 0 Then
                        .Item("DOITFile") = dvJobRecords(0).Item("DOITFile")
                    Else
                        .Item("DOITFile") = psJobDOITFile
                    End If

                    .Item("Mac2CodeVersion") = dvJobRecords(0).Item("Mac2CodeVersion")
                    .Item("MeasurementSystem") = dvJobRecords(0).Item("MeasurementSystem")
                    .Item("NameSpace1") = dvJobRecords(0).Item("NameSpace1")
                    .Item("NameSpace2") = dvJobRecords(0).Item("NameSpace2")
                    .Item("NameSpace3") = dvJobRecords(0).Item("NameSpace3")
                    .Item("NameSpace4") = dvJobRecords(0).Item("NameSpace4")
                    .Item("NameSpace5") = dvJobRecords(0).Item("NameSpace5")
                    .Item("NCCodeExtension") = dvJobRecords(0).Item("NCCodeExtension")
                    .Item("PartNameRecNum") = dvJobRecords(0).Item("PartNameRecNum")
                    .Item("PrimaryDrawingScrap") = dvJobRecords(0).Item("PrimaryDrawingScrap")
                    If Len(psJobKNOWFile) = 0 Then
                        .Item("PrimaryDrawing") = dvJobRecords(0).Item("PrimaryDrawing")
                    Else
                        .Item("PrimaryDrawing") = psJobKNOWFile
                    End If

                    If Len(psPOSTFile) = 0 Then
                        .Item("PrimaryPost") = dvJobRecords(0).Item("PrimaryPost")
                    Else
                        .Item("PrimaryPost") = psPOSTFile
                    End If

                    ' With 2, the template's value is copied directly. Otherwise 0 and 1 force
                    ' False and True, and Case Else also falls back to the template, so a value
                    ' such as 5 behaves like 2.
                    If psPrintNests = 2 Then
                        .Item("PrintNest") = dvJobRecords(0).Item("PrintNest")
                    Else
                        Select Case psPrintNests
                            Case 0
                                .Item("PrintNest") = False
                            Case 1
                                .Item("PrintNest") = True
                            Case Else
                                .Item("PrintNest") = dvJobRecords(0).Item("PrintNest")
                        End Select
                    End If

                    If psPrintSingle = 2 Then
                        .Item("PrintSingleParts") = dvJobRecords(0).Item("PrintSingleParts")
                    Else
                        Select Case psPrintSingle
                            Case 0
                                .Item("PrintSingleParts") = False
                            Case 1
                                .Item("PrintSingleParts") = True
                            Case Else
                                .Item("PrintSingleParts") = dvJobRecords(0).Item("PrintSingleParts")
                        End Select
                    End If

                    .Item("SecondaryDrawingScrap") = dvJobRecords(0).Item("SecondaryDrawingScrap")
                    .Item("SecondaryDrawing") = dvJobRecords(0).Item("SecondaryDrawing")
                    .Item("SecondaryPost") = dvJobRecords(0).Item("SecondaryPost")
                    .Item("DXFLaser") = dvJobRecords(0).Item("DXFLaser")
                    .Item("DontInventoryScrap") = dvJobRecords(0).Item("DontInventoryScrap")
                    .Item("SaveNest") = dvJobRecords(0).Item("SaveNest")
                    .Item("SaveAnestParts") = dvJobRecords(0).Item("SaveAnestParts")
                    .Item("Delimiter2") = dvJobRecords(0).Item("Delimiter2")
                    .Item("Delimiter3") = dvJobRecords(0).Item("Delimiter3")
                    .Item("Delimiter4") = dvJobRecords(0).Item("Delimiter4")
                    .Item("Delimiter5") = dvJobRecords(0).Item("Delimiter5")
                    .Item("LabelInfo1") = dvJobRecords(0).Item("LabelInfo1")
                    .Item("LabelInfo2") = dvJobRecords(0).Item("LabelInfo2")
                    .Item("LabelInfo3") = dvJobRecords(0).Item("LabelInfo3")
                    .Item("LabelInfo4") = dvJobRecords(0).Item("LabelInfo4")
                    .Item("CNCNameSpace1") = dvJobRecords(0).Item("CNCNameSpace1")
                    .Item("CNCNameSpace2") = dvJobRecords(0).Item("CNCNameSpace2")
                    .Item("CNCNameSpace3") = dvJobRecords(0).Item("CNCNameSpace3")
                    .Item("CNCNameSpace4") = dvJobRecords(0).Item("CNCNameSpace4")
                    .Item("CNCNameSpace5") = dvJobRecords(0).Item("CNCNameSpace5")
                    .Item("SPCNCNameSpace1") = dvJobRecords(0).Item("SPCNCNameSpace1")
                    .Item("SPCNCNameSpace2") = dvJobRecords(0).Item("SPCNCNameSpace2")
                    .Item("SPCNCNameSpace3") = dvJobRecords(0).Item("SPCNCNameSpace3")
                    .Item("SPCNCNameSpace4") = dvJobRecords(0).Item("SPCNCNameSpace4")
                    .Item("SPCNCNameSpace5") = dvJobRecords(0).Item("SPCNCNameSpace5")
                    .Item("UsePrimaryKnowDrawing") = dvJobRecords(0).Item("UsePrimaryKnowDrawing")
                    .Item("UsePrimaryPost") = dvJobRecords(0).Item("UsePrimaryPost")
                    .Item("JobDescription") = dvJobRecords(0).Item("JobDescription")
                    ' Imported is set to True in both branches, whatever the source row holds.
                    .Item("Imported") = True
                    .Item("SaveGeometry") = dvJobRecords(0).Item("SaveGeometry")
                    .Item("RepeatedLayout") = dvJobRecords(0).Item("RepeatedLayout")
                    .Item("PrintSingleBarCode") = dvJobRecords(0).Item("PrintSingleBarCode")
                    .Item("QtyPrintLabel") = dvJobRecords(0).Item("QtyPrintLabel")
                    .Item("PackingDirection") = dvJobRecords(0).Item("PackingDirection")
                    .Item("NestingStart") = dvJobRecords(0).Item("NestingStart")
                    .Item("LabelParts") = dvJobRecords(0).Item("LabelParts")
                    .Item("LabelRepParts") = dvJobRecords(0).Item("LabelRepParts")
                    .Item("LabelTextSize") = dvJobRecords(0).Item("LabelTextSize")
                    .Item("SummaryReport") = dvJobRecords(0).Item("SummaryReport")
                    .Item("SummaryTextSize") = dvJobRecords(0).Item("SummaryTextSize")
                    .Item("Accuracy") = dvJobRecords(0).Item("Accuracy")
                    .Item("FileFormat") = dvJobRecords(0).Item("FileFormat")
                    .Item("ShapeDone") = dvJobRecords(0).Item("ShapeDone")
                    ' The target column name differs in case from the source column. DataRow
                    ' column lookup by name ignores case, so both spellings reach the same column.
                    .Item("Sheetorgin") = dvJobRecords(0).Item("SheetOrgin")
                    .Item("PartShapeDone") = dvJobRecords(0).Item("PartShapeDone")
                    .Item("SheetNumberPersist") = dvJobRecords(0).Item("SheetNumberPersist")
                    .Item("PrintJobReports") = dvJobRecords(0).Item("PrintJobReports")
                    .Item("startpointlong") = dvJobRecords(0).Item("StartPointLong")
                    .Item("Bridge") = dvJobRecords(0).Item("Bridge")
                    .Item("BridgeWidth") = dvJobRecords(0).Item("BridgeWidth")
                    .Item("MinCornerOffset") = dvJobRecords(0).Item("MinCornerOffset")
                    .Item("MinAngle") = dvJobRecords(0).Item("MinAngle")
                    .Item("MinBridgePerPart") = dvJobRecords(0).Item("MinBridgePerPart")
                    .Item("NestPart") = dvJobRecords(0).Item("NestPart")
                    .Item("CommonLine") = dvJobRecords(0).Item("Commonline")
                    .Item("CodeAsSinglePart") = dvJobRecords(0).Item("CodeAsSinglePart")
                    .Item("NestAndCodeSinglePart") = dvJobRecords(0).Item("NestAndCodeSinglePart")
                    ' From here on, template values go through Utilities.CheckNull with a logical
                    ' or number flag before assignment. The earlier columns are copied unchanged.
                    .Item("RenameLayers") = Utilities.CheckNull(dvJobRecords(0).Item("RenameLayers"), clsUtility.nVarType.nvLogical)
                    .Item("SequenceSort") = Utilities.CheckNull(dvJobRecords(0).Item("SequenceSort"), clsUtility.nVarType.nvNumber)
                    .Item("CreateSummaryReport") = Utilities.CheckNull(dvJobRecords(0).Item("CreateSummaryReport"), clsUtility.nVarType.nvLogical)
                    .Item("DefaultFillerQty") = Utilities.CheckNull(dvJobRecords(0).Item("DefaultFillerQty"), clsUtility.nVarType.nvLogical)

                    .Item("IsIrregularPart") = Utilities.CheckNull(dvJobRecords(0).Item("IsIrregularPart"), clsUtility.nVarType.nvLogical)
                    .Item("HasBacksidePart") = Utilities.CheckNull(dvJobRecords(0).Item("HasBacksidePart"), clsUtility.nVarType.nvLogical)
                    .Item("LabelInfo5") = Utilities.CheckNull(dvJobRecords(0).Item("LabelInfo5"), clsUtility.nVarType.nvNumber)
                    .Item("LabelInfo6") = Utilities.CheckNull(dvJobRecords(0).Item("LabelInfo6"), clsUtility.nVarType.nvNumber)
                    .Item("LabelInfo7") = Utilities.CheckNull(dvJobRecords(0).Item("LabelInfo7"), clsUtility.nVarType.nvNumber)
                    .Item("LabelInfo8") = Utilities.CheckNull(dvJobRecords(0).Item("LabelInfo8"), clsUtility.nVarType.nvNumber)
                    .Item("SmallArea") = Utilities.CheckNull(dvJobRecords(0).Item("SmallArea"), clsUtility.nVarType.nvLogical)
                    .Item("AssemblyUseMasterSettings") = Utilities.CheckNull(dvJobRecords(0).Item("AssemblyUseMasterSettings"), clsUtility.nVarType.nvLogical)
                    .Item("NestHorzSpacing") = Utilities.CheckNull(dvJobRecords(0).Item("NestHorzSpacing"), clsUtility.nVarType.nvNumber)
                    .Item("NestVertSpacing") = Utilities.CheckNull(dvJobRecords(0).Item("NestVertSpacing"), clsUtility.nVarType.nvNumber)
                    .Item("NestLayoutsPerRow") = Utilities.CheckNull(dvJobRecords(0).Item("NestLayoutsPerRow"), clsUtility.nVarType.nvNumber)
                    .Item("NestSummaryLocation") = Utilities.CheckNull(dvJobRecords(0).Item("NestSummaryLocation"), clsUtility.nVarType.nvNumber)
                    .Item("NestSummaryLength") = Utilities.CheckNull(dvJobRecords(0).Item("NestSummaryLength"), clsUtility.nVarType.nvNumber)
                    .Item("AssemblyLabelsInheritSetting") = Utilities.CheckNull(dvJobRecords(0).Item("AssemblyLabelsInheritSetting"), clsUtility.nVarType.nvLogical)
                End With
                ' Rows.Add checks the table's constraints. A clash such as a duplicate key raises
                ' an exception here, and no DynVars rows are created.
                ds.Tables("JobRecords").Rows.Add(drJobRecord)
            End If
        Else
            ' Defaults branch. Post information comes from the default primary post in
            ' dvJobDefaults, not from psPOSTFile, even when a post file was supplied.
            Dim objPost As PostInfo
            objPost = GetPostInfo(dvJobDefaults(0).Item("PrimaryPost"))
            drJobRecord = ds.Tables("JobRecords").NewRow
            With drJobRecord
                strJobGUID = Utilities.ReturnGUID
                .Item("SecondShiftName") = psProductName
                .Item("JobGUID") = strJobGUID
                .Item("JobName") = strJobName
                .Item("DateCreated") = Now.Date.ToShortDateString
                .Item("DateUpdated") = Now.Date.ToShortDateString
                .Item("FolderGUID") = ""
                ' The printer and code version come from dvSystemDefaults. The other settings come
                ' from dvJobDefaults.
                .Item("DefaultACADPrinter") = dvSystemDefaults(0).Item("DefaultPrinter")
                .Item("DefaultMaterial") = dvJobDefaults(0).Item("DefaultMaterial")
                .Item("DefaultQTY") = dvJobDefaults(0).Item("DefaultQTY")

                If Len(psJobDOITFile) = 0 Then
                    .Item("DOITFile") = dvJobDefaults(0).Item("DOITFile")
                Else
                    .Item("DOITFile") = psJobDOITFile
                End If

                .Item("Mac2CodeVersion") = dvSystemDefaults(0).Item("ZALNENIXVersion")
                .Item("MeasurementSystem") = dvJobDefaults(0).Item("MeasurementSystem")
                .Item("NameSpace1") = dvJobDefaults(0).Item("NameSpace1")
                .Item("NameSpace2") = dvJobDefaults(0).Item("NameSpace2")
                .Item("NameSpace3") = dvJobDefaults(0).Item("NameSpace3")
                .Item("NameSpace4") = dvJobDefaults(0).Item("NameSpace4")
                .Item("NameSpace5") = dvJobDefaults(0).Item("NameSpace5")
                ' NCCodeExtension priority: for the special product, use the extension parsed from
                ' the post file if one was found. Otherwise use the post info's extension if the
                ' post was found and its extension is non-empty. Otherwise use the job default
                ' passed through CheckNull.
                If psProductName = "Tiara" Then
                    If sPostNCExt = "" Then
                        .Item("NCCodeExtension") = dvJobDefaults(0).Item("NCCodeExtension")
                    Else
                        .Item("NCCodeExtension") = sPostNCExt
                    End If
                ElseIf objPost.Found Then
                    If objPost.NCCodeExtension.ToString <> "" Then
                        .Item("NCCodeExtension") = objPost.NCCodeExtension
                    Else
                        .Item("NCCodeExtension") = Utilities.CheckNull(dvJobDefaults(0).Item("NCCodeExtension"), clsUtility.nVarType.nvNumber)
                    End If
                Else
                    .Item("NCCodeExtension") = Utilities.CheckNull(dvJobDefaults(0).Item("NCCodeExtension"), clsUtility.nVarType.nvNumber)
                End If
                .Item("PartNameRecNum") = dvJobDefaults(0).Item("PartNameRecNum")

                .Item("PrimaryDrawingScrap") = dvJobDefaults(0).Item("PrimaryDrawingScrap")
                ' Supplied drawing and post file names override the defaults in the same way as in
                ' the template branch.
                If Len(psJobKNOWFile) = 0 Then
                    .Item("PrimaryDrawing") = dvJobDefaults(0).Item("PrimaryDrawing")
                Else
                    .Item("PrimaryDrawing") = psJobKNOWFile
                End If
                If Len(psPOSTFile) = 0 Then
                    .Item("PrimaryPost") = dvJobDefaults(0).Item("PrimaryPost")
                Else
                    .Item("PrimaryPost") = psPOSTFile
                End If
                ' The same three-state handling as in the template branch, with dvJobDefaults as
                ' the fallback source.
                If psPrintNests = 2 Then
                    .Item("PrintNest") = dvJobDefaults(0).Item("PrintNest")
                Else
                    Select Case psPrintNests
                        Case 0
                            .Item("PrintNest") = False
                        Case 1
                            .Item("PrintNest") = True
                        Case Else
                            .Item("PrintNest") = dvJobDefaults(0).Item("PrintNest")
                    End Select
                End If
                If psPrintSingle = 2 Then
                    .Item("PrintSingleParts") = dvJobDefaults(0).Item("PrintSingleParts")
                Else
                    Select Case psPrintSingle
                        Case 0
                            .Item("PrintSingleParts") = False
                        Case 1
                            .Item("PrintSingleParts") = True
                        Case Else
                            .Item("PrintSingleParts") = dvJobDefaults(0).Item("PrintSingleParts")
                    End Select
                End If
                .Item("SecondaryDrawingScrap") = dvJobDefaults(0).Item("SecondaryDrawingScrap")
                .Item("SecondaryDrawing") = dvJobDefaults(0).Item("SecondaryDrawing")
                .Item("SecondaryPost") = dvJobDefaults(0).Item("SecondaryPost")
                .Item("DXFLaser") = dvJobDefaults(0).Item("DXFLaser")
                .Item("DontInventoryScrap") = dvJobDefaults(0).Item("DontInventoryScrap")
                .Item("SaveNest") = dvJobDefaults(0).Item("SaveNest")
                .Item("SaveAnestParts") = dvJobDefaults(0).Item("SaveAnestParts")
                .Item("Delimiter2") = dvJobDefaults(0).Item("Delimiter2")
                .Item("Delimiter3") = dvJobDefaults(0).Item("Delimiter3")
                .Item("Delimiter4") = dvJobDefaults(0).Item("Delimiter4")
                .Item("Delimiter5") = dvJobDefaults(0).Item("Delimiter5")
                .Item("LabelInfo1") = dvJobDefaults(0).Item("LabelInfo1")
                .Item("LabelInfo2") = dvJobDefaults(0).Item("LabelInfo2")
                .Item("LabelInfo3") = dvJobDefaults(0).Item("LabelInfo3")
                .Item("LabelInfo4") = dvJobDefaults(0).Item("LabelInfo4")
                .Item("CNCNameSpace1") = dvJobDefaults(0).Item("CNCNameSpace1")
                .Item("CNCNameSpace2") = dvJobDefaults(0).Item("CNCNameSpace2")
                .Item("CNCNameSpace3") = dvJobDefaults(0).Item("CNCNameSpace3")
                .Item("CNCNameSpace4") = dvJobDefaults(0).Item("CNCNameSpace4")
                .Item("CNCNameSpace5") = dvJobDefaults(0).Item("CNCNameSpace5")
                .Item("SPCNCNameSpace1") = dvJobDefaults(0).Item("SPCNCNameSpace1")
                .Item("SPCNCNameSpace2") = dvJobDefaults(0).Item("SPCNCNameSpace2")
                .Item("SPCNCNameSpace3") = dvJobDefaults(0).Item("SPCNCNameSpace3")
                .Item("SPCNCNameSpace4") = dvJobDefaults(0).Item("SPCNCNameSpace4")
                .Item("SPCNCNameSpace5") = dvJobDefaults(0).Item("SPCNCNameSpace5")
                .Item("UsePrimaryKnowDrawing") = dvJobDefaults(0).Item("UsePrimaryKnowDrawing")
                .Item("UsePrimaryPost") = dvJobDefaults(0).Item("UsePrimaryPost")
                .Item("JobDescription") = dvJobDefaults(0).Item("JobDescription")
                .Item("Imported") = True
                .Item("SaveGeometry") = dvJobDefaults(0).Item("SaveGeometry")
                .Item("RepeatedLayout") = dvJobDefaults(0).Item("RepeatedLayout")
                .Item("PrintSingleBarCode") = dvJobDefaults(0).Item("PrintSingleBarCode")
                .Item("QtyPrintLabel") = dvJobDefaults(0).Item("QtyPrintLabel")
                ' SecondShiftName was already set at the top of this block. This assignment writes
                ' the same value again.
                .Item("SecondShiftName") = psProductName
                .Item("PackingDirection") = dvJobDefaults(0).Item("PackingDirection")
                ' NestingStart follows the same priority as NCCodeExtension. For the post-info
                ' case, a NestingStart of 0 counts as "not provided" and falls back to the job
                ' default.
                If psProductName = "Tiara" Then
                    If Len(sNestingStart) = 0 Then
                        .Item("NestingStart") = dvJobDefaults(0).Item("NestingStart")
                    Else
                        .Item("NestingStart") = sNestingStart
                    End If
                ElseIf objPost.Found Then
                    If objPost.NestingStart <> 0 Then
                        .Item("NestingStart") = objPost.NestingStart
                    Else
                        .Item("NestingStart") = Utilities.CheckNull(dvJobDefaults(0).Item("NestingStart"), clsUtility.nVarType.nvNumber)
                    End If
                Else
                    .Item("NestingStart") = Utilities.CheckNull(dvJobDefaults(0).Item("NestingStart"), clsUtility.nVarType.nvNumber)
                End If

                .Item("LabelParts") = dvJobDefaults(0).Item("LabelParts")
                .Item("LabelRepParts") = dvJobDefaults(0).Item("LabelRepParts")
                .Item("LabelTextSize") = dvJobDefaults(0).Item("LabelTextSize")
                .Item("SummaryReport") = dvJobDefaults(0).Item("SummaryReport")
                .Item("SummaryTextSize") = dvJobDefaults(0).Item("SummaryTextSize")
                .Item("Accuracy") = dvJobDefaults(0).Item("Accuracy")
                .Item("FileFormat") = dvJobDefaults(0).Item("FileFormat")
                .Item("ShapeDone") = dvJobDefaults(0).Item("ShapeDone")
                ' SheetOrgin uses the same three-level fallback. A post-info SheetOrigin of 0 is
                ' treated as unset, and the default is passed through CheckNull with the logical
                ' flag.
                If psProductName = "Tiara" Then
                    If Len(sOrigin) = 0 Then
                        .Item("SheetOrgin") = dvJobDefaults(0).Item("SheetOrgin")
                    Else
                        .Item("SheetOrgin") = sOrigin
                    End If
                ElseIf objPost.Found Then
                    If objPost.SheetOrigin <> 0 Then
                        .Item("SheetOrgin") = objPost.SheetOrigin
                    Else
                        .Item("SheetOrgin") = Utilities.CheckNull(dvJobDefaults(0).Item("SheetOrgin"), clsUtility.nVarType.nvLogical)
                    End If
                Else
                    .Item("SheetOrgin") = Utilities.CheckNull(dvJobDefaults(0).Item("SheetOrgin"), clsUtility.nVarType.nvLogical)
                End If

                .Item("PartShapeDone") = dvJobDefaults(0).Item("PartShapeDone")
                .Item("SheetNumberPersist") = dvJobDefaults(0).Item("SheetNumberPersist")
                .Item("PrintJobReports") = dvJobDefaults(0).Item("PrintJobReports")
                .Item("StartPointLong") = dvJobDefaults(0).Item("StartPointLong")
                .Item("Bridge") = dvJobDefaults(0).Item("Bridge")
                .Item("BridgeWidth") = dvJobDefaults(0).Item("BridgeWidth")
                .Item("MinCornerOffset") = dvJobDefaults(0).Item("MinCornerOffset")
                .Item("MinAngle") = dvJobDefaults(0).Item("MinAngle")
                .Item("MinBridgePerPart") = dvJobDefaults(0).Item("MinBridgePerPart")
                .Item("NestPart") = dvJobDefaults(0).Item("NestPart")
                .Item("CommonLine") = dvJobDefaults(0).Item("CommonLine")
                .Item("CodeAsSinglePart") = dvJobDefaults(0).Item("CodeAsSinglePart")
                .Item("NestAndCodeSinglePart") = dvJobDefaults(0).Item("NestAndCodeSinglePart")
                ' Unlike the template branch, these columns are copied raw from the defaults.
                ' CheckNull is applied only from AssemblyUseMasterSettings onward.
                .Item("RenameLayers") = dvJobDefaults(0).Item("RenameLayers")
                .Item("SequenceSort") = dvJobDefaults(0).Item("SequenceSort")
                .Item("CreateSummaryReport") = dvJobDefaults(0).Item("CreateSummaryReport")
                .Item("DefaultFillerQty") = dvJobDefaults(0).Item("DefaultFillerQty")

                .Item("IsIrregularPart") = dvJobDefaults(0).Item("IsIrregularPart")
                .Item("HasBacksidePart") = dvJobDefaults(0).Item("HasBacksidePart")
                .Item("LabelInfo5") = dvJobDefaults(0).Item("LabelInfo5")
                .Item("LabelInfo6") = dvJobDefaults(0).Item("LabelInfo6")
                .Item("LabelInfo7") = dvJobDefaults(0).Item("LabelInfo7")
                .Item("LabelInfo8") = dvJobDefaults(0).Item("LabelInfo8")
                .Item("SmallArea") = dvJobDefaults(0).Item("SmallArea")
                .Item("AssemblyUseMasterSettings") = Utilities.CheckNull(dvJobDefaults(0).Item("AssemblyUseMasterSettings"), clsUtility.nVarType.nvLogical)
                .Item("NestHorzSpacing") = Utilities.CheckNull(dvJobDefaults(0).Item("NestHorzSpacing"), clsUtility.nVarType.nvNumber)
                .Item("NestVertSpacing") = Utilities.CheckNull(dvJobDefaults(0).Item("NestVertSpacing"), clsUtility.nVarType.nvNumber)
                .Item("NestLayoutsPerRow") = Utilities.CheckNull(dvJobDefaults(0).Item("NestLayoutsPerRow"), clsUtility.nVarType.nvNumber)
                .Item("NestSummaryLocation") = Utilities.CheckNull(dvJobDefaults(0).Item("NestSummaryLocation"), clsUtility.nVarType.nvNumber)
                .Item("NestSummaryLength") = Utilities.CheckNull(dvJobDefaults(0).Item("NestSummaryLength"), clsUtility.nVarType.nvNumber)
                .Item("AssemblyLabelsInheritSetting") = Utilities.CheckNull(dvJobDefaults(0).Item("AssemblyLabelsInheritSetting"), clsUtility.nVarType.nvLogical)
                sDefaultJobGUID = dvJobDefaults(0).Item("JobGUID")
            End With
            ' As in the template branch, the row is added only once fully populated, so a
            ' constraint error leaves the table without a partial job.
            ds.Tables("JobRecords").Rows.Add(drJobRecord)
        End If

        ' The For statement resets the shared counter i to 0, so its leftover value from the
        ' uniqueness loop does not matter. The loop covers whatever rows dvMaterials currently
        ' exposes under its own filter.
        For i = 0 To dvMaterials.Count - 1

            drJobRecord = ds.Tables("DynVars").NewRow()
            ' Each variable row gets its own GUID and is linked to the new job through strJobGUID.
            ' Each material's MatCode becomes the variable name and its Thickness becomes the
            ' value.
            drJobRecord.Item("DynGuid") = Utilities.ReturnGUID
            drJobRecord.Item("JobGUID") = strJobGUID
            drJobRecord.Item("DynVarName") = dvMaterials(i).Item("MatCode")
            drJobRecord.Item("VarValue") = dvMaterials(i).Item("Thickness")
            ds.Tables("DynVars").Rows.Add(drJobRecord)
        Next
        ' The caller receives the GUID of the job row created above and can use it to find both
        ' the job and its DynVars rows.
        ImportDataFromImportWizard = strJobGUID
    End Function

#End Region


End Class
