' Reads single settings out of a post-processor text file and moves rows between the in-memory
' DataSet ds and SQL Server. The three finders open the file at location & "\" & name, scan it
' line by line, and return text from the first line that matches. Materials are written with a
' parameterized INSERT and reloaded through the shared adapter da. That adapter's SelectCommand is
' reused with new text and parameters by several methods, so each caller sets its own CommandText
' and CommandType first. Each Save routine pushes one DataView's pending edits as stored-procedure
' calls over one fresh connection from strConn, in the order updates, inserts, deletes. It then
' accepts the table's changes, and some Save routines refill their table through da.
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class clsData

'Utilities


'Database information


'Database access

'Data views for data objects


#Region " DXF sepcific functions needed which are used elsewhere "

    ''' <summary>
    ''' Returns the first character, passed through Utilities.AllTrim, of the first line whose
    ''' characters 2 to 12 read "=NESTCORNER". For example "A=NESTCORNER" yields "A", and
    ''' "A=NESTCORNER 5" does too, because only those 11 characters are compared. If no line
    ''' matches, the result is never assigned and the function returns Nothing. A missing or
    ''' unreadable file raises from the StreamReader constructor to the caller.
    ''' </summary>
    Private Function FindNestCorner(ByVal psPostName As String, ByVal psPostLocation As String) As String

        Dim lsLine As String
        Dim lsPostPath As String

        'check the post processed file
        lsPostPath = psPostLocation & "\" & psPostName
        ' Using closes the reader on every way out of the block, including Exit While and
        ' exceptions.
        Using lsr As New StreamReader(lsPostPath)
            While Not (lsr.EndOfStream)
                lsLine = lsr.ReadLine
                ' Mid returns a shorter or empty string for lines under 12 characters, so short
                ' lines simply fail the comparison instead of raising.
                If Mid(lsLine, 2, 11) = "=NESTCORNER" Then
                    FindNestCorner = Mid(lsLine, 1, 1)
                    FindNestCorner = Utilities.AllTrim(FindNestCorner)
                    Exit While
                End If
            End While
        End Using

    End Function

    ''' <summary>
    ''' Same scan as FindNestCorner, but with the 12-character key "=SHEETCORNER" compared from the
    ''' second character. For example "B=SHEETCORNER" yields "B", and a file with no matching line
    ''' gives Nothing.
    ''' </summary>
    Private Function FindSheetCorner(ByVal psPostName As String, ByVal psPostLocation As String) As String

        Dim lsLine As String
        Dim lsPostPath As String

        'check the post processed file
        lsPostPath = psPostLocation & "\" & psPostName
        ' The path is built by plain concatenation, so psPostLocation is expected without a
        ' trailing separator.
        Using lsr As New StreamReader(lsPostPath)
            While Not (lsr.EndOfStream)
                lsLine = lsr.ReadLine
                ' The comparison is case-sensitive and must start at character 2; a line beginning
                ' "=SHEETCORNER" in column 1 does not match.
                If Mid(lsLine, 2, 12) = "=SHEETCORNER" Then
                    FindSheetCorner = Mid(lsLine, 1, 1)
                    FindSheetCorner = Utilities.AllTrim(FindSheetCorner)
                    Exit While
                End If
            End While
        End Using

    End Function

    ''' <summary>
    ''' Returns the text after the "NCEXT=" prefix on the first line that starts with it, passed
    ''' through Utilities.AllTrim. With "NCEXT= abc " the text handed to AllTrim is " abc ". The
    ''' prefix must begin in column 1, and a file without it leaves the result Nothing.
    ''' </summary>
    Private Function FindNCExt(ByVal psPostName As String, ByVal psPostLocation As String) As String

        Dim lsLine As String
        Dim lsPostPath As String

        'check the post processed file
        lsPostPath = psPostLocation & "\" & psPostName
        Using lsr As New StreamReader(lsPostPath)
            While Not (lsr.EndOfStream)
                lsLine = lsr.ReadLine
                If Mid(lsLine, 1, 6) = "NCEXT=" Then
                    ' Mid with no length takes the rest of the line from character 7, so a line
                    ' that is exactly "NCEXT=" gives an empty string.
                    FindNCExt = Mid(lsLine, 7)
                    FindNCExt = Utilities.AllTrim(FindNCExt)
                    Exit While
                End If
            End While
        End Using

    End Function


#End Region

#Region " Material functions "


    ''' <summary>
    ''' Adds one Materials row through the shared da.SelectCommand, passing every value as a
    ''' parameter and always writing Deleted as 0. The command's text and parameters are overwritten
    ''' here, so the next user of da.SelectCommand must set its own, as RefreshMaterialList does.
    ''' The local Materials table is not updated; call RefreshMaterialList to see the new row.
    ''' </summary>
    Public Sub InsertMaterial(ByVal pstrMatDesc As String, ByVal pstrMatCode As String, ByVal pdblThickness As Double, ByVal pdblMinDropOff As Double, ByVal pdblXDim As Double, ByVal pdblYDim As Double, ByVal pdblBridgeWidth As Double, ByVal pdblEdgeAllowance As Double, ByVal pstrRotation As String, ByVal pstrAttribute1 As String, ByVal pstrAttribute2 As String, ByVal pstrAttribute3 As String, ByVal pstrAttribute4 As String, ByVal pstrAttribute5 As String, ByVal pbDisableScrap As Boolean, ByVal pstrMaterialHandlingCode As String)

        Dim ex1 As System.Exception
        Dim ex2 As System.Exception
        Dim cmd1 As SqlClient.SqlCommand

        ' cmd1 refers to the adapter's own command object, so the text and type set below stay on
        ' da.SelectCommand after this method returns.
        cmd1 = da.SelectCommand
        Try
            cmd1.CommandText = "INSERT INTO Materials (MatDesc, MatCode, ThickNess, MinDropOff, XDim, YDim, BridgeWidth, EdgeAllowance, Rotation, Attribute1,Attribute2,Attribute3,Attribute4,Attribute5, DisableScrap, MaterialHandlingCode, Deleted)" & vbCrLf & _
                "SELECT @MatDesc, @MatCode, @ThickNess, @MinDropOff, @XDim, @YDim, @BridgeWidth, @EdgeAllowance, " & _
                "@Rotation, @Attribute1, @Attribute2, @Attribute3, @Attribute4, @Attribute5, @DisableScrap, @MaterialHandlingCode, 0"
            cmd1.CommandType = CommandType.Text
            ' Cleared first so parameters left by an earlier user of the shared command are not
            ' sent with this statement.
            cmd1.Parameters.Clear()
            ' If(x, "") sends a Nothing string as an empty string; SqlClient reports a parameter
            ' whose Value is Nothing as not supplied.
            cmd1.Parameters.AddWithValue("@MatDesc", If(pstrMatDesc, ""))
            cmd1.Parameters.AddWithValue("@MatCode", If(pstrMatCode, ""))
            cmd1.Parameters.AddWithValue("@ThickNess", pdblThickness)
            cmd1.Parameters.AddWithValue("@MinDropOff", pdblMinDropOff)
            cmd1.Parameters.AddWithValue("@XDim", pdblXDim)
            cmd1.Parameters.AddWithValue("@YDim", pdblYDim)
            cmd1.Parameters.AddWithValue("@BridgeWidth", pdblBridgeWidth)
            cmd1.Parameters.AddWithValue("@EdgeAllowance", pdblEdgeAllowance)
            cmd1.Parameters.AddWithValue("@Rotation", If(pstrRotation, ""))
            cmd1.Parameters.AddWithValue("@Attribute1", If(pstrAttribute1, ""))
            cmd1.Parameters.AddWithValue("@Attribute2", If(pstrAttribute2, ""))
            cmd1.Parameters.AddWithValue("@Attribute3", If(pstrAttribute3, ""))
            cmd1.Parameters.AddWithValue("@Attribute4", If(pstrAttribute4, ""))
            cmd1.Parameters.AddWithValue("@Attribute5", If(pstrAttribute5, ""))
            cmd1.Parameters.AddWithValue("@DisableScrap", pbDisableScrap)
            cmd1.Parameters.AddWithValue("@MaterialHandlingCode", If(pstrMaterialHandlingCode, ""))
            ' An exception from Open is caught and discarded, so control always reaches
            ' ExecuteNonQuery, which raises its own error if the connection is not open.
            Try
                cmd1.Connection.Open()
            Catch ex1
            End Try
            ' Any failure of the insert is rethrown below, so the caller learns the row was not
            ' written.
            cmd1.ExecuteNonQuery()
        Catch ex2
            Throw
        Finally
            ' Parameters are removed again so later fills that reuse this command do not carry the
            ' material values; Close does nothing on a connection that never opened.
            cmd1.Parameters.Clear()
            cmd1.Connection.Close()
        End Try
        cmd1 = Nothing

    End Sub
    ''' <summary>
    ''' Reloads the Materials table through spGetMaterials, rebuilds dvMaterials over it and returns
    ''' the DataSet's own table object. ds must already hold a Materials table, or Rows.Clear fails
    ''' before any query runs.
    ''' </summary>
    Public Function RefreshMaterialList() As DataTable

        Dim cmd1 As SqlClient.SqlCommand

        'refresh the list
        cmd1 = da.SelectCommand
        cmd1.CommandText = "spGetMaterials"
        cmd1.CommandType = System.Data.CommandType.StoredProcedure
        ' Emptying the rows first leaves the table holding only the freshly fetched rows after
        ' Fill.
        ds.Tables("Materials").Rows.Clear()
        da.Fill(ds, "Materials")
        ' A new view replaces dvMaterials, so any RowFilter or Sort set on the previous view is
        ' not carried over.
        dvMaterials = New DataView
        dvMaterials.Table = ds.Tables("Materials")
        RefreshMaterialList = dvMaterials.Table
        cmd1 = Nothing

    End Function


#End Region

#Region " Save 'em all "


    ''' <summary>
    ''' Writes pending AuditTrails changes. Modified rows go through spUpdateAuditTrail keyed by
    ''' AuditTrailID, then added rows go through spInsertAuditTrail, which is sent no ID. There is
    ''' no delete pass, and AcceptChanges at the end discards locally deleted audit rows without a
    ''' database call.
    ''' </summary>
    Public Sub SaveAuditTrails()

        Dim i As Int32

        ' RowStateFilter limits the view to rows in that state, so Count and Item(i) in this loop
        ' cover only edited rows.
        dvAuditTrails.RowStateFilter = DataViewRowState.ModifiedCurrent
        ' cmdQuery gets a new connection on each save, and the Finally block closes and disposes
        ' it, so no connection is kept between calls.
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        ' When no rows are in the filtered state, Count is 0 and the loop body is skipped.
        For i = 0 To dvAuditTrails.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateAuditTrail"
            cmdQuery.Parameters.Clear()
            ' param is a shared field that is reassigned for each parameter; each new SqlParameter
            ' is added to the command before the reference moves on.
            param = New SqlParameter("@AuditText", SqlDbType.VarChar)
            param.Value = dvAuditTrails.Item(i).Item("AuditText")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@AuditDate", SqlDbType.DateTime)
            param.Value = dvAuditTrails.Item(i).Item("AuditDate")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@AuditTrailID", SqlDbType.BigInt)
            param.Value = dvAuditTrails.Item(i).Item("AuditTrailID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        ' Changing the filter re-evaluates the view, so index 0 now refers to the first added row
        ' rather than the first modified one.
        dvAuditTrails.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvAuditTrails.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertAuditTrail"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@AuditText", SqlDbType.VarChar)
            param.Value = dvAuditTrails.Item(i).Item("AuditText")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@AuditDate", SqlDbType.DateTime)
            param.Value = dvAuditTrails.Item(i).Item("AuditDate")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
            ' Runs even when a stored procedure throws; the exception then leaves the method and
            ' skips the lines after End Try.
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        ' Restoring CurrentRows makes the view show every non-deleted row again for other code
        ' that reads dvAuditTrails.
        dvAuditTrails.RowStateFilter = DataViewRowState.CurrentRows
        ' AcceptChanges turns Added and Modified rows into Unchanged and removes Deleted ones. It
        ' is reached only when every call succeeded. After a failure all row states stay pending,
        ' so the next save sends every pending row again, including any already written.
        ds.Tables("AuditTrails").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Sends dvBatchedJobs changes in three passes over one connection. Updates and inserts both
    ''' pass BatchName and BatchGUID, and deletes pass only BatchGUID, so every row needs its
    ''' BatchGUID set before saving.
    ''' </summary>
    Public Sub SaveBatchedJobs()

        Dim i As Int32

        dvBatchedJobs.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvBatchedJobs.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateBatchedJobs"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@BatchName", SqlDbType.VarChar)
            param.Value = dvBatchedJobs.Item(i).Item("BatchName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@BatchGUID", SqlDbType.VarChar)
            param.Value = dvBatchedJobs.Item(i).Item("BatchGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvBatchedJobs.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvBatchedJobs.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertBatchedJobs"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@BatchName", SqlDbType.VarChar)
            param.Value = dvBatchedJobs.Item(i).Item("BatchName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@BatchGUID", SqlDbType.VarChar)
            param.Value = dvBatchedJobs.Item(i).Item("BatchGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        ' For rows in the Deleted state, a DataRowView reads the original row version, which is
        ' why BatchGUID can still be read from a deleted row here.
        dvBatchedJobs.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvBatchedJobs.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteBatchedJobs"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@BatchGUID", SqlDbType.VarChar)
            param.Value = dvBatchedJobs.Item(i).Item("BatchGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        dvBatchedJobs.RowStateFilter = DataViewRowState.CurrentRows
        ds.Tables("BatchedJobs").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Runs the same update, insert and delete passes for BatchLists. Updates and deletes are keyed
    ''' by BatchID, while inserts send only BatchGUID and JobGUID. After accepting the changes it
    ''' refills BatchLists from spGetBatchLists, so the table and dvBatchLists then hold what the
    ''' database returns, not the locally added rows.
    ''' </summary>
    Public Sub SaveBatchList()

        Dim i As Int32
        Dim ex As System.Exception
        Dim cmd As SqlClient.SqlCommand

        dvBatchLists.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvBatchLists.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateBatchList"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@BatchGUID", SqlDbType.VarChar)
            param.Value = dvBatchLists.Item(i).Item("BatchGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvBatchLists.Item(i).Item("JobGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@BatchID", SqlDbType.BigInt)
            param.Value = dvBatchLists.Item(i).Item("BatchID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvBatchLists.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvBatchLists.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            ' No BatchID is sent for new rows; these local rows are replaced by the reload at the
            ' end of the method.
            cmdQuery.CommandText = "spInsertBatchList"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@BatchGUID", SqlDbType.VarChar)
            param.Value = dvBatchLists.Item(i).Item("BatchGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvBatchLists.Item(i).Item("JobGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvBatchLists.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvBatchLists.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteBatchList"
            cmdQuery.Parameters.Clear()
            ' Deleted rows are identified by BatchID alone, taken from the original row version.
            param = New SqlParameter("@BatchID", SqlDbType.BigInt)
            param.Value = dvBatchLists.Item(i).Item("BatchID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        dvBatchLists.RowStateFilter = DataViewRowState.CurrentRows
        ' Reached only when every call succeeded; after a failure neither this nor the reload
        ' below runs.
        ds.Tables("BatchLists").AcceptChanges()

        ' The reload reuses da.SelectCommand, and its CommandText and CommandType are overwritten
        ' before Fill.
        cmd = da.SelectCommand
        ' Errors from clearing are caught and discarded, so the refill is still attempted.
        Try
            ds.Tables("BatchLists").Clear()
            dvBatchLists.Table.Clear()
        Catch ex
        End Try
        cmd.CommandText = "spGetBatchLists"
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        da.Fill(ds, "BatchLists")
        ' dvBatchLists becomes a new view over the refilled table with default filters; settings
        ' on the previous view are lost.
        dvBatchLists = New DataView
        dvBatchLists.Table = ds.Tables("BatchLists")

        cmd = Nothing

    End Sub

    ''' <summary>
    ''' Pushes DefaultDynVars changes. Updates and inserts both send JobGUID, DynVarName, VarValue
    ''' and DynGUID, and deletes send only DynGUID. Unlike SaveDynVars, it does not reload the table
    ''' afterwards, so the local rows stay as edited.
    ''' </summary>
    Public Sub SaveDefaultDynVars()

        Dim i As Int32

        dvDefaultDynVars.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvDefaultDynVars.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateDefaultDynVars"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("JobGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynVarName", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("DynVarName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@VarValue", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("VarValue")
            cmdQuery.Parameters.Add(param)
            ' DynGUID is read from the row itself, and the insert pass sends it too, so new rows
            ' need it filled in before saving.
            param = New SqlParameter("@DynGUID", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("DynGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvDefaultDynVars.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvDefaultDynVars.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertDefaultDynVars"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("JobGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynVarName", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("DynVarName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@VarValue", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("VarValue")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynGUID", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("DynGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        ' Deleted rows are matched by DynGUID, read from their original values.
        dvDefaultDynVars.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvDefaultDynVars.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteDefaultDynVars"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@DynGUID", SqlDbType.VarChar)
            param.Value = dvDefaultDynVars.Item(i).Item("DynGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        dvDefaultDynVars.RowStateFilter = DataViewRowState.CurrentRows
        ds.Tables("DefaultDynVars").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Runs the same three passes, with the same four parameters, as SaveDefaultDynVars, but
    ''' against the DynVars procedures. It then reloads through spGetDynVars and builds a fresh
    ''' dvDynVars view, as SaveBatchList does.
    ''' </summary>
    Public Sub SaveDynVars()

        Dim i As Int32
        Dim ex As System.Exception
        Dim cmd1 As SqlClient.SqlCommand

        dvDynVars.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvDynVars.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateDynVars"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("JobGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynVarName", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("DynVarName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@VarValue", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("VarValue")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynGUID", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("DynGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvDynVars.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvDynVars.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertDynVars"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@JobGUID", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("JobGUID")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynVarName", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("DynVarName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@VarValue", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("VarValue")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@DynGUID", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("DynGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvDynVars.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvDynVars.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteDynVars"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@DynGUID", SqlDbType.VarChar)
            param.Value = dvDynVars.Item(i).Item("DynGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        dvDynVars.RowStateFilter = DataViewRowState.CurrentRows
        ' Only reached after every stored-procedure call succeeded; the table is cleared and
        ' refilled right after.
        ds.Tables("DynVars").AcceptChanges()

        ' The refill overwrites whatever text and type the last user left on da.SelectCommand.
        cmd1 = da.SelectCommand
        ' Clear failures are discarded so the reload still runs.
        Try
            ds.Tables("DynVars").Clear()
            dvDynVars.Table.Clear()
        Catch ex
        End Try
        cmd1.CommandText = "spGetDynVars"
        cmd1.CommandType = System.Data.CommandType.StoredProcedure
        da.Fill(ds, "DynVars")
        ' Code holding the earlier dvDynVars reference keeps that view; the field now points to a
        ' new one.
        dvDynVars = New DataView
        dvDynVars.Table = ds.Tables("DynVars")
        cmd1 = Nothing

    End Sub


    ''' <summary>
    ''' Pushes ExcLayers changes keyed by ExcLayerGUID. Updates and inserts send LayerName with the
    ''' GUID, and deletes send only the GUID.
    ''' </summary>
    Public Sub SaveExcLayer()

        Dim i As Int32

        ' Clearing RowFilter first lets the state passes see every pending row; a text filter left
        ' from elsewhere would hide some rows from the save.
        dvExcLayers.RowFilter = ""
        dvExcLayers.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try
        For i = 0 To dvExcLayers.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateExcLayer"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@LayerName", SqlDbType.VarChar)
            param.Value = dvExcLayers.Item(i).Item("LayerName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ExcLayerGUID", SqlDbType.VarChar)
            param.Value = dvExcLayers.Item(i).Item("ExcLayerGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        dvExcLayers.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvExcLayers.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertExcLayer"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@LayerName", SqlDbType.VarChar)
            param.Value = dvExcLayers.Item(i).Item("LayerName")
            cmdQuery.Parameters.Add(param)
            param = New SqlParameter("@ExcLayerGUID", SqlDbType.VarChar)
            param.Value = dvExcLayers.Item(i).Item("ExcLayerGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next

        ' Deleted rows expose their original ExcLayerGUID through the view, which is what the
        ' delete call needs.
        dvExcLayers.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvExcLayers.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteExcLayer"
            cmdQuery.Parameters.Clear()
            param = New SqlParameter("@ExcLayerGUID", SqlDbType.VarChar)
            param.Value = dvExcLayers.Item(i).Item("ExcLayerGUID")
            cmdQuery.Parameters.Add(param)
            cmdQuery.ExecuteNonQuery()
        Next
        Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        dvExcLayers.RowStateFilter = DataViewRowState.CurrentRows
        ' RowFilter stays empty afterwards, and any filter set before the call is not restored, so
        ' callers must reapply it.
        dvExcLayers.RowFilter = ""
        ds.Tables("ExcLayers").AcceptChanges()

    End Sub

#End Region

End Class
