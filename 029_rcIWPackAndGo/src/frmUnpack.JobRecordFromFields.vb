Option Strict On
Imports rc2
Imports rcIWPackAndGo.clsLogging
Imports rcIWPackAndGo.clsErrorMessages
Imports rcIWPackAndGo.clsReport
Imports rcIWPackAndGo.clsGlobals
Imports rcIWPackAndGo.clsJobUnpacker
Imports IWshRuntimeLibrary
Imports ADODB
Imports rcIWPackAndGo.frmProgressReport
Imports rcIWPackAndGo.clsImportExport
Imports rcNewDataLayer
Imports rclicensing
Imports rcIWPackAndGo.CAD
Imports MapGeneralAPI
Imports System.Xml.XPath
Imports System.Linq
Imports System.Data.OleDb

Partial Public Class frmUnpack
    Inherits Form

    ''' <summary>
    ''' Fills JobRecord from one stored row, one field per column. Every column index comes from the
    ''' one ColCount instance, called in the order of these lines. Keep each line at the position of
    ''' its column, and add new columns only where the stored row has them. Only the Fields
    ''' collection's Count and Item are used on the row.
    ''' </summary>
    Private Sub GetJobRecordFromDataRow(ByRef JobRecord As rcNewDataLayer.JobRecord, ByRef row As ADODB.Fields)
        ' A new counter per call, so every row starts from the same counter state rather than
        ' carrying one over from an earlier row.
        Dim ColCount As New rc_wcf_RemoteCommAPI.clsColumnCounter
        ' JobGUID is the only field read with no column-count guard, so a row is expected to have
        ' at least this column. It is also the only call that passes True first and
        ' nColumnCountAdjustment, while every later call passes False and 0.
        JobRecord.JobGUID = JobRecord.JobGUID_(row.Item(ColCount.ColumnCounter(True, nColumnCountAdjustment, False)).Value)
        ' Guard pattern used by every later line: the ColumnCounter call with True as the third
        ' argument gives the value tested against row.Count, and the call with False gives the
        ' index actually read. For example, if the test call returns 10, the column is read when
        ' the row has 12 or more columns; with 11 it is not. Because VB's If operator evaluates
        ' only the chosen branch, row.Item and the False call are never reached when the test
        ' fails, and the converter gets Nothing instead.
        JobRecord.FolderGUID = JobRecord.FolderGUID_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.JobName = JobRecord.JobName_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' When the guard holds, this line calls ColumnCounter twice, once for the test and once
        ' for the index. When the guard fails, the If operator skips the second call, so how many
        ' counter calls a line makes depends on row.Count.
        JobRecord.RowHeader = JobRecord.RowHeader_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' A failed guard does not end the method. Every later line still runs its own guard and
        ' still calls its converter, with either a column value or Nothing. For example, with a
        ' 5-column row and a test call returning 4 here, 4 + 2 = 6 > 5, so Mac2CodeVersion_ gets
        ' Nothing.
        JobRecord.Mac2CodeVersion = JobRecord.Mac2CodeVersion_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' NumOfDynamicVars takes its converter's result as is, with no .Value. So does every field
        ' from FolderGUID down to the field named empty.
        JobRecord.NumOfDynamicVars = JobRecord.NumOfDynamicVars_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The primary drawing and post columns come before the secondary pair, in the order
        ' drawing, post, drawing, post. The order of these four lines alone decides which column
        ' each of them gets.
        JobRecord.PrimaryDrawing = JobRecord.PrimaryDrawing_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.PrimaryPost = JobRecord.PrimaryPost_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' SecondaryDrawing and SecondaryPost take the two columns after the primary pair.
        ' Inserting a line between the pairs would move both of them.
        JobRecord.SecondaryDrawing = JobRecord.SecondaryDrawing_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SecondaryPost = JobRecord.SecondaryPost_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' DOITFile is the last of the file and drawing columns. Only the field named empty lies
        ' between it and PrintNest.
        JobRecord.DOITFile = JobRecord.DOITFile_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The field name is kept as the record defines it; this line reads its column the same way
        ' as its neighbours.
        JobRecord.empty = JobRecord.empty_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' From here on, fields whose converter result is followed by .Value take that member of
        ' the result, while the others assign the converter result itself. Keep each line's form
        ' matched to what its converter returns when moving or copying lines.
        JobRecord.PrintNest = JobRecord.PrintNest_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' PrintSingleParts stores the Value member of its converter's result, as PrintNest does.
        ' The record field's type must match that member rather than the converter's return type.
        JobRecord.PrintSingleParts = JobRecord.PrintSingleParts_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' PartNameRecNum is unwrapped the same way, giving three .Value lines in a row.
        ' MeasurementSystem then returns to direct assignment.
        JobRecord.PartNameRecNum = JobRecord.PartNameRecNum_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' MeasurementSystem assigns its converter's result directly. The direct and .Value forms
        ' alternate through the rest of the method, so check each converter's return type before
        ' changing a line's form.
        JobRecord.MeasurementSystem = JobRecord.MeasurementSystem_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' NCCodeExtension is a direct assignment between MeasurementSystem and the two scrap
        ' columns.
        JobRecord.NCCodeExtension = JobRecord.NCCodeExtension_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The scrap columns follow the primary-then-secondary order used for the drawing and post
        ' columns. Both scrap lines are unwrapped with .Value.
        JobRecord.PrimaryDrawingScrap = JobRecord.PrimaryDrawingScrap_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.SecondaryDrawingScrap = JobRecord.SecondaryDrawingScrap_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' DefaultACADPrinter and DefaultMaterial are consecutive columns, both assigned directly.
        JobRecord.DefaultACADPrinter = JobRecord.DefaultACADPrinter_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.DefaultMaterial = JobRecord.DefaultMaterial_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The date columns go through the same guard, so a row too short to hold them passes
        ' Nothing to DateCreated_ and DateUpdated_ rather than failing.
        JobRecord.DateCreated = JobRecord.DateCreated_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' DateUpdated is the column after DateCreated. Nothing here compares the two, so their
        ' relative order comes only from what the stored row holds.
        JobRecord.DateUpdated = JobRecord.DateUpdated_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' A null column reaches DefaultQty_ as DBNull, which is how ADO reports a null field's
        ' Value. That is different from the Nothing passed when the guard fails, so every
        ' converter here can receive either kind of empty input.
        JobRecord.DefaultQty = JobRecord.DefaultQty_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' NameSpace1 to NameSpace5 are five consecutive columns read in turn. Reordering or
        ' renumbering these lines changes which column each field gets.
        JobRecord.NameSpace1 = JobRecord.NameSpace1_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NameSpace2 = JobRecord.NameSpace2_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NameSpace3 = JobRecord.NameSpace3_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NameSpace4 = JobRecord.NameSpace4_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' NameSpace5 ends the first namespace run. The Imported flags follow directly.
        JobRecord.NameSpace5 = JobRecord.NameSpace5_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' Imported starts a run of five unwrapped fields ending at SaveAnestParts. Each one stores
        ' the Value member of its converter's result.
        JobRecord.Imported = JobRecord.Imported_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.DXFLaser = JobRecord.DXFLaser_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.DontInventoryScrap = JobRecord.DontInventoryScrap_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.SaveNest = JobRecord.SaveNest_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' SaveAnestParts is the last field before the Delimiter run.
        JobRecord.SaveAnestParts = JobRecord.SaveAnestParts_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' Delimiter, LabelInfo and namespace fields come in numbered runs. Each number is a
        ' separate column read in turn, so the runs cannot be folded into a loop without keeping
        ' that order.
        JobRecord.Delimiter2 = JobRecord.Delimiter2_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The Delimiter run ends at Delimiter5, and LabelInfo1 comes straight after it. All four
        ' delimiter lines are direct assignments.
        JobRecord.Delimiter3 = JobRecord.Delimiter3_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.Delimiter4 = JobRecord.Delimiter4_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.Delimiter5 = JobRecord.Delimiter5_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' LabelInfo1 to LabelInfo4 are read right after the delimiters. LabelInfo5 to LabelInfo8
        ' come much later in the column order.
        JobRecord.LabelInfo1 = JobRecord.LabelInfo1_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.LabelInfo2 = JobRecord.LabelInfo2_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.LabelInfo3 = JobRecord.LabelInfo3_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.LabelInfo4 = JobRecord.LabelInfo4_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' CNCNameSpace1 to CNCNameSpace5 form one run of five columns. Only JobDescription
        ' separates this run from the SPCNCNameSpace run.
        JobRecord.CNCNameSpace1 = JobRecord.CNCNameSpace1_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.CNCNameSpace2 = JobRecord.CNCNameSpace2_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.CNCNameSpace3 = JobRecord.CNCNameSpace3_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.CNCNameSpace4 = JobRecord.CNCNameSpace4_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.CNCNameSpace5 = JobRecord.CNCNameSpace5_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' JobDescription sits between the two namespace runs. Adding a column to either run
        ' changes this field's position too.
        JobRecord.JobDescription = JobRecord.JobDescription_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' SPCNCNameSpace1 to SPCNCNameSpace5 mirror the CNCNameSpace run, with five columns of
        ' their own read in turn.
        JobRecord.SPCNCNameSpace1 = JobRecord.SPCNCNameSpace1_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SPCNCNameSpace2 = JobRecord.SPCNCNameSpace2_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SPCNCNameSpace3 = JobRecord.SPCNCNameSpace3_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SPCNCNameSpace4 = JobRecord.SPCNCNameSpace4_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SPCNCNameSpace5 = JobRecord.SPCNCNameSpace5_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' UsePrimaryKnowDrawing begins eight unwrapped fields in a row, ending at
        ' UseAnestDefaults.
        JobRecord.UsePrimaryKnowDrawing = JobRecord.UsePrimaryKnowDrawing_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.UsePrimaryPost = JobRecord.UsePrimaryPost_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.Template = JobRecord.Template_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.SaveGeometry = JobRecord.SaveGeometry_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' RepeatedLayout sits in the middle of the unwrapped run. It takes the Value member like
        ' its neighbours.
        JobRecord.RepeatedLayout = JobRecord.RepeatedLayout_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.QtyPrintLabel = JobRecord.QtyPrintLabel_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.PrintSingleBarCode = JobRecord.PrintSingleBarCode_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.UseAnestDefaults = JobRecord.UseAnestDefaults_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' SecondShiftName, PackingDirection and NestingStart return to direct assignment for three
        ' columns.
        JobRecord.SecondShiftName = JobRecord.SecondShiftName_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.PackingDirection = JobRecord.PackingDirection_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NestingStart = JobRecord.NestingStart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' LabelParts and LabelRepParts are unwrapped. After them, LabelTextSize, SummaryReport and
        ' SummaryTextSize alternate between the direct and .Value forms line by line.
        JobRecord.LabelParts = JobRecord.LabelParts_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.LabelRepParts = JobRecord.LabelRepParts_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' LabelTextSize is a direct assignment between two unwrapped label and summary fields.
        JobRecord.LabelTextSize = JobRecord.LabelTextSize_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SummaryReport = JobRecord.SummaryReport_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.SummaryTextSize = JobRecord.SummaryTextSize_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' Accuracy and FileFormat are assigned directly. ShapeDone, after them, is unwrapped.
        JobRecord.Accuracy = JobRecord.Accuracy_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.FileFormat = JobRecord.FileFormat_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.ShapeDone = JobRecord.ShapeDone_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' SheetOrgin is assigned directly between two unwrapped fields, ShapeDone and
        ' PartShapeDone.
        JobRecord.SheetOrgin = JobRecord.SheetOrgin_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.PartShapeDone = JobRecord.PartShapeDone_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' SheetNumberPersist, PrintJobReports, StartPointLong and Bridge are four unwrapped fields
        ' in a row.
        JobRecord.SheetNumberPersist = JobRecord.SheetNumberPersist_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.PrintJobReports = JobRecord.PrintJobReports_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.StartPointLong = JobRecord.StartPointLong_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.Bridge = JobRecord.Bridge_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' BridgeWidth, MinCornerOffset, MinAngle and MinBridgePerPart follow Bridge as four
        ' directly assigned columns. No range check is made on any of them here.
        JobRecord.BridgeWidth = JobRecord.BridgeWidth_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.MinCornerOffset = JobRecord.MinCornerOffset_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.MinAngle = JobRecord.MinAngle_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.MinBridgePerPart = JobRecord.MinBridgePerPart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' CodeAsSinglePart through RenameLayers are five unwrapped columns read in turn.
        JobRecord.CodeAsSinglePart = JobRecord.CodeAsSinglePart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.NestPart = JobRecord.NestPart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.CommonLine = JobRecord.CommonLine_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.NestAndCodeSinglePart = JobRecord.NestAndCodeSinglePart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.RenameLayers = JobRecord.RenameLayers_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' SmallArea and SequenceSort are direct, and CreateSummaryReport after them is unwrapped.
        ' DefaultFillerQty then returns to direct assignment.
        JobRecord.SmallArea = JobRecord.SmallArea_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.SequenceSort = JobRecord.SequenceSort_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.CreateSummaryReport = JobRecord.CreateSummaryReport_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' DefaultFillerQty is read well after DefaultQty, so the two quantity columns are not
        ' adjacent in the row.
        JobRecord.DefaultFillerQty = JobRecord.DefaultFillerQty_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' IsIrregularPart and HasBacksidePart are both unwrapped. They are the last two fields
        ' before the second LabelInfo run.
        JobRecord.IsIrregularPart = JobRecord.IsIrregularPart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.HasBacksidePart = JobRecord.HasBacksidePart_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' LabelInfo5 to LabelInfo8 sit here, not next to LabelInfo1 to LabelInfo4, because the
        ' counter reads columns in line order. Moving them beside the first four would misalign
        ' every field in between.
        JobRecord.LabelInfo5 = JobRecord.LabelInfo5_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' LabelInfo6 to LabelInfo8 continue the run that began at LabelInfo5, each assigned
        ' directly like LabelInfo1 to LabelInfo4.
        JobRecord.LabelInfo6 = JobRecord.LabelInfo6_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.LabelInfo7 = JobRecord.LabelInfo7_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.LabelInfo8 = JobRecord.LabelInfo8_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' AssemblyUseMasterSettings is unwrapped. The six nest-related columns after it are all
        ' direct assignments.
        JobRecord.AssemblyUseMasterSettings = JobRecord.AssemblyUseMasterSettings_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' The nest spacing columns are read horizontal first, then vertical. Swapping these two
        ' lines would swap which column feeds each field.
        JobRecord.NestHorzSpacing = JobRecord.NestHorzSpacing_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NestVertSpacing = JobRecord.NestVertSpacing_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' NestLayoutsPerRow, NestSummaryLocation and NestSummaryLength are three consecutive
        ' direct columns.
        JobRecord.NestLayoutsPerRow = JobRecord.NestLayoutsPerRow_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NestSummaryLocation = JobRecord.NestSummaryLocation_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.NestSummaryLength = JobRecord.NestSummaryLength_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' OpenCartControlCBOKey is the last of the direct run that starts at NestHorzSpacing.
        JobRecord.OpenCartControlCBOKey = JobRecord.OpenCartControlCBOKey_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' BacksideNesting is unwrapped, while AssemblyLabelsInheritSetting after it is assigned
        ' directly.
        JobRecord.BacksideNesting = JobRecord.BacksideNesting_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.AssemblyLabelsInheritSetting = JobRecord.AssemblyLabelsInheritSetting_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' IsPartMultiplierEnabled is unwrapped, and PartMultiplier, the next column, is assigned
        ' directly. This method sets the multiplier whatever the flag holds, and nothing here ties
        ' one to the other.
        JobRecord.IsPartMultiplierEnabled = JobRecord.IsPartMultiplierEnabled_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.PartMultiplier = JobRecord.PartMultiplier_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' DisplayPoint is direct. The three IsTextDisplay fields after it are unwrapped.
        JobRecord.DisplayPoint = JobRecord.DisplayPoint_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.IsTextDisplayLongEdge = JobRecord.IsTextDisplayLongEdge_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.IsTextDisplayPartRotation = JobRecord.IsTextDisplayPartRotation_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        JobRecord.IsTextDisplayReduceScale = JobRecord.IsTextDisplayReduceScale_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' ToleranceAngle is the last field before the scale factors, and it is assigned directly.
        JobRecord.ToleranceAngle = JobRecord.ToleranceAngle_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The scale factors are read as separate columns in this order: length, then width, then
        ' auto.
        JobRecord.LengthScaleFactor = JobRecord.LengthScaleFactor_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' Each scale factor is assigned directly, and none is combined with another in this
        ' method.
        JobRecord.WidthScaleFactor = JobRecord.WidthScaleFactor_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.AutoScaleFactor = JobRecord.AutoScaleFactor_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' HorizontalOnly is the last line to use the .Value form. Every field after it,
        ' ClusterParts included, takes its converter's result as is.
        JobRecord.HorizontalOnly = JobRecord.HorizontalOnly_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing)).Value
        ' The cluster columns are read last among the guarded fields, in this order: name,
        ' location point, normal vector, rotation, then two expansion values.
        JobRecord.ClusterName = JobRecord.ClusterName_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' ClusterLocationPoint and ClusterNormalVector each take a single column. Their
        ' converters, not this method, turn that value into the field's value.
        JobRecord.ClusterLocationPoint = JobRecord.ClusterLocationPoint_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.ClusterNormalVector = JobRecord.ClusterNormalVector_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' ClusterRotation takes the column after the normal vector.
        JobRecord.ClusterRotation = JobRecord.ClusterRotation_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' ClusterExpansion1 and ClusterExpansion2 are the last guarded fields with the standard +2
        ' margin. ClusterParts uses a wider one.
        JobRecord.ClusterExpansion1 = JobRecord.ClusterExpansion1_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        JobRecord.ClusterExpansion2 = JobRecord.ClusterExpansion2_(If(ColCount.ColumnCounter(False, 0, True) + 2 <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))
        ' The lock state is set here, not read from a column, so a record built by this method is
        ' always unlocked and LockedBy is always reset, whatever the row holds.
        JobRecord.RecordLocked = False
        ' Neither lock assignment calls ColumnCounter, so these lines do not shift any column
        ' index. ClusterParts gets the same index it would get without them.
        JobRecord.LockedBy = ""
        ' Extra margin applied only to the ClusterParts guard below.
        Dim nExtraColumns As Integer = 4
        ' This guard asks for nExtraColumns more columns than the others. With nExtraColumns = 4
        ' and a test call returning 10, ClusterParts is read only when the row has 16 or more
        ' columns; with 12 to 15 columns it gets Nothing, even though the earlier guards would
        ' have passed.
        JobRecord.ClusterParts = JobRecord.ClusterParts_(If(ColCount.ColumnCounter(False, 0, True) + 2 + nExtraColumns <= row.Count, row.Item(ColCount.ColumnCounter(False, 0, False)).Value, Nothing))

    End Sub
End Class
