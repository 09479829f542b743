' Writes the pending edits of the in-memory part records back to the database through three stored
' procedures, all run on the one command object held in a class field. Update and insert calls get
' a fresh parameter list built from the whole row, while the delete call gets only PartGUID.
' Column values come out of dvPartRecords as untyped objects, and Option Strict Off lets the code
' assign them to parameters and back into rows without casts. The view's filter and the table's
' accepted state change only after the commit, so a failed save leaves every change pending for
' another attempt.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class clsData
    ''' <summary>
    ''' Sends the pending PartRecords changes in three passes through one shared command and
    ''' connection: modified rows first, then added rows, then deleted rows. The view's row state
    ''' filter picks the rows for each pass. One transaction wraps the calls. If one throws, rows
    ''' already sent are rolled back when the connection closes, every row in the table keeps its
    ''' pending state, and the AcceptChanges step below is skipped.
    ''' </summary>
    Sub SavePartRecords()
        ' i is shared by all three loops, and each loop restarts it at 0 against whatever rows the
        ' current filter shows; when a pass has no rows, Count - 1 is -1 and that loop body does
        ' not run, so nothing is sent for that kind of change.
        Dim i As Integer
        'save updated records
        dvPartRecords.RowStateFilter = DataViewRowState.ModifiedCurrent
        ' A new connection is opened for this save and used by all three passes inside one
        ' transaction. It is closed and disposed in the Finally block below, and closing it rolls
        ' back a transaction that was not committed.
        cmdQuery.Connection = New System.Data.SqlClient.SqlConnection(strConn)
        ' The Try starts before Open so that a failed open, or a failed call later on, still
        ' reaches the Finally block that clears the transaction and closes the connection;
        ' exceptions are not caught here and go on to the caller.
        Try
        cmdQuery.Connection.Open()
        ' Every ExecuteNonQuery below runs on this connection while the transaction is pending,
        ' and SqlClient refuses to run a command on such a connection unless the command's
        ' Transaction is set to it, so this assignment has to come before the first pass.
        cmdQuery.Transaction = cmdQuery.Connection.BeginTransaction()
        ' The For bound is read once, when the loop starts. Rows stay in the ModifiedCurrent view
        ' for the whole pass because the edits made after each call keep them in Modified state,
        ' so index i stays valid up to the last row.
        For i = 0 To dvPartRecords.Count - 1
            ' cmdQuery is one shared command, so each pass points it at its own procedure before
            ' executing; within a pass the same values are set again on every row.
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdatePartRecord"
            ' Clearing drops the previous row's parameters; without it each row would add another
            ' copy of every name, and the procedure call would carry duplicate arguments.
            cmdQuery.Parameters.Clear()
            ' param only holds the newest object: each New builds a separate SqlParameter, so one
            ' already added to the collection is not changed by the next assignment. Each VarChar
            ' value is the column's ToString, so a DBNull column is sent as an empty string rather
            ' than as SQL NULL.
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("JobGUID").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartName", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartName").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartMaterial", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartMaterial").ToString
            cmdQuery.Parameters.Add(param)
            ' XDim, YDim and ZDim go as text from ToString; if these columns hold numbers, the
            ' text follows the current culture, so 12.5 becomes "12,5" under a culture that uses a
            ' decimal comma.
            param = New SqlParameter("@XDim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("XDim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@YDim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("YDim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ZDim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("ZDim").ToString
            cmdQuery.Parameters.Add(param)
            ' Qty is also sent as text through the same ToString path as the dimensions, so a null
            ' quantity reaches the procedure as an empty string.
            param = New SqlParameter("@Qty", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Qty").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Description", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Description").ToString
            cmdQuery.Parameters.Add(param)
            ' Bit parameters take the column value as it is, with no ToString: True or False go as
            ' 1 or 0, and DBNull.Value is sent as SQL NULL instead of as an empty string like the
            ' text columns.
            param = New SqlParameter("@IgnorePanel", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("IgnorePanel")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Backside", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Backside").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo1", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo1").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo2", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo2").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo3", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo3").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo4", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo4").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@CabvisOrCbware", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("CabvisOrCbware").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ManualOrgin", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("ManualOrgin").ToString
            cmdQuery.Parameters.Add(param)

            'Starting with P&P 2.0.0, this field will be used to store the DOIT file name that is calculated during the APPRUN routine.
            'The reason for this change is that the value of this field is currently not used anywhere else in processing.
            param = New SqlParameter("@Expansion3", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion3").ToString
            cmdQuery.Parameters.Add(param)

            ' Expansion4 through Expansion10 are sent with the values the row holds right now; the
            ' conversion of these columns further down runs only after this row's call has
            ' finished, so it does not change what this call writes.
            param = New SqlParameter("@Expansion4", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion4").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion5", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion5").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion6", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion6").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion7", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion7").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion8", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion8").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion9", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion9").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion10", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion10").ToString
            cmdQuery.Parameters.Add(param)
            ' NumberofVars and the other BigInt parameters pass the raw column object, and
            ' SqlClient converts it when the command runs; a value that can't be converted to a
            ' 64-bit integer throws at ExecuteNonQuery, which ends the save before the commit.
            param = New SqlParameter("@NumberofVars", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("NumberofVars")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartType", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartType").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@IsAssembly", SqlDbType.Bit)
            ' Of the Bit columns, only IsAssembly goes through Utilities.CheckBooleanNull before
            ' it is sent; each of the other Bit columns passes its raw value.
            param.Value = Utilities.CheckBooleanNull(dvPartRecords(i)("IsAssembly"))
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@AssemblyGUID", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("AssemblyGUID").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DOITFilePrimary", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("DOITFilePrimary").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DOITFileSecondary", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("DOITFileSecondary").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@KnowDrawPrim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("KnowDrawPrim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@KnowDrawSec", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("KnowDrawSec").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PostPrim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PostPrim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PostSec", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PostSec").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@RotatePart", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("RotatePart")
            cmdQuery.Parameters.Add(param)
            ' RotateAngle, like PartNum and the other numeric columns, is passed without
            ' conversion, so a null angle reaches the procedure as SQL NULL, not as zero.
            param = New SqlParameter("@RotateAngle", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("RotateAngle")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PassedPartName", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PassedPartName").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartNum", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("PartNum")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OrginX", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OrginX").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OrginY", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OrginY").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OrginZ", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OrginZ").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@UseSecKnow", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("UseSecKnow")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@UseSecPost", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("UseSecPost")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@UseSecDOIT", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("UseSecDOIT")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritJobKnw", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritJobKnw")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@StartPointLong", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("StartPointLong")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritLabelData", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritLabelData")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@CNCFileNamecomponent", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("CNCFileNamecomponent").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritPrimDOIT", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritPrimDOIT")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritPrimKnow", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritPrimKnow")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritPrimPost", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritPrimPost")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritSecDOIT", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritSecDOIT")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritSecKnow", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritSecKnow")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritSecPost", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritSecPost")
            cmdQuery.Parameters.Add(param)
            ' The times column is passed as the column's own object rather than as text, so no
            ' culture formatting is applied to it.
            param = New SqlParameter("@times", SqlDbType.DateTime)
            param.Value = dvPartRecords(i)("times")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ShapeDone", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("ShapeDone")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo5", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo5").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo6", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo6").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo7", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo7").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo8", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo8").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("MaterialId")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@NestPartRotation", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("NestPartRotation").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@FillerQty", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("FillerQty")
            cmdQuery.Parameters.Add(param)
            ' PartGUID is sent as text here and in the insert pass, and it is the only value the
            ' delete pass sends; a null PartGUID goes as an empty string.
            param = New SqlParameter("@PartGUID", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartGUID").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OpenCartControlKey", SqlDbType.VarChar)
            ' OpenCartControlKey, Mirror and MirrorType are passed without ToString even though
            ' two of them are VarChar, so for these a DBNull column reaches the procedure as SQL
            ' NULL, while the text columns above send an empty string.
            param.Value = dvPartRecords(i)("OpenCartControlKey")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Mirror", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("Mirror")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@MirrorType", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("MirrorType")
            cmdQuery.Parameters.Add(param)

            ' The affected-row count is not read, so an update that matches no database row
            ' finishes without an error and the row is still accepted at the end; any SQL error
            ' throws here and skips the rest of all three passes.
            cmdQuery.ExecuteNonQuery()

            'the following fields are stored in a binary format and cause storage problems because they can be up to 500 bytes in size.  To get around
            'this, load them again as strings, removing the double quotes.
            dvPartRecords(i)("Expansion3") = Utilities.CheckNull(dvPartRecords(i)("Expansion3"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion4") = Utilities.CheckNull(dvPartRecords(i)("Expansion4"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion5") = Utilities.CheckNull(dvPartRecords(i)("Expansion5"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion6") = Utilities.CheckNull(dvPartRecords(i)("Expansion6"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion7") = Utilities.CheckNull(dvPartRecords(i)("Expansion7"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion8") = Utilities.CheckNull(dvPartRecords(i)("Expansion8"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion9") = Utilities.CheckNull(dvPartRecords(i)("Expansion9"), rcMiscFunctions.clsUtility.nVarType.mStr)
            dvPartRecords(i)("Expansion10") = Utilities.CheckNull(dvPartRecords(i)("Expansion10"), rcMiscFunctions.clsUtility.nVarType.mStr)

        Next

        'save inserted records 
        dvPartRecords.RowStateFilter = DataViewRowState.Added
        ' Added rows are those created since the last AcceptChanges; a row added and then deleted
        ' before saving is detached from the table and shows in neither this view nor the deleted
        ' one, so it is never sent.
        For i = 0 To dvPartRecords.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            ' The insert pass builds the same names and types as the update pass in the same
            ' order, but the two lists are written out separately, so a change to one list is not
            ' picked up by the other.
            cmdQuery.CommandText = "spInsertPartRecord"
            ' Clear also removes the last parameters left from the update pass, which would
            ' otherwise be sent to this procedure as well.
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            ' Here too a null JobGUID is sent as an empty string because of ToString.
            param.Value = dvPartRecords(i)("JobGUID").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartName", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartName").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartMaterial", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartMaterial").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@XDim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("XDim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@YDim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("YDim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ZDim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("ZDim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Qty", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Qty").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Description", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Description").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@IgnorePanel", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("IgnorePanel")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Backside", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Backside").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo1", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo1").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo2", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo2").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo3", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo3").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo4", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo4").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@CabvisOrCbware", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("CabvisOrCbware").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ManualOrgin", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("ManualOrgin").ToString
            cmdQuery.Parameters.Add(param)

            'Starting with P&P 2.0.0, this field will be used to store the DOIT file name that is calculated during the APPRUN routine.
            'The reason for this change is that the value of this field is currently not used anywhere else in processing.
            param = New SqlParameter("@Expansion3", SqlDbType.VarChar)
            ' As in the update pass, Expansion3 is sent as text taken from the row's current
            ' value.
            param.Value = dvPartRecords(i)("Expansion3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Expansion4", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion4").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion5", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion5").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion6", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion6").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion7", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion7").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion8", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion8").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion9", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion9").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Expansion10", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("Expansion10").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@NumberofVars", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("NumberofVars")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartType", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartType").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@IsAssembly", SqlDbType.Bit)
            ' IsAssembly again goes through Utilities.CheckBooleanNull, while the other Bit
            ' columns pass DBNull straight on as SQL NULL.
            param.Value = Utilities.CheckBooleanNull(dvPartRecords(i)("IsAssembly"))
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@AssemblyGUID", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("AssemblyGUID").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DOITFilePrimary", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("DOITFilePrimary").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DOITFileSecondary", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("DOITFileSecondary").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@KnowDrawPrim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("KnowDrawPrim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@KnowDrawSec", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("KnowDrawSec").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PostPrim", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PostPrim").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PostSec", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PostSec").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@RotatePart", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("RotatePart")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@RotateAngle", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("RotateAngle")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PassedPartName", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PassedPartName").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartNum", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("PartNum")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OrginX", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OrginX").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OrginY", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OrginY").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@OrginZ", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OrginZ").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@UseSecKnow", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("UseSecKnow")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@UseSecPost", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("UseSecPost")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@UseSecDOIT", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("UseSecDOIT")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritJobKnw", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritJobKnw")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@StartPointLong", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("StartPointLong")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritLabelData", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritLabelData")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@CNCFileNamecomponent", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("CNCFileNamecomponent").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritPrimDOIT", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritPrimDOIT")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritPrimKnow", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritPrimKnow")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritPrimPost", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritPrimPost")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritSecDOIT", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritSecDOIT")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritSecKnow", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritSecKnow")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@InheritSecPost", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("InheritSecPost")
            cmdQuery.Parameters.Add(param)
            ' times is passed as its own object here, the same as in the update pass.
            param = New SqlParameter("@times", SqlDbType.DateTime)
            param.Value = dvPartRecords(i)("times")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ShapeDone", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("ShapeDone")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo5", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo5").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo6", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo6").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo7", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo7").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@LabelInfo8", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("LabelInfo8").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("MaterialId")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@NestPartRotation", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("NestPartRotation").ToString
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@FillerQty", SqlDbType.BigInt)
            param.Value = dvPartRecords(i)("FillerQty")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@PartGUID", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("PartGUID").ToString
            cmdQuery.Parameters.Add(param)
            ' As in the update pass, OpenCartControlKey and MirrorType keep DBNull as SQL NULL
            ' rather than turning it into an empty string.
            param = New SqlParameter("@OpenCartControlKey", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("OpenCartControlKey")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@Mirror", SqlDbType.Bit)
            param.Value = dvPartRecords(i)("Mirror")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@MirrorType", SqlDbType.VarChar)
            param.Value = dvPartRecords(i)("MirrorType")
            cmdQuery.Parameters.Add(param)

            ' Unlike the update pass, nothing is written back to the row after this call, so after
            ' AcceptChanges an inserted row keeps its Expansion columns exactly as they were sent.
            cmdQuery.ExecuteNonQuery()

        Next

        'save deleted records
        dvPartRecords.RowStateFilter = DataViewRowState.Deleted
        ' With the Deleted filter the view reads each row's original version, which is how
        ' PartGUID can still be read here; reading the current value of a deleted DataRow directly
        ' would throw. Only PartGUID is sent, so the delete depends on that value alone.
        For i = 0 To dvPartRecords.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeletePartRecord"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@PartGUID", SqlDbType.VarChar)
            ' A deleted row whose original PartGUID was null sends an empty string.
            param.Value = dvPartRecords(i)("PartGUID").ToString
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        ' Commit is reached only when every call in all three passes has succeeded; until then
        ' none of them is permanent.
        cmdQuery.Transaction.Commit()
        Finally
        ' cmdQuery outlives this method, so its Transaction is cleared here; otherwise a later use
        ' that gives it a new connection would still carry this finished transaction, and
        ' SqlClient would reject the command.
        cmdQuery.Transaction = Nothing
        ' Close and then Dispose release the connection created at the top of the method; this
        ' runs whether or not the commit was reached.
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try
        ' This line and AcceptChanges run only when the Try block finished without an exception;
        ' on a failure the view keeps the filter of the pass that failed. Setting CurrentRows
        ' first returns the view to its normal rows, and AcceptChanges then marks modified and
        ' added rows Unchanged and removes deleted rows from the table, so the next save sends
        ' none of them again.
        dvPartRecords.RowStateFilter = DataViewRowState.CurrentRows

        'clear changed rows 
        ds.Tables("PartRecords").AcceptChanges()
    End Sub


End Class
