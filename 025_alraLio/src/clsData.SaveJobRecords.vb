Imports System.Data.SqlClient
Imports rcMiscFunctions

Partial Public Class clsData

    ''' <summary>
    ''' Sends the pending changes found through dvJobRecords to SQL Server. Modified rows go through
    ''' spUpdateJobRecord, added rows through spInsertJobRecord (except those in the batch folder),
    ''' and deleted rows through spDeleteJobRecord. Finally the changes in ds.Tables("JobRecords")
    ''' are accepted. Row states are the only record of what to send, so rows whose changes were
    ''' already accepted elsewhere are not sent.
    ''' </summary>
    Public Sub SaveJobRecords()

        ' Save the job records that have been modified.
        dvJobRecords.RowStateFilter = DataViewRowState.ModifiedCurrent

        ' Open a connection to the SQL.
        cmdQuery.Connection = New SqlConnection(strConn)
        ' One connection and one transaction serve all three passes. The transaction is committed
        ' only after every procedure call has succeeded. If any call throws, the connection is
        ' closed without a commit, so nothing sent by this call stays written. The method then
        ' leaves before AcceptChanges, so every row keeps its pending state.
        Try
        ' Opening inside the Try means a failed Open still reaches the Finally block, which clears
        ' the command's transaction and closes and disposes the new connection. No Catch is
        ' present, so the exception passes to the caller once the Finally block has run, and
        ' AcceptChanges at the end is never reached.
        cmdQuery.Connection.Open()
        ' BeginTransaction needs an open connection, so it must stay after Open. No isolation
        ' level is given, so the connection's default applies to the whole save. trnSave is
        ' declared inside the Try, so the Finally block cannot see it. That is why Commit sits at
        ' the end of the Try body and the Finally block works only through cmdQuery.
        Dim trnSave As SqlTransaction = cmdQuery.Connection.BeginTransaction()
        ' SqlClient will not run a command on a connection that has a pending local transaction
        ' unless the command's Transaction names it. This assignment must therefore come before
        ' the first ExecuteNonQuery. None of the three passes below touch this property again, so
        ' every update, insert and delete runs inside trnSave.
        cmdQuery.Transaction = trnSave

        ' Loop through and save each row.
        Dim i As Integer

        ' ModifiedCurrent shows the edited values, so the update sends what the user changed, not
        ' what was loaded. The upper bound is read once when the loop starts, so the view must
        ' keep the same rows until the loop ends. Writing fields of a modified row leaves it
        ' Modified, so the normalization writes below do not drop it from this view. With no
        ' modified rows, Count is 0 and the loop body never runs.
        For i = 0 To dvJobRecords.Count - 1
            ' With CommandType set to StoredProcedure, CommandText holds only the procedure name
            ' and SqlClient passes parameters by name. Their order in the collection does not have
            ' to match the procedure's declaration.
            cmdQuery.CommandType = CommandType.StoredProcedure

            ' CommandText is set on every pass of this loop, even though it never changes within
            ' the update pass. The insert and delete passes overwrite it with their own procedure
            ' names. Each pass therefore sets it before its own first call, instead of relying on
            ' whatever an earlier pass left on the shared command.
            cmdQuery.CommandText = "spUpdateJobRecord"

            ' cmdQuery is reused for every row and every procedure, so its parameter list is
            ' cleared before each call. Without this, the second row would carry two @FolderGUID
            ' parameters and SQL Server would reject the call.
            cmdQuery.Parameters.Clear()

            ' Each parameter name must match one declared by spUpdateJobRecord, or SQL Server
            ' rejects the call. A fresh SqlParameter is built for every value because a parameter
            ' object can belong to only one collection at a time.
            param = New SqlParameter("@FolderGUID", SqlDbType.VarChar)
            ' ToString turns DBNull into an empty string, so a null text column is sent as '' and
            ' not as NULL. The same holds for every VarChar parameter filled through ToString
            ' below. For example, a null JobDescription reaches the procedure as ''.
            param.Value = dvJobRecords(i)("FolderGUID").ToString
            ' Add returns the same parameter object, and that result is not used here. The
            ' parameter stays in cmdQuery's collection until the next Clear. The variable param
            ' can therefore be pointed at a new object on the next line without changing what is
            ' sent.
            cmdQuery.Parameters.Add(param)


            ' JobName is sent, but it is not one of the eight columns rewritten after an update,
            ' and the insert pass does not rewrite it either. A null JobName reaches the database
            ' as '', while the DataTable keeps DBNull after AcceptChanges.
            param = New SqlParameter("@JobName", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("JobName").ToString
            cmdQuery.Parameters.Add(param)

            ' RowHeader is one of nine columns this method sends that SaveJobDefaults does not.
            ' The others are FolderGUID, Mac2CodeVersion, NumOfDynamicVars, Empty,
            ' DefaultACADPrinter, DateCreated, DateUpdated and Imported. All the other names in
            ' this list also appear in SaveJobDefaults' parameter list.
            param = New SqlParameter("@RowHeader", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("RowHeader").ToString
            cmdQuery.Parameters.Add(param)

            ' Mac2CodeVersion goes as text, like the columns above. After an insert it is
            ' rewritten through CheckNull with vbString, but the update pass leaves it as it was.
            param = New SqlParameter("@Mac2CodeVersion", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("Mac2CodeVersion").ToString
            cmdQuery.Parameters.Add(param)

            ' Numeric and bit columns go through Utilities.CheckNull with vbNumber instead of
            ' ToString. Whatever it returns is converted by SqlClient to BigInt when the command
            ' runs, and a value it cannot convert makes ExecuteNonQuery throw.
            param = New SqlParameter("@NumOfDynamicVars", SqlDbType.BigInt)
            ' vbNumber is the nVarType member used for every numeric and flag column in this
            ' method. SaveJobDefaults passes NumericType for the same columns, so the two methods
            ' do not share one normalization call. Keep that in mind when comparing the values the
            ' two methods send for the same column name.
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NumOfDynamicVars"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' PrimaryDrawing, PrimaryPost, SecondaryDrawing and SecondaryPost are sent by name as
            ' text. The same four names appear in SaveJobDefaults, which also fills them through
            ' ToString.
            param = New SqlParameter("@PrimaryDrawing", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("PrimaryDrawing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrimaryPost", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("PrimaryPost").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondaryDrawing", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("SecondaryDrawing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondaryPost", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("SecondaryPost").ToString
            cmdQuery.Parameters.Add(param)

            ' DOITFile is plain text here. The insert pass later writes it back through CheckNull
            ' with vbString, while the update pass does not touch it.
            param = New SqlParameter("@DOITFile", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("DOITFile").ToString
            cmdQuery.Parameters.Add(param)

            ' Empty is an ordinary column name and @Empty an ordinary parameter name. Neither
            ' SqlClient nor the DataTable gives the word any special meaning. The value is sent as
            ' text like the columns around it.
            param = New SqlParameter("@Empty", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("Empty").ToString
            cmdQuery.Parameters.Add(param)

            ' For a Bit parameter, SqlClient converts the value with .NET's Boolean conversion, so
            ' any nonzero number is sent as 1. For example, 2 and -1 both arrive as 1, and 0
            ' arrives as 0.
            param = New SqlParameter("@PrintNest", SqlDbType.Bit)
            ' In SaveJobDefaults, PrintNest, PrintSingleParts, PartNameRecNum and the two scrap
            ' flags are passed raw. Here they go through CheckNull like every other flag, so the
            ' two methods can send different values for the same column content.
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintNest"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrintSingleParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintSingleParts"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PartNameRecNum", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PartNameRecNum"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' MeasurementSystem is a BigInt, a 64-bit integer. Whatever CheckNull returns must
            ' convert to Int64, or ExecuteNonQuery throws and the whole save is rolled back,
            ' including rows already sent.
            param = New SqlParameter("@MeasurementSystem", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("MeasurementSystem"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NCCodeExtension", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NCCodeExtension").ToString
            cmdQuery.Parameters.Add(param)

            ' PrimaryDrawingScrap and SecondaryDrawingScrap are flags sent as Bit through
            ' CheckNull, unlike the text drawing columns above.
            param = New SqlParameter("@PrimaryDrawingScrap", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PrimaryDrawingScrap"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SecondaryDrawingScrap", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SecondaryDrawingScrap"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' DefaultACADPrinter appears only in this method's two parameter lists. It is text, so
            ' a null printer name arrives at the procedure as ''.
            param = New SqlParameter("@DefaultACADPrinter", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("DefaultACADPrinter").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DefaultMaterial", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("DefaultMaterial").ToString
            cmdQuery.Parameters.Add(param)

            ' Dates are passed as stored, without CheckNull. DBNull.Value reaches the procedure as
            ' NULL, and a value SqlClient cannot read as DateTime makes ExecuteNonQuery throw.
            param = New SqlParameter("@DateCreated", SqlDbType.DateTime)
            param.Value = dvJobRecords(i)("DateCreated")
            cmdQuery.Parameters.Add(param)

            ' This method never sets DateUpdated. Whatever the row holds when this runs is what
            ' gets stored.
            param = New SqlParameter("@DateUpdated", SqlDbType.DateTime)
            param.Value = dvJobRecords(i)("DateUpdated")
            cmdQuery.Parameters.Add(param)

            ' DefaultQty starts a run of integer parameters. Each is converted to BigInt on its
            ' own when the command runs, and one value that cannot convert stops the whole call,
            ' not just its own parameter.
            param = New SqlParameter("@DefaultQty", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("DefaultQty"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' The five NameSpace parameters map to columns with the same names, and the
            ' CNCNameSpace and SPCNCNameSpace groups below follow the same five-slot pattern. A
            ' sixth slot would need a new column, a new parameter in both the update and insert
            ' lists, and a new parameter in both procedures.
            param = New SqlParameter("@NameSpace1", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace1"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace2", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace2"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace3", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace3"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace4", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace4"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NameSpace5", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace5"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' Imported appears in this method but not in SaveJobDefaults. Like every flag here, it
            ' goes through CheckNull and is then sent as a Bit parameter.
            param = New SqlParameter("@Imported", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("Imported"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' DXFLaser, DontInventoryScrap, SaveNest and SaveAnestParts are four flags sent as Bit
            ' in the same way. The insert pass rewrites all four afterwards, and the update pass
            ' rewrites none of them.
            param = New SqlParameter("@DXFLaser", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("DXFLaser"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DontInventoryScrap", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("DontInventoryScrap"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SaveNest", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SaveNest"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SaveAnestParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SaveAnestParts"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' The delimiter parameters run from 2 to 5, here and in SaveJobDefaults. Each is text,
            ' so a delimiter that is a single space is sent as that space, while a null delimiter
            ' is sent as ''.
            param = New SqlParameter("@Delimiter2", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("Delimiter2").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter3", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("Delimiter3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter4", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("Delimiter4").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Delimiter5", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("Delimiter5").ToString
            cmdQuery.Parameters.Add(param)

            ' LabelInfo1 to LabelInfo4 are sent here and LabelInfo5 to LabelInfo8 much later in
            ' the list. Because parameters bind by name, the split has no effect on the call.
            param = New SqlParameter("@LabelInfo1", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo1").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo2", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo2").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo3", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo4", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo4").ToString
            cmdQuery.Parameters.Add(param)

            ' CNCNameSpace1 to CNCNameSpace5 are BigInt parameters filled through CheckNull. The
            ' insert pass rewrites all five afterwards, and the update pass leaves them unchanged.
            param = New SqlParameter("@CNCNameSpace1", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace1"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace2", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace2"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace3", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace3"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace4", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace4"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CNCNameSpace5", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace5"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' JobDescription is the one free-text description field in this list. A null value
            ' reaches the procedure as '', as the comment at FolderGUID explains.
            param = New SqlParameter("@JobDescription", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("JobDescription").ToString
            cmdQuery.Parameters.Add(param)

            ' SPCNCNameSpace1 to SPCNCNameSpace5 repeat the five-slot BigInt pattern of the
            ' CNCNameSpace group, with separate columns and separate parameter names.
            param = New SqlParameter("@SPCNCNameSpace1", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace1"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace2", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace2"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace3", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace3"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace4", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace4"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SPCNCNameSpace5", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace5"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' UsePrimaryKnowDrawing is used as spelled, for both the column and the parameter.
            ' Changing the spelling in one place only makes the DataRowView lookup throw
            ' ArgumentException, or makes the procedure reject the parameter.
            param = New SqlParameter("@UsePrimaryKnowDrawing", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("UsePrimaryKnowDrawing"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@UsePrimaryPost", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("UsePrimaryPost"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' Template is one of the eight columns rewritten after a successful update. Its
            ' in-memory value becomes whatever CheckNull returns, and the closing AcceptChanges
            ' keeps that value as the original one.
            param = New SqlParameter("@Template", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("Template"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SaveGeometry", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SaveGeometry"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@RepeatedLayout", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("RepeatedLayout"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@QtyPrintLabel", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("QtyPrintLabel"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrintSingleBarCode", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintSingleBarCode"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@UseAnestDefaults", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("UseAnestDefaults"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' SecondShiftName is text, so a null value becomes '' on the way to the procedure. The
            ' insert pass later writes it back through CheckNull with vbString.
            param = New SqlParameter("@SecondShiftName", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("SecondShiftName").ToString
            cmdQuery.Parameters.Add(param)

            ' PackingDirection is numeric and goes as BigInt, while NestingStart just below is
            ' sent as text, even though both sit among the nesting options.
            param = New SqlParameter("@PackingDirection", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PackingDirection"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestingStart", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NestingStart").ToString
            cmdQuery.Parameters.Add(param)

            ' LabelParts and LabelRepParts are two separate flags, each converted to Bit on its
            ' own.
            param = New SqlParameter("@LabelParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("LabelParts"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelRepParts", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("LabelRepParts"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' LabelTextSize is sent as text through ToString. If the column holds a number,
            ' ToString formats it with the current culture, so 2.5 is sent as "2,5" under a
            ' culture that uses a decimal comma. The same holds for SummaryTextSize and the Nest
            ' spacing and length values below.
            param = New SqlParameter("@LabelTextSize", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelTextSize").ToString
            cmdQuery.Parameters.Add(param)

            ' SummaryReport here and CreateSummaryReport further down are separate columns and
            ' separate parameters. Both are flags sent through CheckNull.
            param = New SqlParameter("@SummaryReport", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SummaryReport"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SummaryTextSize", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("SummaryTextSize").ToString
            cmdQuery.Parameters.Add(param)

            ' Accuracy is sent as BigInt, so the value CheckNull returns must convert to a 64-bit
            ' integer when the command runs.
            param = New SqlParameter("@Accuracy", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("Accuracy"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@FileFormat", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("FileFormat").ToString
            cmdQuery.Parameters.Add(param)

            ' ShapeDone and PartShapeDone further down are independent flags with their own
            ' columns and parameters.
            param = New SqlParameter("@ShapeDone", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("ShapeDone"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' SheetOrgin is spelled this way in both the column and the parameter. It is BigInt
            ' and is one of the columns rewritten after an update.
            param = New SqlParameter("@SheetOrgin", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SheetOrgin"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PartShapeDone", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PartShapeDone"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SheetNumberPersist", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SheetNumberPersist"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@PrintJobReports", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintJobReports"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' StartPointLong is a flag. Like most flags in this list, it is rewritten only on the
            ' insert pass.
            param = New SqlParameter("@StartPointLong", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("StartPointLong"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' Bridge is a flag, and BridgeWidth, MinCornerOffset, MinAngle and MinBridgePerPart
            ' follow it as numbers. All four numbers are rewritten after an update, while Bridge
            ' itself is not.
            param = New SqlParameter("@Bridge", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("Bridge"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' BridgeWidth is the only Decimal parameter. No precision or scale is set, so
            ' SqlClient takes them from the value being sent.
            param = New SqlParameter("@BridgeWidth", SqlDbType.Decimal)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("BridgeWidth"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinCornerOffset", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("MinCornerOffset"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinAngle", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("MinAngle"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinBridgePerPart", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("MinBridgePerPart"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' CodeAsSinglePart, NestPart and NestAndCodeSinglePart are three separate flags, so
            ' setting one of them does not change what is sent for the others.
            param = New SqlParameter("@CodeAsSinglePart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CodeAsSinglePart"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestPart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NestPart"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' CommonLine is the one flag in this group that the update pass rewrites afterwards,
            ' along with Template and UseAnestDefaults.
            param = New SqlParameter("@CommonLine", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CommonLine"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestAndCodeSinglePart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("NestAndCodeSinglePart"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@RenameLayers", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("RenameLayers"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' SmallArea and SequenceSort are BigInt parameters filled through CheckNull, like the
            ' other integer settings.
            param = New SqlParameter("@SmallArea", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SmallArea"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@SequenceSort", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("SequenceSort"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@CreateSummaryReport", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("CreateSummaryReport"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' DefaultFillerQty is a separate quantity from DefaultQty above, with its own column
            ' and parameter.
            param = New SqlParameter("@DefaultFillerQty", SqlDbType.BigInt)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("DefaultFillerQty"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' IsIrregularPart and HasBacksidePart are flags. BacksideNesting, at the end of the
            ' list, is a different column that is passed raw.
            param = New SqlParameter("@IsIrregularPart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("IsIrregularPart"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@HasBacksidePart", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("HasBacksidePart"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' LabelInfo5 to LabelInfo8 extend the label fields sent earlier. All eight are text
            ' through ToString.
            param = New SqlParameter("@LabelInfo5", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo5").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo6", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo6").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo7", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo7").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LabelInfo8", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("LabelInfo8").ToString
            cmdQuery.Parameters.Add(param)

            ' AssemblyUseMasterSettings goes through CheckNull to a Bit parameter.
            ' AssemblyLabelsInheritSetting, near the end, is a BigInt passed raw.
            param = New SqlParameter("@AssemblyUseMasterSettings", SqlDbType.Bit)
            param.Value = Utilities.CheckNull(dvJobRecords(i)("AssemblyUseMasterSettings"), clsUtility.nVarType.vbNumber, Nothing)
            cmdQuery.Parameters.Add(param)

            ' NestHorzSpacing, NestVertSpacing, NestLayoutsPerRow, NestSummaryLocation and
            ' NestSummaryLength all go as text. A numeric value in these columns is formatted by
            ' the current culture before it is sent.
            param = New SqlParameter("@NestHorzSpacing", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NestHorzSpacing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestVertSpacing", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NestVertSpacing").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestLayoutsPerRow", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NestLayoutsPerRow").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestSummaryLocation", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NestSummaryLocation").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestSummaryLength", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("NestSummaryLength").ToString
            cmdQuery.Parameters.Add(param)

            ' JobGUID goes to both the update and the insert procedure. The delete pass sends
            ' nothing else, so spDeleteJobRecord gets only this value to find the row.
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            ' On the update pass the row's current JobGUID is sent. If the user edited JobGUID,
            ' the procedure receives the new value, and nothing in this method sends the old one.
            param.Value = dvJobRecords(i)("JobGUID").ToString
            cmdQuery.Parameters.Add(param)

            ' These last three are passed without ToString or CheckNull, unlike the columns above.
            ' DBNull.Value becomes SQL NULL, so a null @OpenCartControlCBOKey arrives as NULL
            ' rather than as ''.
            param = New SqlParameter("@OpenCartControlCBOKey", SqlDbType.VarChar)
            param.Value = dvJobRecords(i)("OpenCartControlCBOKey")
            cmdQuery.Parameters.Add(param)

            ' BacksideNesting is a raw value on a Bit parameter. A number is converted the same
            ' way as the other bits, with nonzero becoming 1.
            param = New SqlParameter("@BacksideNesting", SqlDbType.Bit)
            param.Value = dvJobRecords(i)("BacksideNesting")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@AssemblyLabelsInheritSetting", SqlDbType.BigInt)
            ' AssemblyLabelsInheritSetting is sent raw on both passes. The update pass does not
            ' rewrite it, while the insert pass rewrites it afterwards through CheckNull with
            ' vbNumber.
            param.Value = dvJobRecords(i)("AssemblyLabelsInheritSetting")
            cmdQuery.Parameters.Add(param)

            ' run the query.
            cmdQuery.ExecuteNonQuery()


            ' These writes come after ExecuteNonQuery, so a call that throws leaves the row
            ' untouched. After a successful update, only these eight columns are rewritten through
            ' CheckNull. Every other column keeps the value it had, even where a CheckNull result
            ' was sent in its place. AcceptChanges later fixes these rewritten values as the row's
            ' original values.
            dvJobRecords(i)("Template") = Utilities.CheckNull(dvJobRecords(i)("Template"), clsUtility.nVarType.vbNumber, Nothing)

            ' Template, UseAnestDefaults and CommonLine are the only flags rewritten after an
            ' update. The other five rewrites cover integer or decimal columns.
            dvJobRecords(i)("UseAnestDefaults") = Utilities.CheckNull(dvJobRecords(i)("UseAnestDefaults"), clsUtility.nVarType.vbNumber, Nothing)

            ' Nothing in this method sets dvJobRecords.Sort. If a sort on one of these rewritten
            ' columns is in force, a write can move the row to another index, and the next
            ' dvJobRecords(i) could then read a different row.
            dvJobRecords(i)("SheetOrgin") = Utilities.CheckNull(dvJobRecords(i)("SheetOrgin"), clsUtility.nVarType.vbNumber, Nothing)

            ' If CheckNull returns a value the column's type cannot hold, this assignment throws
            ' ArgumentException. The save is then abandoned and rolled back, even though this
            ' row's update already ran inside the transaction.
            dvJobRecords(i)("BridgeWidth") = Utilities.CheckNull(dvJobRecords(i)("BridgeWidth"), clsUtility.nVarType.vbNumber, Nothing)

            dvJobRecords(i)("MinCornerOffset") = Utilities.CheckNull(dvJobRecords(i)("MinCornerOffset"), clsUtility.nVarType.vbNumber, Nothing)

            dvJobRecords(i)("MinAngle") = Utilities.CheckNull(dvJobRecords(i)("MinAngle"), clsUtility.nVarType.vbNumber, Nothing)

            dvJobRecords(i)("MinBridgePerPart") = Utilities.CheckNull(dvJobRecords(i)("MinBridgePerPart"), clsUtility.nVarType.vbNumber, Nothing)

            ' Values written here stay in the DataTable even if a later row fails. Because a
            ' failure skips AcceptChanges, those rows are still Modified and are sent again on the
            ' next save.
            dvJobRecords(i)("CommonLine") = Utilities.CheckNull(dvJobRecords(i)("CommonLine"), clsUtility.nVarType.vbNumber, Nothing)


        Next

        ' Save the job records that have been added.
        dvJobRecords.RowStateFilter = DataViewRowState.Added


        ' The same rules as the update pass apply: Count is read once, and the writes below keep
        ' each row in the Added state, so no row leaves the view mid-loop. Rows in the batch
        ' folder count toward Count but are skipped by the If.
        For i = 0 To dvJobRecords.Count - 1
            ' An added row whose FolderGUID equals Defaults.BatchJobFolderGUID gets neither the
            ' insert nor the normalization below. The AcceptChanges at the end still marks such
            ' rows Unchanged. A later call therefore sees them only if they are edited again, and
            ' then they go through spUpdateJobRecord. The <> compares an Object field, so it is
            ' late-bound: this file compiles only with Option Strict Off, and Visual Basic's
            ' Object comparison rules apply.
            If dvJobRecords(i)("FolderGUID") <> Defaults.BatchJobFolderGUID Then
                ' CommandType is set inside the If, so only rows that pass the folder test touch
                ' the command. If every added row is in the batch folder, cmdQuery keeps the last
                ' update's settings until the delete pass resets them.
                cmdQuery.CommandType = CommandType.StoredProcedure

                ' spInsertJobRecord receives the same named parameters as spUpdateJobRecord. A
                ' column added to one parameter list has to be added to the other list, and to the
                ' normalization block, to keep both procedures in step.
                cmdQuery.CommandText = "spInsertJobRecord"

                ' Before the first insert, the collection still holds the parameters of the last
                ' modified row. Clearing it here keeps them from reaching spInsertJobRecord.
                cmdQuery.Parameters.Clear()

                ' The value rules match the update pass: ToString for text, CheckNull with
                ' vbNumber for numbers and bits, and raw values for the two dates and the last
                ' three parameters.
                param = New SqlParameter("@FolderGUID", SqlDbType.VarChar)
                ' FolderGUID both decides whether the row is inserted and is sent to
                ' spInsertJobRecord as text.
                param.Value = dvJobRecords(i)("FolderGUID").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@JobName", SqlDbType.VarChar)
                ' JobName, like FolderGUID, is not written back after the insert, unlike most
                ' columns in this list.
                param.Value = dvJobRecords(i)("JobName").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@RowHeader", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("RowHeader").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Mac2CodeVersion", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("Mac2CodeVersion").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NumOfDynamicVars", SqlDbType.BigInt)
                ' NumOfDynamicVars goes as BigInt here, exactly as on the update pass.
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NumOfDynamicVars"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrimaryDrawing", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("PrimaryDrawing").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrimaryPost", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("PrimaryPost").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SecondaryDrawing", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("SecondaryDrawing").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SecondaryPost", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("SecondaryPost").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DOITFile", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("DOITFile").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Empty", SqlDbType.VarChar)
                ' @Empty is sent as text, and after the insert it is rewritten with vbString.
                param.Value = dvJobRecords(i)("Empty").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrintNest", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintNest"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrintSingleParts", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintSingleParts"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PartNameRecNum", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PartNameRecNum"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@MeasurementSystem", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("MeasurementSystem"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NCCodeExtension", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NCCodeExtension").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrimaryDrawingScrap", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PrimaryDrawingScrap"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SecondaryDrawingScrap", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SecondaryDrawingScrap"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DefaultACADPrinter", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("DefaultACADPrinter").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DefaultMaterial", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("DefaultMaterial").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DateCreated", SqlDbType.DateTime)
                ' The insert sends DateCreated raw, but the rewrite after the insert runs it
                ' through CheckNull with vbString. Whatever comes back must convert to the
                ' column's type, or that assignment throws and the save rolls back.
                param.Value = dvJobRecords(i)("DateCreated")
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DateUpdated", SqlDbType.DateTime)
                ' DateUpdated follows the same path as DateCreated: raw when sent, then rewritten
                ' with vbString.
                param.Value = dvJobRecords(i)("DateUpdated")
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DefaultQty", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("DefaultQty"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NameSpace1", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace1"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NameSpace2", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace2"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NameSpace3", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace3"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NameSpace4", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace4"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NameSpace5", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NameSpace5"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Imported", SqlDbType.Bit)
                ' Imported is sent on insert too, so a new row reaches the database with whatever
                ' flag value CheckNull produced from the row.
                param.Value = Utilities.CheckNull(dvJobRecords(i)("Imported"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DXFLaser", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("DXFLaser"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DontInventoryScrap", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("DontInventoryScrap"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SaveNest", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SaveNest"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SaveAnestParts", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SaveAnestParts"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Delimiter2", SqlDbType.VarChar)
                ' The four delimiters are sent as text on insert and then rewritten with vbString.
                param.Value = dvJobRecords(i)("Delimiter2").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Delimiter3", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("Delimiter3").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Delimiter4", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("Delimiter4").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Delimiter5", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("Delimiter5").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo1", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo1").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo2", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo2").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo3", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo3").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo4", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo4").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CNCNameSpace1", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace1"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CNCNameSpace2", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace2"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CNCNameSpace3", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace3"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CNCNameSpace4", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace4"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CNCNameSpace5", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace5"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@JobDescription", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("JobDescription").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SPCNCNameSpace1", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace1"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SPCNCNameSpace2", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace2"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SPCNCNameSpace3", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace3"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SPCNCNameSpace4", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace4"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SPCNCNameSpace5", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace5"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@UsePrimaryKnowDrawing", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("UsePrimaryKnowDrawing"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@UsePrimaryPost", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("UsePrimaryPost"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Template", SqlDbType.Bit)
                ' Template is rewritten after both the insert and the update, so its value is
                ' normalized in memory on either path.
                param.Value = Utilities.CheckNull(dvJobRecords(i)("Template"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SaveGeometry", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SaveGeometry"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@RepeatedLayout", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("RepeatedLayout"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@QtyPrintLabel", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("QtyPrintLabel"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrintSingleBarCode", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintSingleBarCode"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@UseAnestDefaults", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("UseAnestDefaults"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SecondShiftName", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("SecondShiftName").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PackingDirection", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PackingDirection"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestingStart", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NestingStart").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelParts", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("LabelParts"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelRepParts", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("LabelRepParts"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelTextSize", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelTextSize").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SummaryReport", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SummaryReport"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SummaryTextSize", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("SummaryTextSize").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Accuracy", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("Accuracy"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@FileFormat", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("FileFormat").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@ShapeDone", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("ShapeDone"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SheetOrgin", SqlDbType.BigInt)
                ' SheetOrgin keeps the same spelling on the insert path and is rewritten
                ' afterwards, as on the update path.
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SheetOrgin"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PartShapeDone", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PartShapeDone"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SheetNumberPersist", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SheetNumberPersist"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@PrintJobReports", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("PrintJobReports"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@StartPointLong", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("StartPointLong"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@Bridge", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("Bridge"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@BridgeWidth", SqlDbType.Decimal)
                ' BridgeWidth uses the same Decimal parameter on insert as on update, with no
                ' precision or scale set.
                param.Value = Utilities.CheckNull(dvJobRecords(i)("BridgeWidth"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@MinCornerOffset", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("MinCornerOffset"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@MinAngle", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("MinAngle"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@MinBridgePerPart", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("MinBridgePerPart"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CodeAsSinglePart", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CodeAsSinglePart"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestPart", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NestPart"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CommonLine", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CommonLine"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestAndCodeSinglePart", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("NestAndCodeSinglePart"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@RenameLayers", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("RenameLayers"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SmallArea", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SmallArea"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@SequenceSort", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("SequenceSort"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@CreateSummaryReport", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("CreateSummaryReport"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@DefaultFillerQty", SqlDbType.BigInt)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("DefaultFillerQty"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@IsIrregularPart", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("IsIrregularPart"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@HasBacksidePart", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("HasBacksidePart"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo5", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo5").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo6", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo6").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo7", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo7").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@LabelInfo8", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("LabelInfo8").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@AssemblyUseMasterSettings", SqlDbType.Bit)
                param.Value = Utilities.CheckNull(dvJobRecords(i)("AssemblyUseMasterSettings"), clsUtility.nVarType.vbNumber, Nothing)
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestHorzSpacing", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NestHorzSpacing").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestVertSpacing", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NestVertSpacing").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestLayoutsPerRow", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NestLayoutsPerRow").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestSummaryLocation", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NestSummaryLocation").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@NestSummaryLength", SqlDbType.VarChar)
                param.Value = dvJobRecords(i)("NestSummaryLength").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
                ' The JobGUID sent on insert is the one already in the row, so a new row must hold
                ' its key before the save. Nothing in this method creates one, and a DBNull
                ' JobGUID is sent as ''.
                param.Value = dvJobRecords(i)("JobGUID").ToString
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@OpenCartControlCBOKey", SqlDbType.VarChar)
                ' These last three parameters are passed raw on insert, exactly as on update, so
                ' DBNull reaches the procedure as SQL NULL.
                param.Value = dvJobRecords(i)("OpenCartControlCBOKey")
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@BacksideNesting", SqlDbType.Bit)
                param.Value = dvJobRecords(i)("BacksideNesting")
                cmdQuery.Parameters.Add(param)

                param = New SqlParameter("@AssemblyLabelsInheritSetting", SqlDbType.BigInt)
                ' AssemblyLabelsInheritSetting is sent raw here but is rewritten through CheckNull
                ' at the end of the block below.
                param.Value = dvJobRecords(i)("AssemblyLabelsInheritSetting")
                cmdQuery.Parameters.Add(param)

                ' run the query.
                cmdQuery.ExecuteNonQuery()


                ' After a successful insert, nearly every column is rewritten through CheckNull:
                ' text columns with vbString, numeric and bit columns with vbNumber. A failed
                ' insert throws before this point, so the row stays as the user left it. These
                ' writes keep the row Added, so it stays in this view until AcceptChanges.
                dvJobRecords(i)("RowHeader") = Utilities.CheckNull(dvJobRecords(i)("RowHeader"), clsUtility.nVarType.vbString, Nothing)

                ' Mac2CodeVersion is rewritten with vbString, like every text column in this
                ' block.
                dvJobRecords(i)("Mac2CodeVersion") = Utilities.CheckNull(dvJobRecords(i)("Mac2CodeVersion"), clsUtility.nVarType.vbString, Nothing)

                ' NumOfDynamicVars is rewritten with vbNumber, the same member used when it was
                ' sent above. The stored value and the sent value therefore come from the same
                ' CheckNull call pattern.
                dvJobRecords(i)("NumOfDynamicVars") = Utilities.CheckNull(dvJobRecords(i)("NumOfDynamicVars"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("PrimaryDrawing") = Utilities.CheckNull(dvJobRecords(i)("PrimaryDrawing"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("PrimaryPost") = Utilities.CheckNull(dvJobRecords(i)("PrimaryPost"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("SecondaryDrawing") = Utilities.CheckNull(dvJobRecords(i)("SecondaryDrawing"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("SecondaryPost") = Utilities.CheckNull(dvJobRecords(i)("SecondaryPost"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("DOITFile") = Utilities.CheckNull(dvJobRecords(i)("DOITFile"), clsUtility.nVarType.vbString, Nothing)

                ' Empty is rewritten with vbString, matching the ToString used when it was sent.
                dvJobRecords(i)("Empty") = Utilities.CheckNull(dvJobRecords(i)("Empty"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("PrintNest") = Utilities.CheckNull(dvJobRecords(i)("PrintNest"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("PrintSingleParts") = Utilities.CheckNull(dvJobRecords(i)("PrintSingleParts"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("PartNameRecNum") = Utilities.CheckNull(dvJobRecords(i)("PartNameRecNum"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("MeasurementSystem") = Utilities.CheckNull(dvJobRecords(i)("MeasurementSystem"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NCCodeExtension") = Utilities.CheckNull(dvJobRecords(i)("NCCodeExtension"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("PrimaryDrawingScrap") = Utilities.CheckNull(dvJobRecords(i)("PrimaryDrawingScrap"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SecondaryDrawingScrap") = Utilities.CheckNull(dvJobRecords(i)("SecondaryDrawingScrap"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("DefaultACADPrinter") = Utilities.CheckNull(dvJobRecords(i)("DefaultACADPrinter"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("DefaultMaterial") = Utilities.CheckNull(dvJobRecords(i)("DefaultMaterial"), clsUtility.nVarType.vbString, Nothing)

                ' DateCreated is rewritten with vbString rather than vbNumber. The result must
                ' still be acceptable to the column's type for the assignment to succeed.
                dvJobRecords(i)("DateCreated") = Utilities.CheckNull(dvJobRecords(i)("DateCreated"), clsUtility.nVarType.vbString, Nothing)

                ' DateUpdated follows the same vbString rewrite as DateCreated just above.
                dvJobRecords(i)("DateUpdated") = Utilities.CheckNull(dvJobRecords(i)("DateUpdated"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("DefaultQty") = Utilities.CheckNull(dvJobRecords(i)("DefaultQty"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NameSpace1") = Utilities.CheckNull(dvJobRecords(i)("NameSpace1"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NameSpace2") = Utilities.CheckNull(dvJobRecords(i)("NameSpace2"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NameSpace3") = Utilities.CheckNull(dvJobRecords(i)("NameSpace3"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NameSpace4") = Utilities.CheckNull(dvJobRecords(i)("NameSpace4"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NameSpace5") = Utilities.CheckNull(dvJobRecords(i)("NameSpace5"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("Imported") = Utilities.CheckNull(dvJobRecords(i)("Imported"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("DXFLaser") = Utilities.CheckNull(dvJobRecords(i)("DXFLaser"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("DontInventoryScrap") = Utilities.CheckNull(dvJobRecords(i)("DontInventoryScrap"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SaveNest") = Utilities.CheckNull(dvJobRecords(i)("SaveNest"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SaveAnestParts") = Utilities.CheckNull(dvJobRecords(i)("SaveAnestParts"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("Delimiter2") = Utilities.CheckNull(dvJobRecords(i)("Delimiter2"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("Delimiter3") = Utilities.CheckNull(dvJobRecords(i)("Delimiter3"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("Delimiter4") = Utilities.CheckNull(dvJobRecords(i)("Delimiter4"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("Delimiter5") = Utilities.CheckNull(dvJobRecords(i)("Delimiter5"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo1") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo1"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo2") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo2"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo3") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo3"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo4") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo4"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("CNCNameSpace1") = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace1"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CNCNameSpace2") = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace2"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CNCNameSpace3") = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace3"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CNCNameSpace4") = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace4"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CNCNameSpace5") = Utilities.CheckNull(dvJobRecords(i)("CNCNameSpace5"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("JobDescription") = Utilities.CheckNull(dvJobRecords(i)("JobDescription"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("SPCNCNameSpace1") = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace1"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SPCNCNameSpace2") = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace2"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SPCNCNameSpace3") = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace3"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SPCNCNameSpace4") = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace4"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SPCNCNameSpace5") = Utilities.CheckNull(dvJobRecords(i)("SPCNCNameSpace5"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("UsePrimaryKnowDrawing") = Utilities.CheckNull(dvJobRecords(i)("UsePrimaryKnowDrawing"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("UsePrimaryPost") = Utilities.CheckNull(dvJobRecords(i)("UsePrimaryPost"), clsUtility.nVarType.vbNumber, Nothing)

                ' Template is also among the columns rewritten after an update, so new and edited
                ' rows both leave this method with a normalized value.
                dvJobRecords(i)("Template") = Utilities.CheckNull(dvJobRecords(i)("Template"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SaveGeometry") = Utilities.CheckNull(dvJobRecords(i)("SaveGeometry"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("RepeatedLayout") = Utilities.CheckNull(dvJobRecords(i)("RepeatedLayout"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("QtyPrintLabel") = Utilities.CheckNull(dvJobRecords(i)("QtyPrintLabel"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("PrintSingleBarCode") = Utilities.CheckNull(dvJobRecords(i)("PrintSingleBarCode"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("UseAnestDefaults") = Utilities.CheckNull(dvJobRecords(i)("UseAnestDefaults"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SecondShiftName") = Utilities.CheckNull(dvJobRecords(i)("SecondShiftName"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("PackingDirection") = Utilities.CheckNull(dvJobRecords(i)("PackingDirection"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NestingStart") = Utilities.CheckNull(dvJobRecords(i)("NestingStart"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelParts") = Utilities.CheckNull(dvJobRecords(i)("LabelParts"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("LabelRepParts") = Utilities.CheckNull(dvJobRecords(i)("LabelRepParts"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("LabelTextSize") = Utilities.CheckNull(dvJobRecords(i)("LabelTextSize"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("SummaryReport") = Utilities.CheckNull(dvJobRecords(i)("SummaryReport"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SummaryTextSize") = Utilities.CheckNull(dvJobRecords(i)("SummaryTextSize"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("Accuracy") = Utilities.CheckNull(dvJobRecords(i)("Accuracy"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("FileFormat") = Utilities.CheckNull(dvJobRecords(i)("FileFormat"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("ShapeDone") = Utilities.CheckNull(dvJobRecords(i)("ShapeDone"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SheetOrgin") = Utilities.CheckNull(dvJobRecords(i)("SheetOrgin"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("PartShapeDone") = Utilities.CheckNull(dvJobRecords(i)("PartShapeDone"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SheetNumberPersist") = Utilities.CheckNull(dvJobRecords(i)("SheetNumberPersist"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("PrintJobReports") = Utilities.CheckNull(dvJobRecords(i)("PrintJobReports"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("StartPointLong") = Utilities.CheckNull(dvJobRecords(i)("StartPointLong"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("Bridge") = Utilities.CheckNull(dvJobRecords(i)("Bridge"), clsUtility.nVarType.vbNumber, Nothing)

                ' BridgeWidth is rewritten with vbNumber. Any value the column cannot hold throws
                ' ArgumentException here, after the insert already ran inside the transaction.
                dvJobRecords(i)("BridgeWidth") = Utilities.CheckNull(dvJobRecords(i)("BridgeWidth"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("MinCornerOffset") = Utilities.CheckNull(dvJobRecords(i)("MinCornerOffset"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("MinAngle") = Utilities.CheckNull(dvJobRecords(i)("MinAngle"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("MinBridgePerPart") = Utilities.CheckNull(dvJobRecords(i)("MinBridgePerPart"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CodeAsSinglePart") = Utilities.CheckNull(dvJobRecords(i)("CodeAsSinglePart"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NestPart") = Utilities.CheckNull(dvJobRecords(i)("NestPart"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CommonLine") = Utilities.CheckNull(dvJobRecords(i)("CommonLine"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NestAndCodeSinglePart") = Utilities.CheckNull(dvJobRecords(i)("NestAndCodeSinglePart"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("RenameLayers") = Utilities.CheckNull(dvJobRecords(i)("RenameLayers"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SmallArea") = Utilities.CheckNull(dvJobRecords(i)("SmallArea"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("SequenceSort") = Utilities.CheckNull(dvJobRecords(i)("SequenceSort"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("CreateSummaryReport") = Utilities.CheckNull(dvJobRecords(i)("CreateSummaryReport"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("DefaultFillerQty") = Utilities.CheckNull(dvJobRecords(i)("DefaultFillerQty"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("IsIrregularPart") = Utilities.CheckNull(dvJobRecords(i)("IsIrregularPart"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("HasBacksidePart") = Utilities.CheckNull(dvJobRecords(i)("HasBacksidePart"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("LabelInfo5") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo5"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo6") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo6"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo7") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo7"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("LabelInfo8") = Utilities.CheckNull(dvJobRecords(i)("LabelInfo8"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("AssemblyUseMasterSettings") = Utilities.CheckNull(dvJobRecords(i)("AssemblyUseMasterSettings"), clsUtility.nVarType.vbNumber, Nothing)

                dvJobRecords(i)("NestHorzSpacing") = Utilities.CheckNull(dvJobRecords(i)("NestHorzSpacing"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("NestVertSpacing") = Utilities.CheckNull(dvJobRecords(i)("NestVertSpacing"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("NestLayoutsPerRow") = Utilities.CheckNull(dvJobRecords(i)("NestLayoutsPerRow"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("NestSummaryLocation") = Utilities.CheckNull(dvJobRecords(i)("NestSummaryLocation"), clsUtility.nVarType.vbString, Nothing)

                dvJobRecords(i)("NestSummaryLength") = Utilities.CheckNull(dvJobRecords(i)("NestSummaryLength"), clsUtility.nVarType.vbString, Nothing)

                ' AssemblyLabelsInheritSetting ends the block. JobGUID, FolderGUID, JobName,
                ' OpenCartControlCBOKey and BacksideNesting are not rewritten, so those that hold
                ' DBNull keep it in the DataTable.
                dvJobRecords(i)("AssemblyLabelsInheritSetting") = Utilities.CheckNull(dvJobRecords(i)("AssemblyLabelsInheritSetting"), clsUtility.nVarType.vbNumber, Nothing)


            End If
        Next

        ' Delete the job records that have been removed.
        dvJobRecords.RowStateFilter = DataViewRowState.Deleted

        ' This view shows deleted rows through their original version, so JobGUID can be read here
        ' even though the rows are deleted. Reading the same field from the DataRow itself,
        ' without asking for the original version, would throw DeletedRowInaccessibleException.
        For i = 0 To dvJobRecords.Count - 1
            ' The passes run in a fixed order: updates, then inserts, then deletes. A procedure
            ' that depends on rows from an earlier pass sees them, because all passes share the
            ' same connection and the same transaction.
            cmdQuery.CommandType = CommandType.StoredProcedure

            ' spDeleteJobRecord takes JobGUID alone. Rows that were added and then deleted before
            ' any save never reach this view, because the DataTable drops such rows as soon as
            ' they are deleted.
            cmdQuery.CommandText = "spDeleteJobRecord"

            ' Before the first delete, the collection still holds the insert or update parameters
            ' from the passes above. Clearing it leaves @JobGUID as the only parameter
            ' spDeleteJobRecord receives.
            cmdQuery.Parameters.Clear()

            ' A deleted row's JobGUID is read as its original value. If JobGUID was edited before
            ' the row was deleted, the value loaded from the database is sent, not the edited one.
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            ' ToString turns a DBNull JobGUID into '', so in that case the procedure receives ''
            ' as the key to delete.
            param.Value = dvJobRecords(i)("JobGUID").ToString
            cmdQuery.Parameters.Add(param)

            ' run the query.
            cmdQuery.ExecuteNonQuery()

        Next

        ' cmdQuery.Connection keeps pointing at this closed and disposed connection until the next
        ' call of this method assigns a new one. Any other use of cmdQuery in between needs its
        ' own connection.
        trnSave.Commit()
        Finally
        ' The transaction is cleared before the connection is closed. cmdQuery then holds no
        ' reference to trnSave once the method ends, whether it committed or not.
        cmdQuery.Transaction = Nothing
        ' After a Commit there is nothing pending, and Close simply releases the connection.
        ' Without a Commit, closing rolls back the open transaction.
        cmdQuery.Connection.Close()
        ' Once disposed, this connection object cannot be opened again. That is why this method
        ' and SaveJobDefaults each build a new SqlConnection from strConn before they use
        ' cmdQuery.
        cmdQuery.Connection.Dispose()
        End Try

        ' The filter goes back to CurrentRows so the view shows added, modified and unchanged rows
        ' again. If it stayed on Deleted, it would show nothing once AcceptChanges drops the
        ' deleted rows. AcceptChanges then removes deleted rows, marks added and modified rows
        ' Unchanged, and makes current values the original ones. It must run after all three
        ' passes, because the RowStateFilter views above find their rows only by those states. Run
        ' any earlier, it would leave every pass with nothing to send.
        dvJobRecords.RowStateFilter = DataViewRowState.CurrentRows

        ' Accept changes to clear the changed flag.
        ds.Tables("JobRecords").AcceptChanges()
    End Sub

End Class
