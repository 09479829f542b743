' Writes pending edits from three in-memory DataSet tables back to SQL Server through stored
' procedures, one call per changed row. Each save method narrows a DataView with RowStateFilter to
' one kind of change, fills the parameters of cmdQuery from that view's columns, and runs the
' command on a connection opened for that call and closed in Finally. The view's filter is reset
' and AcceptChanges runs on the table only after the loops end without an exception, so rows sent
' successfully are then marked unchanged and are not sent again. SaveTagVars and SaveUserButtons
' also send added and deleted rows, then refill their tables through da so the local rows match
' the database.
Partial Public Class clsData

    Public Sub SaveSystemDefaults()
        ' ModifiedCurrent limits the view to rows with RowState Modified and exposes their current
        ' values. Added and deleted rows are not included, so this method sends only edits to
        ' existing rows. For example, if one row was edited, Count is 1 and the loop calls the
        ' procedure once.
        dvSystemDefaults.RowStateFilter = DataViewRowState.ModifiedCurrent

        ' A fresh connection is created and opened for each save, and the Finally block closes and
        ' disposes it. If nothing was modified, the connection is still opened and closed, and the
        ' loop runs zero times.
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try

        ' The index i refers to the filtered view, not the table. dvSystemDefaults(i) is the i-th
        ' modified row in the view's sort order.
        For i As Integer = 0 To dvSystemDefaults.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateSystemDefaults"
            ' The same command object is reused on every pass. Clearing its parameters first stops
            ' the previous row's parameters from piling up, which would send every name twice on
            ' the second row.
            cmdQuery.Parameters.Clear()

            param = New SqlClient.SqlParameter("@KnwDwgDir", SqlDbType.VarChar)
            ' Calling ToString turns a DBNull column into an empty string, so text columns reach
            ' the procedure as "" rather than SQL NULL.
            param.Value = dvSystemDefaults(i)("KnwDwgDir").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DOITFileDir", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DOITFileDir").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@GCodeFileDir", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("GCodeFileDir").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultSCNDir", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultSCNDir").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultDWGDir", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultDWGDir").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultDXFDir", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultDXFDir").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@OutSideNestLayers", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("OutSideNestLayers").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DOITLayers", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DOITLayers").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@StartPointShiftLayers", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("StartPointShiftLayers").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ZALNENIXPath", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("ZALNENIXPath").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ZALNENIXVersion", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("ZALNENIXVersion").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ZALNENIXFullVersion", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("ZALNENIXFullVersion").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DatabasePath", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DatabasePath").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@LabelFile", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("LabelFile").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@SmallArea", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("SmallArea").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@IsOldFormat", SqlDbType.Bit)
            ' Bit and BigInt parameters take the column value without ToString. A DBNull therefore
            ' goes through as SQL NULL, and a non-null value is converted by the provider to the
            ' declared SqlDbType.
            param.Value = dvSystemDefaults(i)("IsOldFormat")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ScrapManagement", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("ScrapManagement")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@WmfFile", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("WmfFile")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@RenameLayers", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("RenameLayers")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MeasurementSystem", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("MeasurementSystem")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultMaterial", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultMaterial").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultInQueue", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultInQueue").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultOutQueue", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultOutQueue").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultStaticQueue", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultStaticQueue").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultQty", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("DefaultQty")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@NameSpace1", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("NameSpace1")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@NameSpace2", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("NameSpace2")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@NameSpace3", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("NameSpace3")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@NameSpace4", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("NameSpace4")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@NameSpace5", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("NameSpace5")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@AxesIdentifier", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("AxesIdentifier")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@UseDelimiter", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("UseDelimiter")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DelimiterStandard", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("DelimiterStandard")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DelimiterOther", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DelimiterOther").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib1", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib1").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib2", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib2").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib3", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib3").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib4", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib4").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib5", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib5").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib6", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib6").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib7", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib7").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib8", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib8").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib9", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib9").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatAttrib10", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("MatAttrib10").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@TurnOffThoughtBubbleHelp", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("TurnOffThoughtBubbleHelp")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ShapeDoneFolder", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("ShapeDoneFolder").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ShapeDone", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("ShapeDone")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@AutoNestPartsPath", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("AutoNestPartsPath").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@OutsideLayerPrefix", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("OutsideLayerPrefix")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@EnableTiaraSS", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("EnableTiaraSS")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@EnableMaterialHandling", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("EnableMaterialHandling")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@EnableGCodeScanning", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("EnableGCodeScanning")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultPrinter", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultPrinter").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@AutoPrintLimitCheckRpt", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("AutoPrintLimitCheckRpt")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@IncludeDynVars", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("IncludeDynVars")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@MatDescCode", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("MatDescCode")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@WindowWidth", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("WindowWidth")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@WindowHeight", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("WindowHeight")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@lvJobsHeight", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("lvJobsHeight")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@dgPartsHeight", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("dgPartsHeight")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@SplitContainerDistance", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("SplitContainerDistance")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ContinuousJobId", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("ContinuousJobId")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@PAGMaterials", SqlDbType.BigInt)
            param.Value = dvSystemDefaults(i)("PAGMaterials")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@SubfolderLabels", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("SubfolderLabels")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@SubfolderReports", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("SubfolderReports")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@SubfolderNestedDWGs", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("SubfolderNestedDWGs")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@SubfolderCodeSingleDWGs", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("SubfolderCodeSingleDWGs")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@DefaultImpWizard", SqlDbType.VarChar)
            param.Value = dvSystemDefaults(i)("DefaultImpWizard").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ShowPartProperties", SqlDbType.Bit)
            param.Value = dvSystemDefaults(i)("ShowPartProperties")
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@TouchNPrintLabel", SqlDbType.VarChar)
            ' This VarChar parameter receives the raw column value without ToString. Unlike the
            ' other text columns, a DBNull here goes through as SQL NULL instead of "".
            param.Value = dvSystemDefaults(i)("TouchNPrintLabel")
            cmdQuery.Parameters.Add(param)

            ' Each modified row is one stored procedure call on the open connection. If a call
            ' throws, the loop stops, Finally closes the connection, and the filter reset and
            ' AcceptChanges below are skipped.
            cmdQuery.ExecuteNonQuery()
        Next

        Finally
        ' Close and Dispose run even when a procedure call fails, so the connection is released
        ' whether or not the loop completes.
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try
        ' The filter goes back to CurrentRows before AcceptChanges, so other code reading the view
        ' sees all current rows again and not just the edited ones.
        dvSystemDefaults.RowStateFilter = DataViewRowState.CurrentRows
        ' AcceptChanges marks every row as Unchanged. Without it, the next call would select the
        ' same rows under ModifiedCurrent and send them again.
        ds.Tables("SystemDefaults").AcceptChanges()
    End Sub

    Public Sub SaveTagVars(Optional ByVal AppClosing As Boolean = False)
        ' Clearing RowFilter means a text filter that code elsewhere set on the view cannot hide
        ' changed rows from the three loops below. Any such filter is lost after the save.
        dvTagVars.RowFilter = ""
        ' Edited rows are sent first with spUpdateTagVars, then added rows with spInsertTagVars,
        ' then deleted rows with spDeleteTagVars. For example, two edits, one addition and one
        ' deletion give four ExecuteNonQuery calls on one connection, in that order. A row added
        ' and then deleted before saving has already left the table, so it is never sent.
        dvTagVars.RowStateFilter = DataViewRowState.ModifiedCurrent

        ' A single connection serves all three loops and is closed only in Finally, after the last
        ' delete or on the first failure.
        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try

        'modified
        For i As Integer = 0 To dvTagVars.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateTagVars"
            cmdQuery.Parameters.Clear()

            param = New SqlClient.SqlParameter("@PartGUID", SqlDbType.VarChar)
            ' Every field goes through ToString, so null GUIDs, names, values or formulas are sent
            ' as empty strings.
            param.Value = dvTagVars(i)("PartGUID").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@VarName", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("VarName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@VarValue", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("VarValue").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@VarFormula", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("VarFormula").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@TaggedVarGUID", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("TaggedVarGUID").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        'added
        dvTagVars.RowStateFilter = DataViewRowState.Added
        ' Setting RowStateFilter again rebuilds the view's contents, so Count now gives the number
        ' of rows with RowState Added, and i restarts at zero over that set.
        For i As Integer = 0 To dvTagVars.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            ' The insert sends the same five fields as the update, including the locally held
            ' TaggedVarGUID. The procedure receives no other key.
            cmdQuery.CommandText = "spInsertTagVars"
            cmdQuery.Parameters.Clear()

            param = New SqlClient.SqlParameter("@PartGUID", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("PartGUID").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@VarName", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("VarName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@VarValue", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("VarValue").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@VarFormula", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("VarFormula").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@TaggedVarGUID", SqlDbType.VarChar)
            param.Value = dvTagVars(i)("TaggedVarGUID").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        'deleted
        dvTagVars.RowStateFilter = DataViewRowState.Deleted
        ' Under the Deleted filter, the view exposes each deleted row's original values. That is
        ' why reading TaggedVarGUID works here, even though reading a deleted DataRow directly
        ' would throw.
        For i As Integer = 0 To dvTagVars.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteTagVars"
            cmdQuery.Parameters.Clear()

            param = New SqlClient.SqlParameter("@TaggedVarGUID", SqlDbType.VarChar)
            ' Rows are deleted by TaggedVarGUID alone, with no PartGUID sent.
            param.Value = dvTagVars(i)("TaggedVarGUID").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next


        Finally
        ' This Finally covers all three loops. A failure in any of them skips the filter reset,
        ' AcceptChanges and the reload below, and leaves the view on the last RowStateFilter set
        ' before the error.
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try
        ' Only after this reset does the view show current rows instead of the deleted set that
        ' the last loop left active.
        dvTagVars.RowStateFilter = DataViewRowState.CurrentRows
        ' AcceptChanges removes the deleted rows from the table and sets added and modified rows
        ' to Unchanged.
        ds.Tables("TagVars").AcceptChanges()

        'need to reload tbl so IDs in the datatable are correct
        If AppClosing = False Then

            ' When AppClosing is True, the reload is skipped and the table stays as AcceptChanges
            ' left it.
            With da.SelectCommand
                Try
                    ' Remove throws if no TagVars table exists. The empty Catch lets the method
                    ' continue, and Fill then creates the table.
                    ds.Tables.Remove("TagVars")
                Catch ex As Exception

                End Try

                .CommandText = "spGetTagVars"
                .CommandType = CommandType.StoredProcedure
                .Parameters.Clear()

                ' Fill builds a new TagVars table from spGetTagVars. Its rows are loaded as
                ' Unchanged, so a later save sends only edits made after this point.
                da.Fill(ds, "TagVars")

                ' A new DataView object replaces the old one in dvTagVars. Code holding the
                ' previous view object still sees the removed table, and the new view starts with
                ' no RowFilter or sort.
                dvTagVars = New DataView
                dvTagVars.Table = ds.Tables("TagVars")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as SaveTagVars, but it does not clear RowFilter: rows hidden by a
    ''' filter on dvUserButtons are skipped. It reloads the table afterwards, so an added button holds
    ''' the ButtonsID the database gave it.
    ''' </summary>
    Public Sub SaveUserButtons()
        ' No RowFilter is cleared here, so only rows that pass any text filter currently on
        ' dvUserButtons reach the three loops.
        dvUserButtons.RowStateFilter = DataViewRowState.ModifiedCurrent

        cmdQuery.Connection = New SqlClient.SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try

        ' Each modified button is matched on ButtonsID, while Path and Description carry the new
        ' values.
        For i As Integer = 0 To dvUserButtons.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateUserButtons"
            cmdQuery.Parameters.Clear()

            param = New SqlClient.SqlParameter("@Path", SqlDbType.VarChar)
            param.Value = dvUserButtons(i)("Path").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@Description", SqlDbType.VarChar)
            param.Value = dvUserButtons(i)("Description").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@ButtonsID", SqlDbType.BigInt)
            ' ButtonsID is passed raw as BigInt, so the view's current value decides which row the
            ' procedure targets.
            param.Value = dvUserButtons(i)("ButtonsID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        'added
        dvUserButtons.RowStateFilter = DataViewRowState.Added
        ' Added rows send only Path and Description. Any ButtonsID held locally in the new row is
        ' not sent.
        For i As Integer = 0 To dvUserButtons.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertUserButtons"
            cmdQuery.Parameters.Clear()

            ' As in the other text parameters, a DBNull Path or Description becomes "" through
            ' ToString.
            param = New SqlClient.SqlParameter("@Path", SqlDbType.VarChar)
            param.Value = dvUserButtons(i)("Path").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlClient.SqlParameter("@Description", SqlDbType.VarChar)
            param.Value = dvUserButtons(i)("Description").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        'deleted
        dvUserButtons.RowStateFilter = DataViewRowState.Deleted
        ' With the Deleted filter, ButtonsID is read from the row's original version, which is the
        ' key the row had when it was loaded.
        For i As Integer = 0 To dvUserButtons.Count - 1

            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteUserButtons"
            cmdQuery.Parameters.Clear()

            param = New SqlClient.SqlParameter("@ButtonsID", SqlDbType.BigInt)
            ' Deletes are matched on ButtonsID alone.
            param.Value = dvUserButtons(i)("ButtonsID")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()
        Next

        Finally
        ' Closing the connection here, rather than after the loops, ensures it is released when an
        ' update, insert or delete throws.
        cmdQuery.Connection.Close()
        cmdQuery.Connection.Dispose()
        End Try
        ' Resetting the filter before AcceptChanges matches SaveTagVars: the view returns to
        ' showing all current rows.
        dvUserButtons.RowStateFilter = DataViewRowState.CurrentRows
        ' After AcceptChanges, deleted rows are removed and the rest become Unchanged. The Clear
        ' that follows then empties the table anyway before the refill.
        ds.Tables("UserButtons").AcceptChanges()

        'need to reload tbl so IDs in the datatable are correct
        ds.Tables("UserButtons").Clear()
        ' The shared adapter's select command is reset to the user buttons procedure. Whatever
        ' text, type or parameters a previous Fill left on it are replaced, so this Fill is not
        ' affected by the TagVars reload.
        With da.SelectCommand
            .CommandText = "spGetUserButtons"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Clear()
        End With
        ' The table was cleared but not removed, so Fill refills the same DataTable object.
        ' dvUserButtons keeps pointing at it, unlike dvTagVars, which is rebuilt in SaveTagVars.
        da.Fill(ds, "UserButtons")
    End Sub
End Class
