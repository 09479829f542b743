' Pushes pending edits in the MergeLists and OutsideLayers tables of the shared DataSet to SQL
' Server through stored procedures. Each save method walks its DataView three times, switching
' RowStateFilter to send modified rows as updates, then added rows as inserts, then deleted rows
' as deletes. Both methods reuse the class's shared command and parameter fields on a fresh
' connection that is closed in a Finally block. Only after every call succeeds is AcceptChanges
' run, so a failed save leaves the row states pending for another attempt.
Imports System.Data.SqlClient
Imports alraLio.clsMiscFunctions

Partial Public Class clsData

#Region " Declarations "

#Region " Data variables and objects "

#End Region

#End Region

#Region " Methods "

    ''' <summary>
    ''' Saves merge-list changes; updates send MergeGUID, JobGUID and ListID, while inserts send
    ''' only the two GUIDs.
    ''' </summary>
    Public Sub SaveMergeList()
        Dim i As Int32
        ' ModifiedCurrent shows only rows edited since the last AcceptChanges, read with their
        ' current values.
        dvMergeLists.RowStateFilter = DataViewRowState.ModifiedCurrent
        ' The connection is opened before the Try, so if Open throws, the Finally block is not
        ' run.
        cmdQuery.Connection = New SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvMergeLists.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure

            cmdQuery.CommandText = "spUpdateMergeList"

            ' The same command object is reused for every row, so the previous row's parameters
            ' must be removed first.
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@MergeGUID", SqlDbType.VarChar)
            param.Value = dvMergeLists(i)("MergeGUID").ToString()
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvMergeLists(i)("JobGUID").ToString()
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@ListID", SqlDbType.BigInt)
            param.Value = dvMergeLists(i)("ListID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next
        ' Added rows have no original version and are all sent to the insert procedure.
        dvMergeLists.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvMergeLists.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure

            cmdQuery.CommandText = "spInsertMergeList"

            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@MergeGUID", SqlDbType.VarChar)
            param.Value = dvMergeLists(i)("MergeGUID").ToString()
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvMergeLists(i)("JobGUID").ToString()
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next
        ' Rows in the Deleted view are read through their original version, the only version a
        ' deleted row keeps.
        dvMergeLists.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvMergeLists.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure

            cmdQuery.CommandText = "spDeleteMergeList"

            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@ListID", SqlDbType.BigInt)
            param.Value = dvMergeLists(i)("ListID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next

        Finally
        ' This runs even when a procedure throws, but the exception then skips the filter reset
        ' and AcceptChanges below.
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try
        ' Restores the view to current rows, so callers see inserted and edited rows and no
        ' deleted ones.
        dvMergeLists.RowStateFilter = DataViewRowState.CurrentRows

        ' Marks every row Unchanged and drops deleted rows, so the next save does not resend them.
        ds.Tables("MergeLists").AcceptChanges()
    End Sub

    Public Sub SaveOutsideLayer()
        Dim i As Int32
        ' Clearing any row filter makes the three passes cover every pending row, not only those a
        ' caller was viewing.
        dvOutsideLayers.RowFilter = ""
        dvOutsideLayers.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvOutsideLayers.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure

            cmdQuery.CommandText = "spUpdateOutsideLayers"

            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@LayerName", SqlDbType.VarChar)
            param.Value = dvOutsideLayers(i)("LayerName").ToString()
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Priority", SqlDbType.BigInt)
            param.Value = dvOutsideLayers(i)("Priority")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@OutsideLayerGUID", SqlDbType.VarChar)
            param.Value = dvOutsideLayers(i)("OutsideLayerGUID").ToString()
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next
        dvOutsideLayers.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvOutsideLayers.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure

            cmdQuery.CommandText = "spInsertOutsideLayers"

            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@LayerName", SqlDbType.VarChar)
            param.Value = dvOutsideLayers(i)("LayerName").ToString()
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@Priority", SqlDbType.BigInt)
            param.Value = dvOutsideLayers(i)("Priority")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@OutsideLayerGUID", SqlDbType.VarChar)
            param.Value = dvOutsideLayers(i)("OutsideLayerGUID").ToString()
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next
        dvOutsideLayers.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvOutsideLayers.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure

            cmdQuery.CommandText = "spDeleteOutsideLayers"

            cmdQuery.Parameters.Clear()

            ' Deletes are keyed by OutsideLayerGUID alone, read from the deleted row's original
            ' values.
            param = New SqlParameter("@OutsideLayerGUID", SqlDbType.VarChar)
            param.Value = dvOutsideLayers(i)("OutsideLayerGUID").ToString()
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next

        Finally
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try
        dvOutsideLayers.RowStateFilter = DataViewRowState.CurrentRows
        ' The view is left with no row filter after the save.
        dvOutsideLayers.RowFilter = ""

        ds.Tables("OutsideLayers").AcceptChanges()
    End Sub
#End Region

End Class
