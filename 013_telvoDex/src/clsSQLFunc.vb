' Manages the application's SQL Server databases. It creates them from template backup files,
' restores, backs up, drops and renames them, and copies data from a Jet (.mdb) database into an
' existing SQL database. The list of known databases is kept in DBSettings.xml and DBSettings.xsd
' under the work folder. ReturnConnectionString and ReturnDefaultServer reread that file on every
' call and keep the row flagged IsDefaultDatabase. Restore, Delete and CreateDatabase edit the
' shared DBData table, and Restore and CreateDatabase write it back to the file.
' ConvertAccessToSQL writes into whatever database ReturnConnectionString names, so the target
' must be made the default first.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32.Registry
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Public Class clsSQLFunc

    ''' <summary>
    ''' Local named instance ("." is the local machine). Restore, Delete, SetConnectionString,
    ''' CreateDatabase and CreateDefaultDatabase all act against this instance; only Backup takes
    ''' its server as an argument.
    ''' </summary>
    Const DEFAULTSERVERNAME = ".\RCIMSQLDATA2012"
    ''' <summary>
    ''' Jet connection string. Only GetSchemaTable sets it; ConvertAccessToSQL builds its own
    ''' strings inline.
    ''' </summary>
    Dim sAccessConnString As String

    ''' <summary>
    ''' Call order matters. The first FormatAConnectionString call passes an empty database name, so
    ''' CreateDB is issued before the Automation catalog exists. The second call names Automation,
    ''' so the stored procedures and the table-creation procedure run inside the new database. Only
    ''' then is that second connection string stored.
    ''' </summary>
    Public Sub CreateDefaultDatabase(ByVal psUserAccount As String, ByVal psPassword As String)

        bsFunctions.FormatAConnectionString(DEFAULTSERVERNAME, psUserAccount, psPassword, "")
        bsFunctions.CreateDB("Automation", bsFunctions.GetDataPath)
        bsFunctions.FormatAConnectionString(DEFAULTSERVERNAME, psUserAccount, psPassword, "Automation")
        bsFunctions.CreateInitialStoredProcedures()
        bsFunctions.RunTableCreateSP()
        bsFunctions.StoreConnectionString(bsFunctions.ConnectionString, "Automation")

    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so the caller is blocked until the form closes.
    ''' </summary>
    Public Sub GetCreateDBDialog()

        Dim loFrmMain As New frmMain
        loFrmMain.ShowDialog()

    End Sub

    ''' <summary>
    ''' Modal like GetCreateDBDialog; the caller resumes once the selection form closes.
    ''' </summary>
    Public Sub GetSelectDBDialog()

        Dim loFrmDB As New frmSelectDatabase
        loFrmDB.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the .mdb file through the Jet 4.0 OLE DB provider and returns its table list. The
    ''' four-element restriction array leaves catalog, schema and name open and sets TABLE_TYPE to
    ''' "TABLE", so views and system tables are filtered out. The connection is disposed when Return
    ''' leaves the Using block, but the returned DataTable is disconnected and stays usable.
    ''' </summary>
    Public Function GetSchemaTable(ByVal psFileName As String) As DataTable

        sAccessConnString = "provider=Microsoft.Jet.OLEDB.4.0; data source = " & psFileName

        Using connection = New OleDb.OleDbConnection(sAccessConnString)

            connection.Open()

            ' Get one table's schema information. 
            Return connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})


        End Using

    End Function

    ''' <summary>
    ''' Copies the rows of each table the SQL target and the Jet file share by name, one
    ''' parameterized INSERT per row. The Jet schema is upgraded first so its columns line up with
    ''' the SQL tables. For tables with identity keys, explicit key values are kept and the identity
    ''' seed is moved past the highest copied key. A failure in a row or a table is reported, and
    ''' the copy carries on.
    ''' </summary>
    Public Function ConvertAccessToSQL(psFileName As String, psSQLConnString As String) As Boolean

        ' One SQL adapter whose SelectCommand serves as the general command for every statement
        ' below: the table list, SET IDENTITY_INSERT, the INSERTs and DBCC CHECKIDENT.
        Dim loRaDmeView As New SqlClient.SqlDataAdapter
        Dim loAccessRaDmeView As New OleDb.OleDbDataAdapter
        Dim loTbls As DataTable
        ' Receives one DataTable per Jet table filled, appended in fill order; liTableIndex picks
        ' the latest one out of it.
        Dim loData As New DataSet
        Dim loSQLData As New DataSet
        Dim val As Boolean
        Dim i As Int32
        Dim j As Int32
        ' Running maximum of the current table's key column, reset to 0 after every table so each
        ' table reseeds from its own rows.
        Dim llMaxBatchID As Long
        Dim lsSQLInsert, lsSQLValues As String
        ' Position in loData.Tables of the table being processed. It is advanced only at the very
        ' end of the per-table Try block.
        Dim liTableIndex As Int32

        loRaDmeView.SelectCommand = New SqlClient.SqlCommand()
        ' The target is the default database from DBSettings.xml, through ReturnConnectionString.
        loRaDmeView.SelectCommand.Connection = New SqlClient.SqlConnection(ReturnConnectionString)

        ' Runs outside any Try, so a failing schema step stops the whole conversion with an
        ' exception to the caller. It runs before any SELECT * so that columns added to the Jet
        ' file exist when rows are read.
        AccessDatabaseModifications("provider=Microsoft.Jet.OLEDB.4.0;data source = " & psFileName)


        loAccessRaDmeView.SelectCommand = New OleDb.OleDbCommand()
        loAccessRaDmeView.SelectCommand.Connection = New OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;data source = " & psFileName)

        'get the names of all the tables we had in our Access DB
        With loRaDmeView.SelectCommand
            .CommandType = CommandType.Text
            ' The table list comes from the SQL target's user tables, not from the Jet file. Jet
            ' tables with no SQL counterpart are never read; a SQL table missing from the Jet file
            ' makes the Fill below throw, and the per-table Catch skips it.
            .CommandText = "SELECT NAME FROM SYSOBJECTS WHERE TYPE = 'U'"
            .Parameters.Clear()
        End With

        loTbls = New DataTable

        'load the table names into a datatable
        loRaDmeView.Fill(loTbls)
        Dim loAccesstbls As DataTable

        ' Opened explicitly because ExecuteNonQuery needs an open connection. The same connection
        ' stays open for every table until after the loop.
        loRaDmeView.SelectCommand.Connection.Open()
        liTableIndex = 0

        For i = 0 To loTbls.Rows.Count - 1
            'set our commandtypes to use text
            loAccessRaDmeView.SelectCommand.CommandType = CommandType.Text
            loRaDmeView.SelectCommand.CommandType = CommandType.Text

            'reset the command text to be correct per table
            loAccessRaDmeView.SelectCommand.CommandText = "SELECT * FROM " & loTbls.Rows(i).Item("Name")

            ' The SQL side is filled too, so a table that cannot be read on the target also fails
            ' here, before any insert is attempted.
            loRaDmeView.SelectCommand.CommandText = "SELECT * FROM " & loTbls.Rows(i).Item("Name")

            'attempt this.
            Try

                'fill the two dataadapters/datasets as desired
                loAccessRaDmeView.Fill(loData, loTbls.Rows(i).Item("Name"))
                loRaDmeView.Fill(loSQLData, loTbls.Rows(i).Item("Name"))

                ' Tables whose key values are copied verbatim. IDENTITY_INSERT must be ON for
                ' explicit values to be accepted. SQL Server allows it for only one table per
                ' session at a time, which is why it is switched OFF again after the rows are
                ' written.
                If (loTbls.Rows(i).Item("Name") = "BatchList") _
                Or (loTbls.Rows(i).Item("Name") = "DefaultDynVars") _
                Or (loTbls.Rows(i).Item("Name") = "DynVars") _
                Or (loTbls.Rows(i).Item("Name") = "JobDefaults") _
                Or (loTbls.Rows(i).Item("Name") = "LabelCaptions") _
                Or (loTbls.Rows(i).Item("Name") = "MaterialCrossReference") _
                Or (loTbls.Rows(i).Item("Name") = "Materials") _
                Or (loTbls.Rows(i).Item("Name") = "MergeList") _
                Or (loTbls.Rows(i).Item("Name") = "ReservedWords") _
                Or (loTbls.Rows(i).Item("Name") = "Scrap") _
                Or (loTbls.Rows(i).Item("Name") = "SystemDefaults") _
                Or (loTbls.Rows(i).Item("Name") = "SysVarChangedEntries") _
                Or (loTbls.Rows(i).Item("Name") = "TagVars") _
                Or (loTbls.Rows(i).Item("Name") = "UserButtons") _
                Or (loTbls.Rows(i).Item("Name") = "WizFormat") Then
                    loRaDmeView.SelectCommand.CommandText = "SET IDENTITY_INSERT dbo." & loTbls.Rows(i).Item("Name") & " ON"
                    loRaDmeView.SelectCommand.ExecuteNonQuery()
                End If

                ' Fill with a table name appends a DataTable named after that table. The index
                ' selects the one just appended, provided every earlier table also reached the
                ' increment at the end of the Try.
                loAccesstbls = loData.Tables(liTableIndex)

                'for each row in the table
                For j = 0 To loAccesstbls.Rows.Count - 1
                    ' The column list comes from the Jet table. Every Jet column needs a SQL
                    ' column of the same name; SQL columns absent from the Jet file take their
                    ' defaults.
                    lsSQLInsert = "INSERT INTO " & loTbls.Rows(i).Item("Name") & " ("
                    lsSQLValues = "SELECT "
                    loRaDmeView.SelectCommand.Parameters.Clear()

                    'loop through to get all the values for each of the fields.
                    For m = 0 To loAccesstbls.Columns.Count - 1

                        ' Parameters are named by position, @p0 to @pN-1. With columns ID and Name
                        ' the command becomes "INSERT INTO T ([ID], [Name]) " plus "SELECT @p0,
                        ' @p1 ".
                        Dim lsParamName As String = "@p" & m

                        ' The last column closes the parenthesis and gets no trailing comma; every
                        ' other column is followed by ", ".
                        If (m = loAccesstbls.Columns.Count - 1) Then
                            lsSQLInsert += QuoteIdentifier(loAccesstbls.Columns(m).ColumnName) & ") "
                            lsSQLValues += lsParamName & " "

                        Else
                            'don't mess with it.
                            lsSQLInsert += QuoteIdentifier(loAccesstbls.Columns(m).ColumnName) & ", "
                            lsSQLValues += lsParamName & ", "

                        End If

                        ' Picks the conversion from the .NET type name of the Jet column. Each
                        ' branch catches its own errors and substitutes a default, so one bad
                        ' value never drops the row.
                        Select Case loAccesstbls.Columns(m).DataType.Name

                            Case "String"
                                Try
                                    ' Single and double quotes are removed from text: O'Brien is
                                    ' stored as OBrien. DBNull.ToString returns an empty string,
                                    ' so null text arrives as "" rather than NULL.
                                    loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, loAccesstbls.Rows(j)(m).ToString().Replace("'", "").Replace("""", ""))
                                Catch ex As Exception
                                    loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, "")

                                End Try

                            Case "DateTime"

                                Try
                                    'convert to date format
                                    If IsDBNull(loAccesstbls.Rows(j)(m)) Then
                                        ' Null dates become 1900-01-01, and so do dates that fail
                                        ' conversion in the Catch below. The target column never
                                        ' receives NULL from here.
                                        loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, New DateTime(1900, 1, 1))
                                    Else
                                        loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, CDate(loAccesstbls.Rows(j)(m)))
                                    End If

                                Catch ex As Exception
                                    loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, New DateTime(1900, 1, 1))

                                End Try


                            Case "Boolean"
                                Try
                                    'convert to bit value
                                    loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, CBool(loAccesstbls.Rows(j)(m)))

                                Catch ex As Exception

                                    loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, False)

                                End Try

                            Case Else

                                Try
                                    ' Any other type, such as numbers, is passed through
                                    ' unchanged. Nulls, and values AddWithValue rejects, become 0.
                                    If IsDBNull(loAccesstbls.Rows(j)(m)) = True Then
                                        loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, 0)
                                    Else
                                        loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, loAccesstbls.Rows(j)(m))
                                    End If

                                Catch ex As Exception
                                    loRaDmeView.SelectCommand.Parameters.AddWithValue(lsParamName, 0)

                                End Try

                        End Select
                    Next


                    loRaDmeView.SelectCommand.CommandType = CommandType.Text
                    ' Joined by CRLF into one statement, INSERT ... (columns) followed by SELECT
                    ' @p0, ..., which inserts exactly one row.
                    loRaDmeView.SelectCommand.CommandText = lsSQLInsert & vbCrLf & lsSQLValues

                    ' A failed row does not stop the table. It shows the full exception, writes a
                    ' dump file, and the loop moves on to the next row.
                    Try


                        'execute the query, add the results to the appropriate dataset
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    Catch ex As Exception

                        Windows.Forms.MessageBox.Show("ERROR: " & ex.ToString())

                        ' Named after the row index only. A failing row with the same index in a
                        ' later table replaces the earlier dump, because this StreamWriter
                        ' constructor overwrites an existing file.
                        Dim file As New System.IO.StreamWriter(objCommonSettings.RCIMWork & "\Automation\sqlError_" & j & ".txt")

                        file.WriteLine("PRIOR:")
                        file.WriteLine(loRaDmeView.SelectCommand.CommandText)
                        file.WriteLine(vbCrLf)
                        file.WriteLine(vbCrLf)
                        file.WriteLine("AFTER:")
                        ' The same command text is written twice, under PRIOR and AFTER headings,
                        ' the second time with the AM and PM markers replaced. Only the file
                        ' changes; the command itself is not rerun.
                        file.WriteLine(loRaDmeView.SelectCommand.CommandText.Replace("AM", "上午").Replace("PM", "下午"))

                        file.Close()

                    End Try

                    ' Tracks the largest key value copied for tables whose identity is reseeded
                    ' below. The comparison uses late binding on the column's Object value.
                    Select Case loTbls.Rows(i).Item("Name")
                        Case "BatchList"
                            If loAccesstbls.Rows(j)("BatchId") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("BatchId")

                        Case "DefaultDynVars"

                            If loAccesstbls.Rows(j)("ID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("ID")

                        Case "DynVars"

                            If loAccesstbls.Rows(j)("SortID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("SortID")

                        Case "LabelCaptions"

                            If loAccesstbls.Rows(j)("id") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("id")

                        Case "MaterialCrossReference"

                            If loAccesstbls.Rows(j)("CrossRefID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("CrossRefID")

                        Case "MaterialID"

                            If loAccesstbls.Rows(j)("MaterialID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("MaterialID")

                        Case "MergeList"
                            If loAccesstbls.Rows(j)("ListID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("ListID")

                        Case "ReservedWords"

                            If loAccesstbls.Rows(j)("ID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("ID")

                        Case "Scrap"

                            If loAccesstbls.Rows(j)("ScrapID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("ScrapID")

                        Case "SystemDefaults"

                            If loAccesstbls.Rows(j)("SysPrefID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("SysPrefID")

                        Case "SysVarChangedEntries"

                            If loAccesstbls.Rows(j)("id") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("id")

                        Case "TagVars"

                            If loAccesstbls.Rows(j)("SortID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("SortID")

                        Case "UserButtons"

                            If loAccesstbls.Rows(j)("ButtonsID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("ButtonsID")

                        Case "WizFormat"

                            If loAccesstbls.Rows(j)("FormatID") > llMaxBatchID Then llMaxBatchID = loAccesstbls.Rows(j)("FormatID")

                    End Select

                Next


                ' Must run before the next table's SET IDENTITY_INSERT ON, because only one table
                ' per session may have it enabled.
                If (loTbls.Rows(i).Item("Name") = "BatchList") _
                Or (loTbls.Rows(i).Item("Name") = "DefaultDynVars") _
                Or (loTbls.Rows(i).Item("Name") = "DynVars") _
                Or (loTbls.Rows(i).Item("Name") = "JobDefaults") _
                Or (loTbls.Rows(i).Item("Name") = "LabelCaptions") _
                Or (loTbls.Rows(i).Item("Name") = "MaterialCrossReference") _
                Or (loTbls.Rows(i).Item("Name") = "Materials") _
                Or (loTbls.Rows(i).Item("Name") = "MergeList") _
                Or (loTbls.Rows(i).Item("Name") = "ReservedWords") _
                Or (loTbls.Rows(i).Item("Name") = "Scrap") _
                Or (loTbls.Rows(i).Item("Name") = "SystemDefaults") _
                Or (loTbls.Rows(i).Item("Name") = "SysVarChangedEntries") _
                Or (loTbls.Rows(i).Item("Name") = "TagVars") _
                Or (loTbls.Rows(i).Item("Name") = "UserButtons") _
                Or (loTbls.Rows(i).Item("Name") = "WizFormat") Then
                    loRaDmeView.SelectCommand.CommandText = "SET IDENTITY_INSERT dbo." & loTbls.Rows(i).Item("Name") & " OFF"
                    loRaDmeView.SelectCommand.ExecuteNonQuery()
                End If

                ' Reseeds only when a key above 0 was seen, so an empty table keeps its seed. With
                ' a maximum BatchId of 57 the command is RESEED 58. On a table that already holds
                ' rows, SQL Server then hands out 58 plus the increment, so the next generated key
                ' is 59.
                If (llMaxBatchID > 0) Then
                    'swap based on identity column
                    If loTbls.Rows(i).Item("Name") = "BatchList" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "DefaultDynVars" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "DynVars" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "JobDefaults" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, 2" & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "LabelCaptions" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()
                    End If

                    If loTbls.Rows(i).Item("Name") = "MaterialCrossReference" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "MaterialID" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "MergeList" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "ReservedWords" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If
                    If loTbls.Rows(i).Item("Name") = "Scrap" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If
                    If loTbls.Rows(i).Item("Name") = "SystemDefaults" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If
                    If loTbls.Rows(i).Item("Name") = "SysVarChangedEntries" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If
                    If loTbls.Rows(i).Item("Name") = "TagVars" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If
                    If loTbls.Rows(i).Item("Name") = "UserButtons" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                    If loTbls.Rows(i).Item("Name") = "WizFormat" Then
                        loRaDmeView.SelectCommand.CommandText = "DBCC CHECKIDENT ('" & loTbls.Rows(i).Item("Name") & "', RESEED, " & llMaxBatchID + 1 & ")"
                        loRaDmeView.SelectCommand.ExecuteNonQuery()

                    End If

                End If

                ' Reached only when every step for this table succeeded; it points liTableIndex at
                ' the slot the next Fill will append to.
                liTableIndex += 1
            Catch ex As Exception
                ' A table-level error is reported as information and the loop continues with the
                ' next table, so one damaged table does not abort the others.
                MessageBox.Show("Error while converting the database.  The conversion will continue." & vbCrLf & vbCrLf & "The error is:" & vbCrLf & ex.ToString(), "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try


            'reset for the next run
            llMaxBatchID = 0
        Next

        ' Closed only after every table. An exception raised before the loop, from the table list
        ' or the Open, leaves the method without reaching this line.
        loRaDmeView.SelectCommand.Connection.Close()
        Return val
    End Function

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket inside it: Col]X becomes [Col]]X],
    ''' and Sheet Number becomes [Sheet Number]. Names with spaces or reserved words are then valid
    ''' in the column list.
    ''' </summary>
    Private Function QuoteIdentifier(ByVal psName As String) As String

        Return "[" & psName.Replace("]", "]]") & "]"

    End Function

    ''' <summary>
    ''' Applies a fixed sequence of schema upgrades to the Jet file over one connection. The steps
    ''' run in the listed order. An exception from any step skips the remaining steps and
    ''' CloseConnection, and propagates to ConvertAccessToSQL.
    ''' </summary>
    Private Sub AccessDatabaseModifications(ByVal Conn As String)

        Dim loDatabaseMods = New clsDatabaseMods(Conn)

        loDatabaseMods.OpenConnection()

        loDatabaseMods.AddExcLayer_Table()
        loDatabaseMods.AddIncLayer_Table()
        loDatabaseMods.AddMatCrossRefTable()
        loDatabaseMods.FixWizFormatTable()
        loDatabaseMods.FixDefaultDWGDir()
        loDatabaseMods.FixDefaultDXFDir()
        loDatabaseMods.FixDefaultSCNDir()
        loDatabaseMods.FixTaggedVarLength()
        loDatabaseMods.AddTemplateFieldJob()
        loDatabaseMods.AddJobDefaults_Template()
        loDatabaseMods.FixPartNameLength()
        loDatabaseMods.AddJobRecord_SaveGeometry()
        loDatabaseMods.AddJobDefaults_SaveGeometry()
        loDatabaseMods.AddJobRecord_RepeatedLayout()
        loDatabaseMods.AddJobDefaults_RepeatedLayout()
        loDatabaseMods.AddJobDefaults_QtyPrintLabel()
        loDatabaseMods.AddJobRecord_QtyPrintLabel()
        loDatabaseMods.AddJobRecord_PrintSingleBarCode()
        loDatabaseMods.AddJobDefaults_PrintSingleBarCode()
        loDatabaseMods.AddJobRecord_UseAnestDefaults()
        loDatabaseMods.AddJobDefaults_UseAnestDefaults()
        loDatabaseMods.AddJobRecord_SecondShiftName()
        loDatabaseMods.AddJobDefaults_SecondShiftName()
        loDatabaseMods.AddJobRecord_NestSupport()
        loDatabaseMods.AddJobDefaults_NestSupport()
        loDatabaseMods.AddSystemDefaults_ShapeDone()
        loDatabaseMods.AddJobRecord_ShapeDone()
        loDatabaseMods.AddShapeDoneFieldDefault()
        loDatabaseMods.AddPartRecord_ShapeDone()
        loDatabaseMods.AddJobRecord_SheetOrgin()
        loDatabaseMods.AddJobDefaults_SheetOrgin()
        loDatabaseMods.AddPartShapeDoneFieldDefault()
        loDatabaseMods.AddPartShapeDoneFieldJob()
        loDatabaseMods.AddAutoNestPartsLocSystemDefaults()
        loDatabaseMods.AddLayerPrefixSystemDefaults()
        loDatabaseMods.AddSheetNumberPersistFieldDefault()
        loDatabaseMods.AddSheetNumberPersistFieldJob()
        loDatabaseMods.AddAdditionalLabelFieldPartRecord()
        loDatabaseMods.AddPrintJobReportsFieldJob()
        loDatabaseMods.AddPrintJobReportsFieldDefault()
        loDatabaseMods.AddEnableTiaraSSFieldSystemDefault()
        loDatabaseMods.AddStartPointLongFieldDefault()
        loDatabaseMods.AddStartPointLongFieldJob()
        loDatabaseMods.AddMaterialHandlingCodeFieldMaterials()
        loDatabaseMods.AddEnableMaterialHandlingFieldSystemDefault()
        loDatabaseMods.AddEnableGCodeScanningFieldSystemDefault()
        loDatabaseMods.AddBridgeFieldDefault()
        loDatabaseMods.AddBridgeFieldJob()
        loDatabaseMods.AddBridgeWidthDefault()
        loDatabaseMods.AddBridgeWidthJob()
        loDatabaseMods.AddMinCornerOffsetDefault()
        loDatabaseMods.AddMinCornerOffsetJob()
        loDatabaseMods.AddMinAngleDefault()
        loDatabaseMods.AddMinAngleJob()
        loDatabaseMods.AddMinBridgePerPartDefault()
        loDatabaseMods.AddMinBridgePerPartJob()
        loDatabaseMods.AddReportPrinterDefault()
        loDatabaseMods.AddAutoPrintLimitCheckReportDefault()
        loDatabaseMods.AddCodeAsSinglePartFieldDefault()
        loDatabaseMods.AddNestPartFieldDefault()
        loDatabaseMods.AddCodeAsSinglePartFieldJob()
        loDatabaseMods.AddNestPartFieldJob()
        loDatabaseMods.AddCommonLineFieldDefault()
        loDatabaseMods.AddCommonLineFieldJob()
        loDatabaseMods.AddNestAndCodeSinglePartFieldDefault()
        loDatabaseMods.AddNestAndCodeSinglePartFieldJob()
        loDatabaseMods.AddIncludeDynVarsFieldSystemDefault()
        loDatabaseMods.AddMatDescCodeSystemDefaults()
        loDatabaseMods.AddMaterialIdPartRecord()
        loDatabaseMods.AddMatDescMatCrossRef()
        loDatabaseMods.AddDeletedField_Materials()
        loDatabaseMods.AddLimitCheckerResultsTable()
        loDatabaseMods.AddUserButtonsTable()
        loDatabaseMods.IncreaseDefaultPrinterText()
        loDatabaseMods.AddWindowPreferencesSystemDefault()
        loDatabaseMods.DropAutoCADPathSystemDefault()
        loDatabaseMods.AddSysVarChangedEntriesTable()
        loDatabaseMods.AddPAGMaterialsSystemDefault()
        loDatabaseMods.AddPriorityOutsideLayers()
        loDatabaseMods.AddEnablePartPreviewFieldSystemDefault()
        loDatabaseMods.AddRenameLayersJobDefaults()
        loDatabaseMods.AddSmallAreaJobDefaults()
        loDatabaseMods.AddRenameLayersJobRecord()
        loDatabaseMods.AddSmallAreaJobRecord()
        loDatabaseMods.RenameEdgeAllowance()
        loDatabaseMods.AddEdgeAllowancesMaterial()
        loDatabaseMods.RenameDisableScrapMaterials()
        loDatabaseMods.AddUseScrapMaterials()
        loDatabaseMods.AddInventoryScrapMaterials()
        loDatabaseMods.AddScrapCutDistFromPartMaterials()
        loDatabaseMods.AddZ0IsTopMaterials()
        loDatabaseMods.AddContinuousJobIdSystemDefault()
        loDatabaseMods.AddNestPartRotationPart()
        loDatabaseMods.AddFillerQtyPart()
        loDatabaseMods.AddSubfolderCodeSingleDWGsSystemDefault()
        loDatabaseMods.AddSubfolderLabelsSystemDefault()
        loDatabaseMods.AddSubfolderNestedDWGsSystemDefault()
        loDatabaseMods.AddSubfolderReportsSystemDefault()
        loDatabaseMods.AddSequenceSortJobDefaults()
        loDatabaseMods.AddSequenceSortJobRecord()
        loDatabaseMods.AddCreateSummaryReportJobDefaults()
        loDatabaseMods.AddCreateSummaryReportJobRecord()
        loDatabaseMods.AddDefaultFillerQtyJobDefaults()
        loDatabaseMods.AddDefaultFillerQtyJobRecord()
        loDatabaseMods.AddDefaultImpWizardSystemDefault()
        loDatabaseMods.AddIsIrregularPartJobDefaults()
        loDatabaseMods.AddIsIrregularPartJobRecord()
        loDatabaseMods.AddHasBacksidePartJobDefaults()
        loDatabaseMods.AddHasBacksidePartJobRecord()
        loDatabaseMods.AddLabels5_8JobDefaults()
        loDatabaseMods.AddLabels5_8JobRecord()
        loDatabaseMods.AddLabels5_8LabelCaptions()
        loDatabaseMods.AddAssemblyUseMasterSettingsJobDefaults()
        loDatabaseMods.AddAssemblyUseMasterSettingsJobRecord()
        loDatabaseMods.AddNestHorzDisplayJobDefaults()
        loDatabaseMods.AddNestHorzDisplayJobRecord()
        loDatabaseMods.AddNestVertDisplayJobDefaults()
        loDatabaseMods.AddNestVertDisplayJobRecord()
        loDatabaseMods.AddNestLayoutsPerRowJobDefaults()
        loDatabaseMods.AddNestLayoutsPerRowJobRecord()
        loDatabaseMods.AddNestSummaryLocationJobDefaults()
        loDatabaseMods.AddNestSummaryLocationJobRecord()
        loDatabaseMods.AddNestSummaryLengthJobDefaults()
        loDatabaseMods.AddNestSummaryLengthJobRecord()
        loDatabaseMods.AddShowPartPropertiesSystemDefault()

        ' Reached only when every upgrade step above has returned normally.
        loDatabaseMods.CloseConnection()

    End Sub

    ''' <summary>
    ''' Restores a .bak file as a new database named rst_ plus DatabaseName on the default instance.
    ''' It renames the logical file names to match, then records the result in DBData as the only
    ''' default and saves DBData to disk. It returns True unless any step throws. In that case the
    ''' message is shown and whatever already ran, such as the restore itself, stays in place.
    ''' </summary>
    Public Function Restore(ByVal BackupPath As String, ByVal DatabaseName As String) As Boolean

        Dim CIMDB As Server
        Dim DataFolder As String
        Dim bdeBackupData As BackupDeviceItem
        Dim setupCmd As SqlClient.SqlCommand
        Dim DefaultDBExists As Boolean

        Try
            Restore = True

            CIMDB = New Server(DEFAULTSERVERNAME)

            ' The SQL data location comes from a per-user registry value, with "\Data\" appended.
            ' If the value is missing, GetValue returns "" and the folder becomes the relative
            ' "\Data\".
            DataFolder = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "SQLDATALOCATION", "") & "\Data\"

            Dim res As New Restore()
            ' For DatabaseName Shop1, the database is rst_Shop1, with files rst_Shop1.mdf and
            ' rst_Shop1.ldf in the data folder.
            res.Database = "rst_" & DatabaseName
            ' ReplaceDatabase lets the restore overwrite an existing database of the same rst_
            ' name instead of failing.
            res.ReplaceDatabase = True

            bdeBackupData = New BackupDeviceItem(BackupPath, DeviceType.File)

            res.Devices.Add(bdeBackupData)

            'THE FOLDER NAME WHERE THE BACKUP WAS COMPLETED SHOULD BE ON THE LINE BELOW AT THIS TIME.  DATAFOLDER WILL HOLD
            'THE DATAFOLDER FROM THE REGISTRY, THEN WE CONCATENATE THE REST OF THIS PRIOR TO THE RESTORE.

            res.RelocateFiles.Add(New RelocateFile(Path.GetFileNameWithoutExtension(BackupPath) & "_data", DataFolder & "\rst_" & DatabaseName & ".mdf"))
            ' Assumes the logical file names in the backup are the backup file's stem plus _data
            ' and _log: C:\b\Shop1.bak must contain Shop1_data and Shop1_log. Any other names make
            ' SqlRestore throw into the Catch.
            res.RelocateFiles.Add(New RelocateFile(Path.GetFileNameWithoutExtension(BackupPath) & "_log", DataFolder & "\rst_" & DatabaseName & ".ldf"))

            'If the database was backed up with a different name, there may be an issue.
            '  This should execute the rename within the file.  

            'EXECUTE THE RESTORE
            res.SqlRestore(CIMDB)

            setupCmd = New SqlClient.SqlCommand

            setupCmd.CommandType = CommandType.Text
            ' After the restore the logical names are still the backup's, so they are renamed to
            ' rst_<DatabaseName>_data and _log. RenameDatabase relies on this <name>_data and
            ' <name>_log pattern. Closing brackets are doubled inside the bracketed name, and
            ' quotes are doubled inside the string literals.
            setupCmd.CommandText = "USE master " &
                      "  " &
                      "ALTER DATABASE [rst_" & DatabaseName.Replace("]", "]]") & "] MODIFY FILE (NAME = '" & Path.GetFileNameWithoutExtension(BackupPath).Replace("'", "''") & "_data', NEWNAME = 'rst_" & DatabaseName.Replace("'", "''") & "_data')   " &
                      "ALTER DATABASE [rst_" & DatabaseName.Replace("]", "]]") & "] MODIFY FILE (NAME = '" & Path.GetFileNameWithoutExtension(BackupPath).Replace("'", "''") & "_log', NEWNAME = 'rst_" & DatabaseName.Replace("'", "''") & "_log')  "

            ' A separate SQL-authenticated connection runs the rename; USE master switches to the
            ' master database before the ALTER statements.
            setupCmd.Connection = New SqlClient.SqlConnection("data source=.\RCIMSQLDATA2012; user=sa; password=<sa_password>")
            setupCmd.Connection.Open()
            setupCmd.ExecuteNonQuery()
            setupCmd.Connection.Close()

            Dim ServerName As String = ""
            Dim OldDatabaseName As String = ""
            Dim uid As String = ""
            Dim pwd As String = ""
            Dim connstring As String = ""

            'To be complete, we have the following options now:
            'db already exists and the tagged default is not it.
            'db does not exist and the tagged default is not it


            'By this point we can assume that we have the original database on the server.
            'We need to ascertain exactly there is a default DB in the DBData schema object
            'If so, we can simply add our new object before tagging ANOTHER db as being the default one.
            'If not, we need to set everything correctly, and tag this one as being the default.
            For i As Int32 = 0 To DBData.Rows.Count - 1

                'set up the defaults 
                If DBData.Rows(i)("IsDefaultDatabase") Then
                    ' Remembers the current default's server, credentials and connection string,
                    ' with the catalog prefixed by rst_. For "initial catalog=Shop1" this gives
                    ' OldDatabaseName rst_Shop1. These values are used only by the fallback below,
                    ' when no settings row matches the backup.
                    ServerName = DBData.Rows(i)("server")
                    OldDatabaseName = "rst_" & DBData.Rows(i)("database")
                    uid = DBData.Rows(i)("uid")
                    pwd = DBData.Rows(i)("pwd")
                    connstring = DBData.Rows(i)("connectionString").ToString.Replace("initial catalog=", "initial catalog=rst_")
                End If
                'prior to modifying anything, set flag to false
                DBData.Rows(i)("IsDefaultDatabase") = "False"

                ' A row matches when its Database equals the backup file's stem and its Server is
                ' the default instance. A copy of it is added with the new rst_ name and flagged
                ' default. VB evaluates the For bound once, so rows appended here are not
                ' revisited and keep their True flag.
                If (DBData.Rows(i)("Database") = Path.GetFileNameWithoutExtension(BackupPath) And DBData.Rows(i)("Server") = DEFAULTSERVERNAME) Then

                    Dim row As DataRow
                    row = DBData.NewRow

                    row("Server") = DBData.Rows(i)("server")
                    row("Database") = "rst_" & DatabaseName
                    row("uid") = DBData.Rows(i)("uid")
                    row("pwd") = DBData.Rows(i)("pwd")
                    ' String.Replace is case-sensitive and exact, so the catalog changes only if
                    ' the stored string holds "initial catalog=" followed by the old name as
                    ' written.
                    row("ConnectionString") = DBData.Rows(i)("connectionString").ToString.Replace("initial catalog=" & DBData.Rows(i)("database"), "initial catalog=rst_" & DatabaseName)
                    row("IsDefaultDatabase") = "True"
                    row("DateCreated") = DateAndTime.Now
                    row("RestoredFrom") = BackupPath

                    DBData.Rows.Add(row)
                    DefaultDBExists = True

                End If

            Next

            ' No matching row, so the new row is built from the remembered default. If no row was
            ' flagged default, server, credentials and connection string are all empty strings.
            If DefaultDBExists = False Then

                Dim row As DataRow
                row = DBData.NewRow

                row("Server") = ServerName
                row("Database") = "rst_" & DatabaseName

                row("uid") = uid
                row("pwd") = pwd
                row("ConnectionString") = connstring.Replace("initial catalog=" & OldDatabaseName, "initial catalog=" & row("Database"))
                row("IsDefaultDatabase") = "True"
                row("DateCreated") = DateAndTime.Now
                row("RestoredFrom") = BackupPath

                DBData.Rows.Add(row)

            End If

            'Finally, let's write out the new xml file 
            DBData.AcceptChanges()
            ' AcceptChanges comes first, then both files are rewritten in full from DBData,
            ' replacing the earlier settings.
            DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
            DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

        Catch ex As Exception
            ' Reports only the message, not the stack, and returns False.
            MsgBox(ex.Message)
            Restore = False
        End Try

    End Function

    ''' <summary>
    ''' Writes a full backup of one database on the named server to &lt;backup
    ''' location&gt;\&lt;Fldr&gt;\&lt;Database&gt;.bak, creating the folder when needed. Any
    ''' exception returns False without a message.
    ''' </summary>
    Public Function Backup(ByVal Database As String, ByVal Fldr As String, ByVal psServerName As String) As Boolean

        Try
            ' An empty backup location is replaced by the default Backups folder, and the new
            ' value is kept in objCommonSettings for later calls.
            If objCommonSettings.DatabaseBackupLocation = "" Then objCommonSettings.DatabaseBackupLocation = objCommonSettings.RCIMROOT & "\Automation\Database\Backups"

            Backup = True

            Dim CIMDB As New Server(psServerName)

            If My.Computer.FileSystem.DirectoryExists(objCommonSettings.DatabaseBackupLocation & "\" & Fldr) = False Then

                My.Computer.FileSystem.CreateDirectory(objCommonSettings.DatabaseBackupLocation & "\" & Fldr)

            End If

            Dim bkDatabase As New Backup()
            bkDatabase.Devices.AddDevice(objCommonSettings.DatabaseBackupLocation & "\" & Fldr & "\" & Database & ".bak", DeviceType.File)

            bkDatabase.Database = Database
            bkDatabase.Action = BackupActionType.Database
            ' Initialize True overwrites existing backup sets in the target file rather than
            ' appending another set.
            bkDatabase.Initialize = True
            ' PercentComplete fires at every 10 percent; the handler only writes to the console.
            bkDatabase.PercentCompleteNotification = 10

            AddHandler bkDatabase.PercentComplete, AddressOf ProgressEventHandler

            bkDatabase.SqlBackup(CIMDB)

        Catch
            Backup = False
            Exit Function
        End Try

    End Function


    'BackupAll
    'Description - This function will take all servers and databases found in dbSettings.xml
    'and back them up to a time-specific folder within the RCIM_WORK\Automation\Database\Backups
    'folder.
    Public Function BackupAll() As Boolean

        ' Each iteration assigns the result of Backup, so the return value reflects only the last
        ' database backed up, or True when the settings file has no rows.
        BackupAll = True

        Dim leDBSettings As New DataTable
        Dim lsServer As String

        leDBSettings.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        leDBSettings.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")

        ' The folder name is the current local date and time with colons, slashes and spaces
        ' removed, so its shape follows the current culture's date format. Separators such as dots
        ' or dashes are kept. Every database in one run lands in the same folder.
        Dim folder As String = DateAndTime.Now.ToString.Replace(":", "").Replace("/", "").Replace(" ", "")


        For i As Int32 = 0 To leDBSettings.Rows.Count - 1

            ' Rows come from the settings file on disk, not from DBData, so changes in DBData that
            ' were never saved are not backed up.
            lsServer = leDBSettings.Rows(i).Item("Server")

            BackupAll = Backup(leDBSettings.Rows(i).Item("Database"), folder, lsServer)

        Next

        leDBSettings.Dispose()

    End Function


    ''' <summary>
    ''' Writes each PercentComplete notification to the console, with no user interface feedback.
    ''' </summary>
    Private Sub ProgressEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)

        Console.WriteLine(e.Percent.ToString + "% backed up")

    End Sub

    ''' <summary>
    ''' Drops a database on the default instance through SMO with SQL authentication, then marks its
    ''' row in DBData as deleted. The settings file is not written here. A missing database makes
    ''' Databases(Database) return Nothing, so the Drop throws and the method returns False with the
    ''' in-use message.
    ''' </summary>
    Public Function Delete(ByVal Database As String) As Boolean

        Dim dropDB As Server

        Try
            Delete = True

            dropDB = New Server(DEFAULTSERVERNAME)
            dropDB.ConnectionContext.LoginSecure = False
            dropDB.ConnectionContext.Login = "sa"
            dropDB.ConnectionContext.Password = "<sa_password>"

            dropDB.Databases(Database).Drop()

        Catch ex As Exception
            MessageBox.Show("Unable to delete the database at this time." & vbCrLf & vbCrLf & "This usually occurs when the database was used during this session of Automation.  Please close Automation and attempt to delete the database again.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Delete = False
            Exit Function

        End Try

        Try

            'remove from the datatable
            For i As Integer = 0 To DBData.Rows.Count - 1
                ' Rows already marked Deleted are skipped, because reading a column of a deleted
                ' row throws. Only the first matching row is removed. Exit For also stops the loop
                ' before it indexes past a collection that shrank when an Added row was removed.
                If DBData.Rows(i).RowState <> DataRowState.Deleted AndAlso DBData.Rows(i).Item("Database") = Database Then

                    'delete the row accordingly 
                    DBData.Rows(i).Delete()

                    Exit For
                End If
            Next

        Catch ex As Exception
            Delete = False
        End Try

    End Function

    ''' <summary>
    ''' Returns the catalog name stored in the registry connection string whose value name equals
    ''' CurrentlyActiveDatabase, or "" when none matches. OpenSubKey returns Nothing when the key is
    ''' absent, and GetValueNames then throws.
    ''' </summary>
    Public Function ReturnDefaultDatabase() As String
        Dim regKey As Microsoft.Win32.RegistryKey

        regKey = CurrentUser.OpenSubKey("Software\BRAVINOR.COM\APPLICATIONS\DBManager\ConnectionStrings")
        ReturnDefaultDatabase = ""
        For Each strValue As String In regKey.GetValueNames()
            If strValue = objCommonSettings.CurrentlyActiveDatabase Then
                'If a connection string spelled like the Database Name was found get the real dB name from the registry
                ReturnDefaultDatabase = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings", strValue, "")
                ' Takes the second ';'-separated part of the string. For "data source=.;initial
                ' catalog=Shop1;user id=x" that part is "initial catalog=Shop1".
                ReturnDefaultDatabase = ReturnDefaultDatabase.Split(";")(1)
                ' Keeps the text after the first '=': "initial catalog=Shop1" gives Shop1.
                ReturnDefaultDatabase = ReturnDefaultDatabase.Substring((ReturnDefaultDatabase.IndexOf("=") + 1), (ReturnDefaultDatabase.Length - ReturnDefaultDatabase.IndexOf("=") - 1))
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Reads the settings file afresh and returns the Server of the last row flagged
    ''' IsDefaultDatabase, or "" when none is flagged. The flags are stored as "True" or "False"
    ''' text and converted to Boolean through late binding.
    ''' </summary>
    Public Function ReturnDefaultServer() As String

        Dim leTable As New DataTable
        Dim i As Integer

        leTable.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        leTable.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")

        ReturnDefaultServer = ""

        For i = 0 To leTable.Rows.Count - 1

            If leTable.Rows(i)("IsDefaultDatabase") Then

                ReturnDefaultServer = leTable.Rows(i)("Server")

            End If

        Next

        leTable.Dispose()

    End Function

    ''' <summary>
    ''' Like ReturnDefaultServer, but returns the ConnectionString column. When several rows are
    ''' flagged, the last one wins. ConvertAccessToSQL and CreateDatabase take their target
    ''' connection from here.
    ''' </summary>
    Public Function ReturnConnectionString() As String

        Dim leTable As New DataTable
        Dim i As Integer

        leTable.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        leTable.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")

        ReturnConnectionString = ""

        For i = 0 To leTable.Rows.Count - 1

            If leTable.Rows(i)("IsDefaultDatabase") Then

                ReturnConnectionString = leTable.Rows(i)("ConnectionString")

            End If

        Next

        leTable.Dispose()

    End Function

    ''' <summary>
    ''' Restores the bundled base backup onto the default instance as database files Automation.mdf
    ''' and Automation.ldf. It then appends a default row for the Automation database to the
    ''' settings file. Reading the settings happens outside the Try, so missing XML or XSD files
    ''' throw to the caller.
    ''' </summary>
    Public Sub SetConnectionString()

        Dim leTable As New DataTable

        leTable.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        leTable.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")

        Try

            Dim CIMDB As Server
            Dim DataFolder As String
            Dim bdeBackupData As BackupDeviceItem
            Dim logicalData As RelocateFile
            Dim logicalLog As RelocateFile

            CIMDB = New Server(DEFAULTSERVERNAME)

            DataFolder = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "SQLDATALOCATION", "") & "\Data\"

            Dim res As New Restore()
            ' Without the backup file the user is told its expected path, and nothing is restored
            ' or written.
            If Not My.Computer.FileSystem.FileExists(objCommonSettings.RCIMROOT & "\Automation\Database\Backups\BraviNor.bak") Then
                MessageBox.Show("The Automation database is missing.  Please confirm the following file and path exists:" & vbCrLf & vbCrLf & objCommonSettings.RCIMROOT & "\Automation\Database\Backups\BraviNor.bak", "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The database name is the backup file's stem, not a fixed string.
            res.Database = Path.GetFileNameWithoutExtension(objCommonSettings.RCIMROOT & "\Automation\Database\Backups\BraviNor.bak")
            res.ReplaceDatabase = True

            logicalData = New RelocateFile()
            logicalLog = New RelocateFile()

            bdeBackupData = New BackupDeviceItem(objCommonSettings.RCIMROOT & "\Automation\Database\Backups\BraviNor.bak", DeviceType.File)

            res.Devices.Add(bdeBackupData)

            ' The backup must contain the logical files Automation_data and Automation_log, or
            ' SqlRestore throws into the Catch.
            logicalData.LogicalFileName = "Automation_data"
            logicalLog.LogicalFileName = "Automation_log"
            ' DataFolder already ends in "\Data\", so this gives <location>\Data\Automation.mdf.
            logicalData.PhysicalFileName = DataFolder & "Automation" & ".mdf"
            logicalLog.PhysicalFileName = DataFolder & "Automation" & ".ldf"

            res.RelocateFiles.Add(logicalData)
            res.RelocateFiles.Add(logicalLog)

            res.SqlRestore(CIMDB)

            Dim rRow As DataRow
            ' Existing rows keep their flags. If another row is also flagged default,
            ' ReturnConnectionString and ReturnDefaultServer still select this row, because they
            ' keep the last flagged one.
            rRow = leTable.NewRow

            rRow("Server") = DEFAULTSERVERNAME
            rRow("Database") = "Automation"
            rRow("uid") = "sa"
            rRow("pwd") = "<sa_password>"
            rRow("ConnectionString") = FormatAConnectionString(DEFAULTSERVERNAME, "sa", "<sa_password>", "Automation")
            rRow("IsDefaultDatabase") = "True"

            leTable.Rows.Add(rRow)
            leTable.AcceptChanges()


            leTable.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
            leTable.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

            leTable.Dispose()
            leTable = Nothing

        Catch ex As Exception
            MessageBox.Show("ERROR: " & vbCrLf & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Detaches the database, renames its .mdf and .ldf files, attaches them under the new name,
    ''' then renames the logical files. The logical names must be &lt;CurrentDBName&gt;_data and
    ''' _log, the pattern Restore and CreateDatabase set up. Only the detach step is guarded. Errors
    ''' in the later steps propagate to the caller, leaving the database in whatever state those
    ''' steps reached.
    ''' </summary>
    Public Function RenameDatabase(ByVal CurrentDBName As String, ByVal NewDBName As String) As Boolean

        Dim Success As Boolean = False
        Dim setupCmd As SqlClient.SqlCommand
        Dim DataFolder As String

        setupCmd = New SqlClient.SqlCommand

        setupCmd.CommandType = CommandType.Text
        ' @dbname is both the procedure's parameter and the command parameter, so the name is
        ' passed as a value and not spliced into the SQL.
        setupCmd.CommandText = "EXEC sp_detach_db @dbname = @dbname"
        setupCmd.Parameters.AddWithValue("@dbname", CurrentDBName)

        ' The same command and connection object are reused for detach, attach and logical rename;
        ' the connection is opened and closed around each step.
        setupCmd.Connection = New SqlClient.SqlConnection("data source=.\RCIMSQLDATA2012; user=sa; password=<sa_password>")
        setupCmd.Connection.Open()

        Try
            setupCmd.ExecuteNonQuery()

        Catch ex As Exception
            ' A detach failure, for example while the database is in use, stops here before any
            ' file is touched.
            MessageBox.Show("Error while renaming the database." & vbCrLf & vbCrLf & ex.Message, "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RenameDatabase = False
            Exit Function

        Finally
            setupCmd.Connection.Close()

        End Try

        DataFolder = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "SQLDATALOCATION", "") & "\Data\"

        ' RenameFile takes a bare new file name, so the files stay in the data folder:
        ' Data\Shop1.mdf becomes Data\Shop2.mdf.
        My.Computer.FileSystem.RenameFile(DataFolder & CurrentDBName & ".mdf", NewDBName & ".mdf")
        My.Computer.FileSystem.RenameFile(DataFolder & CurrentDBName & ".ldf", NewDBName & ".ldf")

        setupCmd.CommandType = CommandType.Text
        setupCmd.Parameters.Clear()
        ' Attaches the renamed data and log files as NewDBName; Parameters.Clear above drops the
        ' detach parameter first.
        setupCmd.CommandText = "EXEC sp_attach_db @dbname = @dbname, @filename1 = @filename1, @filename2 = @filename2 "
        setupCmd.Parameters.AddWithValue("@dbname", NewDBName)
        setupCmd.Parameters.AddWithValue("@filename1", DataFolder & NewDBName & ".mdf")
        setupCmd.Parameters.AddWithValue("@filename2", DataFolder & NewDBName & ".ldf")

        setupCmd.Connection.Open()
        setupCmd.ExecuteNonQuery()
        setupCmd.Connection.Close()


        'There's no reason these 2 files, became 2 DBs don't exist. 
        setupCmd.CommandType = CommandType.Text
        setupCmd.Parameters.Clear()
        ' Renames Shop1_data to Shop2_data and Shop1_log to Shop2_log, keeping the <database>_data
        ' and _log naming that later renames depend on.
        setupCmd.CommandText = "USE master " &
                  "  " &
                  "ALTER DATABASE [" & NewDBName.Replace("]", "]]") & "] MODIFY FILE (NAME = '" & CurrentDBName.Replace("'", "''") & "_data', NEWNAME = '" & NewDBName.Replace("'", "''") & "_data')   " &
                  "ALTER DATABASE [" & NewDBName.Replace("]", "]]") & "] MODIFY FILE (NAME = '" & CurrentDBName.Replace("'", "''") & "_log', NEWNAME = '" & NewDBName.Replace("'", "''") & "_log')  "

        setupCmd.Connection.Open()
        setupCmd.ExecuteNonQuery()
        setupCmd.Connection.Close()

        Success = True

        RenameDatabase = Success

    End Function

    ''' <summary>
    ''' Creates a database by restoring a template backup onto the default instance: NewDB.bak when
    ''' Mode is 0, ConvertDB.bak when Mode is 1. It renames the logical files to
    ''' &lt;Database&gt;_data and _log, makes the new database the only default in DBData, and saves
    ''' the settings. Any other Mode restores nothing and returns True. Errors show the full
    ''' exception and return False, and steps already done stay in place.
    ''' </summary>
    Public Function CreateDatabase(ByVal Server As String, ByVal Database As String, ByVal UID As String, ByVal PWD As String, ByVal ConnectionString As String, ByVal Mode As Int16) As Boolean

        Try

            ' Spaces become underscores, so "My Shop" is created as My_Shop, with files
            ' My_Shop.mdf and My_Shop.ldf.
            Database = Database.Replace(" ", "_")
            CreateDatabase = True

            Dim CIMDB As New Server(DEFAULTSERVERNAME)
            ' SMO connects with SQL authentication instead of the Windows login.
            CIMDB.ConnectionContext.LoginSecure = False
            CIMDB.ConnectionContext.Login = "sa"
            CIMDB.ConnectionContext.Password = "<sa_password>"

            Dim DataFolder As String
            Dim bdeBackupData As BackupDeviceItem


            DataFolder = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "SQLDATALOCATION", "") & "\Data\"

            Dim res As New Restore()
            res.Database = Database
            res.ReplaceDatabase = True

            'If Mode = 0 then we need a brand new database.
            If Mode = 0 Then

                bdeBackupData = New BackupDeviceItem(objCommonSettings.RCIMROOT & "\Automation\Database\Backups\NewDB.bak", DeviceType.File)

                res.Devices.Add(bdeBackupData)

                ' The template's logical files must be NewDB_data and NewDB_log.
                res.RelocateFiles.Add(New RelocateFile("NewDB_data", DataFolder & "\" & Database & ".mdf"))
                res.RelocateFiles.Add(New RelocateFile("NewDB_log", DataFolder & "\" & Database & ".ldf"))

                'EXECUTE THE RESTORE
                res.SqlRestore(CIMDB)
                Dim setupCmd As New SqlClient.SqlCommand

                setupCmd.CommandType = CommandType.Text
                setupCmd.CommandText = "USE master " &
                          "  " &
                          "ALTER DATABASE [" & Database.Replace("]", "]]") & "] MODIFY FILE (NAME = 'NewDB_data', NEWNAME = '" & Database.Replace("'", "''") & "_data')   " &
                          "ALTER DATABASE [" & Database.Replace("]", "]]") & "] MODIFY FILE (NAME = 'NewDB_log', NEWNAME = '" & Database.Replace("'", "''") & "_log')  "

                Dim ConnStringToAutomation As String

                ' The ALTER runs over the current default's connection, read before the new row is
                ' added. USE master then moves the session to master, so any reachable database
                ' serves.
                ConnStringToAutomation = ReturnConnectionString()
                setupCmd.Connection = New SqlClient.SqlConnection(ConnStringToAutomation)

                setupCmd.Connection.Open()
                setupCmd.ExecuteNonQuery()
                setupCmd.Connection.Close()

                ' DBData is loaded from disk only when it has not been loaded yet in this session.
                If DBData Is Nothing Then
                    DBData = New DataTable
                    DBData.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
                    DBData.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
                End If
                'set the other DB as Default = False
                For i As Int32 = 0 To DBData.Rows.Count - 1
                    ' Every existing row is unflagged, so the new database becomes the single
                    ' default.
                    DBData.Rows(i)("IsDefaultDatabase") = "False"
                Next


                Dim rNewRow As DataRow

                rNewRow = DBData.NewRow

                rNewRow("Server") = DEFAULTSERVERNAME
                rNewRow("Database") = Database
                rNewRow("uid") = "sa"
                rNewRow("pwd") = "<sa_password>"
                rNewRow("ConnectionString") = FormatAConnectionString(DEFAULTSERVERNAME, "sa", "<sa_password>", Database)
                rNewRow("IsDefaultDatabase") = "True"

                DBData.Rows.Add(rNewRow)

                DBData.AcceptChanges()

                DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
                DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

            ElseIf Mode = 1 Then

                ' Mode 1 uses the template whose logical files are ConvertDB_data and
                ' ConvertDB_log.
                bdeBackupData = New BackupDeviceItem(objCommonSettings.RCIMROOT & "\Automation\Database\Backups\ConvertDB.bak", DeviceType.File)

                res.Devices.Add(bdeBackupData)

                res.RelocateFiles.Add(New RelocateFile("ConvertDB_data", DataFolder & "\" & Database & ".mdf"))
                res.RelocateFiles.Add(New RelocateFile("ConvertDB_log", DataFolder & "\" & Database & ".ldf"))

                'EXECUTE THE RESTORE
                res.SqlRestore(CIMDB)

                If DBData Is Nothing Then
                    DBData = New DataTable
                    DBData.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
                    DBData.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
                End If
                'set the other DB as Default = False
                For i As Int32 = 0 To DBData.Rows.Count - 1
                    DBData.Rows(i)("IsDefaultDatabase") = "False"
                Next


                Dim rNewRow As DataRow

                rNewRow = DBData.NewRow

                rNewRow("Server") = DEFAULTSERVERNAME
                rNewRow("Database") = Database
                rNewRow("uid") = "sa"
                rNewRow("pwd") = "<sa_password>"
                rNewRow("ConnectionString") = FormatAConnectionString(DEFAULTSERVERNAME, "sa", "<sa_password>", Database)
                rNewRow("IsDefaultDatabase") = "True"

                DBData.Rows.Add(rNewRow)

                ' Saved before the logical rename, unlike Mode 0, so the ReturnConnectionString
                ' call below already returns the new database's connection string.
                DBData.AcceptChanges()

                DBData.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
                DBData.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")

                Dim setupCmd As New SqlClient.SqlCommand

                setupCmd.CommandType = CommandType.Text
                setupCmd.CommandText = "USE master " &
                          "  " &
                          "ALTER DATABASE [" & Database.Replace("]", "]]") & "] MODIFY FILE (NAME = 'ConvertDB_data', NEWNAME = '" & Database.Replace("'", "''") & "_data')   " &
                          "ALTER DATABASE [" & Database.Replace("]", "]]") & "] MODIFY FILE (NAME = 'ConvertDB_log', NEWNAME = '" & Database.Replace("'", "''") & "_log')  "

                ' Connects to the newly created database itself. USE master in the command moves
                ' the session off it before the ALTER statements.
                setupCmd.Connection = New SqlClient.SqlConnection(ReturnConnectionString)
                'desired behavior
                Try
                    ' If the new database cannot be opened with the settings login, the Catch
                    ' enables the sa login and sets its password. It connects for that through the
                    ' SMO server's own connection string, then retries the rename connection.
                    setupCmd.Connection.Open()
                Catch ex As Exception

                    setupCmd.Connection = New SqlClient.SqlConnection(CIMDB.ConnectionContext.ConnectionString)

                    setupCmd.CommandType = CommandType.Text
                    setupCmd.CommandText = "ALTER LOGIN sa ENABLE " & vbCrLf & " " & vbCrLf & _
                                            "ALTER LOGIN sa WITH PASSWORD = '<sa_password>' " & vbCrLf & " "

                    setupCmd.Connection.Open()
                    setupCmd.ExecuteNonQuery()
                    setupCmd.Connection.Close()
                    ' Disposed here; the next connection is assigned to setupCmd.Connection below.
                    setupCmd.Connection.Dispose()

                    setupCmd.CommandType = CommandType.Text
                    setupCmd.CommandText = "USE master " &
                              "  " &
                              "ALTER DATABASE [" & Database.Replace("]", "]]") & "] MODIFY FILE (NAME = 'ConvertDB_data', NEWNAME = '" & Database.Replace("'", "''") & "_data')   " &
                              "ALTER DATABASE [" & Database.Replace("]", "]]") & "] MODIFY FILE (NAME = 'ConvertDB_log', NEWNAME = '" & Database.Replace("'", "''") & "_log')  "

                    Dim ConnStringToAutomation As String

                    ConnStringToAutomation = ReturnConnectionString()

                    setupCmd.Connection = New SqlClient.SqlConnection(ConnStringToAutomation)

                    ' Retries Open with no delay and no attempt limit, leaving the loop only when
                    ' a connection opens.
                    While 1 > 0

                        Try
                            setupCmd.Connection.Open()
                            Exit While
                        Catch ex2 As Exception
                            'do nothing
                        End Try

                    End While

                End Try

                ' Runs the logical rename on whichever connection opened, the first try or the
                ' retry loop.
                setupCmd.ExecuteNonQuery()
                setupCmd.Connection.Close()

            End If

        Catch ex As Exception
            ' Any error in either mode shows the class and method name with the full exception
            ' text.
            MessageBox.Show("clsSQLFunc -> CreateDatabase() -> " & vbCrLf & ex.ToString)
            CreateDatabase = False

        End Try

    End Function


End Class
