' Fills a JobRecord from one DataRow by reading the row's cells in a fixed sequence, one cell per
' property. A single clsColumnCounter instance supplies every column index, so the order of the
' assignments is the order of the columns. Each raw cell is passed through the property's
' same-named member ending in an underscore, and that member's result is what gets assigned. After
' the first field, each read is checked against the row's item count and passes Nothing instead
' when the row is too short. Two lock fields are set last from constants rather than from the row.
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports rcNewDataLayer
Imports rc_wcf_RemoteCommAPI

Partial Public Class frmUnpack
    Inherits Form


    ''' <summary>
    ''' Populates the caller's JobRecord in place. Because JobRecord is ByRef, the assignments reach
    ''' the caller's variable even if JobRecord is a structure. row is only read here and never
    ''' reassigned. Nothing is caught, so a failing read or a failing conversion in an underscore
    ''' member propagates to the caller.
    ''' </summary>
    Private Sub GetJobRecordFromDataRow(ByRef JobRecord As JobRecord, ByRef row As DataRow)
        ' A fresh counter is made on each call, so the column sequence restarts for every row
        ' handled. Every read below issues the same arguments, so the only thing that moves each
        ' line to a different column is the state held in this one instance.
        Dim Counter As New clsColumnCounter
        ' JobGUID is the only read that passes True as the first argument and
        ' nColumnCountAdjustment as the second; every later call passes False and 0. A change to
        ' that field or to this call therefore moves where all later reads land. This read has no
        ' length guard, so an index beyond the row makes row.Item throw instead of yielding
        ' Nothing.
        JobRecord.JobGUID = JobRecord.JobGUID_(row.Item(Counter.ColumnCounter(True, nColumnCountAdjustment, False)))
        ' Every field from here through ClusterExpansion2 uses the same pattern. The call with
        ' True as its third argument gives a position; only if that position + 2 fits within the
        ' row's item count is the second call made and its index read. For example, a check result
        ' of 10 reads from a row of 12 or more items, while a row of 11 items passes Nothing. If()
        ' evaluates only the chosen branch, so on a short row the second ColumnCounter call never
        ' runs.
        JobRecord.FolderGUID = JobRecord.FolderGUID_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' These lines differ only in the property they set, so the field-to-column mapping is
        ' purely positional. Inserting, removing or swapping a line shifts every field below onto
        ' a different column, so any edit here must match the column order of the incoming rows.
        JobRecord.JobName = JobRecord.JobName_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.RowHeader = JobRecord.RowHeader_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.Mac2CodeVersion = JobRecord.Mac2CodeVersion_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' The cell arrives as Object whatever the property's type. Any conversion, including how a
        ' database null or Nothing is turned into a value, happens inside the underscore member
        ' and not in this method.
        JobRecord.NumOfDynamicVars = JobRecord.NumOfDynamicVars_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PrimaryDrawing = JobRecord.PrimaryDrawing_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' row.ItemArray.Length equals the number of columns in the row's table, so every row of
        ' the same table passes or fails each guard the same way. Which fields fall back to
        ' Nothing depends on the table's columns, not on what a particular row contains.
        JobRecord.PrimaryPost = JobRecord.PrimaryPost_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SecondaryDrawing = JobRecord.SecondaryDrawing_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SecondaryPost = JobRecord.SecondaryPost_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DOITFile = JobRecord.DOITFile_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' JobRecord.empty keeps its place in the sequence like any other field. Deleting this line
        ' because of the name would read every following field one column off.
        JobRecord.empty = JobRecord.empty_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PrintNest = JobRecord.PrintNest_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PrintSingleParts = JobRecord.PrintSingleParts_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PartNameRecNum = JobRecord.PartNameRecNum_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.MeasurementSystem = JobRecord.MeasurementSystem_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NCCodeExtension = JobRecord.NCCodeExtension_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PrimaryDrawingScrap = JobRecord.PrimaryDrawingScrap_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SecondaryDrawingScrap = JobRecord.SecondaryDrawingScrap_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DefaultACADPrinter = JobRecord.DefaultACADPrinter_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DefaultMaterial = JobRecord.DefaultMaterial_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' On a row that is too short, the date fields receive Nothing like every other guarded
        ' field. The resulting value is whatever DateCreated_ and DateUpdated_ make of Nothing;
        ' this method sets no default of its own.
        JobRecord.DateCreated = JobRecord.DateCreated_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DateUpdated = JobRecord.DateUpdated_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DefaultQty = JobRecord.DefaultQty_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NameSpace1 = JobRecord.NameSpace1_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NameSpace2 = JobRecord.NameSpace2_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NameSpace3 = JobRecord.NameSpace3_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NameSpace4 = JobRecord.NameSpace4_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NameSpace5 = JobRecord.NameSpace5_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.Imported = JobRecord.Imported_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DXFLaser = JobRecord.DXFLaser_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DontInventoryScrap = JobRecord.DontInventoryScrap_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SaveNest = JobRecord.SaveNest_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SaveAnestParts = JobRecord.SaveAnestParts_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' Delimiter2 through Delimiter5 and then LabelInfo1 through LabelInfo4 are read as
        ' consecutive columns in exactly this line order. The digits in the names play no part in
        ' which column is chosen.
        JobRecord.Delimiter2 = JobRecord.Delimiter2_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.Delimiter3 = JobRecord.Delimiter3_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.Delimiter4 = JobRecord.Delimiter4_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' row.Item is indexed by an Integer position, not by column name. Renaming a column in the
        ' incoming table therefore leaves these reads unchanged, but reordering or inserting
        ' columns does not.
        JobRecord.Delimiter5 = JobRecord.Delimiter5_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo1 = JobRecord.LabelInfo1_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo2 = JobRecord.LabelInfo2_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo3 = JobRecord.LabelInfo3_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo4 = JobRecord.LabelInfo4_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CNCNameSpace1 = JobRecord.CNCNameSpace1_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CNCNameSpace2 = JobRecord.CNCNameSpace2_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CNCNameSpace3 = JobRecord.CNCNameSpace3_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CNCNameSpace4 = JobRecord.CNCNameSpace4_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CNCNameSpace5 = JobRecord.CNCNameSpace5_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' JobDescription sits between the CNCNameSpace and SPCNCNameSpace groups, so its column
        ' lies between theirs. Moving it next to other descriptive fields would misalign it and
        ' every field it passes over.
        JobRecord.JobDescription = JobRecord.JobDescription_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SPCNCNameSpace1 = JobRecord.SPCNCNameSpace1_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SPCNCNameSpace2 = JobRecord.SPCNCNameSpace2_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SPCNCNameSpace3 = JobRecord.SPCNCNameSpace3_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SPCNCNameSpace4 = JobRecord.SPCNCNameSpace4_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SPCNCNameSpace5 = JobRecord.SPCNCNameSpace5_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.UsePrimaryKnowDrawing = JobRecord.UsePrimaryKnowDrawing_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.UsePrimaryPost = JobRecord.UsePrimaryPost_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.Template = JobRecord.Template_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SaveGeometry = JobRecord.SaveGeometry_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.RepeatedLayout = JobRecord.RepeatedLayout_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.QtyPrintLabel = JobRecord.QtyPrintLabel_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PrintSingleBarCode = JobRecord.PrintSingleBarCode_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.UseAnestDefaults = JobRecord.UseAnestDefaults_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SecondShiftName = JobRecord.SecondShiftName_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PackingDirection = JobRecord.PackingDirection_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestingStart = JobRecord.NestingStart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelParts = JobRecord.LabelParts_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelRepParts = JobRecord.LabelRepParts_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelTextSize = JobRecord.LabelTextSize_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SummaryReport = JobRecord.SummaryReport_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SummaryTextSize = JobRecord.SummaryTextSize_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' Nothing and a null cell are different here. Nothing means the guard found too few items,
        ' while a present but null cell is passed on as the DBNull value that row.Item returns.
        ' The underscore member receives whichever applies.
        JobRecord.Accuracy = JobRecord.Accuracy_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.FileFormat = JobRecord.FileFormat_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.ShapeDone = JobRecord.ShapeDone_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SheetOrgin = JobRecord.SheetOrgin_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PartShapeDone = JobRecord.PartShapeDone_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SheetNumberPersist = JobRecord.SheetNumberPersist_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PrintJobReports = JobRecord.PrintJobReports_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' The guard is re-evaluated on every line rather than once at the top. A table with fewer
        ' columns can therefore still supply the earlier fields while the later ones get Nothing,
        ' depending on how the counter's position compares with the item count at each line.
        JobRecord.StartPointLong = JobRecord.StartPointLong_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.Bridge = JobRecord.Bridge_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.BridgeWidth = JobRecord.BridgeWidth_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.MinCornerOffset = JobRecord.MinCornerOffset_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.MinAngle = JobRecord.MinAngle_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.MinBridgePerPart = JobRecord.MinBridgePerPart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CodeAsSinglePart = JobRecord.CodeAsSinglePart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestPart = JobRecord.NestPart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CommonLine = JobRecord.CommonLine_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestAndCodeSinglePart = JobRecord.NestAndCodeSinglePart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.RenameLayers = JobRecord.RenameLayers_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SmallArea = JobRecord.SmallArea_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.SequenceSort = JobRecord.SequenceSort_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.CreateSummaryReport = JobRecord.CreateSummaryReport_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DefaultFillerQty = JobRecord.DefaultFillerQty_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.IsIrregularPart = JobRecord.IsIrregularPart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.HasBacksidePart = JobRecord.HasBacksidePart_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' LabelInfo5 to LabelInfo8 are read here, far from LabelInfo1 to LabelInfo4, because
        ' placement follows column position and not name. Grouping them with the earlier LabelInfo
        ' lines would shift both groups and everything between them.
        JobRecord.LabelInfo5 = JobRecord.LabelInfo5_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo6 = JobRecord.LabelInfo6_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo7 = JobRecord.LabelInfo7_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LabelInfo8 = JobRecord.LabelInfo8_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.AssemblyUseMasterSettings = JobRecord.AssemblyUseMasterSettings_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestHorzSpacing = JobRecord.NestHorzSpacing_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestVertSpacing = JobRecord.NestVertSpacing_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestLayoutsPerRow = JobRecord.NestLayoutsPerRow_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestSummaryLocation = JobRecord.NestSummaryLocation_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.NestSummaryLength = JobRecord.NestSummaryLength_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.OpenCartControlCBOKey = JobRecord.OpenCartControlCBOKey_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.BacksideNesting = JobRecord.BacksideNesting_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.AssemblyLabelsInheritSetting = JobRecord.AssemblyLabelsInheritSetting_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' IsPartMultiplierEnabled and PartMultiplier are filled independently. Nothing here makes
        ' one depend on the other, so a short row can leave either one as Nothing without
        ' affecting the other's read.
        JobRecord.IsPartMultiplierEnabled = JobRecord.IsPartMultiplierEnabled_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.PartMultiplier = JobRecord.PartMultiplier_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.DisplayPoint = JobRecord.DisplayPoint_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.IsTextDisplayLongEdge = JobRecord.IsTextDisplayLongEdge_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.IsTextDisplayPartRotation = JobRecord.IsTextDisplayPartRotation_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.IsTextDisplayReduceScale = JobRecord.IsTextDisplayReduceScale_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.ToleranceAngle = JobRecord.ToleranceAngle_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.LengthScaleFactor = JobRecord.LengthScaleFactor_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.WidthScaleFactor = JobRecord.WidthScaleFactor_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.AutoScaleFactor = JobRecord.AutoScaleFactor_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' HorizontalOnly is the last field before the cluster group. The blank line after it is
        ' layout only and does not skip a column.
        JobRecord.HorizontalOnly = JobRecord.HorizontalOnly_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))

        ' The cluster fields continue the same counter sequence directly after HorizontalOnly,
        ' with no columns skipped between the two groups.
        JobRecord.ClusterName = JobRecord.ClusterName_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.ClusterLocationPoint = JobRecord.ClusterLocationPoint_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.ClusterNormalVector = JobRecord.ClusterNormalVector_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.ClusterRotation = JobRecord.ClusterRotation_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        JobRecord.ClusterExpansion1 = JobRecord.ClusterExpansion1_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))
        ' ClusterExpansion2 is the last field read with the unadjusted pattern; the next read adds
        ' an offset to both its guard and its index.
        JobRecord.ClusterExpansion2 = JobRecord.ClusterExpansion2_(If(Counter.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False)), Nothing))

        ' Used only by the ClusterParts read below. Changing it moves both the guard and the index
        ' by the same amount, so the check always matches the column read.
        Dim nNumOfColDesigOffsetAdjust As Integer = 4 'Number of columns added in the JobPacket table design to offset future adds
        ' Both sides add the same 4, so the check matches the column actually read. If the check
        ' call returns 60, the row needs at least 66 items; the cell read is at the second call's
        ' index plus 4, and the four columns in between are never read. A row of 65 items gives
        ' ClusterParts Nothing.
        JobRecord.ClusterParts = JobRecord.ClusterParts_(If(Counter.ColumnCounter(False, 0, True) + 2 + nNumOfColDesigOffsetAdjust <= row.ItemArray.Length, row.Item(Counter.ColumnCounter(False, 0, False) + nNumOfColDesigOffsetAdjust), Nothing))

        ' RecordLocked and LockedBy are not read from the row at all. They are set after all the
        ' reads, so a record filled here always leaves this method unlocked, with LockedBy cleared
        ' to an empty string, whatever the row held.
        JobRecord.RecordLocked = False
        JobRecord.LockedBy = ""

    End Sub

End Class
