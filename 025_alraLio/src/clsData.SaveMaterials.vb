' Sends the pending edits in three DataSet tables, material cross-references, materials and merged
' jobs, to SQL Server through stored procedures, with one call per changed row. Each save method
' takes the same path: filter the shared DataView to modified rows, then added rows, then deleted
' rows; rebuild the parameters on the shared cmdQuery for each row and execute it; close the
' connection; then restore the CurrentRows filter and call AcceptChanges. The cross-reference and
' material saves then clear their table, refill it through da, and replace their DataView with a
' new one. Only the cross-reference save wraps its calls in a transaction. Because cmdQuery,
' param, da and the views are class fields, two of these methods running at once would overwrite
' each other's command state.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class clsData


    ''' <summary>
    ''' Writes the modified, added and deleted cross-reference rows inside one transaction, then
    ''' reloads the table with spGetMatCrossRefs. Inside each pass the index i is valid only while
    ''' the filter set before that loop is in force, because the filter decides which rows the view
    ''' exposes.
    ''' </summary>
    Public Sub SaveMatCrossRefs()
        Dim i As Integer

		' ModifiedCurrent exposes the current values of rows changed since the last AcceptChanges.
		' A row that was added and then edited still counts as Added, so the update pass skips it
		' and the insert pass sends it.
		dvMatCrossRefs.RowStateFilter = DataViewRowState.ModifiedCurrent
		' Each call attaches a fresh connection to the shared command, and Finally closes and
		' disposes it, so no connection outlives the method.
		cmdQuery.Connection = New SqlConnection(strConn)
		cmdQuery.Connection.Open()
		Try
		' The transaction must also be assigned to cmdQuery.Transaction. SqlClient refuses to
		' execute a command on a connection with a pending local transaction unless the command is
		' enlisted in that transaction.
		cmdQuery.Transaction = cmdQuery.Connection.BeginTransaction()

		' One transaction spans the three loops and is committed after the last one. A
		' failure part way through rolls back the earlier updates, inserts and deletes.
		For i = 0 To dvMatCrossRefs.Count - 1
			' Update the table
			cmdQuery.CommandType = CommandType.StoredProcedure
			cmdQuery.CommandText = "spUpdateMatCrossRef"
			' cmdQuery is reused across rows and across methods, so the previous row's parameters
			' must be cleared first. Otherwise this row would send duplicate parameter names.
			cmdQuery.Parameters.Clear()

			param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
			' Key values are passed as the raw column object, so a null key reaches the procedure
			' as SQL NULL. The text columns below go through ToString, so a null there is sent as
			' text instead.
			param.Value = dvMatCrossRefs.Item(i).Item("MaterialId")
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@PostFile", SqlDbType.VarChar)
			param.Value = dvMatCrossRefs.Item(i).Item("PostFile").ToString
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@KnowDrawing", SqlDbType.VarChar)
			param.Value = dvMatCrossRefs.Item(i).Item("KnowDrawing").ToString
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@MatDesc", SqlDbType.VarChar)
			param.Value = dvMatCrossRefs.Item(i).Item("MatDesc").ToString
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@CrossRefId", SqlDbType.BigInt)
            ' The update carries CrossRefId as well as MaterialId. The insert pass below sends
            ' only the four data columns and no CrossRefId.
            param.Value = dvMatCrossRefs.Item(i).Item("CrossRefId")
			cmdQuery.Parameters.Add(param)

			cmdQuery.ExecuteNonQuery()
		Next i

		' handle all records added to this point
		dvMatCrossRefs.RowStateFilter = DataViewRowState.Added
		'insert each added row into the table
		For i = 0 To dvMatCrossRefs.Count - 1
			' add the sproc to insert row into table
			cmdQuery.CommandType = CommandType.StoredProcedure
			' Added rows are sent without a CrossRefId. After the commit, the reload below
			' replaces every local row with the rows that spGetMatCrossRefs returns.
			cmdQuery.CommandText = "spInsertMatCrossRef"
			cmdQuery.Parameters.Clear()

			param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
			param.Value = dvMatCrossRefs.Item(i).Item("MaterialId")
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@PostFile", SqlDbType.VarChar)
			param.Value = dvMatCrossRefs.Item(i).Item("PostFile").ToString
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@KnowDrawing", SqlDbType.VarChar)
			param.Value = dvMatCrossRefs.Item(i).Item("KnowDrawing").ToString
			cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@MatDesc", SqlDbType.VarChar)
			param.Value = dvMatCrossRefs.Item(i).Item("MatDesc").ToString
			cmdQuery.Parameters.Add(param)

			cmdQuery.ExecuteNonQuery()
		Next i

		'do deleted rows now
		dvMatCrossRefs.RowStateFilter = DataViewRowState.Deleted
		'delete each row from table
		For i = 0 To dvMatCrossRefs.Count - 1
			' add the sproc to delete row from table
			cmdQuery.CommandType = CommandType.StoredProcedure
			' Under the Deleted filter, each DataRowView exposes the row's original version. That
			' is why reading CrossRefId here works, even though reading a deleted DataRow directly
			' would throw.
			cmdQuery.CommandText = "spDeleteMatCrossRef"
			cmdQuery.Parameters.Clear()

			param = New SqlParameter("@CrossRefId", SqlDbType.BigInt)
			param.Value = dvMatCrossRefs.Item(i).Item("CrossRefId")
			cmdQuery.Parameters.Add(param)

			cmdQuery.ExecuteNonQuery()
		Next i

		' Commit is reached only if every call in all three passes succeeded.
		cmdQuery.Transaction.Commit()
		Finally
		' Clearing the transaction keeps the shared command from pointing at a finished
		' transaction when a later save attaches a new connection. If Commit was not reached,
		' closing the connection below rolls back the uncommitted work.
		cmdQuery.Transaction = Nothing
		cmdQuery.Connection.Close()
		cmdQuery.Connection.Dispose()
		End Try
        ' The old view goes back to showing all current rows before its table is cleared and the
        ' field is replaced.
        dvMatCrossRefs.RowStateFilter = DataViewRowState.CurrentRows
        ' This must run only after all three loops. Accepting earlier would reset the row states,
        ' and the Added and Deleted filters would then match nothing. If any call above throws,
        ' this line is never reached, so every pending row keeps its state and the next save sends
        ' those rows again.
        ds.Tables("MatCrossRefs").AcceptChanges()
        ' The refill runs after the connection above has closed, so an exception here cannot undo
        ' the committed save. It would instead leave the local table cleared.
        With da.SelectCommand
            'Populate the matcrossrefs dataview with the modified data
            Try
                ' After the first save, the view's table is the same object as
                ' ds.Tables("MatCrossRefs"), so both calls clear one table. Any exception from
                ' clearing is swallowed, so the reload still runs.
                ds.Tables("MatCrossRefs").Clear()
                dvMatCrossRefs.Table.Clear()
            Catch e As Exception

            End Try
            ' Fill adds the returned rows to whatever the table already holds. Without the
            ' clearing above, old and reloaded rows could both remain.
            .CommandText = "spGetMatCrossRefs"
            .CommandType = CommandType.StoredProcedure
            da.Fill(ds, "MatCrossRefs")
            'populate MatCrosssRef dataview with the data
            dvMatCrossRefs = New DataView
            dvMatCrossRefs.Table = ds.Tables("MatCrossRefs")
        End With
	End Sub
    ''' <summary>
    ''' Uses the same three-pass save for materials, but without a transaction, so each procedure
    ''' call stands alone. If one call throws, rows sent before it stay written in the database
    ''' while the local rows keep their pending states. On success the table is reloaded with
    ''' spGetMaterials.
    ''' </summary>
    Public Sub SaveMaterials()
        Dim i As Integer

        cmdQuery.Connection = New SqlConnection(strConn)
		cmdQuery.Connection.Open()
		Try

        dvMaterials.RowStateFilter = DataViewRowState.ModifiedCurrent
		' handle modified records
		For i = 0 To dvMaterials.Count - 1
			' add the sproc to update row from table
			cmdQuery.CommandType = CommandType.StoredProcedure
			cmdQuery.CommandText = "spUpdateMaterials"
			cmdQuery.Parameters.Clear()

			' With CommandType.StoredProcedure the parameters are bound by name, so their order
			' here need not match the procedure's declaration.
			param = New SqlParameter("@MatDesc", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MatDesc").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@MatCode", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MatCode").ToString
            cmdQuery.Parameters.Add(param)


			' Measurements, allowances, counts and attributes are all sent as VarChar text made by
			' ToString. The procedure therefore receives strings rather than numbers, and a null
			' column arrives as text rather than SQL NULL.
			param = New SqlParameter("@Thickness", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Thickness").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@MinDropOff", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MinDropOff").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@YDim", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("YDim").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@XDim", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("XDim").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@BridgeWidth", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("BridgeWidth").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@LEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("LEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@REdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("REdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@TEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("TEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@BEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("BEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Rotation", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Rotation").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Attribute1", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute1").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Attribute2", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute2").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Attribute3", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute3").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Attribute4", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute4").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Attribute5", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute5").ToString
            cmdQuery.Parameters.Add(param)

			' The Bit flags are passed without ToString, so a null flag arrives as SQL NULL and a
			' Boolean arrives as a bit.
			param = New SqlParameter("@DisableScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("DisableScrap")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@CutScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("CutScrap")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@UseScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("UseScrap")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@InventoryScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("InventoryScrap")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@MaterialHandlingCode", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MaterialHandlingCode").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@ScrapCutDistFromPart", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("ScrapCutDistFromPart").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Z0IsTop", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("Z0IsTop")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Deleted", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("Deleted")
            cmdQuery.Parameters.Add(param)

			' MaterialId is sent only by the update. The insert below has no MaterialId parameter.
			param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
            param.Value = dvMaterials.Item(i).Item("MaterialId")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Cost", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Cost").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@NestType", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("NestType").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@IrEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("IrEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@JobsPerCart", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("JobsPerCart").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@OpenCartThreshold", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("OpenCartThreshold").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Qty", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Qty").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@Priority", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Priority").ToString
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@AltMatDecreaseQty", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("AltMatDecreaseQty")
            cmdQuery.Parameters.Add(param)

			cmdQuery.ExecuteNonQuery()
		Next i

		' handle all records added to this point
		dvMaterials.RowStateFilter = DataViewRowState.Added
		'insert each added row into the table
        For i = 0 To dvMaterials.Count - 1
            ' add the sproc to insert row into table
            cmdQuery.CommandType = CommandType.StoredProcedure
            ' The insert sends the same columns as the update, minus MaterialId.
            cmdQuery.CommandText = "spInsertMaterials"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@MatDesc", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MatDesc").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MatCode", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MatCode").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Thickness", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Thickness").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MinDropOff", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MinDropOff").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@YDim", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("YDim").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@XDim", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("XDim").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@BridgeWidth", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("BridgeWidth").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@LEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("LEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@REdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("REdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@TEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("TEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@BEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("BEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Rotation", SqlDbType.VarChar)
			param.Value = dvMaterials.Item(i).Item("Rotation").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Attribute1", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute1").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Attribute2", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute2").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Attribute3", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Attribute4", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute4").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Attribute5", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Attribute5").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@DisableScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("DisableScrap")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@CutScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("CutScrap")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@UseScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("UseScrap")
            cmdQuery.Parameters.Add(param)

			param = New SqlParameter("@InventoryScrap", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("InventoryScrap")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MaterialHandlingCode", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("MaterialHandlingCode").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@ScrapCutDistFromPart", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("ScrapCutDistFromPart").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Z0IsTop", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("Z0IsTop")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Deleted", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("Deleted")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Cost", SqlDbType.VarChar)
            ' Unlike the update pass, Cost and NestType are passed here as the raw column value,
            ' so a null reaches spInsertMaterials as SQL NULL rather than as text.
            param.Value = dvMaterials.Item(i).Item("Cost")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@NestType", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("NestType")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@IrEdgeAllowance", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("IrEdgeAllowance").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@JobsPerCart", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("JobsPerCart").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@OpenCartThreshold", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("OpenCartThreshold").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Qty", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Qty").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Priority", SqlDbType.VarChar)
            param.Value = dvMaterials.Item(i).Item("Priority").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@AltMatDecreaseQty", SqlDbType.Bit)
            param.Value = dvMaterials.Item(i).Item("AltMatDecreaseQty")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
            dvMaterials.Item(i).Item("Deleted") = Utilities.CheckNull(dvMaterials.Item(i).Item("Deleted"), rcMiscFunctions.clsUtility.nVarType.vtBoolean, Nothing)
        Next i

		'do deleted rows now
		dvMaterials.RowStateFilter = DataViewRowState.Deleted
		'delete each row from table
        For i = 0 To dvMaterials.Count - 1
            ' A deleted row with no MaterialId is skipped, so no delete call is made for it. Its
            ' local removal still happens when AcceptChanges runs below.
            If Not IsDBNull(dvMaterials.Item(i).Item("MaterialId")) Then
                ' add the sproc to delete row from table
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spDeleteMaterials"
                cmdQuery.Parameters.Clear()

                param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
                param.Value = dvMaterials.Item(i).Item("MaterialId")
                cmdQuery.Parameters.Add(param)

                cmdQuery.ExecuteNonQuery()
            End If
        Next i
		Finally
		' Closing and disposing in Finally releases the connection even when a call throws. The
		' exception then propagates, and the lines after End Try, including AcceptChanges, are
		' skipped.
		cmdQuery.Connection.Close()
		cmdQuery.Connection.Dispose()
		End Try
		dvMaterials.RowStateFilter = DataViewRowState.CurrentRows
        ' Removes the deleted rows and marks the rest Unchanged before the table is cleared and
        ' reloaded below. Running it before the three passes finish would reset the states that
        ' the Added and Deleted filters select on.
        ds.Tables("Materials").AcceptChanges()
        With da.SelectCommand
            'Populate the materials dataview with the modified data
            Try
                ' As in the cross-reference save, clearing errors are swallowed. The adapter is
                ' shared, so its SelectCommand text is overwritten on every reload.
                ds.Tables("Materials").Clear()
                dvMaterials.Table.Clear()
            Catch e As Exception

            End Try
            .CommandText = "spGetMaterials"
            .CommandType = CommandType.StoredProcedure
            da.Fill(ds, "Materials")
            'populate materials dataview with the data
            dvMaterials = New DataView
            dvMaterials.Table = ds.Tables("Materials")
        End With

    End Sub
    ''' <summary>
    ''' Saves merged-job rows in the same three passes, without a transaction and without reloading
    ''' the table afterward. Updates and inserts send MergeName and MergeGUID; deletes send
    ''' MergeGUID alone.
    ''' </summary>
    Public Sub SaveMergedJobs()
        Dim i As Integer

        dvMergedJobs.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlConnection(strConn)
		cmdQuery.Connection.Open()
		Try

		For i = 0 To dvMergedJobs.Count - 1
			' Update the table
			cmdQuery.CommandType = CommandType.StoredProcedure
			cmdQuery.CommandText = "spUpdateMergedJobs"
			cmdQuery.Parameters.Clear()

			param = New SqlParameter("@MergeName", SqlDbType.VarChar)
            param.Value = dvMergedJobs.Item(i).Item("MergeName").ToString
            cmdQuery.Parameters.Add(param)

			' Whatever type the column holds, MergeGUID is sent as its ToString text.
			param = New SqlParameter("@MergeGUID", SqlDbType.VarChar)
            param.Value = dvMergedJobs.Item(i).Item("MergeGUID").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next i

        ' handle all records added to this point
        dvMergedJobs.RowStateFilter = DataViewRowState.Added
        'insert each added row into the table
        For i = 0 To dvMergedJobs.Count - 1
            ' add the sproc to insert row into table
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertMergedJobs"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@MergeName", SqlDbType.VarChar)
            param.Value = dvMergedJobs.Item(i).Item("MergeName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MergeGUID", SqlDbType.VarChar)
            param.Value = dvMergedJobs.Item(i).Item("MergeGUID").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next i

        'do deleted rows now
        dvMergedJobs.RowStateFilter = DataViewRowState.Deleted
        'delete each row from table
        For i = 0 To dvMergedJobs.Count - 1
            ' add the sproc to delete row from table
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteMergedJobs"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@MergeGUID", SqlDbType.VarChar)
            ' Under the Deleted filter this is the original MergeGUID of the removed row. Unlike
            ' the materials delete, a null value is not skipped; it is sent as text.
            param.Value = dvMergedJobs.Item(i).Item("MergeGUID").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next i

        Finally
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try

        ' No refill follows. After AcceptChanges the table holds exactly the rows as edited
        ' locally, all marked Unchanged, with the deleted rows removed.
        dvMergedJobs.RowStateFilter = DataViewRowState.CurrentRows
		ds.Tables("MergedJobs").AcceptChanges()
	End Sub
End Class
