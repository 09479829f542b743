' Writes edited job-default rows from the shared dvJobDefaults view back to SQL Server, one call
' to the stored procedure spUpdateJobDefaults per row. SaveJobDefaults first narrows the view to
' modified rows and opens a new connection on the shared cmdQuery command. For each row it
' rebuilds the full parameter list before executing. The connection is closed in a Finally block,
' but resetting the filter and calling AcceptChanges happen only after every row has been sent
' without an exception. The method reads and changes shared class fields (dvJobDefaults, ds,
' cmdQuery, param and strConn), so they must hold a view, a dataset with a JobDefaults table, a
' command and a connection string before it is called.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports alraLio.clsData

Partial Public Class clsData

#Region "PDF Daemon"

#Region "Email Setup"
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its input is whichever rows of dvJobDefaults are in
    ''' the Modified state when it is called, and its effect is one update call per such row
    ''' followed by a reset of the table's change state. Example: with five rows in the view of
    ''' which two were edited, the filter leaves Count = 2, the loop runs for i = 0 and i = 1, and
    ''' spUpdateJobDefaults runs twice. With no edited rows the loop's upper bound is -1, so nothing
    ''' is sent, but the connection is still opened and closed and AcceptChanges still runs.
    ''' </summary>
    Public Sub SaveJobDefaults()

        ' ModifiedCurrent keeps only rows whose RowState is Modified and exposes their current
        ' values, so Count and Item(i) below see edited rows only. Rows in the Added or Deleted
        ' state do not appear under this filter and are not sent by this method.
        dvJobDefaults.RowStateFilter = DataViewRowState.ModifiedCurrent

        ' A new SqlConnection is built on each call and attached to the shared cmdQuery, replacing
        ' whatever connection the command held before.
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)

        ' Open sits outside the Try block. If it fails, the exception leaves the method at once:
        ' Finally does not run, no row is sent, and the view keeps the ModifiedCurrent filter.
        cmdQuery.Connection.Open()
        ' There is no Catch clause, so an exception from any row still reaches the caller once
        ' Finally has run.
        Try

        ' Reading rows by position is stable here because nothing in the loop edits them, so the
        ' filtered view neither shrinks nor reorders while it is walked. Each row is sent as its
        ' own call with no surrounding transaction, so rows sent before a failing one stay written
        ' in the database.
        For i As Integer = 0 To dvJobDefaults.Count - 1
            ' cmdQuery is a shared field, so its command type and text are set here rather than
            ' relying on how an earlier use left them.
            cmdQuery.CommandType = CommandType.StoredProcedure
            ' With CommandType.StoredProcedure, SqlClient binds parameters by name. The order in
            ' which they are added below therefore does not have to match the order in the
            ' procedure's declaration, but every name must match one of its parameters.
            cmdQuery.CommandText = "spUpdateJobDefaults"
            ' The same command object is reused for every row. Clearing removes the previous row's
            ' parameters; without it, each row would append another full set behind the old one.
            cmdQuery.Parameters.Clear()
            ' Each Item key must be a column of the view. An unknown column name makes Item throw
            ' an ArgumentException, which aborts the save at that row. Text columns are sent
            ' through ToString, so a DBNull value reaches the procedure as an empty string rather
            ' than as NULL.
            param = New SqlParameter("@JobName", SqlDbType.VarChar)
            ' Row i is counted within the filtered view, not the underlying table: i = 0 is the
            ' first modified row, wherever it sits in the table.
            param.Value = dvJobDefaults.Item(i).Item("JobName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrimaryDrawing", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("PrimaryDrawing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrimaryPost", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("PrimaryPost").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondaryDrawing", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("SecondaryDrawing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondaryPost", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("SecondaryPost").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DOITFile", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("DOITFile").ToString
            cmdQuery.Parameters.Add(param)

            ' The first bit columns (PrintNest, PrintSingleParts, PartNameRecNum and the two scrap
            ' flags) are passed as stored, with neither ToString nor CheckNull. A DBNull value
            ' therefore reaches the procedure as NULL, and a Boolean is sent as a bit.
            param = New SqlParameter("@PrintNest", SqlDbType.Bit)
            param.Value = dvJobDefaults.Item(i).Item("PrintNest")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrintSingleParts", SqlDbType.Bit)
            param.Value = dvJobDefaults.Item(i).Item("PrintSingleParts")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PartNameRecNum", SqlDbType.Bit)
            param.Value = dvJobDefaults.Item(i).Item("PartNameRecNum")
            cmdQuery.Parameters.Add(param)

            ' Numeric columns go through Utilities.CheckNull with the numeric type flag and
            ' Nothing as the last argument. That helper decides what a null column turns into, and
            ' the BigInt parameter carries whatever it returns.
            param = New SqlParameter("@MeasurementSystem", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("MeasurementSystem"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NCCodeExtension", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NCCodeExtension").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrimaryDrawingScrap", SqlDbType.Bit)
            param.Value = dvJobDefaults.Item(i).Item("PrimaryDrawingScrap")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondaryDrawingScrap", SqlDbType.Bit)
            param.Value = dvJobDefaults.Item(i).Item("SecondaryDrawingScrap")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DefaultMaterial", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("DefaultMaterial").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DefaultQty", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("DefaultQty"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace1", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NameSpace1"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace2", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NameSpace2"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace3", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NameSpace3"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace4", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NameSpace4"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace5", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NameSpace5"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            ' JobGUID travels as VarChar text produced by ToString, whatever type the column
            ' itself holds.
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("JobGUID").ToString
            cmdQuery.Parameters.Add(param)

            ' From here on, most bit columns also go through CheckNull with the numeric flag,
            ' unlike PrintNest and the other bits above. Null handling for these columns is
            ' therefore left to the helper instead of passing the raw value on.
            param = New SqlParameter("@DXFLaser", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("DXFLaser"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DontInventoryScrap", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("DontInventoryScrap"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SaveNest", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SaveNest"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SaveAnestParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SaveAnestParts"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter2", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("Delimiter2").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter3", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("Delimiter3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter4", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("Delimiter4").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter5", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("Delimiter5").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo1", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo1").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo2", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo2").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo3", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo4", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo4").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace1", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CNCNameSpace1"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace2", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CNCNameSpace2"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace3", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CNCNameSpace3"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace4", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CNCNameSpace4"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace5", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CNCNameSpace5"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@JobDescription", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("JobDescription").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace1", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SPCNCNameSpace1"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace2", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SPCNCNameSpace2"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace3", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SPCNCNameSpace3"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace4", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SPCNCNameSpace4"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace5", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SPCNCNameSpace5"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@UsePrimaryKnowDrawing", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("UsePrimaryKnowDrawing"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@UsePrimaryPost", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("UsePrimaryPost"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Template", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("Template"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SaveGeometry", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SaveGeometry"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@RepeatedLayout", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("RepeatedLayout"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@QtyPrintLabel", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("QtyPrintLabel"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrintSingleBarCode", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("PrintSingleBarCode"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@UseAnestDefaults", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("UseAnestDefaults"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondShiftName", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("SecondShiftName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PackingDirection", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("PackingDirection"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestingStart", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NestingStart").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("LabelParts"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelRepParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("LabelRepParts"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            ' Text sizes, like the nest spacing and layout values further down, are sent as
            ' VarChar text through ToString rather than as numeric parameters.
            param = New SqlParameter("@LabelTextSize", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelTextSize").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SummaryReport", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SummaryReport"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SummaryTextSize", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("SummaryTextSize").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Accuracy", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("Accuracy"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@FileFormat", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("FileFormat").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@ShapeDone", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("ShapeDone"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SheetOrgin", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SheetOrgin"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PartShapeDone", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("PartShapeDone"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SheetNumberPersist", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SheetNumberPersist"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrintJobReports", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("PrintJobReports"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@StartPointLong", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("StartPointLong"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Bridge", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("Bridge"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            ' BridgeWidth is the only Decimal parameter. It takes the same numeric CheckNull path
            ' as the BigInt ones, and no precision or scale is set on the parameter here.
            param = New SqlParameter("@BridgeWidth", SqlDbType.Decimal)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("BridgeWidth"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinCornerOffset", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("MinCornerOffset"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinAngle", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("MinAngle"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinBridgePerPart", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("MinBridgePerPart"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CodeAsSinglePart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CodeAsSinglePart"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestPart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NestPart"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CommonLine", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CommonLine"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestAndCodeSinglePart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("NestAndCodeSinglePart"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@RenameLayers", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("RenameLayers"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SmallArea", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SmallArea"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SequenceSort", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("SequenceSort"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CreateSummaryReport", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("CreateSummaryReport"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DefaultFillerQty", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("DefaultFillerQty"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@IsIrregularPart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("IsIrregularPart"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@HasBacksidePart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("HasBacksidePart"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo5", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo5").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo6", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo6").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo7", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo7").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo8", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("LabelInfo8").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@AssemblyUseMasterSettings", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobDefaults.Item(i).Item("AssemblyUseMasterSettings"), rcMiscFunctions.clsUtility.nVarType.NumericType, Nothing)
            cmdQuery.Parameters.Add(param)

            ' These nest layout and summary values are bound as VarChar, so each arrives in the
            ' string form ToString gives for the column's value.
            param = New SqlParameter("@NestHorzSpacing", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NestHorzSpacing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestVertSpacing", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NestVertSpacing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestLayoutsPerRow", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NestLayoutsPerRow").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestSummaryLocation", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NestSummaryLocation").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestSummaryLength", SqlDbType.VarChar)
            param.Value = dvJobDefaults.Item(i).Item("NestSummaryLength").ToString
            cmdQuery.Parameters.Add(param)

            ' VB names are case-insensitive, so Param here is the same param field used above.
            ' These last three values skip both ToString and CheckNull, so a DBNull goes through
            ' as NULL, even for the VarChar parameter @OpenCartControlCBOKey.
            Param = New SqlParameter("@OpenCartControlCBOKey", SqlDbType.VarChar)
            Param.Value = dvJobDefaults.Item(i).Item("OpenCartControlCBOKey")
            cmdQuery.Parameters.Add(param)

            Param = New SqlParameter("@BacksideNesting", SqlDbType.Bit)
            Param.Value = dvJobDefaults.Item(i).Item("BacksideNesting")
            cmdQuery.Parameters.Add(param)

            Param = New SqlParameter("@AssemblyLabelsInheritSetting", SqlDbType.BigInt)
            Param.Value = dvJobDefaults.Item(i).Item("AssemblyLabelsInheritSetting")
            cmdQuery.Parameters.Add(param)

            ' Runs the procedure for this row. The returned row count is ignored, so an update
            ' that matches nothing in the database raises no error here. A SQL error throws out of
            ' the loop to Finally, and the remaining rows are not sent.
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
        ' Close and Dispose run whether or not a row's call throws.
        cmdQuery.Connection.Close()
        ' Dispose releases this connection object. The next call builds a new one at the top of
        ' the method, so this instance is not reused even though cmdQuery still refers to it.
        cmdQuery.Connection.Dispose()
        End Try

        ' Reached only when every row was sent without an exception. Restoring CurrentRows lets
        ' other users of dvJobDefaults see the unchanged and added rows again. If an exception
        ' occurred, this line and AcceptChanges are skipped, so the edited rows stay Modified, the
        ' filter stays at ModifiedCurrent, and a later call sends those rows again.
        dvJobDefaults.RowStateFilter = DataViewRowState.CurrentRows
        ' AcceptChanges sets every remaining row of the JobDefaults table to Unchanged, removes
        ' rows marked Deleted and discards their original values. Rows in the Added state become
        ' Unchanged as well. After this, a row counts as Modified again only once it is edited
        ' anew.
        ds.Tables("JobDefaults").AcceptChanges()

    End Sub

#End Region

#End Region

End Class
