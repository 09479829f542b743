' Saves pending edits from two DataViews to SQL Server through stored procedures and then resets
' the local copies. Each save opens its own connection on the shared cmdQuery, runs updates, then
' inserts, then deletes inside one transaction, and commits only after the last call. The shared
' param field is refilled for each parameter. Reserved words are settled locally with
' AcceptChanges; scraps are instead cleared and reloaded from spGetScrap so that values set by the
' database come back.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient

Partial Public Class clsData


    ''' <summary>
    ''' Sends modified, added and deleted reserved words to their stored procedures in that order
    ''' over one connection and one transaction, committed only when every call has succeeded.
    ''' strConn, cmdQuery and ds must be set first.
    ''' </summary>
    Public Sub SaveReservedWords()
        Dim i As Integer

        'Get Changes to Data
        dvReservedWords.RowStateFilter = DataViewRowState.ModifiedCurrent

        ' Create the Connection object.
        cmdQuery.Connection = New SqlConnection(strConn)
        ' The connection opens before the Try, so if Open throws, the Finally block never runs and
        ' no transaction is started.
        cmdQuery.Connection.Open()

        Try
        ' Every command on this connection must carry the transaction, so it is set on cmdQuery
        ' before any loop starts.
        cmdQuery.Transaction = cmdQuery.Connection.BeginTransaction()
        For i = 0 To dvReservedWords.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateReservedWords"
            ' cmdQuery is reused for every row, so the parameters from the previous row are
            ' dropped before new ones are added.
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@Word", SqlDbType.VarChar)
            param.Value = dvReservedWords(i)("Word").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@ID", SqlDbType.BigInt)
            param.Value = dvReservedWords(i)("ID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next


        'Get New Records
        dvReservedWords.RowStateFilter = DataViewRowState.Added

        For i = 0 To dvReservedWords.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertReservedWords"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@Word", SqlDbType.VarChar)
            param.Value = dvReservedWords(i)("Word").ToString
            cmdQuery.Parameters.Add(param)


            cmdQuery.ExecuteNonQuery()
        Next

        'Get Deleted records
        dvReservedWords.RowStateFilter = DataViewRowState.Deleted
        ' In a Deleted view each DataRowView reads the row's original values, so the ID of a
        ' removed row can still be read here.
        For i = 0 To dvReservedWords.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteReservedWords"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@ID", SqlDbType.BigInt)
            param.Value = dvReservedWords(i)("ID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next
        ' If any ExecuteNonQuery throws, this line is skipped and the Finally block closes the
        ' connection with the transaction uncommitted, so SQL Server rolls back every call.
        cmdQuery.Transaction.Commit()

        Finally
        ' The finished transaction is detached so the next command run through cmdQuery does not
        ' carry it.
        cmdQuery.Transaction = Nothing
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try

        ' Runs only after a successful commit, because an exception leaves through the Finally
        ' block and skips this.
        dvReservedWords.RowStateFilter = DataViewRowState.CurrentRows

        ' Marks every row unchanged so the next save does not send the same updates, inserts or
        ' deletes again.
        ds.Tables("ReservedWords").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Follows the same three-pass, single-transaction save as SaveReservedWords, using the scrap
    ''' procedures, and then reloads the Scraps table from the database.
    ''' </summary>
    Public Sub SaveScrap()
        Dim i As Integer

        'Get Changes to Data
        dvScraps.RowStateFilter = DataViewRowState.ModifiedCurrent

        ' Create the Connection object.
        cmdQuery.Connection = New SqlConnection(strConn)
        cmdQuery.Connection.Open()

        ' These variables catch any exception raised while clearing the tables; the exceptions are
        ' not used afterward.
        Dim e1, e2, e3 As Exception

        Try
        cmdQuery.Transaction = cmdQuery.Connection.BeginTransaction()

        ' The update sends the column values as they are, so a null column is passed to the
        ' procedure as DBNull.
        For i = 0 To dvScraps.Count - 1
            'Update the changed data
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateScrap"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
            param.Value = dvScraps(i)("MaterialId")
            cmdQuery.Parameters.Add(param)


            param = New SqlParameter("@YDim", SqlDbType.VarChar)
            param.Value = dvScraps(i)("YDim")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@XDim", SqlDbType.VarChar)
            param.Value = dvScraps(i)("XDim")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Qty", SqlDbType.BigInt)
            param.Value = dvScraps(i)("Qty")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Priority", SqlDbType.BigInt)
            param.Value = dvScraps(i)("Priority")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Description", SqlDbType.VarChar)
            param.Value = dvScraps(i)("Description")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MaterialCode", SqlDbType.VarChar)
            param.Value = dvScraps(i)("MaterialCode")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@ScrapId", SqlDbType.BigInt)
            param.Value = dvScraps(i)("ScrapId")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Cost", SqlDbType.VarChar)
            param.Value = dvScraps(i)("Cost")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@StockType", SqlDbType.VarChar)
            param.Value = dvScraps(i)("StockType")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        'Get New Records
        dvScraps.RowStateFilter = DataViewRowState.Added

        For i = 0 To dvScraps.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            ' The insert sends no @ScrapId; the reload after the commit brings back the rows as
            ' they are stored.
            cmdQuery.CommandText = "spInsertScrap"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@MaterialId", SqlDbType.BigInt)
            param.Value = dvScraps(i)("MaterialId")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@YDim", SqlDbType.VarChar)
            ' ToString is used on YDim, XDim, Description and MaterialCode here, so a null column
            ' is sent as text and not as DBNull, unlike in the update loop.
            param.Value = dvScraps(i)("YDim").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@XDim", SqlDbType.VarChar)
            param.Value = dvScraps(i)("XDim").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Qty", SqlDbType.BigInt)
            param.Value = dvScraps(i)("Qty")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Priority", SqlDbType.BigInt)
            param.Value = dvScraps(i)("Priority")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Description", SqlDbType.VarChar)
            param.Value = dvScraps(i)("Description").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MaterialCode", SqlDbType.VarChar)
            param.Value = dvScraps(i)("MaterialCode").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Cost", SqlDbType.VarChar)
            param.Value = dvScraps(i)("Cost")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@StockType", SqlDbType.VarChar)
            param.Value = dvScraps(i)("StockType")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        'Get Deleted records
        dvScraps.RowStateFilter = DataViewRowState.Deleted
        ' Only ScrapId is needed to delete a row, and it is read from the original version of the
        ' deleted row.
        For i = 0 To dvScraps.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteScrap"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@ScrapId", SqlDbType.BigInt)
            param.Value = dvScraps(i)("ScrapId")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next
        cmdQuery.Transaction.Commit()

        Finally
        cmdQuery.Transaction = Nothing
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try

        'Refresh dataview
        Try
            ' Clearing before Fill keeps the fill from adding the stored rows next to the rows
            ' already held; any error from Clear is ignored.
            ds.Tables("Scraps").Clear()
        Catch e1
        End Try
        Try
            ' dvScraps.Table may be the same table as ds.Tables("Scraps"); a failure here is also
            ' ignored.
            dvScraps.Table.Clear()
        Catch e2
        End Try


        da.SelectCommand.CommandText = "spGetScrap"
        da.SelectCommand.CommandType = CommandType.StoredProcedure
        ' Fill adds the rows returned by spGetScrap into the Scraps table of ds, creating the
        ' table if it is missing.
        da.Fill(ds, "Scraps")

        ' The view is pointed back at the refilled table and shows its current rows.
        dvScraps.Table = ds.Tables("Scraps")
        dvScraps.RowStateFilter = DataViewRowState.CurrentRows

        ' AcceptChanges leaves the freshly loaded rows with no pending state, so they are not
        ' treated as inserts on the next save.
        ds.Tables("Scraps").AcceptChanges()

        With da.SelectCommand
            'ReLoad to get changes such as scrapid.
            Try
                ' The table is emptied a second time before the repeat fill, so the second Fill
                ' does not add the same rows twice.
                ds.Tables("Scraps").Clear()
                dvScraps.Table.Clear()
            Catch e3
            End Try
            .CommandText = "spGetScrap"
            .CommandType = CommandType.StoredProcedure
            da.Fill(ds, "Scraps")

            ' A new DataView replaces the old one, so code still holding the previous dvScraps
            ' object does not see this reload.
            dvScraps = New DataView
            dvScraps.Table = ds.Tables("Scraps")
        End With


    End Sub


End Class
