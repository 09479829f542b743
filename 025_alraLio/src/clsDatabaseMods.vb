Imports System.Data.OleDb, System.Data, System.Data.SqlClient
Imports System.IO.Path
Imports rcMiscFunctions.modMiscFunctions
Imports rcMiscFunctions.enumCollection


''' <summary>
''' Brings an existing SQL Server schema up to date one column at a time and rewrites the stored
''' procedures that read or write those columns. All SQL Server steps share one command, with its
''' connection taken from the settings file; OpenConnection must come before them. The machine list
''' is handled separately through OLE DB and an XML file.
''' </summary>
Public Class clsDatabaseMods
    ''' <summary>
    ''' Only SelectCommand of this adapter is used, as the shared command for every SQL Server
    ''' statement.
    ''' </summary>
    Private da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Reads the settings table and takes the connection string of the first row whose
    ''' IsDefaultDatabase is true. The connection is only created here, not opened. If no row is
    ''' flagged, the command has no connection, and OpenConnection then throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        ' dtSettings exists only for the length of the constructor and is disposed at its end, and
        ' i walks its rows by position. Neither is kept on the instance, so the settings file is
        ' read once per instance and never again.
        Dim dtSettings As DataTable, i As Integer

        ' The adapter is created first so that the command assigned below has somewhere to live.
        ' No Fill or Update runs on this adapter anywhere in the class; it serves only as the
        ' holder for the shared command and its connection.
        da = New SqlClient.SqlDataAdapter

        ' A standalone table, not one inside a DataSet. Its name and column types come from the
        ' schema read next, and ReadXml then uses that schema to place the file's rows.
        dtSettings = New DataTable
        ' DataTable.ReadXml cannot infer a schema, so the schema file is loaded first. Without it,
        ' ReadXml throws unless the XML carries its own inline schema.
        dtSettings.ReadXmlSchema("C:\Router-SELTEVIA\Automation\bin\DBSettings.xsd")
        ' Both the schema and the data come from fixed absolute paths. A missing, locked or
        ' malformed file throws here, out of New, so the caller never receives an instance and no
        ' SQL Server work can start.
        dtSettings.ReadXml("C:\Router-SELTEVIA\Automation\bin\DBSettings.xml")

        ' This single SqlCommand carries every statement in the class. CommandText and CommandType
        ' are overwritten on each call, so calls must not overlap.
        da.SelectCommand = New SqlCommand

        ' Rows are checked in file order. With an empty file the loop body never runs and the
        ' command is left without a connection. Example: rows flagged False, True, True give the
        ' second row's connection string, and the third row is never read.
        For i = 0 To dtSettings.Rows.Count - 1
            ' A DBNull in IsDefaultDatabase makes CBool throw an InvalidCastException, so the
            ' constructor fails before any later row is checked.
            If CBool(dtSettings.Rows(i).Item("IsDefaultDatabase")) Then
                ' The SqlConnection constructor parses the string at once and throws
                ' ArgumentException for an unknown keyword, so a malformed string in the flagged
                ' row also stops construction. A DBNull ConnectionString makes CStr throw
                ' InvalidCastException. No network contact happens at this point; the server is
                ' first reached by OpenConnection.
                da.SelectCommand.Connection = New SqlConnection(CStr(dtSettings.Rows(i).Item("ConnectionString")))
                ' The first flagged row wins; any later rows also flagged true are ignored.
                Exit For
            End If
        Next
        ' Past this point only the chosen string is needed, and the new connection already holds
        ' it. Freeing the table therefore leaves the connection unaffected.
        dtSettings.Dispose()
    End Sub
    ''' <summary>
    ''' Opens only when the connection is not already open, so calling this twice does nothing
    ''' extra. After CloseConnection the connection reference is Nothing, and this throws;
    ''' reconnecting needs a new instance, which re-reads the settings file.
    ''' </summary>
    Public Sub OpenConnection()
        ' A SqlException from Open, for example for an unreachable server or a refused login,
        ' reaches the caller with its original stack trace. The bare Throw below rethrows the same
        ' exception object rather than a new one.
        Try
            ' Calling Open on a SqlConnection that is already open throws
            ' InvalidOperationException. This state test is what lets callers invoke
            ' OpenConnection before each batch of upgrades without tracking whether an earlier
            ' call already opened it.
            If da.SelectCommand.Connection.State <> ConnectionState.Open Then _
                da.SelectCommand.Connection.Open()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Disposing and clearing the reference happen only for an open connection; a connection that
    ''' never opened is left as it is. Once it has been cleared, this instance cannot open again.
    ''' </summary>
    Public Sub CloseConnection()
        ' The state test dereferences the connection. A second CloseConnection after the first one
        ' has cleared the reference therefore throws NullReferenceException instead of doing
        ' nothing.
        If da.SelectCommand.Connection.State = ConnectionState.Open Then
            ' SqlClient pools connections unless the connection string turns pooling off. With
            ' pooling on, Close hands the physical link back to the pool instead of ending it.
            da.SelectCommand.Connection.Close()
            ' After Dispose the object cannot be opened again. That is why the reference is
            ' cleared next rather than kept around.
            da.SelectCommand.Connection.Dispose()
            ' With the reference cleared, later ExecuteQuery calls still run. ExecuteNonQuery
            ' throws because the command has no connection, the Catch turns that into False, and
            ' every Add method then skips its work without reporting anything.
            da.SelectCommand.Connection = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Runs one SQL text on the shared command and reports success as True or False instead of
    ''' throwing. Any SQL Server error, a timeout, or a closed connection all come back as False.
    ''' The Add methods depend on this. Their ALTER TABLE ADD fails when the column already exists,
    ''' returns False, and the caller then skips its backfill and procedure rewrite. That is what
    ''' lets each Add method be called again on an already upgraded database without overwriting
    ''' data. OpenConnection must run first. The first argument only labels the call; the SQL text
    ''' alone decides what runs.
    ''' </summary>
    Private Function ExecuteQuery(ByVal strProcedureName As String, ByVal strSQL As String) As Boolean
        ' All SQL Server work in the class passes through this one command. Its Parameters
        ' collection is never filled, so every statement sent here must be complete literal text
        ' with its values written inline.
        With da.SelectCommand
            ' The result starts as True and only the Catch changes it. True therefore means
            ' ExecuteNonQuery returned, however many rows were touched; an UPDATE that matches 0
            ' rows still reports True.
            ExecuteQuery = True
            ' Text makes the server treat strSQL as an ad hoc batch. The ALTER PROCEDURE strings
            ' depend on this, because each one is sent as the whole batch and so stands first in
            ' it.
            .CommandType = CommandType.Text
            ' strProcedureName never reaches the command. Passing an empty label, as the
            ' JobDefaults steps do, or a label that names some other procedure changes nothing
            ' about what runs on the server.
            .CommandText = strSQL
            Try
                ' Each statement commits on its own, with no enclosing transaction. If an ADD
                ' succeeds and the UPDATE after it fails, for example under the default 30-second
                ' command timeout on a large table, the new column keeps its NULLs. A later call
                ' then sees the ADD fail and does not retry the backfill.
                .ExecuteNonQuery()
            Catch ex As Exception
                ' The exception object is dropped here. The caller sees the same False for a
                ' column that already exists, a syntax error, a missing table or a broken
                ' connection, and nothing is written anywhere to tell them apart.
                ExecuteQuery = False
            End Try
        End With
    End Function
    ''' <summary>
    ''' Produces Machines.XML only when it does not exist yet; once the file is there, every later
    ''' call does nothing. A 32-bit process with the .mdb present copies the InstalledMachines table
    ''' into the XML. Otherwise an empty table with the same columns is written. Errors go to a
    ''' message box and are not rethrown.
    ''' </summary>
    Public Function CreateMachinesDB() As Boolean
        ' The local da is an OLE DB adapter that shadows the SQL Server adapter field, so nothing
        ' in this method uses or changes the SQL Server connection.
        Dim dt As New DataTable, ds As New DataSet, da As OleDb.OleDbDataAdapter, _
            c, cc As DataColumn, sCon As String

        ' Every failure in either branch, from file access to the OLE DB provider, ends at the
        ' Catch at the bottom. Callers therefore never receive an exception from this method.
        Try
            ' Existence is the only test. A Machines.XML file with any content, even one that is
            ' empty or was only partly written, makes every later call return at once without
            ' touching the .mdb.
            If Not My.Computer.FileSystem.FileExists("C:\Router-SELTEVIA\ncpost\Machines.XML") Then
                ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one. The Jet 4.0 OLE DB
                ' provider is only available to 32-bit processes, so a 64-bit process takes the
                ' else branch even when the .mdb exists.
                If My.Computer.FileSystem.FileExists("C:\Router-SELTEVIA\ncpost\Machines.mdb") And _
                        IntPtr.Size < 8 Then
                    da = New OleDb.OleDbDataAdapter
                    ' The provider string names the same .mdb whose existence was just checked.
                    ' ConvertMDBData builds an identical string, so moving the file means changing
                    ' both places.
                    sCon = "provider=Microsoft.Jet.OLEDB.4.0;data source = C:\Router-SELTEVIA\ncpost\Machines.mdb"
                    ' A newly created OleDbDataAdapter has no SelectCommand of its own, so one has
                    ' to be created before a connection and query text can be attached.
                    da.SelectCommand = New OleDb.OleDbCommand
                    ' Creating the connection does not touch the file yet. A locked or damaged
                    ' .mdb is therefore reported by Fill, not by this line.
                    da.SelectCommand.Connection = New OleDb.OleDbConnection(sCon)
                    With da.SelectCommand
                        ' SELECT * takes every column of the Access table in its stored order. The
                        ' XML written below follows the .mdb's own layout rather than the fixed
                        ' column list that the other branch builds.
                        .CommandText = "SELECT * FROM InstalledMachines"
                        .CommandType = CommandType.Text

                        ' Fill opens the closed connection itself and closes it again when done.
                        ' The table name given here becomes the element name of each row in the
                        ' XML.
                        da.Fill(ds, "InstalledMachines")
                    End With
                    ' WriteSchema embeds the column types in the file, so a later ReadXml restores
                    ' Boolean and numeric columns instead of reading everything back as strings.
                    ds.WriteXml("C:\Router-SELTEVIA\ncpost\Machines.XML", XmlWriteMode.WriteSchema)
                    ' Fill leaves the connection in the state it found it, which here is closed.
                    ' This Close therefore finds nothing open, and calling Close on a closed
                    ' OleDbConnection does not throw.
                    da.SelectCommand.Connection.Close()
                    ' Only the local variable is cleared here. The class field still holds the SQL
                    ' Server adapter and its command.
                    da = Nothing
                Else
                    ' Builds an empty table with the same column names that
                    ' AddInstalledMachinesTable creates, so the XML carries the full schema even
                    ' with no rows.
                    c = New DataColumn("MachineGUID")
                    ' Type.GetType with the full name of a core type resolves to the same Type as
                    ' GetType(String), so this column accepts only strings. The columns that
                    ' follow use the same pattern with Boolean and Decimal.
                    c.DataType = Type.GetType("System.String")
                    ' Columns are appended in call order. That order is the order written into the
                    ' XML schema and into each row element.
                    dt.Columns.Add(c)
                    c = New DataColumn("MachineName")
                    c.DataType = Type.GetType("System.String")
                    dt.Columns.Add(c)
                    c = New DataColumn("PostName")
                    c.DataType = Type.GetType("System.String")
                    dt.Columns.Add(c)
                    ' LimitsChecking is the only Boolean column. With the three strings before it
                    ' and the nine Decimal columns after it, the table has thirteen columns.
                    c = New DataColumn("LimitsChecking")
                    c.DataType = Type.GetType("System.Boolean")
                    dt.Columns.Add(c)
                    ' c and cc are interchangeable here. Each New DataColumn only replaces the
                    ' variable's reference, and every column already added stays in the table.
                    cc = New DataColumn("XEnable")
                    ' All three Enable columns are Decimal in this table, the same type as the
                    ' Upper and Lower limit columns beside them.
                    cc.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(cc)
                    c = New DataColumn("XUpper")
                    c.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(c)
                    cc = New DataColumn("XLower")
                    cc.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(cc)
                    ' The Y and Z groups repeat the X pattern: an Enable column followed by an
                    ' Upper and a Lower limit, all Decimal.
                    cc = New DataColumn("YEnable")
                    cc.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(cc)
                    c = New DataColumn("YUpper")
                    c.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(c)
                    cc = New DataColumn("YLower")
                    cc.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(cc)
                    cc = New DataColumn("ZEnable")
                    cc.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(cc)
                    c = New DataColumn("ZUpper")
                    c.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(c)
                    cc = New DataColumn("ZLower")
                    cc.DataType = Type.GetType("System.Decimal")
                    dt.Columns.Add(cc)
                    ' dt was built without a TableName. When it is added to the DataSet it is
                    ' given a generated name, Table1, and that name becomes the row element name
                    ' in the XML file.
                    ds.Tables.Add(dt)
                    ' From this write on, the XML exists. If a later step here fails, the next
                    ' call finds the file and skips the whole method, leaving the .mdb where it
                    ' is.
                    ds.WriteXml("C:\Router-SELTEVIA\ncpost\Machines.XML", XmlWriteMode.WriteSchema)

                    ' The .mdb is renamed only when ConvertMDBData reports success; otherwise it
                    ' stays in place. RenameFile throws if Machines.mdb.bak already exists, and
                    ' that error ends up in the message box.
                    If My.Computer.FileSystem.FileExists("C:\Router-SELTEVIA\ncpost\Machines.mdb") Then
                        ' This call is reached only when the .mdb is present and IntPtr.Size is 8,
                        ' because a 32-bit process with the .mdb takes the outer branch and reads
                        ' it directly. Trace: .mdb present, 64-bit process, no XML yet; the empty
                        ' XML is written, then this call runs.
                        If Me.ConvertMDBData Then
                            My.Computer.FileSystem.RenameFile("C:\Router-SELTEVIA\ncpost\Machines.mdb", "C:\Router-SELTEVIA\ncpost\Machines.mdb.bak")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' MsgBox blocks the calling thread until the user closes it, so an unattended run
            ' stops here. Only ex.Message is shown; the exception type and stack trace are not
            ' kept anywhere.
            MsgBox("Function CreateMachinesDB failed with the following error: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Builds an OLE DB adapter and connection over the Access machine file, using the Jet string
    ''' that CreateMachinesDB also uses. CreateMachinesDB calls it only after confirming the file
    ''' exists, and its Boolean result decides whether CreateMachinesDB renames the .mdb.
    ''' </summary>
    Private Function ConvertMDBData() As Boolean
        ' The local adapter shadows the class field, so nothing in this method reaches the SQL
        ' Server command.
        Dim da As New OleDb.OleDbDataAdapter, _
            sConnection As String

        ' This is the same provider string as in CreateMachinesDB. A change to the file location
        ' has to be made in both methods.
        sConnection = "provider=Microsoft.Jet.OLEDB.4.0;data source = C:\Router-SELTEVIA\ncpost\Machines.mdb"

        da.SelectCommand = New OleDb.OleDbCommand
        ' The connection is created closed. Building it neither opens the file nor checks that the
        ' provider can be loaded.
        da.SelectCommand.Connection = New OleDb.OleDbConnection(sConnection)
    End Function
    ''' <summary>
    ''' Creates the machine table in an Access database reached through the given OLE DB connection
    ''' string, using Jet SQL types such as text(50), integer and double. Any error is swallowed,
    ''' including a table that already exists. The Finally block closes and disposes the connection
    ''' even when Open itself failed.
    ''' </summary>
    Public Sub AddInstalledMachinesTable(ByVal strConn As String)
        ' The adapter and the connection are both local to this call, and strConn comes from the
        ' caller. The method can therefore target any Access file and leaves the SQL Server
        ' command alone.
        Dim da As New OleDb.OleDbDataAdapter, _
            strSQL As String
        ' A fresh adapter has no SelectCommand, so one is created to carry the CREATE TABLE text.
        da.SelectCommand = New OleDb.OleDbCommand
        da.SelectCommand.Connection = New OleDb.OleDbConnection(strConn)
        With da.SelectCommand
            ' In Jet SQL, text(50) is a 50-character text field, bit is a Yes/No field, integer is
            ' a 32-bit Long and double is an 8-byte float. No key or index is declared, so the
            ' table accepts duplicate MachineGUID values.
            strSQL = "Create Table InstalledMachines (MachineGUID text(50), " & _
                "MachineName text(50),  " & _
                "PostName text(50),  " & _
                "LimitsChecking bit,  " & _
                "XEnable integer,  " & _
                "XUpper double,  " & _
                "XLower double,  " & _
                "YEnable integer,  " & _
                "YUpper double,  " & _
                "YLower double,  " & _
                "ZEnable integer,  " & _
                "ZUpper double,  " & _
                "ZLower double) "
            .CommandType = CommandType.Text
            .CommandText = strSQL
            Try
                ' If Open fails, for example because the file is missing or the Jet provider
                ' cannot load in the current process, control jumps straight to Finally and
                ' ExecuteNonQuery never runs.
                .Connection.Open()
                .ExecuteNonQuery()
            Catch ex As Exception
            Finally
                ' Close on a connection that never opened does not throw. The Finally therefore
                ' runs to the end whether Open succeeded or failed.
                .Connection.Close()
                ' Dispose releases the connection object. The adapter and command are local and
                ' are simply dropped when the method returns.
                .Connection.Dispose()
            End Try
        End With
    End Sub
    ''' <summary>
    ''' CREATE TABLE fails if TagVarsTemp already exists; the error is swallowed, so repeated calls
    ''' leave the existing table as it is. The explicit COLLATE keeps these columns case-insensitive
    ''' and accent-sensitive whatever the database default collation is. The clustered primary key
    ''' uses IGNORE_DUP_KEY OFF, so inserting a duplicate TaggedVarGUID raises an error instead of
    ''' skipping the row.
    ''' </summary>
    Public Function AddTagVarsTempTable() As Boolean
        Dim strSQL As String
        ' The vbNewLine breaks only make the text readable; SQL Server treats them as whitespace.
        ' TaggedVarGUID is the only NOT NULL column, and a primary key requires that.
        strSQL = "CREATE TABLE [dbo].[TagVarsTemp]( " & vbNewLine & _
"[TaggedVarGUID] [varchar](50) COLLATE SQL_Latin1_General_CP1_CI_AS NOT NULL, " & vbNewLine & _
"[PartGUId] [varchar](50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL, " & vbNewLine & _
"[VarName] [varchar](200) COLLATE SQL_Latin1_General_CP1_CI_AS NULL, " & vbNewLine & _
"[VarValue] [varchar](200) COLLATE SQL_Latin1_General_CP1_CI_AS NULL, " & vbNewLine & _
"[VarFormula] [varchar](200) COLLATE SQL_Latin1_General_CP1_CI_AS NULL " & vbNewLine & _
"PRIMARY KEY CLUSTERED  " & vbNewLine & _
"( " & vbNewLine & _
"        [TaggedVarGUID] Asc " & vbNewLine & _
") WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY] " & vbNewLine & _
") ON [PRIMARY] "
        ' OpenConnection must run first. With no open connection ExecuteQuery returns False and
        ' the table is not created, and nothing reaches the caller.
        Me.ExecuteQuery("AddTagVarsTempTable", strSQL)
    End Function
    ''' <summary>
    ''' Re-running is harmless once the column already has this type: ALTER COLUMN to its current
    ''' type succeeds again and changes no stored values. Values of 254 characters or fewer are kept
    ''' unchanged whichever way the size moves.
    ''' </summary>
    Public Function FixDefaultSCNDir() As Boolean
        Dim strSQL As String
        ' ALTER COLUMN to a fixed length fails if any stored value is longer than 254 characters.
        ' The error is swallowed and the column keeps its old type. The same holds for the two
        ' methods below.
        strSQL = "Alter Table SystemDefaults Alter Column DefaultSCNDir VarChar(254) "
        Me.ExecuteQuery("DefaultSCNDir", strSQL)
    End Function
    Public Function FixDefaultDWGDir() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table SystemDefaults Alter Column DefaultDWGDir VarChar(254) "
        Me.ExecuteQuery("DefaultDWGDir", strSQL)
    End Function
    Public Function FixDefaultDXFDir() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table SystemDefaults Alter Column DefaultDXFDir VarChar(254) "
        Me.ExecuteQuery("DefaultDXFDir", strSQL)
    End Function
    ''' <summary>
    ''' Adds StockType to Scrap, sets existing rows to '0', then rewrites both scrap procedures.
    ''' When the column already exists, the ADD fails and nothing else runs.
    ''' </summary>
    Public Function AddScrap_StockType() As Boolean
        Dim strSQL As String
        ' varchar(4) holds up to four characters. A stock type such as '0' or '1234' fits, while
        ' '12345' in a direct UPDATE is refused with a truncation error.
        strSQL = "Alter Table Scrap Add StockType varchar(4)"
        ' The ADD's result gates everything after it. False, whether for a column that exists or
        ' for a closed connection, ends the method with no further statements sent.
        If ExecuteQuery("AddScrap_StockType", strSQL) Then
            ' This is sent as a separate command after the ADD. In the same batch the UPDATE would
            ' fail to compile, because the new column does not exist when the batch is parsed. The
            ' ADD has no DEFAULT, so only rows present now get '0'; rows inserted later get
            ' whatever value the insert procedure is given.
            strSQL = "UPDATE Scrap SET StockType = '0'"
            ' The backfill's result is not checked. The procedure rewrites below run even if it
            ' fails, in which case the new column keeps NULL in existing rows.
            ExecuteQuery("AddScrap_StockType_Update", strSQL)
            ' The column must exist before this runs, because SQL Server checks the column names
            ' of an existing table when it compiles ALTER PROCEDURE. Both scrap procedures also
            ' name Cost, so this rewrite fails, and the failure is ignored, until AddScrap_Cost
            ' has added that column too. Whichever of the two methods adds the last missing column
            ' is the one whose rewrite takes effect.
            ExecuteQuery("AlterSPInsertScrap", AlterSPInsertScrap)
            ' The two rewrites are sent one after the other as separate batches. One failing does
            ' not stop the other, so the insert and update procedures can briefly disagree about
            ' which columns they handle.
            ExecuteQuery("AlterSPUpdateScrap", AlterSPUpdateScrap)
        End If
    End Function
    ''' <summary>
    ''' Adds Cost to Scrap and sets existing rows to '0.00', which fits the varchar(10) column. When
    ''' the column already exists, nothing else runs.
    ''' </summary>
    Public Function AddScrap_Cost() As Boolean
        Dim strSQL As String
        ' varchar(10) fits amounts up to ten characters, such as '1234567.89'. Cost is stored as
        ' text, so the database applies no numeric range or format check.
        strSQL = "Alter Table Scrap Add Cost varchar(10)"
        If ExecuteQuery("AddScrap_Cost", strSQL) Then
            strSQL = "UPDATE Scrap SET Cost = '0.00'"
            ' Only rows present at this moment receive '0.00'. The ADD declares no DEFAULT, so
            ' rows inserted later get whatever @Cost the insert procedure is given.
            ExecuteQuery("AddScrap_Cost_Update", strSQL)
            ExecuteQuery("AlterSPInsertScrap", AlterSPInsertScrap)
            ExecuteQuery("AlterSPUpdateScrap", AlterSPUpdateScrap)
        End If
    End Function
    Public Function IncreaseMaterialDescriptionColumnSize() As Boolean
        Dim strSQL As String
        ' ALTER COLUMN to varchar(MAX) succeeds again when the column already has that type. So,
        ' unlike the Add methods, this one rewrites both material procedures on every call.
        strSQL = "ALTER TABLE Materials Alter COLUMN MatDesc varchar(MAX)"
        If ExecuteQuery("IncreaseMaterialDescriptionColumnSize", strSQL) Then
            ' Both material procedures name Cost, NestType, IrEdgeAllowance, JobsPerCart,
            ' OpenCartThreshold, Qty, Priority and AltMatDecreaseQty. Each rewrite therefore
            ' compiles only once all of those columns exist; until then it fails quietly, and the
            ' method that adds the last missing column installs the working version.
            ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
            ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
        End If
    End Function
    Public Function AddMaterial_Cost() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table Materials Add Cost varchar(10)"
        If ExecuteQuery("AddMaterial_Cost", strSQL) Then
            strSQL = "UPDATE Materials SET Cost = '0.00'"
            ' The backfill's result is not checked here either. The procedure rewrites run even if
            ' it failed.
            ExecuteQuery("AddMaterial_Cost_Update", strSQL)
            ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
            ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
        End If
    End Function
    ''' <summary>
    ''' NestType is varchar(4) and is backfilled with '0'. The label passed to ExecuteQuery differs
    ''' from the method name, which changes nothing about what runs.
    ''' </summary>
    Public Function AddMaterial_NestType() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table Materials Add NestType varchar(4)"
        If ExecuteQuery("AddNestTypeFieldMaterial", strSQL) Then
            strSQL = "UPDATE Materials SET NestType = '0'"
            ExecuteQuery("AddNestTypeFieldMaterial_Update", strSQL)
            ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
            ' Each Materials Add method ends with the same pair of rewrites. Running the full set
            ' of them in any order leaves the last successful pair in place once every column they
            ' name exists.
            ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
        End If
    End Function
    ''' <summary>
    ''' Adds AssemblyLabelsInheritSetting to JobRecord and JobDefaults, each followed by its own
    ''' backfill of 0 and procedure rewrite.
    ''' </summary>
    Public Function AddJobRecord_AssemblyLabelsInheritSetting() As Boolean
        Dim strSQL As String
        ' BigInt holds whole numbers in the signed 64-bit range. That matches the
        ' @AssemblyLabelsInheritSetting parameter declared in both JobRecord procedures and in
        ' spUpdateJobDefaults.
        strSQL = "Alter Table JobRecord Add AssemblyLabelsInheritSetting BigInt"
        If ExecuteQuery("AddJobRecord_AssemblyLabelsInheritSetting", strSQL) Then
            ' 0 is an integer literal, so it is stored in the BigInt column directly with no
            ' string conversion.
            strSQL = "UPDATE JobRecord SET AssemblyLabelsInheritSetting = 0"
            ExecuteQuery("AddJobRecord_AssemblyLabelsInheritSetting_Update", strSQL)
            ' The JobRecord procedures name BacksideNesting, OpenCartControlCBOKey and
            ' AssemblyLabelsInheritSetting. This rewrite compiles only once all three columns
            ' exist; earlier attempts from the other two Add methods fail quietly.
            ExecuteQuery("AlterSPInsertJobRecord", AlterSPInsertJobRecord)
            ExecuteQuery("AlterSPUpdateJobRecord", AlterSPUpdateJobRecord)
        End If
        ' This JobDefaults step runs whether or not the JobRecord step above succeeded, so each
        ' table is brought up to date on its own. JobDefaults has only its update procedure
        ' rewritten here.
        strSQL = "Alter Table JobDefaults Add AssemblyLabelsInheritSetting BigInt"
        ' The JobDefaults ADD reuses the JobRecord label. Labels never reach the server, so the
        ' SQL text alone tells the two statements apart.
        If ExecuteQuery("AddJobRecord_AssemblyLabelsInheritSetting", strSQL) Then
            strSQL = "UPDATE JobDefaults SET AssemblyLabelsInheritSetting = 0"
            ' An empty label works because ExecuteQuery never reads it.
            ExecuteQuery("", strSQL)
            ' spUpdateJobDefaults also names OpenCartControlCBOKey and BacksideNesting. This
            ' rewrite therefore compiles only after all three JobDefaults columns exist, and the
            ' method that adds the last of them installs the working version.
            ExecuteQuery("AlterSPUpdateJobDefaults", AlterSPUpdateJobDefaults)
        End If
    End Function
    Public Function AddJobRecord_OpenCartControlCBOKey() As Boolean
        Dim strSQL As String
        ' varchar(2) holds at most two characters, so keys '0' through '99' fit and '100' is
        ' refused in a direct write.
        strSQL = "Alter Table JobRecord Add OpenCartControlCBOKey varchar(2)"
        If ExecuteQuery("AddJobRecord_OpenCartControlCBOKey", strSQL) Then
            strSQL = "UPDATE JobRecord SET OpenCartControlCBOKey = '0'"
            ExecuteQuery("AddJobRecord_OpenCartControlCBOKey_Update", strSQL)
            ExecuteQuery("AlterSPInsertJobRecord", AlterSPInsertJobRecord)
            ExecuteQuery("AlterSPUpdateJobRecord", AlterSPUpdateJobRecord)
        End If
        ' JobDefaults gets the same varchar(2) column and is checked on its own. A column already
        ' present in JobRecord does not stop this ADD.
        strSQL = "Alter Table JobDefaults Add OpenCartControlCBOKey varchar(2)"
        If ExecuteQuery("AddJobRecord_OpenCartControlCBOKey", strSQL) Then
            strSQL = "UPDATE JobDefaults SET OpenCartControlCBOKey = '0'"
            ExecuteQuery("", strSQL)
            ExecuteQuery("AlterSPUpdateJobDefaults", AlterSPUpdateJobDefaults)
        End If
    End Function
    Public Function AddPartRecord_OpenCartControlKey() As Boolean
        Dim strSQL As String
        ' PartRecord's key is varchar(4), twice as wide as the JobRecord key. It matches the
        ' @OpenCartControlKey varchar(4) declared in both part procedures.
        strSQL = "Alter Table PartRecord Add OpenCartControlKey varchar(4)"
        If ExecuteQuery("AddPartRecord_OpenCartControlKey", strSQL) Then
            strSQL = "UPDATE PartRecord SET OpenCartControlKey = '0'"
            ' Existing parts get '0', the same starting value as the JobRecord key. New parts take
            ' whatever @OpenCartControlKey the insert procedure receives.
            ExecuteQuery("AddPartRecord_OpenCartControlKey_Update", strSQL)
            ' The PartRecord procedures name OpenCartControlKey, Mirror and MirrorType, so this
            ' rewrite succeeds only once AddPartRecord_Mirror has also added its two columns.
            ExecuteQuery("AlterSPInsertPartRecord", AlterSPInsertPartRecord)
            ExecuteQuery("AlterSPUpdatePartRecord", AlterSPUpdatePartRecord)
        End If
    End Function
    Public Function AddJobRecord_BacksideNesting() As Boolean
        Dim strSQL As String
        ' A bit column holds 0, 1 or NULL. The ADD leaves NULL in existing rows until the UPDATE
        ' below replaces it.
        strSQL = "Alter Table JobRecord Add BacksideNesting bit"
        If ExecuteQuery("AddJobRecord_BacksideNesting", strSQL) Then
            ' SQL Server converts the string 'False' to bit 0, so every existing row gets 0.
            strSQL = "UPDATE JobRecord SET BacksideNesting = 'False'"
            ExecuteQuery("AddJobRecord_BacksideNesting_Update", strSQL)
            ExecuteQuery("AlterSPInsertJobRecord", AlterSPInsertJobRecord)
            ExecuteQuery("AlterSPUpdateJobRecord", AlterSPUpdateJobRecord)
        End If
        ' JobDefaults gets the same bit column. spUpdateJobDefaults names it, so the rewrite at
        ' the end of this block depends on it existing.
        strSQL = "Alter Table JobDefaults Add BacksideNesting bit"
        If ExecuteQuery("AddJobRecord_BacksideNesting", strSQL) Then
            strSQL = "UPDATE JobDefaults SET BacksideNesting = 'False'"
            ExecuteQuery("", strSQL)
            ExecuteQuery("AlterSPUpdateJobDefaults", AlterSPUpdateJobDefaults)
        End If
    End Function
    Public Function AddMaterial_IrEdgeAllowance() As Boolean
        Dim strSQL As String
        ' varchar(50) is the same size as the @IrEdgeAllowance and @LEdgeAllowance parameters in
        ' both material procedures.
        strSQL = "Alter Table Materials Add IrEdgeAllowance varchar(50)"
        If ExecuteQuery("AddMaterial_IrEdgeAllowance", strSQL) Then
            ' Seeds the new column from LEdgeAllowance row by row. Rows whose LEdgeAllowance is
            ' NULL stay NULL here as well.
            strSQL = "UPDATE Materials SET IrEdgeAllowance = LEdgeAllowance"
            ' The copy happens once, at the moment the column is added. Later changes to
            ' LEdgeAllowance are not carried over to IrEdgeAllowance by any code in this class.
            ExecuteQuery("AddMaterial_IrEdgeAllowance_Update", strSQL)
            ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
            ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
        End If
    End Function
    ''' <summary>
    ''' Mirror and MirrorType are added as a pair, MirrorType only after Mirror. Both PartRecord
    ''' procedures name both of them together with OpenCartControlKey.
    ''' </summary>
    Public Function AddPartRecord_Mirror() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table PartRecord Add Mirror bit"
        If ExecuteQuery("AddPartRecord_Mirror", strSQL) Then
            ' The string 'False' converts to bit 0 for every existing part.
            strSQL = "UPDATE PartRecord SET Mirror = 'False'"
            ' The backfill reuses the ADD's label and its result is ignored. A failed backfill
            ' therefore does not stop MirrorType from being added.
            ExecuteQuery("AddPartRecord_Mirror", strSQL)
            ' varchar(2) fits mirror types from '0' to '99'.
            strSQL = "Alter Table PartRecord Add MirrorType varchar(2)"
            ' MirrorType is attempted only when Mirror was added by this same call. If Mirror
            ' already exists, this method changes nothing, MirrorType included.
            If ExecuteQuery("AddPartRecord_Mirror", strSQL) Then
                strSQL = "UPDATE PartRecord SET MirrorType = '0'"
                ' The rewrites are nested inside the MirrorType branch. Both procedures name
                ' MirrorType, so they would fail to compile without it.
                ExecuteQuery("AddPartRecord_MirrorType_Update", strSQL)
                ExecuteQuery("AlterSPInsertPartRecord", AlterSPInsertPartRecord)
                ExecuteQuery("AlterSPUpdatePartRecord", AlterSPUpdatePartRecord)
            End If
        End If
    End Function
    ''' <summary>
    ''' Adds two Materials columns in sequence. The material procedures are reinstalled only when
    ''' both columns were added in this same call.
    ''' </summary>
    Public Function AddMaterial_JobsPerCart() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table Materials Add JobsPerCart varchar(4)"
        If ExecuteQuery("AddMaterial_JobsPerCart", strSQL) Then
            ' JobsPerCart is varchar(4): '100' fits, and the column tops out at '9999'.
            ' OpenCartThreshold below is also varchar(4) and gets '95'.
            strSQL = "UPDATE Materials SET JobsPerCart = '100'"
            ExecuteQuery("AddMaterial_JobsPerCart_Update", strSQL)
            strSQL = "Alter Table Materials Add OpenCartThreshold varchar(4)"
            ' OpenCartThreshold is attempted only when JobsPerCart was added by this same call. If
            ' JobsPerCart already exists, OpenCartThreshold is not touched.
            If ExecuteQuery("AddMaterial_OpenCartThreshold_Update", strSQL) Then
                ' Both values are stored as text. Compared as strings, '95' sorts after '100', so
                ' any numeric comparison of these columns needs a conversion first.
                strSQL = "UPDATE Materials SET OpenCartThreshold = '95'"
                ExecuteQuery("AddMaterial_OpenCartThreshold_Update", strSQL)
                ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
                ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
            End If
        End If
    End Function
    ''' <summary>
    ''' Qty and Priority are added as a pair, with Priority only after Qty succeeds. The material
    ''' procedures are reinstalled only when both were added in this call.
    ''' </summary>
    Public Function AddMaterial_Qty_Priority() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table Materials Add Qty varchar(3)"
        If ExecuteQuery("AddMaterial_Qty_Priority", strSQL) Then
            ' Qty is varchar(3), so '999' is the widest number it can hold. Writing '1000' would
            ' fail with a truncation error.
            strSQL = "UPDATE Materials SET Qty = '999'"
            ' This label names JobsPerCart, but it is only a label and does not affect what runs.
            ExecuteQuery("AddMaterial_JobsPerCart_Update", strSQL)
            strSQL = "Alter Table Materials Add Priority varchar(2)"
            ' Priority is attempted only when Qty was added by this same call. If Qty already
            ' exists, Priority is not touched.
            If ExecuteQuery("AddMaterial_Priority_Update", strSQL) Then
                ' Priority is varchar(2), so '10' fits, and no stored priority can exceed '99'.
                strSQL = "UPDATE Materials SET Priority = '10'"
                ExecuteQuery("AddMaterial_Priority_Update", strSQL)
                ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
                ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
            End If
        End If
    End Function
    ''' <summary>
    ''' Adds AltMatDecreaseQty as bit and sets it to 0 for existing materials. It is the last column
    ''' in both material procedures' parameter lists.
    ''' </summary>
    Public Function AddMaterial_AltMatDecreaseQty() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table Materials Add AltMatDecreaseQty bit"
        If ExecuteQuery("AddMaterial_AltMatDecreaseQty", strSQL) Then
            strSQL = "UPDATE Materials SET AltMatDecreaseQty = 'False'"
            ' Here the procedure rewrite also depends on the UPDATE succeeding. An UPDATE on an
            ' empty Materials table still succeeds with 0 rows, so an empty table does not block
            ' it.
            If ExecuteQuery("AddMaterial_AltMatDecreaseQty_Update", strSQL) Then
                ' Unlike the other Materials methods, these rewrites wait on the backfill. A
                ' failed UPDATE leaves the previous procedures installed.
                ExecuteQuery("AlterSPInsertMaterial", AlterSPInsertMaterial)
                ExecuteQuery("AlterSPUpdateMaterial", AlterSPUpdateMaterial)
            End If
        End If
    End Function
    Public Function AddSystemDefaults_TouchNPrintLabel() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table SystemDefaults Add TouchNPrintLabel varchar(100)"
        If ExecuteQuery("AddSystemDefaults_TouchNPrintLabel", strSQL) Then
            ' The path sits inside single quotes in the SQL text. A path containing an apostrophe
            ' would end the literal early, so any new path must double each quote it contains.
            strSQL = "UPDATE SystemDefaults SET TouchNPrintLabel = '" _
                & "C:\Router-SELTEVIA\Automation\bin\routercim_sml.lwl'"
            ' An empty SystemDefaults table still lets this UPDATE succeed with 0 rows affected,
            ' so the procedure is rewritten either way. The 46-character path fits the
            ' varchar(100) column.
            If ExecuteQuery("AddSystemDefaults_TouchNPrintLabel_Update", strSQL) Then
                ' spUpdateSystemDefaults names every SystemDefaults column it sets. The rewrite
                ' therefore compiles only when all of those columns already exist.
                ExecuteQuery("AlterSPUpdateSystemDefaults", AlterSPUpdateSystemDefaults)
            End If
        End If
    End Function
    ''' <summary>
    ''' The AlterSP functions only build text. ALTER PROCEDURE must be the first statement in its
    ''' batch, which is why each one is sent as its own command. ALTER fails when the procedure does
    ''' not exist; it never creates one.
    ''' </summary>
    Private Function AlterSPInsertWizFormat() As String
        Dim strSQL As String
        ' The WizFormat insert takes three parameters, in the same order as its column list.
        ' FormatID is neither a parameter nor an inserted column here.
        strSQL = "ALTER PROCEDURE [dbo].[spInsertWizFormat] " & vbCrLf & _
                "       @FormatName varchar(50), " & vbCrLf & _
                "       @FormatSpec varchar(MAX), " & vbCrLf & _
                "       @MaterialFormat bit " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "INSERT INTO WizFormat (FormatName, FormatSpec, MaterialFormat) " & vbCrLf & _
                "VALUES (@FormatName, @FormatSpec, @MaterialFormat) " & vbCrLf & _
                "End"
        AlterSPInsertWizFormat = strSQL
    End Function
    Private Function AlterSPUpdateWizFormat() As String
        Dim strSQL As String
        ' FormatID picks the row to change and is the only parameter that is not written back.
        ' Because @FormatSpec is varchar(MAX), long format text passes through whole.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdateWizFormat] " & vbCrLf & _
                "       @FormatID BigInt, " & vbCrLf & _
                "       @FormatName varchar(50), " & vbCrLf & _
                "       @FormatSpec varchar(MAX), " & vbCrLf & _
                "       @MaterialFormat bit " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "Update WizFormat " & vbCrLf & _
                "SET 	FormatName = @FormatName, FormatSpec = @FormatSpec, MaterialFormat=@MaterialFormat " & vbCrLf & _
                "WHERE FormatID = @FormatID " & vbCrLf & _
                "End"
        AlterSPUpdateWizFormat = strSQL
    End Function
    Private Function AlterSPInsertScrap() As String
        Dim strSQL As String
        ' Callers bind by these parameter names, and none has a default, so every parameter must
        ' be supplied. A new column has to be added to the parameter list, the column list and the
        ' VALUES list, with the last two in the same position.
        strSQL = "ALTER PROCEDURE [dbo].[spInsertScrap] " & vbCrLf & _
        "       @MaterialID bigint, " & vbCrLf & _
        "       @YDim varchar(50), " & vbCrLf & _
        "       @XDim varchar(50), " & vbCrLf & _
        "       @Qty int, " & vbCrLf & _
        "       @Priority int, " & vbCrLf & _
        "       @Description varchar(50), " & vbCrLf & _
        "       @MaterialCode varchar(50), " & vbCrLf & _
        "       @StockType varchar(4), " & vbCrLf & _
        "       @Cost varchar(10) " & vbCrLf & _
        "AS " & vbCrLf & _
        "BEGIN " & vbCrLf & _
        "INSERT INTO Scrap (MaterialID, YDim, XDim, Qty, Priority, Description, MaterialCode, StockType, Cost) " & vbCrLf & _
        "VALUES (@MaterialID, @YDim, @XDim, @Qty, @Priority, @Description, @MaterialCode, @StockType, @Cost) " & vbCrLf & _
        "End"
        AlterSPInsertScrap = strSQL
    End Function
    Private Function AlterSPUpdateScrap() As String
        Dim strSQL As String
        ' Rows are matched by ScrapID, which is never itself updated.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdateScrap] " & vbCrLf & _
        "       @ScrapID bigint, " & _
        " " & vbCrLf & _
                "		@MaterialID bigint, " & vbCrLf & _
                "		@YDim varchar(50), " & vbCrLf & _
                "		@XDim varchar(50), " & vbCrLf & _
                "		@Qty int, " & vbCrLf & _
                "		@Priority int, " & vbCrLf & _
                "		@Description varchar(50), " & vbCrLf & _
                "		@MaterialCode varchar(50), " & vbCrLf & _
        "       @StockType varchar(4), " & vbCrLf & _
        "       @Cost varchar(10) " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "UPDATE Scrap " & vbCrLf & _
                "SET 	MaterialID = @MaterialID,  " & vbCrLf & _
                "   YDim = @YDim,  " & vbCrLf & _
                "   XDim = @XDim,  " & vbCrLf & _
                "   Qty = @Qty,  " & vbCrLf & _
                "   Priority = @Priority,  " & vbCrLf & _
                "   Description = @Description,  " & vbCrLf & _
                "   MaterialCode = @MaterialCode,  " & vbCrLf & _
                "   StockType = @StockType, " & vbCrLf & _
        "   Cost = @Cost " & vbCrLf & _
        "WHERE ScrapID = @ScrapID " & vbCrLf & _
                "End "
        AlterSPUpdateScrap = strSQL
    End Function
    Private Function AlterSPInsertMaterial() As String
        Dim strSQL As String
        ' The parameter list, the column list and the VALUES list all follow one order here, so a
        ' new column can be appended at the end of each. @Qty is varchar(3): a caller passing
        ' '1000' has it cut to '100' on entry, with no error.
        strSQL = "ALTER PROCEDURE [dbo].[spInsertMaterials] " & vbCrLf & _
                "       @MatDesc varchar(MAX), " & vbCrLf & _
                "		@MatCode varchar(50), " & vbCrLf & _
                "		@Thickness varchar(50), " & vbCrLf & _
                "		@MinDropOff varchar(50), " & vbCrLf & _
                "		@YDim varchar(50), " & vbCrLf & _
                "		@XDim varchar(50), " & vbCrLf & _
                "		@BridgeWidth varchar(50), " & vbCrLf & _
                "		@Rotation varchar(50), " & vbCrLf & _
                "		@Attribute1 varchar(50), " & vbCrLf & _
                "		@Attribute2 varchar(50), " & vbCrLf & _
                "		@Attribute3 varchar(50), " & vbCrLf & _
                "		@Attribute4 varchar(50), " & vbCrLf & _
                "		@Attribute5 varchar(50), " & vbCrLf & _
                "		@DisableScrap bit, " & vbCrLf & _
                "		@MaterialHandlingCode varchar(4), " & vbCrLf & _
                "		@Deleted bit, " & vbCrLf & _
                "		@LEdgeAllowance varchar(50), " & vbCrLf & _
                "		@REdgeAllowance varchar(50), " & vbCrLf & _
                "		@TEdgeAllowance varchar(50), " & vbCrLf & _
                "		@BEdgeAllowance varchar(50), " & vbCrLf & _
                "		@CutScrap bit, " & vbCrLf & _
                "		@UseScrap bit, " & vbCrLf & _
                "		@InventoryScrap bit, " & vbCrLf & _
                "		@ScrapCutDistFromPart varchar(50), " & vbCrLf & _
                "		@Z0IsTop bit, " & vbCrLf & _
        "       @Cost varchar(10), " & vbCrLf & _
        "       @NestType varchar(4), " & vbCrLf & _
                "		@IrEdgeAllowance varchar(50), " & vbCrLf & _
        "       @JobsPerCart varchar(4), " & vbCrLf & _
        "       @OpenCartThreshold varchar(4), " & vbCrLf & _
        "       @Qty varchar(3), " & vbCrLf & _
        "       @Priority varchar(2), " & vbCrLf & _
        "       @AltMatDecreaseQty bit " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN" & vbCrLf & _
                "INSERT INTO Materials (MatDesc, MatCode, Thickness, MinDropOff, YDim, XDim, BridgeWidth, Rotation, Attribute1, Attribute2, Attribute3, Attribute4, Attribute5, DisableScrap, MaterialHandlingCode, Deleted, LEdgeAllowance, REdgeAllowance, TEdgeAllowance, BEdgeAllowance, CutScrap, UseScrap, InventoryScrap, ScrapCutDistFromPart, Z0IsTop, Cost, NestType, IrEdgeAllowance, JobsPerCart, OpenCartThreshold, Qty, Priority, AltMatDecreaseQty) " & vbCrLf & _
                "VALUES (@MatDesc, @MatCode, @Thickness, @MinDropOff, @YDim, @XDim, @BridgeWidth, @Rotation, @Attribute1, @Attribute2, @Attribute3, @Attribute4, @Attribute5, @DisableScrap, @MaterialHandlingCode, @Deleted, @LEdgeAllowance, @REdgeAllowance, @TEdgeAllowance, @BEdgeAllowance, @CutScrap, @UseScrap, @InventoryScrap, @ScrapCutDistFromPart, @Z0IsTop, @Cost, @NestType, @IrEdgeAllowance, @JobsPerCart, @OpenCartThreshold, @Qty, @Priority, @AltMatDecreaseQty) " & vbCrLf & _
                "End "
        AlterSPInsertMaterial = strSQL
    End Function
    Private Function AlterSPUpdateMaterial() As String
        Dim strSQL As String
        ' Rows are matched by MaterialID. @MatDesc is varchar(MAX) to match the widened column; a
        ' narrower parameter would cut off longer descriptions without any error before they
        ' reached the table.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdateMaterials] " & vbCrLf & _
                "       @MaterialID bigint, " & _
                " " & vbCrLf & _
                "		@MatDesc varchar(MAX), " & vbCrLf & _
                "		@MatCode varchar(50), " & vbCrLf & _
                "		@Thickness varchar(50), " & vbCrLf & _
                "		@MinDropOff varchar(50), " & vbCrLf & _
                "		@YDim varchar(50), " & vbCrLf & _
                "		@XDim varchar(50), " & vbCrLf & _
                "		@BridgeWidth varchar(50), " & vbCrLf & _
                "		@Rotation varchar(50), " & vbCrLf & _
                "		@Attribute1 varchar(50), " & vbCrLf & _
                "		@Attribute2 varchar(50), " & vbCrLf & _
                "		@Attribute3 varchar(50), " & vbCrLf & _
                "		@Attribute4 varchar(50), " & vbCrLf & _
                "		@Attribute5 varchar(50), " & vbCrLf & _
                "		@DisableScrap bit, " & vbCrLf & _
                "		@MaterialHandlingCode varchar(4), " & vbCrLf & _
                "		@Deleted bit, " & vbCrLf & _
                "		@LEdgeAllowance varchar(50), " & vbCrLf & _
                "		@REdgeAllowance varchar(50), " & vbCrLf & _
                "		@TEdgeAllowance varchar(50), " & vbCrLf & _
                "		@BEdgeAllowance varchar(50), " & vbCrLf & _
                "		@CutScrap bit, " & vbCrLf & _
                "		@UseScrap bit, " & vbCrLf & _
                "		@InventoryScrap bit, " & vbCrLf & _
                "		@ScrapCutDistFromPart varchar(50), " & vbCrLf & _
                "		@Z0IsTop bit, " & vbCrLf & _
        "       @NestType varchar(4), " & vbCrLf & _
        "       @Cost varchar(10), " & vbCrLf & _
                "		@IrEdgeAllowance varchar(50), " & vbCrLf & _
        "       @JobsPerCart varchar(4), " & vbCrLf & _
        "       @OpenCartThreshold varchar(4), " & vbCrLf & _
        "       @Qty varchar(3), " & vbCrLf & _
        "       @Priority varchar(2), " & vbCrLf & _
        "       @AltMatDecreaseQty bit " & vbCrLf & _
                "AS " & vbCrLf & _
        "BEGIN " & vbCrLf & _
        "UPDATE Materials  " & vbCrLf & _
                "SET 	MatDesc = @MatDesc,  " & vbCrLf & _
                "   MatCode = @MatCode,  " & vbCrLf & _
                "   Thickness = @Thickness,  " & vbCrLf & _
                "   MinDropOff = @MinDropOff,  " & vbCrLf & _
                "   YDim = @YDim,  " & vbCrLf & _
                "   XDim = @XDim,  " & vbCrLf & _
                "   BridgeWidth = @BridgeWidth,  " & vbCrLf & _
                "   Rotation = @Rotation,  " & vbCrLf & _
                "   Attribute1= @Attribute1,  " & vbCrLf & _
                "   Attribute2= @Attribute2,  " & vbCrLf & _
                "   Attribute3= @Attribute3,  " & vbCrLf & _
                "   Attribute4= @Attribute4,  " & vbCrLf & _
                "   Attribute5= @Attribute5,  " & vbCrLf & _
                "   DisableScrap = @DisableScrap, " & vbCrLf & _
                "   MaterialHandlingCode = @MaterialHandlingCode,  " & vbCrLf & _
                "   Deleted = @Deleted,  " & vbCrLf & _
                "   LEdgeAllowance = @LEdgeAllowance,  " & vbCrLf & _
                "   REdgeAllowance = @REdgeAllowance,  " & vbCrLf & _
                "   TEdgeAllowance = @TEdgeAllowance,  " & vbCrLf & _
                "   BEdgeAllowance = @BEdgeAllowance,  " & vbCrLf & _
                "   CutScrap = @CutScrap,  " & vbCrLf & _
                "   UseScrap = @UseScrap,  " & vbCrLf & _
                "   InventoryScrap = @InventoryScrap,  " & vbCrLf & _
                "   ScrapCutDistFromPart = @ScrapCutDistFromPart,  " & vbCrLf & _
                "   Z0IsTop = @Z0IsTop, " & vbCrLf & _
        "   NestType = @NestType, " & vbCrLf & _
        "   Cost = @Cost, " & vbCrLf & _
                "   IrEdgeAllowance = @IrEdgeAllowance, " & vbCrLf & _
        "   JobsPerCart = @JobsPerCart, " & vbCrLf & _
        "   OpenCartThreshold = @OpenCartThreshold, " & vbCrLf & _
        "   Qty = @Qty, " & vbCrLf & _
        "   Priority = @Priority, " & _
        "   AltMatDecreaseQty = @AltMatDecreaseQty " & vbCrLf & _
                "WHERE MaterialID = @MaterialID " & vbCrLf & _
                "End"
        AlterSPUpdateMaterial = strSQL
    End Function
    Private Function AlterSPInsertJobRecord() As String
        Dim strSQL As String
        ' The INSERT column list and the VALUES list must line up position by position; the order
        ' of the parameter declarations does not matter for that. BacksideNesting and
        ' OpenCartControlCBOKey are declared in one order and inserted in the other, which works
        ' because VALUES refers to them by name.
        strSQL = "ALTER PROCEDURE [dbo].[spInsertJobRecord] " & vbCrLf & _
                "                   @JobGUID varchar(50), " & _
                " " & vbCrLf & _
                "                   @FolderGUID varchar(50), " & vbCrLf & _
                "                   @JobName varchar(50), " & vbCrLf & _
                "                   @RowHeader varchar(50), " & vbCrLf & _
                "                   @Mac2CodeVersion varchar(50), " & vbCrLf & _
                "                   @NumOfDynamicVars bigint, " & vbCrLf & _
                "                   @PrimaryDrawing varchar(50), " & vbCrLf & _
                "                   @PrimaryPost varchar(50), " & vbCrLf & _
                "                   @SecondaryDrawing varchar(50), " & vbCrLf & _
                "                   @SecondaryPost varchar(50), " & vbCrLf & _
                "                   @DOITFile varchar(50), " & vbCrLf & _
                "                   @empty varchar(50), " & vbCrLf & _
                "                   @PrintNest bit, " & vbCrLf & _
                "                   @PrintSingleParts bit, " & vbCrLf & _
                "                   @PartNameRecNum bit, " & vbCrLf & _
                "                   @MeasurementSystem int, " & vbCrLf & _
                "                   @NCCodeExtension varchar(50), " & vbCrLf & _
                "                   @PrimaryDrawingScrap bit, " & vbCrLf & _
                "                   @SecondaryDrawingScrap bit, " & vbCrLf & _
                "                   @DefaultACADPrinter varchar(254), " & vbCrLf & _
                "                   @DefaultMaterial varchar(50), " & vbCrLf & _
                "                   @DateCreated	datetime, " & vbCrLf & _
                "                   @DateUpdated datetime, " & vbCrLf & _
                "                   @DefaultQty bigint, " & vbCrLf & _
                "                   @NameSpace1 bigint, " & vbCrLf & _
                "                   @NameSpace2 bigint, " & vbCrLf & _
                "                   @NameSpace3 bigint, " & vbCrLf & _
                "                   @NameSpace4 bigint, " & vbCrLf & _
                "                   @NameSpace5 bigint, " & vbCrLf & _
                "                   @Imported bit, " & vbCrLf & _
                "                   @DXFLaser bit, " & vbCrLf & _
                "                   @DontInventoryScrap bit, " & vbCrLf & _
                "                   @SaveNest bit, " & vbCrLf & _
                "                   @SaveAnestParts bit, " & vbCrLf & _
                "                   @Delimiter2 varchar(50), " & vbCrLf & _
                "                   @Delimiter3 varchar(50), " & vbCrLf & _
                "                   @Delimiter4 varchar(50), " & vbCrLf & _
                "                   @Delimiter5 varchar(50), " & vbCrLf & _
                "                   @LabelInfo1 varchar(50), " & vbCrLf & _
                "                   @LabelInfo2 varchar(50), " & vbCrLf & _
                "                   @LabelInfo3 varchar(50), " & vbCrLf & _
                "                   @LabelInfo4 varchar(50), " & vbCrLf & _
                "                   @CNCNameSpace1 bigint, " & vbCrLf & _
                "                   @CNCNameSpace2 bigint, " & vbCrLf & _
                "                   @CNCNameSpace3 bigint, " & vbCrLf & _
                "                   @CNCNameSpace4 bigint, " & vbCrLf & _
                "                   @CNCNameSpace5 bigint, " & vbCrLf & _
                "                   @JobDescription varchar(50), " & vbCrLf & _
                "                   @SPCNCNameSpace1 bigint, " & vbCrLf & _
                "                   @SPCNCNameSpace2 bigint, " & vbCrLf & _
                "                   @SPCNCNameSpace3 bigint, " & vbCrLf & _
                "                   @SPCNCNameSpace4 bigint, " & vbCrLf & _
                "                   @SPCNCNameSpace5 bigint, " & vbCrLf & _
                "                   @UsePrimaryKnowDrawing bit, " & vbCrLf & _
                "                   @UsePrimaryPost bit, " & vbCrLf & _
                "                   @Template bit, " & vbCrLf & _
                "                   @SaveGeometry bit, " & vbCrLf & _
                "                   @RepeatedLayout bit, " & vbCrLf & _
                "                   @QtyPrintLabel bit, " & vbCrLf & _
                "                   @PrintSingleBarCode bit, " & vbCrLf & _
                "                   @UseAnestDefaults bit, " & vbCrLf & _
                "                   @SecondShiftName varchar(50), " & vbCrLf & _
                "                   @PackingDirection bigint, " & vbCrLf & _
                "                   @NestingStart varchar(50), " & vbCrLf & _
                "                   @LabelParts bit, " & vbCrLf & _
                "                   @LabelRepParts bit, " & vbCrLf & _
                "                   @LabelTextSize varchar(50), " & vbCrLf & _
                "                   @SummaryReport bit, " & vbCrLf & _
                "                   @SummaryTextSize varchar(50), " & vbCrLf & _
                "                   @Accuracy bigint, " & vbCrLf & _
                "                   @FileFormat varchar(50), " & vbCrLf & _
                "                   @ShapeDone bit, " & vbCrLf & _
                "                   @SheetOrgin bigint, " & vbCrLf & _
                "                   @PartShapeDone bit, " & vbCrLf & _
                "                   @SheetNumberPersist bit, " & vbCrLf & _
                "                   @PrintJobReports bit, " & vbCrLf & _
                "                   @StartPointLong bit, " & vbCrLf & _
                "                   @Bridge bit, " & vbCrLf & _
                "                   @BridgeWidth numeric(18,10), " & vbCrLf & _
                "                   @MinCornerOffset bigint, " & vbCrLf & _
                "                   @MinAngle bigint, " & vbCrLf & _
                "                   @MinBridgePerPart bigint, " & vbCrLf & _
                "                   @CodeAsSinglePart bit, " & vbCrLf & _
                "                   @NestPart bit, " & vbCrLf & _
                "                   @CommonLine bit, " & vbCrLf & _
                "                   @NestAndCodeSinglePart bit, " & vbCrLf & _
                "                   @RenameLayers bit, " & vbCrLf & _
                "                   @SmallArea bigint, " & vbCrLf & _
                "                   @SequenceSort bigint,  " & vbCrLf & _
                "                   @CreateSummaryReport bit,  " & vbCrLf & _
                "                   @DefaultFillerQty bigint,  " & vbCrLf & _
                "                   @IsIrregularPart bit,  " & vbCrLf & _
                "                   @HasBacksidePart bit,  " & vbCrLf & _
                "                   @LabelInfo5 varchar(99),  " & vbCrLf & _
                "                   @LabelInfo6 varchar(99),  " & vbCrLf & _
                "                   @LabelInfo7 varchar(99),  " & vbCrLf & _
                "                   @LabelInfo8 varchar(99),  " & vbCrLf & _
                "                   @AssemblyUseMasterSettings bit,  " & vbCrLf & _
                "                   @NestHorzSpacing varchar(5),  " & vbCrLf & _
                "                   @NestVertSpacing varchar(5),  " & vbCrLf & _
                "                   @NestLayoutsPerRow varchar(5),  " & vbCrLf & _
                "                   @NestSummaryLocation varchar(5),  " & vbCrLf & _
        "                   @NestSummaryLength varchar(5), " & vbCrLf & _
        "                   @BacksideNesting bit, " & vbCrLf & _
        "                   @OpenCartControlCBOKey varchar(2), " & vbCrLf & _
        "                   @AssemblyLabelsInheritSetting BigInt " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, RowHeader, Mac2CodeVersion, NumOfDynamicVars, PrimaryDrawing, PrimaryPost, SecondaryDrawing, SecondaryPost, DOITFile, empty, PrintNest, PrintSingleParts, PartNameRecNum, MeasurementSystem, NCCodeExtension, PrimaryDrawingScrap, SecondaryDrawingScrap, DefaultACADPrinter, DefaultMaterial, DateCreated, DateUpdated, DefaultQty, NameSpace1, NameSpace2, NameSpace3, NameSpace4, NameSpace5, Imported, DXFLaser, DontInventoryScrap, SaveNest, SaveAnestParts, Delimiter2, Delimiter3, Delimiter4, Delimiter5, LabelInfo1, LabelInfo2, LabelInfo3, LabelInfo4, CNCNameSpace1, CNCNameSpace2, CNCNameSpace3, CNCNameSpace4, CNCNameSpace5, JobDescription, SPCNCNameSpace1, SPCNCNameSpace2, SPCNCNameSpace3, SPCNCNameSpace4, SPCNCNameSpace5, UsePrimaryKnowDrawing, UsePrimaryPost, Template, SaveGeometry, RepeatedLayout, QtyPrintLabel, PrintSingleBarCode, UseAnestDefaults, SecondShiftName, PackingDirection, NestingStart, LabelParts, LabelRepParts, LabelTextSize, SummaryReport, SummaryTextSize, Accuracy, FileFormat, ShapeDone, SheetOrgin, PartShapeDone, SheetNumberPersist, PrintJobReports, StartPointLong, Bridge, BridgeWidth, MinCornerOffset, MinAngle, MinBridgePerPart, CodeAsSinglePart, NestPart, CommonLine, NestAndCodeSinglePart, RenameLayers, SmallArea, SequenceSort,  CreateSummaryReport,  DefaultFillerQty,  IsIrregularPart,  HasBacksidePart,  LabelInfo5,  LabelInfo6,  LabelInfo7,  LabelInfo8,  AssemblyUseMasterSettings,  NestHorzSpacing,  NestVertSpacing,  NestLayoutsPerRow,  NestSummaryLocation,  NestSummaryLength, OpenCartControlCBOKey, BacksideNesting, AssemblyLabelsInheritSetting) " & vbCrLf & _
                "VALUES (@JobGUID, @FolderGUID, @JobName, @RowHeader, @Mac2CodeVersion, @NumOfDynamicVars, @PrimaryDrawing, @PrimaryPost, @SecondaryDrawing, @SecondaryPost, @DOITFile, @empty, @PrintNest, @PrintSingleParts, @PartNameRecNum, @MeasurementSystem, @NCCodeExtension, @PrimaryDrawingScrap, @SecondaryDrawingScrap, @DefaultACADPrinter, @DefaultMaterial, @DateCreated, @DateUpdated, @DefaultQty, @NameSpace1, @NameSpace2, @NameSpace3, @NameSpace4, @NameSpace5, @Imported, @DXFLaser, @DontInventoryScrap, @SaveNest, @SaveAnestParts, @Delimiter2, @Delimiter3, @Delimiter4, @Delimiter5, @LabelInfo1, @LabelInfo2, @LabelInfo3, @LabelInfo4, @CNCNameSpace1, @CNCNameSpace2, @CNCNameSpace3, @CNCNameSpace4, @CNCNameSpace5, @JobDescription, @SPCNCNameSpace1, @SPCNCNameSpace2, @SPCNCNameSpace3, @SPCNCNameSpace4, @SPCNCNameSpace5, @UsePrimaryKnowDrawing, @UsePrimaryPost, @Template, @SaveGeometry, @RepeatedLayout, @QtyPrintLabel, @PrintSingleBarCode, @UseAnestDefaults, @SecondShiftName, @PackingDirection, @NestingStart, @LabelParts, @LabelRepParts, @LabelTextSize, @SummaryReport, @SummaryTextSize, @Accuracy, @FileFormat, @ShapeDone, @SheetOrgin, @PartShapeDone, @SheetNumberPersist, @PrintJobReports, @StartPointLong, @Bridge, @BridgeWidth, @MinCornerOffset, @MinAngle, @MinBridgePerPart, @CodeAsSinglePart, @NestPart, @CommonLine, @NestAndCodeSinglePart, @RenameLayers, @SmallArea, @SequenceSort,  @CreateSummaryReport,  @DefaultFillerQty,  @IsIrregularPart,  @HasBacksidePart,  @LabelInfo5,  @LabelInfo6,  @LabelInfo7,  @LabelInfo8,  @AssemblyUseMasterSettings,  @NestHorzSpacing,  @NestVertSpacing,  @NestLayoutsPerRow,  @NestSummaryLocation,  @NestSummaryLength, @OpenCartControlCBOKey, @BacksideNesting, @AssemblyLabelsInheritSetting) " & vbCrLf & _
                "END"
        AlterSPInsertJobRecord = strSQL
    End Function
    ''' <summary>
    ''' Builds the JobRecord update. Its parameter list repeats the insert procedure's, so both must
    ''' change together whenever a JobRecord column is added.
    ''' </summary>
    Private Function AlterSPUpdateJobRecord() As String
        Dim strSQL As String

        ' Rows are matched by JobGUID, which is a parameter but is not in the SET list. Every
        ' parameter is required, because none has a default.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdateJobRecord] " & vbCrLf & _
                "           @JobGUID varchar(50),  " & vbCrLf & _
                "           @FolderGUID varchar(50),  " & vbCrLf & _
                "           @JobName varchar(50),  " & vbCrLf & _
                "           @RowHeader varchar(50),  " & vbCrLf & _
                "           @Mac2CodeVersion varchar(50),  " & vbCrLf & _
                "           @NumOfDynamicVars bigint,  " & vbCrLf & _
                "           @PrimaryDrawing varchar(50),  " & vbCrLf & _
                "           @PrimaryPost varchar(50),  " & vbCrLf & _
                "           @SecondaryDrawing varchar(50),  " & vbCrLf & _
                "           @SecondaryPost varchar(50),  " & vbCrLf & _
                "           @DOITFile varchar(50),  " & vbCrLf & _
                "           @empty varchar(50),  " & vbCrLf & _
                "           @PrintNest bit,  " & vbCrLf & _
                "           @PrintSingleParts bit,  " & vbCrLf & _
                "           @PartNameRecNum bit,  " & vbCrLf & _
                "           @MeasurementSystem int,  " & vbCrLf & _
                "           @NCCodeExtension varchar(50),  " & vbCrLf & _
                "           @PrimaryDrawingScrap bit,  " & vbCrLf & _
                "           @SecondaryDrawingScrap bit,  " & vbCrLf & _
                "           @DefaultACADPrinter varchar(254),  " & vbCrLf & _
                "           @DefaultMaterial varchar(50),  " & vbCrLf & _
                "           @DateCreated	datetime,  " & vbCrLf & _
                "           @DateUpdated datetime,  " & vbCrLf & _
                "           @DefaultQty bigint,  " & vbCrLf & _
                "           @NameSpace1 bigint,  " & vbCrLf & _
                "           @NameSpace2 bigint,  " & vbCrLf & _
                "           @NameSpace3 bigint,  " & vbCrLf & _
                "           @NameSpace4 bigint,  " & vbCrLf & _
                "           @NameSpace5 bigint,  " & vbCrLf & _
                "           @Imported bit,  " & vbCrLf & _
                "           @DXFLaser bit,  " & vbCrLf & _
                "           @DontInventoryScrap bit,  " & vbCrLf & _
                "           @SaveNest bit,  " & vbCrLf & _
                "           @SaveAnestParts bit,  " & vbCrLf & _
                "           @Delimiter2 varchar(50),  " & vbCrLf & _
                "           @Delimiter3 varchar(50),  " & vbCrLf & _
                "           @Delimiter4 varchar(50),  " & vbCrLf & _
                "           @Delimiter5 varchar(50),  " & vbCrLf & _
                "           @LabelInfo1 varchar(50),  " & vbCrLf & _
                "           @LabelInfo2 varchar(50),  " & vbCrLf & _
                "           @LabelInfo3 varchar(50),  " & vbCrLf & _
                "           @LabelInfo4 varchar(50),  " & vbCrLf & _
                "           @CNCNameSpace1 bigint,  " & vbCrLf & _
                "           @CNCNameSpace2 bigint,  " & vbCrLf & _
                "           @CNCNameSpace3 bigint,  " & vbCrLf & _
                "           @CNCNameSpace4 bigint,  " & vbCrLf & _
                "           @CNCNameSpace5 bigint,  " & vbCrLf & _
                "           @JobDescription varchar(50),  " & vbCrLf & _
                "           @SPCNCNameSpace1 bigint,  " & vbCrLf & _
                "           @SPCNCNameSpace2 bigint,  " & vbCrLf & _
                "           @SPCNCNameSpace3 bigint,  " & vbCrLf & _
                "           @SPCNCNameSpace4 bigint,  " & vbCrLf & _
                "           @SPCNCNameSpace5 bigint,  " & vbCrLf & _
                "           @UsePrimaryKnowDrawing bit,  " & vbCrLf & _
                "           @UsePrimaryPost bit,  " & vbCrLf & _
                "           @Template bit,  " & vbCrLf & _
                "           @SaveGeometry bit,  " & vbCrLf & _
                "           @RepeatedLayout bit,  " & vbCrLf & _
                "           @QtyPrintLabel bit,  " & vbCrLf & _
                "           @PrintSingleBarCode bit,  " & vbCrLf & _
                "           @UseAnestDefaults bit,  " & vbCrLf & _
                "           @SecondShiftName varchar(50),  " & vbCrLf & _
                "           @PackingDirection bigint,  " & vbCrLf & _
                "           @NestingStart varchar(50),  " & vbCrLf & _
                "           @LabelParts bit,  " & vbCrLf & _
                "           @LabelRepParts bit,  " & vbCrLf & _
                "           @LabelTextSize varchar(50),  " & vbCrLf & _
                "           @SummaryReport bit,  " & vbCrLf & _
                "           @SummaryTextSize varchar(50),  " & vbCrLf & _
                "           @Accuracy bigint,  " & vbCrLf & _
                "           @FileFormat varchar(50),  " & vbCrLf & _
                "           @ShapeDone bit,  " & vbCrLf & _
                "           @SheetOrgin bigint,  " & vbCrLf & _
                "           @PartShapeDone bit,  " & vbCrLf & _
                "           @SheetNumberPersist bit,  " & vbCrLf & _
                "           @PrintJobReports bit,  " & vbCrLf & _
                "           @StartPointLong bit,  " & vbCrLf & _
                "           @Bridge bit,  " & vbCrLf & _
                "           @BridgeWidth numeric(18,10),  " & vbCrLf & _
                "           @MinCornerOffset bigint,  " & vbCrLf & _
                "           @MinAngle bigint,  " & vbCrLf & _
                "           @MinBridgePerPart bigint,  " & vbCrLf & _
                "           @CodeAsSinglePart bit,  " & vbCrLf & _
                "           @NestPart bit,  " & vbCrLf & _
                "           @CommonLine bit,  " & vbCrLf & _
                "           @NestAndCodeSinglePart bit,  " & vbCrLf & _
                "           @RenameLayers bit,  " & vbCrLf & _
                "           @SmallArea bigint,  " & vbCrLf & _
                "           @SequenceSort bigint,  " & vbCrLf & _
                "           @CreateSummaryReport bit,  " & vbCrLf & _
                "           @DefaultFillerQty bigint,  " & vbCrLf & _
                "           @IsIrregularPart bit,  " & vbCrLf & _
                "           @HasBacksidePart bit,  " & vbCrLf & _
                "           @LabelInfo5 varchar(99),  " & vbCrLf & _
                "           @LabelInfo6 varchar(99),  " & vbCrLf & _
                "           @LabelInfo7 varchar(99),  " & vbCrLf & _
                "           @LabelInfo8 varchar(99),  " & vbCrLf & _
                "           @AssemblyUseMasterSettings bit,  " & vbCrLf & _
                "           @NestHorzSpacing varchar(5),  " & vbCrLf & _
                "           @NestVertSpacing varchar(5),  " & vbCrLf & _
                "           @NestLayoutsPerRow varchar(5),  " & vbCrLf & _
                "           @NestSummaryLocation varchar(5),  " & vbCrLf & _
                "           @NestSummaryLength varchar(5),  " & vbCrLf & _
        "           @BacksideNesting bit, " & vbCrLf & _
        "           @OpenCartControlCBOKey varchar(2), " & vbCrLf & _
        "           @AssemblyLabelsInheritSetting BigInt " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN  " & vbCrLf & _
                "UPDATE JobRecord " & vbCrLf & _
                "SET FolderGUID =           @FolderGUID,  " & vbCrLf & _
                "JobName =           @JobName,  " & vbCrLf & _
                "RowHeader =           @RowHeader,  " & vbCrLf & _
                "Mac2CodeVersion =           @Mac2CodeVersion,  " & vbCrLf & _
                "NumOfDynamicVars =           @NumOfDynamicVars,  " & vbCrLf & _
                "PrimaryDrawing =           @PrimaryDrawing,  " & vbCrLf & _
                "PrimaryPost =           @PrimaryPost,  " & vbCrLf & _
                "SecondaryDrawing =           @SecondaryDrawing,  " & vbCrLf & _
                "SecondaryPost =           @SecondaryPost,  " & vbCrLf & _
                "DOITFile =           @DOITFile,  " & vbCrLf & _
                "Empty =           @empty,  " & vbCrLf & _
                "PrintNest =           @PrintNest,  " & vbCrLf & _
                "PrintSingleParts =           @PrintSingleParts,  " & vbCrLf & _
                "PartNameRecNum =           @PartNameRecNum,  " & vbCrLf & _
                "MeasurementSystem =           @MeasurementSystem,  " & vbCrLf & _
                "NCCodeExtension =           @NCCodeExtension,  " & vbCrLf & _
                "PrimaryDrawingScrap =           @PrimaryDrawingScrap,  " & vbCrLf & _
                "SecondaryDrawingScrap =           @SecondaryDrawingScrap,  " & vbCrLf & _
                "DefaultACADPrinter =           @DefaultACADPrinter,  " & vbCrLf & _
                "DefaultMaterial =           @DefaultMaterial,  " & vbCrLf & _
                "DateCreated =           @DateCreated,  " & vbCrLf & _
                "DateUpdated =           @DateUpdated,  " & vbCrLf & _
                "DefaultQty =           @DefaultQty,  " & vbCrLf & _
                "NameSpace1 =           @NameSpace1,  " & vbCrLf & _
                "NameSpace2 =           @NameSpace2,  " & vbCrLf & _
                "NameSpace3 =           @NameSpace3,  " & vbCrLf & _
                "NameSpace4 =           @NameSpace4,  " & vbCrLf & _
                "NameSpace5 =           @NameSpace5,  " & vbCrLf & _
                "Imported =           @Imported,  " & vbCrLf & _
                "DXFLaser =           @DXFLaser,  " & vbCrLf & _
                "DontInventoryScrap =           @DontInventoryScrap,  " & vbCrLf & _
                "SaveNest =           @SaveNest,  " & vbCrLf & _
                "SaveAnestParts =           @SaveAnestParts,  " & vbCrLf & _
                "Delimiter2 =           @Delimiter2,  " & vbCrLf & _
                "Delimiter3 =           @Delimiter3,  " & vbCrLf & _
                "Delimiter4 =           @Delimiter4,  " & vbCrLf & _
                "Delimiter5 =           @Delimiter5,  " & vbCrLf & _
                "LabelInfo1 =           @LabelInfo1,  " & vbCrLf & _
                "LabelInfo2 =           @LabelInfo2,  " & vbCrLf & _
                "LabelInfo3 =           @LabelInfo3,  " & vbCrLf & _
                "LabelInfo4 =           @LabelInfo4,  " & vbCrLf & _
                "CNCNameSpace1 =           @CNCNameSpace1,  " & vbCrLf & _
                "CNCNameSpace2 =           @CNCNameSpace2,  " & vbCrLf & _
                "CNCNameSpace3 =           @CNCNameSpace3,  " & vbCrLf & _
                "CNCNameSpace4 =           @CNCNameSpace4,  " & vbCrLf & _
                "CNCNameSpace5 =           @CNCNameSpace5,  " & vbCrLf & _
                "JobDescription =           @JobDescription,  " & vbCrLf & _
                "SPCNCNameSpace1 =           @SPCNCNameSpace1,  " & vbCrLf & _
                "SPCNCNameSpace2 =           @SPCNCNameSpace2,  " & vbCrLf & _
                "SPCNCNameSpace3 =           @SPCNCNameSpace3,  " & vbCrLf & _
                "SPCNCNameSpace4 =           @SPCNCNameSpace4,  " & vbCrLf & _
                "SPCNCNameSpace5 =           @SPCNCNameSpace5,  " & vbCrLf & _
                "UsePrimaryKnowDrawing =           @UsePrimaryKnowDrawing,  " & vbCrLf & _
                "UsePrimaryPost =           @UsePrimaryPost,  " & vbCrLf & _
                "Template =           @Template,  " & vbCrLf & _
                "SaveGeometry =           @SaveGeometry,  " & vbCrLf & _
                "RepeatedLayout =           @RepeatedLayout,  " & vbCrLf & _
                "QtyPrintLabel =           @QtyPrintLabel,  " & vbCrLf & _
                "PrintSingleBarCode =           @PrintSingleBarCode,  " & vbCrLf & _
                "UseAnestDefaults =           @UseAnestDefaults,  " & vbCrLf & _
                "SecondShiftName =           @SecondShiftName,  " & vbCrLf & _
                "PackingDirection =           @PackingDirection,  " & vbCrLf & _
                "NestingStart =           @NestingStart,  " & vbCrLf & _
                "LabelParts =           @LabelParts,  " & vbCrLf & _
                "LabelRepParts =           @LabelRepParts,  " & vbCrLf & _
                "LabelTextSize =           @LabelTextSize,  " & vbCrLf & _
                "SummaryReport =           @SummaryReport,  " & vbCrLf & _
                "SummaryTextSize =           @SummaryTextSize,  " & vbCrLf & _
                "Accuracy =           @Accuracy,  " & vbCrLf & _
                "FileFormat =           @FileFormat,  " & vbCrLf & _
                "ShapeDone =           @ShapeDone,  " & vbCrLf & _
                "SheetOrgin =           @SheetOrgin,  " & vbCrLf & _
                "PartShapeDone =           @PartShapeDone,  " & vbCrLf & _
                "SheetNumberPersist =           @SheetNumberPersist,  " & vbCrLf & _
                "PrintJobReports =           @PrintJobReports,  " & vbCrLf & _
                "StartPointLong =           @StartPointLong,  " & vbCrLf & _
                "Bridge =           @Bridge,  " & vbCrLf & _
                "BridgeWidth =           @BridgeWidth,  " & vbCrLf & _
                "MinCornerOffset =           @MinCornerOffset,  " & vbCrLf & _
                "MinAngle =           @MinAngle,  " & vbCrLf & _
                "MinBridgePerPart =           @MinBridgePerPart,  " & vbCrLf & _
                "CodeAsSinglePart =           @CodeAsSinglePart,  " & vbCrLf & _
                "NestPart =           @NestPart,  " & vbCrLf & _
                "CommonLine =           @CommonLine,  " & vbCrLf & _
                "NestAndCodeSinglePart =           @NestAndCodeSinglePart,  " & vbCrLf & _
                "RenameLayers =           @RenameLayers,  " & vbCrLf & _
                "SmallArea =           @SmallArea,  " & vbCrLf & _
                "SequenceSort =           @SequenceSort,  " & vbCrLf & _
                "CreateSummaryReport =           @CreateSummaryReport,  " & vbCrLf & _
                "DefaultFillerQty =           @DefaultFillerQty,  " & vbCrLf & _
                "IsIrregularPart =           @IsIrregularPart,  " & vbCrLf & _
                "HasBacksidePart =           @HasBacksidePart,  " & vbCrLf & _
                "LabelInfo5 =           @LabelInfo5,  " & vbCrLf & _
                "LabelInfo6 =           @LabelInfo6,  " & vbCrLf & _
                "LabelInfo7 =           @LabelInfo7,  " & vbCrLf & _
                "LabelInfo8 =           @LabelInfo8,  " & vbCrLf & _
                "AssemblyUseMasterSettings =           @AssemblyUseMasterSettings,  " & vbCrLf & _
                "NestHorzSpacing =           @NestHorzSpacing,  " & vbCrLf & _
                "NestVertSpacing =           @NestVertSpacing,  " & vbCrLf & _
                "NestLayoutsPerRow =           @NestLayoutsPerRow,  " & vbCrLf & _
                "NestSummaryLocation =           @NestSummaryLocation,  " & vbCrLf & _
                "NestSummaryLength =           @NestSummaryLength, " & vbCrLf & _
        "OpenCartControlCBOKey =    @OpenCartControlCBOKey, " & vbCrLf & _
        "BacksideNesting =    @BacksideNesting, " & vbCrLf & _
        "AssemblyLabelsInheritSetting = @AssemblyLabelsInheritSetting " & vbCrLf & _
                "WHERE JobGUID =           @JobGUID " & vbCrLf & _
                "END"
        AlterSPUpdateJobRecord = strSQL
    End Function

    ''' <summary>
    ''' Builds spUpdateJobDefaults. Its parameters follow the JobRecord procedures but leave out
    ''' FolderGUID, RowHeader, Mac2CodeVersion, NumOfDynamicVars, empty, DefaultACADPrinter,
    ''' DateCreated, DateUpdated and Imported. JobGUID is written as a stored value rather than used
    ''' to pick a row.
    ''' </summary>
    Private Function AlterSPUpdateJobDefaults() As String
        Dim strSQL As String
        ' This UPDATE has no WHERE clause, so every row of JobDefaults receives the same values,
        ' JobGUID included.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdateJobDefaults] " & vbCrLf & _
                "                   @JobName varchar(50),  " & vbCrLf & _
                "                   @PrimaryDrawing varchar(50),  " & vbCrLf & _
                "                   @PrimaryPost varchar(50),  " & vbCrLf & _
                "                   @SecondaryDrawing varchar(50),  " & vbCrLf & _
                "                   @SecondaryPost varchar(50),  " & vbCrLf & _
                "                   @DOITFile varchar(50),  " & vbCrLf & _
                "                   @PrintNest bit,  " & vbCrLf & _
                "                   @PrintSingleParts bit,  " & vbCrLf & _
                "                   @PartNameRecNum bit,  " & vbCrLf & _
                "                   @MeasurementSystem int,  " & vbCrLf & _
                "                   @NCCodeExtension varchar(50),  " & vbCrLf & _
                "                   @PrimaryDrawingScrap bit,  " & vbCrLf & _
                "                   @SecondaryDrawingScrap bit,  " & vbCrLf & _
                "                   @DefaultMaterial varchar(50),  " & vbCrLf & _
                "                   @DefaultQty bigint,  " & vbCrLf & _
                "                   @NameSpace1 bigint,  " & vbCrLf & _
                "                   @NameSpace2 bigint,  " & vbCrLf & _
                "                   @NameSpace3 bigint,  " & vbCrLf & _
                "                   @NameSpace4 bigint,  " & vbCrLf & _
                "                   @NameSpace5 bigint,  " & vbCrLf & _
                "                   @JobGUID varchar(50),  " & vbCrLf & _
                "                   @DXFLaser bit,  " & vbCrLf & _
                "                   @DontInventoryScrap bit,  " & vbCrLf & _
                "                   @SaveNest bit,  " & vbCrLf & _
                "                   @SaveAnestParts bit,  " & vbCrLf & _
                "                   @Delimiter2 varchar(50),  " & vbCrLf & _
                "                   @Delimiter3 varchar(50),  " & vbCrLf & _
                "                   @Delimiter4 varchar(50),  " & vbCrLf & _
                "                   @Delimiter5 varchar(50),  " & vbCrLf & _
                "                   @LabelInfo1 varchar(50),  " & vbCrLf & _
                "                   @LabelInfo2 varchar(50),  " & vbCrLf & _
                "                   @LabelInfo3 varchar(50),  " & vbCrLf & _
                "                   @LabelInfo4 varchar(50),  " & vbCrLf & _
                "                   @CNCNameSpace1 bigint,  " & vbCrLf & _
                "                   @CNCNameSpace2 bigint,  " & vbCrLf & _
                "                   @CNCNameSpace3 bigint,  " & vbCrLf & _
                "                   @CNCNameSpace4 bigint,  " & vbCrLf & _
                "                   @CNCNameSpace5 bigint,  " & vbCrLf & _
                "                   @JobDescription varchar(50),  " & vbCrLf & _
                "                   @SPCNCNameSpace1 bigint,  " & vbCrLf & _
                "                   @SPCNCNameSpace2 bigint,  " & vbCrLf & _
                "                   @SPCNCNameSpace3 bigint,  " & vbCrLf & _
                "                   @SPCNCNameSpace4 bigint,  " & vbCrLf & _
                "                   @SPCNCNameSpace5 bigint,  " & vbCrLf & _
                "                   @UsePrimaryKnowDrawing bit,  " & vbCrLf & _
                "                   @UsePrimaryPost bit,  " & vbCrLf & _
                "                   @Template bit,  " & vbCrLf & _
                "                   @SaveGeometry bit,  " & vbCrLf & _
                "                   @RepeatedLayout bit,  " & vbCrLf & _
                "                   @QtyPrintLabel bit,  " & vbCrLf & _
                "                   @PrintSingleBarCode bit,  " & vbCrLf & _
                "                   @UseAnestDefaults bit,  " & vbCrLf & _
                "                   @SecondShiftName varchar(50),  " & vbCrLf & _
                "                   @PackingDirection bigint,  " & vbCrLf & _
                "                   @NestingStart varchar(50),  " & vbCrLf & _
                "                   @LabelParts bit,  " & vbCrLf & _
                "                   @LabelRepParts bit,  " & vbCrLf & _
                "                   @LabelTextSize varchar(50),  " & vbCrLf & _
                "                   @SummaryReport bit,  " & vbCrLf & _
                "                   @SummaryTextSize varchar(50),  " & vbCrLf & _
                "                   @Accuracy bigint,  " & vbCrLf & _
                "                   @FileFormat varchar(50),  " & vbCrLf & _
                "                   @ShapeDone bit,  " & vbCrLf & _
                "                   @SheetOrgin bigint,  " & vbCrLf & _
                "                   @PartShapeDone bit,  " & vbCrLf & _
                "                   @SheetNumberPersist bit,  " & vbCrLf & _
                "                   @PrintJobReports bit,  " & vbCrLf & _
                "                   @StartPointLong bit,  " & vbCrLf & _
                "                   @Bridge bit,  " & vbCrLf & _
                "                   @BridgeWidth numeric(18,10),  " & vbCrLf & _
                "                   @MinCornerOffset bigint,  " & vbCrLf & _
                "                   @MinAngle bigint,  " & vbCrLf & _
                "                   @MinBridgePerPart bigint,  " & vbCrLf & _
                "                   @CodeAsSinglePart bit,  " & vbCrLf & _
                "                   @NestPart bit,  " & vbCrLf & _
                "                   @CommonLine bit,  " & vbCrLf & _
                "                   @NestAndCodeSinglePart bit,  " & vbCrLf & _
                "                   @RenameLayers bit,  " & vbCrLf & _
                "                   @SmallArea bigint,  " & vbCrLf & _
                "                   @SequenceSort bigint,  " & vbCrLf & _
                "                   @CreateSummaryReport bit,  " & vbCrLf & _
                "                   @DefaultFillerQty bigint,  " & vbCrLf & _
                "                   @IsIrregularPart bit,  " & vbCrLf & _
                "                   @HasBacksidePart bit,  " & vbCrLf & _
                "                   @LabelInfo5 varchar(99),  " & vbCrLf & _
                "                   @LabelInfo6 varchar(99),  " & vbCrLf & _
                "                   @LabelInfo7 varchar(99),  " & vbCrLf & _
                "                   @LabelInfo8 varchar(99),  " & vbCrLf & _
                "                   @AssemblyUseMasterSettings bit,  " & vbCrLf & _
                "                   @NestHorzSpacing varchar(5),  " & vbCrLf & _
                "                   @NestVertSpacing varchar(5),  " & vbCrLf & _
                "                   @NestLayoutsPerRow varchar(5),  " & vbCrLf & _
                "                   @NestSummaryLocation varchar(5),  " & vbCrLf & _
                "                   @NestSummaryLength varchar(5), " & vbCrLf & _
        "                   @OpenCartControlCBOKey varchar(2), " & vbCrLf & _
        "                   @BacksideNesting bit, " & vbCrLf & _
        "                   @AssemblyLabelsInheritSetting bigint " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "UPDATE JobDefaults  " & vbCrLf & _
                "SET 		JobName = @JobName,  " & vbCrLf & _
                "PrimaryDrawing = @PrimaryDrawing,  " & vbCrLf & _
                "PrimaryPost = @PrimaryPost,  " & vbCrLf & _
                "SecondaryDrawing = @SecondaryDrawing,  " & vbCrLf & _
                "SecondaryPost = @SecondaryPost,  " & vbCrLf & _
                "DOITFile = @DOITFile,  " & vbCrLf & _
                "PrintNest = @PrintNest,  " & vbCrLf & _
                "PrintSingleParts = @PrintSingleParts,  " & vbCrLf & _
                "PartNameRecNum = @PartNameRecNum,  " & vbCrLf & _
                "MeasurementSystem = @MeasurementSystem,  " & vbCrLf & _
                "NCCodeExtension = @NCCodeExtension,  " & vbCrLf & _
                "PrimaryDrawingScrap = @PrimaryDrawingScrap,  " & vbCrLf & _
                "SecondaryDrawingScrap = @SecondaryDrawingScrap,  " & vbCrLf & _
                "DefaultMaterial = @DefaultMaterial,  " & vbCrLf & _
                "DefaultQty = @DefaultQty,  " & vbCrLf & _
                "NameSpace1 = @NameSpace1,  " & vbCrLf & _
                "NameSpace2 = @NameSpace2,  " & vbCrLf & _
                "NameSpace3 = @NameSpace3,  " & vbCrLf & _
                "NameSpace4 = @NameSpace4,  " & vbCrLf & _
                "NameSpace5 = @NameSpace5,  " & vbCrLf & _
                "JobGUID = @JobGUID,  " & vbCrLf & _
                "DXFLaser = @DXFLaser,  " & vbCrLf & _
                "DontInventoryScrap = @DontInventoryScrap,  " & vbCrLf & _
                "SaveNest = @SaveNest,  " & vbCrLf & _
                "SaveAnestParts = @SaveAnestParts,  " & vbCrLf & _
                "Delimiter2 = @Delimiter2,  " & vbCrLf & _
                "Delimiter3 = @Delimiter3,  " & vbCrLf & _
                "Delimiter4 = @Delimiter4,  " & vbCrLf & _
                "Delimiter5 = @Delimiter5,  " & vbCrLf & _
                "LabelInfo1 = @LabelInfo1,  " & vbCrLf & _
                "LabelInfo2 = @LabelInfo2,  " & vbCrLf & _
                "LabelInfo3 = @LabelInfo3,  " & vbCrLf & _
                "LabelInfo4 = @LabelInfo4,  " & vbCrLf & _
                "CNCNameSpace1 = @CNCNameSpace1,  " & vbCrLf & _
                "CNCNameSpace2 = @CNCNameSpace2,  " & vbCrLf & _
                "CNCNameSpace3 = @CNCNameSpace3,  " & vbCrLf & _
                "CNCNameSpace4 = @CNCNameSpace4,  " & vbCrLf & _
                "CNCNameSpace5 = @CNCNameSpace5,  " & vbCrLf & _
                "JobDescription = @JobDescription,  " & vbCrLf & _
                "SPCNCNameSpace1 = @SPCNCNameSpace1,  " & vbCrLf & _
                "SPCNCNameSpace2 = @SPCNCNameSpace2,  " & vbCrLf & _
                "SPCNCNameSpace3 = @SPCNCNameSpace3,  " & vbCrLf & _
                "SPCNCNameSpace4 = @SPCNCNameSpace4,  " & vbCrLf & _
                "SPCNCNameSpace5 = @SPCNCNameSpace5,  " & vbCrLf & _
                "UsePrimaryKnowDrawing = @UsePrimaryKnowDrawing,  " & vbCrLf & _
                "UsePrimaryPost = @UsePrimaryPost,  " & vbCrLf & _
                "Template = @Template,  " & vbCrLf & _
                "SaveGeometry = @SaveGeometry,  " & vbCrLf & _
                "RepeatedLayout = @RepeatedLayout,  " & vbCrLf & _
                "QtyPrintLabel = @QtyPrintLabel,  " & vbCrLf & _
                "PrintSingleBarCode = @PrintSingleBarCode,  " & vbCrLf & _
                "UseAnestDefaults = @UseAnestDefaults,  " & vbCrLf & _
                "SecondShiftName = @SecondShiftName,  " & vbCrLf & _
                "PackingDirection = @PackingDirection,  " & vbCrLf & _
                "NestingStart = @NestingStart,  " & vbCrLf & _
                "LabelParts = @LabelParts,  " & vbCrLf & _
                "LabelRepParts = @LabelRepParts,  " & vbCrLf & _
                "LabelTextSize = @LabelTextSize,  " & vbCrLf & _
                "SummaryReport = @SummaryReport,  " & vbCrLf & _
                "SummaryTextSize = @SummaryTextSize,  " & vbCrLf & _
                "Accuracy = @Accuracy,  " & vbCrLf & _
                "FileFormat = @FileFormat,  " & vbCrLf & _
                "ShapeDone = @ShapeDone,  " & vbCrLf & _
                "SheetOrgin = @SheetOrgin,  " & vbCrLf & _
                "PartShapeDone = @PartShapeDone,  " & vbCrLf & _
                "SheetNumberPersist = @SheetNumberPersist,  " & vbCrLf & _
                "PrintJobReports = @PrintJobReports,  " & vbCrLf & _
                "StartPointLong = @StartPointLong,  " & vbCrLf & _
                "Bridge = @Bridge,  " & vbCrLf & _
                "BridgeWidth = @BridgeWidth,  " & vbCrLf & _
                "MinCornerOffset = @MinCornerOffset,  " & vbCrLf & _
                "MinAngle = @MinAngle,  " & vbCrLf & _
                "MinBridgePerPart = @MinBridgePerPart,  " & vbCrLf & _
                "CodeAsSinglePart = @CodeAsSinglePart,  " & vbCrLf & _
                "NestPart = @NestPart,  " & vbCrLf & _
                "CommonLine = @CommonLine,  " & vbCrLf & _
                "NestAndCodeSinglePart = @NestAndCodeSinglePart,  " & vbCrLf & _
                "RenameLayers = @RenameLayers,  " & vbCrLf & _
                "SmallArea = @SmallArea,  " & vbCrLf & _
                "SequenceSort = @SequenceSort,  " & vbCrLf & _
                "CreateSummaryReport = @CreateSummaryReport,  " & vbCrLf & _
                "DefaultFillerQty = @DefaultFillerQty,  " & vbCrLf & _
                "IsIrregularPart = @IsIrregularPart,  " & vbCrLf & _
                "HasBacksidePart = @HasBacksidePart,  " & vbCrLf & _
                "LabelInfo5 = @LabelInfo5,  " & vbCrLf & _
                "LabelInfo6 = @LabelInfo6,  " & vbCrLf & _
                "LabelInfo7 = @LabelInfo7,  " & vbCrLf & _
                "LabelInfo8 = @LabelInfo8,  " & vbCrLf & _
                "AssemblyUseMasterSettings = @AssemblyUseMasterSettings,  " & vbCrLf & _
                "NestHorzSpacing = @NestHorzSpacing,  " & vbCrLf & _
                "NestVertSpacing = @NestVertSpacing,  " & vbCrLf & _
                "NestLayoutsPerRow = @NestLayoutsPerRow,  " & vbCrLf & _
                "NestSummaryLocation = @NestSummaryLocation,  " & vbCrLf & _
        "NestSummaryLength = @NestSummaryLength, " & vbCrLf & _
        "OpenCartControlCBOKey = @OpenCartControlCBOKey, " & vbCrLf & _
        "BacksideNesting = @BacksideNesting, " & vbCrLf & _
        "AssemblyLabelsInheritSetting = @AssemblyLabelsInheritSetting " & vbCrLf & _
        "END "
        AlterSPUpdateJobDefaults = strSQL
    End Function
    Private Function AlterSPInsertPartRecord() As String
        Dim strSQL As String
        ' Parameters, column list and VALUES list follow one order here. A new column must go into
        ' the column list and the VALUES list at the same position.
        strSQL = "ALTER PROCEDURE [dbo].[spInsertPartRecord] " & vbCrLf & _
                "       @PartGUID varchar(50), " & vbCrLf & _
                "       @JobGUID varchar(50), " & vbCrLf & _
                "       @PartName varchar(255), " & vbCrLf & _
                "       @PartMaterial varchar(50), " & vbCrLf & _
                "       @XDim varchar(50), " & vbCrLf & _
                "       @YDim varchar(50), " & vbCrLf & _
                "       @ZDim varchar(50), " & vbCrLf & _
                "       @Qty varchar(50), " & vbCrLf & _
                "       @Description varchar(100), " & vbCrLf & _
                "       @IgnorePanel bit, " & vbCrLf & _
                "       @Backside varchar(50), " & vbCrLf & _
                "       @LabelInfo1 varchar(50), " & vbCrLf & _
                "       @LabelInfo2 varchar(50), " & vbCrLf & _
                "       @LabelInfo3 varchar(50), " & vbCrLf & _
                "       @LabelInfo4 varchar(50), " & vbCrLf & _
                "       @CabVisOrCbware varchar(2), " & vbCrLf & _
                "       @ManualOrgin varchar(50), " & vbCrLf & _
                "       @Expansion3 varchar(50), " & vbCrLf & _
                "       @Expansion4 varchar(50), " & vbCrLf & _
                "       @Expansion5 varchar(50), " & vbCrLf & _
                "       @Expansion6 varchar(50), " & vbCrLf & _
                "       @Expansion7 varchar(50), " & vbCrLf & _
                "       @Expansion8 varchar(50), " & vbCrLf & _
                "       @Expansion9 varchar(50), " & vbCrLf & _
                "       @Expansion10 varchar(50), " & vbCrLf & _
                "       @NumberOfVars bigint, " & vbCrLf & _
                "       @PartType varchar(50), " & vbCrLf & _
                "       @IsAssembly bit, " & vbCrLf & _
                "       @AssemblyGUID varchar(50), " & vbCrLf & _
                "       @DOITFilePrimary varchar(50), " & vbCrLf & _
                "       @DOITFileSEcondary varchar(50), " & vbCrLf & _
                "       @KnowDrawPrim varchar(50), " & vbCrLf & _
                "       @KnowDrawSec varchar(50), " & vbCrLf & _
                "       @PostPrim varchar(50), " & vbCrLf & _
                "       @PostSec varchar(50), " & vbCrLf & _
                "       @RotatePart bit, " & vbCrLf & _
                "       @RotateAngle int, " & vbCrLf & _
                "       @PassedPartName varchar(100), " & vbCrLf & _
                "       @PartNum bigint, " & vbCrLf & _
                "       @OrginX varchar(50), " & vbCrLf & _
                "       @OrginY varchar(50), " & vbCrLf & _
                "       @OrginZ varchar(50), " & vbCrLf & _
                "       @UseSecKnow bit, " & vbCrLf & _
                "       @UseSecPost bit, " & vbCrLf & _
                "       @UseSecDOIT bit, " & vbCrLf & _
                "       @InheritJobKnw bit, " & vbCrLf & _
                "       @StartPointLong bit, " & vbCrLf & _
                "       @InheritLabelData bit, " & vbCrLf & _
                "       @CNCFileNameComponent varchar(100), " & vbCrLf & _
                "       @InheritPrimDOIT bit, " & vbCrLf & _
                "       @InheritPrimKnow bit, " & vbCrLf & _
                "       @InheritPrimPost bit, " & vbCrLf & _
                "       @InheritSecDOIT bit, " & vbCrLf & _
                "       @InheritSecKnow bit, " & vbCrLf & _
                "       @InheritSecPost bit, " & vbCrLf & _
                "       @times datetime, " & vbCrLf & _
                "       @ShapeDone bit, " & vbCrLf & _
                "       @LabelInfo5 varchar(99), " & vbCrLf & _
                "       @LabelInfo6 varchar(99), " & vbCrLf & _
                "       @LabelInfo7 varchar(99), " & vbCrLf & _
                "       @LabelInfo8 varchar(99), " & vbCrLf & _
                "       @MaterialID bigint, " & vbCrLf & _
                "       @NestPartRotation varchar(50), " & vbCrLf & _
                "       @FillerQty bigint, " & vbCrLf & _
                "       @OpenCartControlKey varchar(4), " & vbCrLf & _
                "       @Mirror bit, " & vbCrLf & _
                "       @MirrorType varchar(2) " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "INSERT INTO PartRecord (PartGUID, JobGUID, PartName, PartMaterial, XDim, YDim, ZDim, Qty, Description, IgnorePanel, Backside, LabelInfo1, LabelInfo2, LabelInfo3, LabelInfo4, CabVisOrCbware, ManualOrgin, Expansion3, Expansion4, Expansion5, Expansion6, Expansion7, Expansion8, Expansion9, Expansion10, NumberOfVars, PartType, IsAssembly, AssemblyGUID, DOITFilePrimary, DOITFileSEcondary, KnowDrawPrim, KnowDrawSec, PostPrim, PostSec, RotatePart, RotateAngle, PassedPartName, PartNum, OrginX, OrginY, OrginZ, UseSecKnow, UseSecPost, UseSecDOIT, InheritJobKnw, StartPointLong, InheritLabelData, CNCFileNameComponent, InheritPrimDOIT, InheritPrimKnow, InheritPrimPost, InheritSecDOIT, InheritSecKnow, InheritSecPost, times, ShapeDone, LabelInfo5, LabelInfo6, LabelInfo7, LabelInfo8, MaterialID, NestPartRotation, FillerQty, OpenCartControlKey, Mirror, MirrorType) " & vbCrLf & _
                "VALUES (@PartGUID, @JobGUID, @PartName, @PartMaterial, @XDim, @YDim, @ZDim, @Qty, @Description, @IgnorePanel, @Backside, @LabelInfo1, @LabelInfo2, @LabelInfo3, @LabelInfo4, @CabVisOrCbware, @ManualOrgin, @Expansion3, @Expansion4, @Expansion5, @Expansion6, @Expansion7, @Expansion8, @Expansion9, @Expansion10, @NumberOfVars, @PartType, @IsAssembly, @AssemblyGUID, @DOITFilePrimary, @DOITFileSEcondary, @KnowDrawPrim, @KnowDrawSec, @PostPrim, @PostSec, @RotatePart, @RotateAngle, @PassedPartName, @PartNum, @OrginX, @OrginY, @OrginZ, @UseSecKnow, @UseSecPost, @UseSecDOIT, @InheritJobKnw, @StartPointLong, @InheritLabelData, @CNCFileNameComponent, @InheritPrimDOIT, @InheritPrimKnow, @InheritPrimPost, @InheritSecDOIT, @InheritSecKnow, @InheritSecPost, @times, @ShapeDone, @LabelInfo5, @LabelInfo6, @LabelInfo7, @LabelInfo8, @MaterialID, @NestPartRotation, @FillerQty, @OpenCartControlKey, @Mirror, @MirrorType) " & vbCrLf & _
                "END"
        AlterSPInsertPartRecord = strSQL
    End Function
    ''' <summary>
    ''' Builds the PartRecord update. JobGUID is in the SET list, so a call can move a part from one
    ''' job to another while PartGUID stays the same.
    ''' </summary>
    Private Function AlterSPUpdatePartRecord() As String
        Dim strSQL As String
        ' Rows are matched by PartGUID, which is not in the SET list.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdatePartRecord] " & vbCrLf & _
                "       @PartGUID varchar(50), " & vbCrLf & _
                "       @JobGUID varchar(50), " & vbCrLf & _
                "       @PartName varchar(255), " & vbCrLf & _
                "       @PartMaterial varchar(50), " & vbCrLf & _
                "       @XDim varchar(50), " & vbCrLf & _
                "       @YDim varchar(50), " & vbCrLf & _
                "       @ZDim varchar(50), " & vbCrLf & _
                "       @Qty varchar(50), " & vbCrLf & _
                "       @Description varchar(100), " & vbCrLf & _
                "       @IgnorePanel bit, " & vbCrLf & _
                "       @Backside varchar(50), " & vbCrLf & _
                "       @LabelInfo1 varchar(50), " & vbCrLf & _
                "       @LabelInfo2 varchar(50), " & vbCrLf & _
                "       @LabelInfo3 varchar(50), " & vbCrLf & _
                "       @LabelInfo4 varchar(50), " & vbCrLf & _
                "       @CabVisOrCbware varchar(2), " & vbCrLf & _
                "       @ManualOrgin varchar(50), " & vbCrLf & _
                "       @Expansion3 varchar(50), " & vbCrLf & _
                "       @Expansion4 varchar(50), " & vbCrLf & _
                "       @Expansion5 varchar(50), " & vbCrLf & _
                "       @Expansion6 varchar(50), " & vbCrLf & _
                "       @Expansion7 varchar(50), " & vbCrLf & _
                "       @Expansion8 varchar(50), " & vbCrLf & _
                "       @Expansion9 varchar(50), " & vbCrLf & _
                "       @Expansion10 varchar(50), " & vbCrLf & _
                "       @NumberOfVars bigint, " & vbCrLf & _
                "       @PartType varchar(50), " & vbCrLf & _
                "       @IsAssembly bit, " & vbCrLf & _
                "       @AssemblyGUID varchar(50), " & vbCrLf & _
                "       @DOITFilePrimary varchar(50), " & vbCrLf & _
                "       @DOITFileSEcondary varchar(50), " & vbCrLf & _
                "       @KnowDrawPrim varchar(50), " & vbCrLf & _
                "       @KnowDrawSec varchar(50), " & vbCrLf & _
                "       @PostPrim varchar(50), " & vbCrLf & _
                "       @PostSec varchar(50), " & vbCrLf & _
                "       @RotatePart bit, " & vbCrLf & _
                "       @RotateAngle int, " & vbCrLf & _
                "       @PassedPartName varchar(100), " & vbCrLf & _
                "       @PartNum bigint, " & vbCrLf & _
                "       @OrginX varchar(50), " & vbCrLf & _
                "       @OrginY varchar(50), " & vbCrLf & _
                "       @OrginZ varchar(50), " & vbCrLf & _
                "       @UseSecKnow bit, " & vbCrLf & _
                "       @UseSecPost bit, " & vbCrLf & _
                "       @UseSecDOIT bit, " & vbCrLf & _
                "       @InheritJobKnw bit, " & vbCrLf & _
                "       @StartPointLong bit, " & vbCrLf & _
                "       @InheritLabelData bit, " & vbCrLf & _
                "       @CNCFileNameComponent varchar(100), " & vbCrLf & _
                "       @InheritPrimDOIT bit, " & vbCrLf & _
                "       @InheritPrimKnow bit, " & vbCrLf & _
                "       @InheritPrimPost bit, " & vbCrLf & _
                "       @InheritSecDOIT bit, " & vbCrLf & _
                "       @InheritSecKnow bit, " & vbCrLf & _
                "       @InheritSecPost bit, " & vbCrLf & _
                "       @times datetime, " & vbCrLf & _
                "       @ShapeDone bit, " & vbCrLf & _
                "       @LabelInfo5 varchar(99), " & vbCrLf & _
                "       @LabelInfo6 varchar(99), " & vbCrLf & _
                "       @LabelInfo7 varchar(99), " & vbCrLf & _
                "       @LabelInfo8 varchar(99), " & vbCrLf & _
                "       @MaterialID bigint, " & vbCrLf & _
                "       @NestPartRotation varchar(50), " & vbCrLf & _
                "       @FillerQty bigint, " & vbCrLf & _
                "       @OpenCartControlKey varchar(4), " & vbCrLf & _
                "       @Mirror bit, " & vbCrLf & _
                "       @MirrorType varchar(2) " & vbCrLf & _
                "AS " & vbCrLf & _
                "BEGIN " & vbCrLf & _
                "UPDATE PartRecord " & vbCrLf & _
                "SET 	JobGUID = @JobGUID, " & vbCrLf & _
                "PartName = @PartName, " & vbCrLf & _
                "PartMaterial = @PartMaterial, " & vbCrLf & _
                "XDim = @XDim, " & vbCrLf & _
                "YDim = @YDim, " & vbCrLf & _
                "ZDim = @ZDim, " & vbCrLf & _
                "Qty = @Qty, " & vbCrLf & _
                "Description = @Description, " & vbCrLf & _
                "IgnorePanel = @IgnorePanel, " & vbCrLf & _
                "Backside = @Backside, " & vbCrLf & _
                "LabelInfo1 = @LabelInfo1, " & vbCrLf & _
                "LabelInfo2 = @LabelInfo2, " & vbCrLf & _
                "LabelInfo3 = @LabelInfo3, " & vbCrLf & _
                "LabelInfo4 = @LabelInfo4, " & vbCrLf & _
                "CabVisOrCbware = @CabVisOrCbware, " & vbCrLf & _
                "ManualOrgin = @ManualOrgin, " & vbCrLf & _
                "Expansion3 = @Expansion3, " & vbCrLf & _
                "Expansion4 = @Expansion4, " & vbCrLf & _
                "Expansion5 = @Expansion5, " & vbCrLf & _
                "Expansion6 = @Expansion6, " & vbCrLf & _
                "Expansion7 = @Expansion7, " & vbCrLf & _
                "Expansion8 = @Expansion8, " & vbCrLf & _
                "Expansion9 = @Expansion9, " & vbCrLf & _
                "Expansion10 = @Expansion10, " & vbCrLf & _
                "NumberOfVars = @NumberOfVars, " & vbCrLf & _
                "PartType = @PartType, " & vbCrLf & _
                "IsAssembly = @IsAssembly, " & vbCrLf & _
                "AssemblyGUID = @AssemblyGUID, " & vbCrLf & _
                "DOITFilePrimary = @DOITFilePrimary, " & vbCrLf & _
                "DOITFileSEcondary = @DOITFileSEcondary, " & vbCrLf & _
                "KnowDrawPrim = @KnowDrawPrim, " & vbCrLf & _
                "KnowDrawSec = @KnowDrawSec, " & vbCrLf & _
                "PostPrim = @PostPrim, " & vbCrLf & _
                "PostSec = @PostSec, " & vbCrLf & _
                "RotatePart = @RotatePart, " & vbCrLf & _
                "RotateAngle = @RotateAngle, " & vbCrLf & _
                "PassedPartName = @PassedPartName, " & vbCrLf & _
                "PartNum = @PartNum, " & vbCrLf & _
                "OrginX = @OrginX, " & vbCrLf & _
                "OrginY = @OrginY, " & vbCrLf & _
                "OrginZ = @OrginZ, " & vbCrLf & _
                "UseSecKnow = @UseSecKnow, " & vbCrLf & _
                "UseSecPost = @UseSecPost, " & vbCrLf & _
                "UseSecDOIT = @UseSecDOIT, " & vbCrLf & _
                "InheritJobKnw = @InheritJobKnw, " & vbCrLf & _
                "StartPointLong = @StartPointLong, " & vbCrLf & _
                "InheritLabelData = @InheritLabelData, " & vbCrLf & _
                "CNCFileNameComponent = @CNCFileNameComponent, " & vbCrLf & _
                "InheritPrimDOIT = @InheritPrimDOIT, " & vbCrLf & _
                "InheritPrimKnow = @InheritPrimKnow, " & vbCrLf & _
                "InheritPrimPost = @InheritPrimPost, " & vbCrLf & _
                "InheritSecDOIT = @InheritSecDOIT, " & vbCrLf & _
                "InheritSecKnow = @InheritSecKnow, " & vbCrLf & _
                "InheritSecPost = @InheritSecPost, " & vbCrLf & _
                "times = @times, " & vbCrLf & _
                "ShapeDone = @ShapeDone, " & vbCrLf & _
                "LabelInfo5 = @LabelInfo5, " & vbCrLf & _
                "LabelInfo6 = @LabelInfo6, " & vbCrLf & _
                "LabelInfo7 = @LabelInfo7, " & vbCrLf & _
                "LabelInfo8 = @LabelInfo8, " & vbCrLf & _
                "MaterialID = @MaterialID, " & vbCrLf & _
                "NestPartRotation = @NestPartRotation, " & vbCrLf & _
                "FillerQty = @FillerQty, " & vbCrLf & _
                "OpenCartControlKey = @OpenCartControlKey, " & vbCrLf & _
                "Mirror = @Mirror, " & vbCrLf & _
                "MirrorType = @MirrorType " & vbCrLf & _
                "WHERE PartGUID = @PartGUID " & vbCrLf & _
                "END"
        AlterSPUpdatePartRecord = strSQL
    End Function

    ''' <summary>
    ''' Builds spUpdateSystemDefaults. Several path parameters are varchar(50), DefaultSCNDir,
    ''' DefaultDWGDir and DefaultDXFDir are varchar(255), and the printer and folder paths are
    ''' varchar(254).
    ''' </summary>
    Private Function AlterSPUpdateSystemDefaults() As String
        Dim strSQL As String

        ' This UPDATE has no WHERE clause, so every row of SystemDefaults receives the same
        ' values.
        strSQL = "ALTER PROCEDURE [dbo].[spUpdateSystemDefaults]" & vbNewLine & _
                "       @KnwDwgDir varchar(50), " & vbNewLine & _
                "       @DOITFileDir varchar(50), " & vbNewLine & _
                "       @GCodeFileDir varchar(50), " & vbNewLine & _
                "       @DefaultSCNDir varchar(255), " & vbNewLine & _
                "       @DefaultDWGDir varchar(255), " & vbNewLine & _
                "       @DefaultDXFDir varchar(255), " & vbNewLine & _
                "       @OutsideNestLayers varchar(50), " & vbNewLine & _
                "       @DOITLayers varchar(50), " & vbNewLine & _
                "       @StartPointShiftLayers varchar(50), " & vbNewLine & _
                "       @ZALNENIXPath varchar(50), " & vbNewLine & _
                "       @ZALNENIXVersion varchar(50), " & vbNewLine & _
                "       @ZALNENIXFullVersion varchar(50), " & vbNewLine & _
                "       @DataBasePath varchar(50), " & vbNewLine & _
                "       @LabelFile varchar(50), " & vbNewLine & _
                "       @SmallArea varchar(50), " & vbNewLine & _
                "       @IsOldFormat bit, " & vbNewLine & _
                "       @ScrapManagement bit, " & vbNewLine & _
                "       @WmfFile bit, " & vbNewLine & _
                "       @RenameLayers bit, " & vbNewLine & _
                "       @MeasurementSystem int, " & vbNewLine & _
                "       @DefaultMaterial varchar(50), " & vbNewLine & _
                "       @DefaultInQueue varchar(50), " & vbNewLine & _
                "       @DefaultOutQueue varchar(50), " & vbNewLine & _
                "       @DefaultStaticQueue varchar(50), " & vbNewLine & _
                "       @DefaultQty int, " & vbNewLine & _
                "       @NameSpace1 int, " & vbNewLine & _
                "       @NameSpace2 int, " & vbNewLine & _
                "       @NameSpace3 int, " & vbNewLine & _
                "       @NameSpace4 int, " & vbNewLine & _
                "       @NameSpace5 int, " & vbNewLine & _
                "       @AxesIdentifier bit, " & vbNewLine & _
                "       @UseDelimiter bit, " & vbNewLine & _
                "       @DelimiterStandard int, " & vbNewLine & _
                "       @DelimiterOther varchar(10), " & vbNewLine & _
                "       @MatAttrib1 varchar(50), " & vbNewLine & _
                "       @MatAttrib2 varchar(50), " & vbNewLine & _
                "       @MatAttrib3 varchar(50), " & vbNewLine & _
                "       @MatAttrib4 varchar(50), " & vbNewLine & _
                "       @MatAttrib5 varchar(50), " & vbNewLine & _
                "       @MatAttrib6 varchar(50), " & vbNewLine & _
                "       @MatAttrib7 varchar(50), " & vbNewLine & _
                "       @MatAttrib8 varchar(50), " & vbNewLine & _
                "       @MatAttrib9 varchar(50), " & vbNewLine & _
                "       @MatAttrib10 varchar(50), " & vbNewLine & _
                "       @TurnOffThoughtBubbleHelp bit, " & vbNewLine & _
                "       @ShapeDoneFolder varchar(254), " & vbNewLine & _
                "       @ShapeDone bit, " & vbNewLine & _
                "       @AutoNestPartsPath varchar(254), " & vbNewLine & _
                "       @OutsideLayerPrefix bit, " & vbNewLine & _
                "       @EnableTiaraSS bit, " & vbNewLine & _
                "       @EnableMaterialHandling bit, " & vbNewLine & _
                "       @EnableGCodeScanning bit, " & vbNewLine & _
                "       @DefaultPrinter varchar(254), " & vbNewLine & _
                "       @AutoPrintLimitCheckRpt bit, " & vbNewLine & _
                "       @IncludeDynVars bit, " & vbNewLine & _
                "       @MatDescCode bigint, " & vbNewLine & _
                "       @WindowWidth bigint, " & vbNewLine & _
                "       @WindowHeight bigint, " & vbNewLine & _
                "       @lvJobsHeight bigint, " & vbNewLine & _
                "       @dgPartsHeight bigint, " & vbNewLine & _
                "       @SplitContainerDistance bigint, " & vbNewLine & _
                "       @PAGMaterials bigint, " & vbNewLine & _
                "       @ContinuousJobId bit, " & vbNewLine & _
                "       @SubfolderCodeSingleDWGs bit, " & vbNewLine & _
                "       @SubfolderLabels bit, " & vbNewLine & _
                "       @SubfolderNestedDWGS bit, " & vbNewLine & _
                "       @SubfolderReports bit, " & vbNewLine & _
                "       @DefaultImpWizard varchar(50), " & vbNewLine & _
                "       @ShowPartProperties bit,  " & vbNewLine & _
                "       @TouchNPrintLabel varchar(100) " & vbNewLine & _
                "AS " & vbNewLine & _
                "BEGIN " & vbNewLine & _
                "	UPDATE SystemDefaults " & vbNewLine & _
                "	SET 	KnwDwgDir =        @KnwDwgDir, " & vbNewLine & _
                "	DOITFileDir =        @DOITFileDir, " & vbNewLine & _
                "	GCodeFileDir =        @GCodeFileDir, " & vbNewLine & _
                "	DefaultSCNDir =        @DefaultSCNDir, " & vbNewLine & _
                "	DefaultDWGDir =        @DefaultDWGDir, " & vbNewLine & _
                "	DefaultDXFDir =        @DefaultDXFDir, " & vbNewLine & _
                "	OutsideNestLayers =        @OutsideNestLayers, " & vbNewLine & _
                "	DOITLayers =        @DOITLayers, " & vbNewLine & _
                "	StartPointShiftLayers =        @StartPointShiftLayers, " & vbNewLine & _
                "	ZALNENIXPath =        @ZALNENIXPath, " & vbNewLine & _
                "	ZALNENIXVersion =        @ZALNENIXVersion, " & vbNewLine & _
                "	ZALNENIXFullVersion =        @ZALNENIXFullVersion, " & vbNewLine & _
                "	DataBasePath =        @DataBasePath, " & vbNewLine & _
                "	LabelFile =        @LabelFile, " & vbNewLine & _
                "	SmallArea =        @SmallArea, " & vbNewLine & _
                "	IsOldFormat =        @IsOldFormat, " & vbNewLine & _
                "	ScrapManagement =        @ScrapManagement, " & vbNewLine & _
                "	WmfFile =        @WmfFile, " & vbNewLine & _
                "	RenameLayers =        @RenameLayers, " & vbNewLine & _
                "	MeasurementSystem =        @MeasurementSystem, " & vbNewLine & _
                "	DefaultMaterial =        @DefaultMaterial, " & vbNewLine & _
                "	DefaultInQueue =        @DefaultInQueue, " & vbNewLine & _
                "	DefaultOutQueue =        @DefaultOutQueue, " & vbNewLine & _
                "	DefaultStaticQueue =        @DefaultStaticQueue, " & vbNewLine & _
                "	DefaultQty =        @DefaultQty, " & vbNewLine & _
                "	NameSpace1 =        @NameSpace1, " & vbNewLine & _
                "	NameSpace2 =        @NameSpace2, " & vbNewLine & _
                "	NameSpace3 =        @NameSpace3, " & vbNewLine & _
                "	NameSpace4 =        @NameSpace4, " & vbNewLine & _
                "	NameSpace5 =        @NameSpace5, " & vbNewLine & _
                "	AxesIdentifier =        @AxesIdentifier, " & vbNewLine & _
                "	UseDelimiter =        @UseDelimiter, " & vbNewLine & _
                "	DelimiterStandard =        @DelimiterStandard, " & vbNewLine & _
                "	DelimiterOther =        @DelimiterOther, " & vbNewLine & _
                "	MatAttrib1 =        @MatAttrib1, " & vbNewLine & _
                "	MatAttrib2 =        @MatAttrib2, " & vbNewLine & _
                "	MatAttrib3 =        @MatAttrib3, " & vbNewLine & _
                "	MatAttrib4 =        @MatAttrib4, " & vbNewLine & _
                "	MatAttrib5 =        @MatAttrib5, " & vbNewLine & _
                "	MatAttrib6 =        @MatAttrib6, " & vbNewLine & _
                "	MatAttrib7 =        @MatAttrib7, " & vbNewLine & _
                "	MatAttrib8 =        @MatAttrib8, " & vbNewLine & _
                "	MatAttrib9 =         @MatAttrib9, " & vbNewLine & _
                "	MatAttrib10 =        @MatAttrib10, " & vbNewLine & _
                "	TurnOffThoughtBubbleHelp =        @TurnOffThoughtBubbleHelp, " & vbNewLine & _
                "	ShapeDoneFolder =        @ShapeDoneFolder, " & vbNewLine & _
                "	ShapeDone =        @ShapeDone, " & vbNewLine & _
                "	AutoNestPartsPath =        @AutoNestPartsPath, " & vbNewLine & _
                "	OutsideLayerPrefix =        @OutsideLayerPrefix, " & vbNewLine & _
                "	EnableTiaraSS =        @EnableTiaraSS, " & vbNewLine & _
                "	EnableMaterialHandling =        @EnableMaterialHandling, " & vbNewLine & _
                "	EnableGCodeScanning =        @EnableGCodeScanning, " & vbNewLine & _
                "	DefaultPrinter =        @DefaultPrinter, " & vbNewLine & _
                "	AutoPrintLimitCheckRpt =        @AutoPrintLimitCheckRpt, " & vbNewLine & _
                "	IncludeDynVars =        @IncludeDynVars, " & vbNewLine & _
                "	MatDescCode =        @MatDescCode, " & vbNewLine & _
                "	WindowWidth =        @WindowWidth, " & vbNewLine & _
                "	WindowHeight =        @WindowHeight, " & vbNewLine & _
                "	lvJobsHeight =        @lvJobsHeight, " & vbNewLine & _
                "	dgPartsHeight =        @dgPartsHeight, " & vbNewLine & _
                "	SplitContainerDistance =        @SplitContainerDistance, " & vbNewLine & _
                "	PAGMaterials =        @PAGMaterials, " & vbNewLine & _
                "	ContinuousJobId =        @ContinuousJobId, " & vbNewLine & _
                "	SubfolderCodeSingleDWGs =        @SubfolderCodeSingleDWGs, " & vbNewLine & _
                "	SubfolderLabels =        @SubfolderLabels, " & vbNewLine & _
                "	SubfolderNestedDWGS =        @SubfolderNestedDWGS, " & vbNewLine & _
                "	SubfolderReports =        @SubfolderReports, " & vbNewLine & _
                "	DefaultImpWizard =        @DefaultImpWizard, " & vbNewLine & _
                "	ShowPartProperties =        @ShowPartProperties, " & vbNewLine & _
                "   TouchNPrintLabel =      @TouchNPrintLabel " & vbNewLine & _
                "	END"
        AlterSPUpdateSystemDefaults = strSQL
    End Function
    ''' <summary>
    ''' Adds MaterialFormat to WizFormat. Unlike the Add methods there is no backfill, so existing
    ''' rows keep NULL in this column.
    ''' </summary>
    Public Function FixWizFormatTable() As Boolean
        Dim strSQL As String
        strSQL = "Alter Table WizFormat Add MaterialFormat bit "
        ' Only a freshly added column leads to the rewrite. On a database that already has
        ' MaterialFormat, the WizFormat procedures are left as they are.
        If ExecuteQuery("FixWizFormatTable", strSQL) Then
            ' The labels passed name the PartRecord procedures, but the SQL text is what runs, and
            ' it rewrites the WizFormat procedures. Both name MaterialFormat, so they compile only
            ' after the ADD above has succeeded.
            ExecuteQuery("AlterSPInsertPartRecord", AlterSPInsertWizFormat)
            ExecuteQuery("AlterSPUpdatePartRecord", AlterSPUpdateWizFormat)
        End If
    End Function

End Class
