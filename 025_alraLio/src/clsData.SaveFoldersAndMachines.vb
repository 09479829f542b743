' Sends the pending in-memory edits of the folder and layer tables to SQL Server through stored
' procedures, and rewrites a machines XML file from the machines table. Each table save walks its
' data view three times by switching RowStateFilter: modified rows first, then added rows, then
' deleted rows. Every matching row becomes one stored procedure call on the shared cmdQuery and
' param fields, all over a single connection that the Finally block closes. AcceptChanges runs
' only after all three passes finish, so if any call throws, the table keeps its pending row
' states.
Partial Public Class clsData


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '' Function Name: SaveFolderStructure
    'Purpose: Save the folder structure 
    Public Sub SaveFolderStructure()
        Dim i As Integer

        'save changes

        dvFolderStructures.RowStateFilter() = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try

        ' Count only covers rows that pass the filter. With 2 edited rows out of 10, for example,
        ' i takes only the values 0 and 1, and each row is read with its current values.
        For i = 0 To dvFolderStructures.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateFolderStructure"

            ' The same command object is reused for every row, so its parameters are cleared each
            ' time. Without this, the second row would carry 12 parameters.
            cmdQuery.Parameters.Clear()

            param = New System.Data.SqlClient.SqlParameter("@FolderName", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("FolderName")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@FolderDesc", SqlDbType.VarChar)
            ' FolderDesc goes through ToString, so a DBNull is sent as an empty
            ' string. The other columns pass DBNull through unchanged.
            param.Value = dvFolderStructures(i)("FolderDesc").ToString
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@CreateDate", SqlDbType.DateTime)
            param.Value = dvFolderStructures(i)("CreateDate")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@SubordinateTo", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("SubordinateTo")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@FolderGUID", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("FolderGUID")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@Level", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("Level")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()


            ' These write-backs change the in-memory row only after its database call, so they are
            ' not part of what was just sent. The row stays Modified, so it remains in this
            ' filtered view while the loop runs.
            dvFolderStructures(i)("FolderDesc") = Utilities.CheckNull(dvFolderStructures(i)("FolderDesc"), rcMiscFunctions.clsUtility.nVarType.nVariant_String_Type, Nothing)
            dvFolderStructures(i)("CreateDate") = Utilities.CheckNull(dvFolderStructures(i)("CreateDate"), rcMiscFunctions.clsUtility.nVarType.nVariant_Date_Type, Nothing)

        Next

        'save inserts

        dvFolderStructures.RowStateFilter = DataViewRowState.Added
        ' Added rows have no original version, so every value comes from the current row. The
        ' insert procedure gets the same six parameters as the update.
        For i = 0 To dvFolderStructures.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertFolderStructure"

            cmdQuery.Parameters.Clear()


            param = New System.Data.SqlClient.SqlParameter("@FolderName", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("FolderName")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@FolderDesc", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("FolderDesc").ToString
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@CreateDate", SqlDbType.DateTime)
            param.Value = dvFolderStructures(i)("CreateDate")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@SubordinateTo", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("SubordinateTo")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@FolderGUID", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("FolderGUID")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@Level", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("Level")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next

        'save deletes

        dvFolderStructures.RowStateFilter = DataViewRowState.Deleted
        ' In a Deleted-filtered view each row exposes its original values. The key FolderGUID is
        ' the only value sent.
        For i = 0 To dvFolderStructures.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteFolderStructure"

            cmdQuery.Parameters.Clear()

            param = New System.Data.SqlClient.SqlParameter("@FolderGUID", SqlDbType.VarChar)
            param.Value = dvFolderStructures(i)("FolderGUID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next
        Finally
        ' Close and Dispose run whether or not a procedure call threw. The Open call sits before
        ' the Try, so this block only runs once the connection has opened.
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try

        'update changed to false

        dvFolderStructures.RowStateFilter = DataViewRowState.CurrentRows
        ' AcceptChanges turns Added and Modified rows into Unchanged and drops Deleted rows from
        ' the table, so the next save finds nothing pending. Because it sits after End Try, an
        ' exception skips it, and the next save sends every pass again.
        ds.Tables("FolderStructures").AcceptChanges()

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '' Function Name: SaveIncLayer
    'Purpose: Save the inc layers

    Public Sub SaveIncLayer()
        Dim i As Integer

        'save changes

        dvIncLayers.RowFilter = ""
        ' RowFilter is cleared before the passes so that a text filter set elsewhere cannot hide
        ' pending rows from them.
        dvIncLayers.RowStateFilter() = DataViewRowState.ModifiedCurrent
        ' Each save builds its own connection from strConn and attaches it to the shared cmdQuery.
        ' Two saves running at once would therefore overwrite each other's connection.
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try

        For i = 0 To dvIncLayers.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateIncLayer"

            cmdQuery.Parameters.Clear()

            param = New System.Data.SqlClient.SqlParameter("@LayerName", SqlDbType.VarChar)
            param.Value = dvIncLayers(i)("LayerName")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@IncLayerGUID", SqlDbType.VarChar)
            param.Value = dvIncLayers(i)("IncLayerGUID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()


        Next

        'save inserts

        dvIncLayers.RowStateFilter = DataViewRowState.Added
        For i = 0 To dvIncLayers.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertIncLayer"

            cmdQuery.Parameters.Clear()


            param = New System.Data.SqlClient.SqlParameter("@LayerName", SqlDbType.VarChar)
            param.Value = dvIncLayers(i)("LayerName")
            cmdQuery.Parameters.Add(param)

            param = New System.Data.SqlClient.SqlParameter("@IncLayerGUID", SqlDbType.VarChar)
            param.Value = dvIncLayers(i)("IncLayerGUID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next

        'save deletes

        dvIncLayers.RowStateFilter = DataViewRowState.Deleted
        For i = 0 To dvIncLayers.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteIncLayer"

            cmdQuery.Parameters.Clear()

            param = New System.Data.SqlClient.SqlParameter("@IncLayerGUID", SqlDbType.VarChar)
            param.Value = dvIncLayers(i)("IncLayerGUID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next
        Finally
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try

        'update changed to false

        dvIncLayers.RowStateFilter = DataViewRowState.CurrentRows
        ' The text filter is cleared again, so the view shows every current row once the save is
        ' done.
        dvIncLayers.RowFilter = ""
        ds.Tables("IncLayers").AcceptChanges()

    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '' Function Name: SaveInstalledMachines()
    'Purpose: Save the installed machines information 
    Public Sub SaveInstalledMachines()

        ' This local ds hides the class-level ds for the rest of the method, so only this fresh
        ' DataSet is read from and written to the file.
        Dim ds As New DataSet
        Dim dt As New DataTable
        ' The file must hold at least one table, or RemoveAt(0) throws. If it holds several
        ' tables, only the first is replaced and the others are written back unchanged.
        ds.ReadXml("C:\Router-SELTEVIA\ncpost\Machines.XML")    ' read in XML file

        'rebuild the table
        'remove the table from the ds
        ds.Tables.RemoveAt(0)

        ' The copy is taken from dvMachines.Table, the whole underlying table, so any filter on
        ' the view is ignored. A copy is added because a table that already belongs to another
        ' DataSet cannot be added to a second one. WriteXml then overwrites the file with this
        ' table in place of the first table it read.
        dt = dvMachines.Table


        'add the table back
        ds.Tables.Add(dt.Copy)

        'save the file
        ds.WriteXml("C:\Router-SELTEVIA\ncpost\Machines.XML")

    End Sub


End Class
