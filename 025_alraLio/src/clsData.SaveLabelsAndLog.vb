' Writes pending edits from four tables of the shared DataSet ds back to SQL Server through stored
' procedures, with one method per table. Each method narrows its DataView with RowStateFilter to
' modified rows, then added rows, then deleted rows. For each row the view shows, it rebuilds the
' parameters of the shared command cmdQuery and runs one procedure. Each call opens a new
' connection from strConn and closes it in Finally; only after every call returns is the view
' reset and the table's changes accepted. Only the caption save wraps its calls in a transaction
' and reloads its table afterwards to pick up ids the database assigned.
Imports System.Data.SqlClient
Imports System.Resources
Imports rcMiscFunctions

Partial Public Class clsData

#Region "        Updates -- these write changes to the database       "

    ''' <summary>
    ''' Sends changed, then new, then removed caption rows, and only then marks the table as saved.
    ''' All procedure calls run in one transaction, so if any call throws, nothing is committed,
    ''' AcceptChanges is not reached and every row stays pending.
    ''' </summary>
    Public Sub SaveLabelCaptions()
        With dvLabelCaptions
            ' Setting RowStateFilter changes which rows the view exposes, so Count and
            ' dvLabelCaptions(i) below see only rows in that state. With five rows of which two
            ' were edited, Count is 2 and the loop runs for i = 0 and 1. ModifiedCurrent gives the
            ' edited values. A row that was edited and then deleted counts as Deleted, so it is
            ' sent only in the delete pass.
            .RowStateFilter = DataViewRowState.ModifiedCurrent
            ' cmdQuery is a class-level command shared by every save method, and each call gives
            ' it a new connection built from strConn. The Finally block below closes and disposes
            ' that connection whether or not a call throws.
            cmdQuery.Connection = New SqlConnection(strConn)
            Try
            cmdQuery.Connection.Open()
            ' The transaction has to be attached to the command before any ExecuteNonQuery,
            ' because SqlClient will not run a command on a connection with a pending local
            ' transaction unless the command is enlisted in it.
            cmdQuery.Transaction = cmdQuery.Connection.BeginTransaction()
            ' If the view is empty, Count is 0 and For 0 To -1 runs no pass. A table with no edits
            ' therefore still opens a connection and commits an empty transaction.
            For i As Integer = 0 To dvLabelCaptions.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spUpdateLabelCaptions"
                ' The same command object is reused for every row, so its parameter list is
                ' cleared on each pass. Without the clear, the second row would add a second
                ' @PartName beside the first and the call would carry duplicate parameters.
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@PartName", SqlDbType.VarChar)
                ' ToString turns a DBNull column into an empty string, so a blank caption field
                ' reaches the procedure as '' rather than NULL. The same holds for every caption
                ' text field below.
                param.Value = dvLabelCaptions(i).Item("PartName").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@PartMaterial", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("PartMaterial").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@Quantity", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("Quantity").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@XDIM", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("XDIM").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@YDIM", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("YDIM").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@ZDIM", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("ZDIM").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@PartDesc", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("PartDesc").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo1", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo1").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo2", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo2").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo3", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo3").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo4", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo4").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo5", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo5").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo6", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo6").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo7", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo7").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo8", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo8").ToString
                cmdQuery.Parameters.Add(param)
                ' The id tells the update procedure which row to change. It is passed as the raw
                ' column value typed BigInt rather than as text, unlike the fields above.
                param = New SqlParameter("@id", SqlDbType.BigInt)
                param.Value = dvLabelCaptions(i).Item("id")
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            ' Added covers rows created since the last AcceptChanges. A row added and then deleted
            ' before saving is removed from the table outright, so it never appears in any of the
            ' three passes and is never sent.
            .RowStateFilter = DataViewRowState.Added
            For i As Integer = 0 To dvLabelCaptions.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                ' No @id is sent on insert. The table is reloaded after the save, so the row then
                ' holds the id the database gave it.
                cmdQuery.CommandText = "spInsertLabelCaptions"
                ' Clearing here also drops the @id left over from the last update call, since the
                ' insert procedure receives only the caption fields.
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@PartName", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("PartName").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@PartMaterial", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("PartMaterial").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@Quantity", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("Quantity").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@XDIM", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("XDIM").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@YDIM", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("YDIM").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@ZDIM", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("ZDIM").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@PartDesc", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("PartDesc").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo1", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo1").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo2", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo2").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo3", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo3").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo4", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo4").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo5", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo5").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo6", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo6").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo7", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo7").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@JobInfo8", SqlDbType.VarChar)
                param.Value = dvLabelCaptions(i).Item("JobInfo8").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            ' For Deleted rows the view exposes their original version. That is why Item("id") can
            ' still be read here even though the row is gone from the current data.
            .RowStateFilter = DataViewRowState.Deleted
            For i As Integer = 0 To dvLabelCaptions.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spDeleteLabelCaptions"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@id", SqlDbType.BigInt)
                param.Value = dvLabelCaptions(i).Item("id")
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            ' Commit is the last step inside Try. If any earlier call threw, control goes straight
            ' to Finally and this line is skipped.
            cmdQuery.Transaction.Commit()
            Finally
            ' Clearing the transaction leaves the shared cmdQuery without one, so the other save
            ' methods, which attach a new connection and no transaction, start with no transaction
            ' attached.
            cmdQuery.Transaction = Nothing
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
            End Try
            ' Reached only when the Try block finished without an exception; on failure the view
            ' keeps whichever filter was set last, such as Deleted. Switching back to CurrentRows
            ' lets anything bound to the view show all live rows again.
            .RowStateFilter = DataViewRowState.CurrentRows
            ' AcceptChanges turns Modified and Added rows into Unchanged and removes Deleted rows
            ' from the table, so a later save sends only edits made after this one.
            ds.Tables("LabelCaptions").AcceptChanges()
        End With

        'need to reload tbl so IDs in the datatable are correct
        ds.Tables("LabelCaptions").Clear()
        ' The shared adapter's select command is overwritten here: its text, command type and
        ' parameters set by any earlier load are replaced.
        With da.SelectCommand
            .CommandText = "spGetLabelCaptions"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Clear()
        End With
        ' Fill puts the rows returned by spGetLabelCaptions into the table emptied just above, so
        ' rows are not doubled. Rows inserted by this save now hold their database ids.
        da.Fill(ds, "LabelCaptions")
    End Sub

    ''' <summary>
    ''' Sends modified, then added, then deleted label rows, matched on LabelGUID, and then accepts
    ''' changes on the Labels table. No transaction is opened, so each procedure call stands on its
    ''' own. If a call throws, the calls already made stay in the database, while AcceptChanges is
    ''' skipped and every row stays pending for the next save.
    ''' </summary>
    Public Sub SaveLabels()
        With dvLabels
            .RowStateFilter = DataViewRowState.ModifiedCurrent
            cmdQuery.Connection = New SqlConnection(strConn)
            Try
            cmdQuery.Connection.Open()
            ' The view now shows only edited rows, with their current values. When nothing was
            ' edited, Count is 0 and this loop does not run.
            For i As Integer = 0 To dvLabels.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spUpdateLabels"
                ' The parameters are rebuilt from scratch for each row because cmdQuery is reused.
                ' Every label field is sent as VarChar text, with DBNull becoming '' through
                ' ToString.
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("JobGUID").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField1", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField1").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField2", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField2").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField3", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField3").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField4", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField4").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField5", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField5").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField6", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField6").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField7", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField7").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField8", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField8").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField9", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField9").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField10", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField10").ToString
                cmdQuery.Parameters.Add(param)
                ' LabelGUID is added last and picks the row the update procedure changes. JobGUID
                ' is sent on update as well as insert, so a label's job can be changed by an edit.
                param = New SqlParameter("@LabelGUID", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            .RowStateFilter = DataViewRowState.Added
            For i As Integer = 0 To dvLabels.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                ' Unlike the caption insert, this insert sends the row's own LabelGUID. The key
                ' held in memory is therefore the one stored, and no reload follows the save.
                cmdQuery.CommandText = "spInsertLabels"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("JobGUID").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField1", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField1").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField2", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField2").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField3", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField3").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField4", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField4").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField5", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField5").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField6", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField6").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField7", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField7").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField8", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField8").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField9", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField9").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelField10", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelField10").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LabelGUID", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            ' Deleted rows are read through their original version, so LabelGUID still holds the
            ' value the row had when it was loaded or last accepted.
            .RowStateFilter = DataViewRowState.Deleted
            For i As Integer = 0 To dvLabels.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spDeleteLabels"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@LabelGUID", SqlDbType.VarChar)
                param.Value = dvLabels(i).Item("LabelGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
            End Try
            ' This and the next line run only after every procedure call returned; an exception in
            ' any pass leaves the filter and the row states as they were.
            .RowStateFilter = DataViewRowState.CurrentRows
            ' After this, Added and Modified rows are Unchanged and Deleted rows are gone, so a
            ' second call with no new edits sends nothing.
            ds.Tables("Labels").AcceptChanges()
        End With
    End Sub

    ''' <summary>
    ''' Saves pending changes in LimitCheckerResults in the same three passes, matched on LimitGUID,
    ''' on its own connection and without a transaction. A failing call leaves earlier calls applied
    ''' and skips AcceptChanges.
    ''' </summary>
    Public Sub SaveLimitCheckerResults()
        With dvLimitCheckerResults
            .RowStateFilter = DataViewRowState.ModifiedCurrent
            cmdQuery.Connection = New SqlConnection(strConn)
            Try
            cmdQuery.Connection.Open()
            For i As Integer = 0 To dvLimitCheckerResults.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spUpdateLimitCheckerResults"
                ' The parameters are cleared each pass so each row's call carries exactly the
                ' seven values added below.
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@CodeFile", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("CodeFile").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LineNum", SqlDbType.VarChar)
                ' Only CodeFile goes through ToString. LineNum and the columns after it are passed
                ' as the raw column object, so a DBNull there reaches the procedure as NULL, while
                ' an empty CodeFile arrives as ''. Each is declared VarChar whatever type the
                ' column holds.
                param.Value = dvLimitCheckerResults(i).Item("LineNum")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@Axis", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("Axis")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@EffectiveLimit", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("EffectiveLimit")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LowerLimit", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("LowerLimit")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@UpperLimit", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("UpperLimit")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LimitGUID", SqlDbType.VarChar)
                ' LimitGUID is the key the update procedure matches on, and here it is passed as
                ' the raw value.
                param.Value = dvLimitCheckerResults(i).Item("LimitGUID")
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            .RowStateFilter = DataViewRowState.Added
            For i As Integer = 0 To dvLimitCheckerResults.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                ' The insert sends the same seven values as the update, including the row's own
                ' LimitGUID, so no id needs to come back from the database.
                cmdQuery.CommandText = "spInsertLimitCheckerResults"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@CodeFile", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("CodeFile").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LineNum", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("LineNum")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@Axis", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("Axis")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@EffectiveLimit", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("EffectiveLimit")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LowerLimit", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("LowerLimit")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@UpperLimit", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("UpperLimit")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LimitGUID", SqlDbType.VarChar)
                param.Value = dvLimitCheckerResults(i).Item("LimitGUID")
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            .RowStateFilter = DataViewRowState.Deleted
            For i As Integer = 0 To dvLimitCheckerResults.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spDeleteLimitCheckerResults"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@LimitGUID", SqlDbType.VarChar)
                ' In the delete pass LimitGUID goes through ToString and is read from the deleted
                ' row's original version. The update and insert passes pass it raw.
                param.Value = dvLimitCheckerResults(i).Item("LimitGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
            End Try
            .RowStateFilter = DataViewRowState.CurrentRows
            ' Reached only when every call succeeded. AcceptChanges then clears the pending states
            ' so these rows are not sent again.
            ds.Tables("LimitCheckerResults").AcceptChanges()
        End With
    End Sub

    ''' <summary>
    ''' Saves every pending change in LogEntries, not a single entry: edited rows, then new rows,
    ''' then removed rows, matched on LogGUID. It uses its own connection and no transaction, so a
    ''' failing call leaves earlier calls applied and the rows still pending.
    ''' </summary>
    Public Sub SaveLogEntry()
        With dvLogEntries
            .RowStateFilter = DataViewRowState.ModifiedCurrent
            cmdQuery.Connection = New SqlConnection(strConn)
            Try
            cmdQuery.Connection.Open()
            For i As Integer = 0 To dvLogEntries.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spUpdateLogEntry"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
                param.Value = dvLogEntries(i).Item("JobGUID").ToString
                cmdQuery.Parameters.Add(param)
                ' LogType is sent as BigInt and LogDate as DateTime, both as raw column values.
                ' Each must hold a value convertible to that type or DBNull, which arrives as
                ' NULL.
                param = New SqlParameter("@LogType", SqlDbType.BigInt)
                param.Value = dvLogEntries(i).Item("LogType")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LogDate", SqlDbType.DateTime)
                param.Value = dvLogEntries(i).Item("LogDate")
                cmdQuery.Parameters.Add(param)
                ' LogText is typed Text rather than VarChar, while the GUIDs stay VarChar. A null
                ' text becomes '' through ToString.
                param = New SqlParameter("@LogText", SqlDbType.Text)
                param.Value = dvLogEntries(i).Item("LogText").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LogGUID", SqlDbType.VarChar)
                param.Value = dvLogEntries(i).Item("LogGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            .RowStateFilter = DataViewRowState.Added
            For i As Integer = 0 To dvLogEntries.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                ' The insert sends the row's own LogGUID along with the other four values, so the
                ' entry keeps the key it was given in memory.
                cmdQuery.CommandText = "spInsertLogEntry"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
                param.Value = dvLogEntries(i).Item("JobGUID").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LogType", SqlDbType.BigInt)
                param.Value = dvLogEntries(i).Item("LogType")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LogDate", SqlDbType.DateTime)
                param.Value = dvLogEntries(i).Item("LogDate")
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LogText", SqlDbType.Text)
                param.Value = dvLogEntries(i).Item("LogText").ToString
                cmdQuery.Parameters.Add(param)
                param = New SqlParameter("@LogGUID", SqlDbType.VarChar)
                param.Value = dvLogEntries(i).Item("LogGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            ' Deleted entries expose their original version here, so LogGUID is the value the row
            ' held before it was removed.
            .RowStateFilter = DataViewRowState.Deleted
            For i As Integer = 0 To dvLogEntries.Count - 1
                cmdQuery.CommandType = CommandType.StoredProcedure
                cmdQuery.CommandText = "spDeleteLogEntry"
                cmdQuery.Parameters.Clear()
                param = New SqlParameter("@LogGUID", SqlDbType.VarChar)
                ' Only the key is sent for a delete; the entry's other values are not passed to
                ' the procedure.
                param.Value = dvLogEntries(i).Item("LogGUID").ToString
                cmdQuery.Parameters.Add(param)
                cmdQuery.ExecuteNonQuery()
            Next
            Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
            End Try
            ' The reset and AcceptChanges run only when no call threw, so after a failure the view
            ' stays on the Deleted filter.
            .RowStateFilter = DataViewRowState.CurrentRows
            ' Once changes are accepted, deleted log rows are dropped from the table and new ones
            ' count as Unchanged, so a later save does not insert them again.
            ds.Tables("LogEntries").AcceptChanges()
        End With
    End Sub

#End Region

End Class
