' Module-level helpers that set up and maintain the application's SQL Server database. They build
' SQL-login connection strings, create the database and its tables and stored procedures from
' script files or server procedures, read and write registry values, and rewrite connection
' strings in an XML settings file. State is shared through module fields. FormatAConnectionString
' sets ConnectionString, which the SQL helpers read. CreateDB creates conn, which ExecuteSQLStmt
' then reuses, so conn must be assigned before ExecuteSQLStmt runs. Most failures are shown in a
' message box and turned into a False or empty result.
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient

Module bsFunctions
#Region "Global module level-scope objects and variables"

    ''' <summary>
    ''' Fixed fragments that FormatAConnectionString joins with the server, catalog and user, so any
    ''' change here alters every connection string built there.
    ''' </summary>
    Friend ConnectionString1 As String = "Server="
    Friend ConnectionString2 As String = "; initial catalog="
    Friend ConnectionString3 As String = "; user id="
    Friend bCustomConnectionString As Boolean
    ''' <summary>
    ''' Holds the string FormatAConnectionString built most recently. CreateDB, ExecuteSQLStmt,
    ''' CreateTables and RunCreateStoredProceduresSP all connect with it, so it must be set before
    ''' any of them runs.
    ''' </summary>
    Friend ConnectionString As String
    Friend reader As SqlDataReader = Nothing
    ''' <summary>
    ''' Shared connection that CreateDB creates. On every call ExecuteSQLStmt closes it if needed,
    ''' points it at ConnectionString and reopens it, and it stays open afterwards.
    ''' </summary>
    Friend conn As SqlConnection = Nothing
    Friend cmd As SqlCommand = Nothing
    ''' <summary>
    ''' RCIMWork gives the base folder from which the script and settings paths under
    ''' \Automation\bin are built.
    ''' </summary>
    Public objCommonSettings As New rc_wcf_RemoteCommAPI.clsSettings
    Public DBData As DataTable

#End Region

    ''' <summary>
    ''' Builds a SQL-login string, e.g. "srv ", "sa", "pw" and "Plant" give "Server=srv; initial
    ''' catalog=Plant; user id=sa; password=pw". It also overwrites the module-level
    ''' ConnectionString that ExecuteSQLStmt and the stored-procedure runners read.
    ''' </summary>
    Friend Function FormatAConnectionString(sServerName As String, sUser As String, sPassword As String, sCatalog As String) As String
        ConnectionString = ""
        ConnectionString &= ConnectionString1 & sServerName.Trim
        ConnectionString &= ConnectionString2 & sCatalog
        ConnectionString &= ConnectionString3 & sUser & "; password=" & sPassword
        Return ConnectionString
    End Function

    ''' <summary>
    ''' Runs the table script and then the procedure script from the work folder, stopping after a
    ''' table failure so the procedure script never runs. If a file cannot be read, GetFileContents
    ''' returns "", and ExecuteSQLStmt then returns False because an empty command text makes
    ''' ExecuteNonQuery raise InvalidOperationException.
    ''' </summary>
    Friend Function CreateInitialStoredProcedures() As Boolean
        Dim dbCreateScript As String = objCommonSettings.RCIMWork & "\Automation\bin\sqlCreateTables.sql"
        If ExecuteSQLStmt(GetFileContents(dbCreateScript)) Then
        Else
            MsgBox("Tables not Created Successfully")
            Return False
        End If
        dbCreateScript = objCommonSettings.RCIMWork & "\Automation\bin\sqlCreateStoredProcs.sql"
        If ExecuteSQLStmt(GetFileContents(dbCreateScript)) Then
            Return True
        Else
            MsgBox("Stored Procedures not Created Successfully")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Maps the hive enum to its root key, opens Key read-only and converts the named value with
    ''' CStr, so a DWORD of 1 comes back as "1". A missing key leaves the result Nothing.
    ''' </summary>
    Public Function RegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        'Return a value from the registry
        Dim rk, rkSub As Microsoft.Win32.RegistryKey
        Dim sVal As String
        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                rk = Microsoft.Win32.Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig
                rk = Microsoft.Win32.Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser
                rk = Microsoft.Win32.Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.DynData
                rk = Microsoft.Win32.Registry.DynData
            Case Microsoft.Win32.RegistryHive.LocalMachine
                rk = Microsoft.Win32.Registry.LocalMachine
            Case Microsoft.Win32.RegistryHive.PerformanceData
                rk = Microsoft.Win32.Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.Users
                rk = Microsoft.Win32.Registry.Users
        End Select
        Try
            rkSub = rk.OpenSubKey(Key)
            If rkSub Is Nothing Then
            Else
                sVal = CStr(rkSub.GetValue(ValueName))
            End If
        Catch ex As System.Exception
            ErrInfo = ex.Message
        Finally
            ' Runs on success and failure alike. Because VB compares Nothing equal to "", a
            ' missing key, a missing value and an empty value all get this message, but only when
            ' ErrInfo was still empty, so an exception message or one passed in by the caller is
            ' kept.
            If ErrInfo = "" And sVal = "" Then ErrInfo = "No value found for requested registry key"
        End Try
        Return sVal
    End Function

    ''' <summary>
    ''' The restriction array follows the OLE DB order catalog, schema, table name, table type, so
    ''' only rows of type TABLE come back. Each row's catalog and schema are shown in a message box,
    ''' and the Using block closes the connection when the table is returned.
    ''' </summary>
    Public Function GetSchemaTable(connectionString As String) As DataTable

        Using connection As New OleDb.OleDbConnection(connectionString)

            connection.Open()

            Dim schemaTable As DataTable =
                connection.GetOleDbSchemaTable(
                OleDb.OleDbSchemaGuid.Tables,
                New Object() {Nothing, Nothing, Nothing, "TABLE"})

            Dim row As DataRow

            For Each row In schemaTable.Rows
                MsgBox(row(0).ToString & "   " & row(1).ToString)
            Next
            Return schemaTable
        End Using
    End Function

    ''' <summary>
    ''' The connection is closed first because its ConnectionString cannot be changed while it is
    ''' open. Open sits outside the Try, so connection failures reach the caller. A server error is
    ''' shown and returns False, while an InvalidOperationException, such as one from empty SQL,
    ''' returns False silently.
    ''' </summary>
    Friend Function ExecuteSQLStmt(sql As String) As Boolean
        If Not conn.State = ConnectionState.Open Then
        Else
            conn.Close()
        End If
        conn.ConnectionString = ConnectionString
        conn.Open()
        cmd = New SqlCommand(sql, conn)

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
            Return False
        Catch ex As InvalidOperationException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts both files in psDataLocation under the trimmed name. Brackets are escaped for
    ''' identifiers and quotes for file literals, so the name "My]DB " becomes [My]]DB] with logical
    ''' file names [My]]DB_data] and [My]]DB_log], and the data file becomes My]DB.mdf.
    ''' </summary>
    Friend Function CreateDB(sDatabaseName As String, psDataLocation As String) As Boolean
        conn = New System.Data.SqlClient.SqlConnection(ConnectionString)
        Dim sql As String
        Dim MdfDBFileName As String = psDataLocation & "\" & sDatabaseName.Trim() & ".mdf"
        Dim LdfDBFileName As String = psDataLocation & "\" & sDatabaseName.Trim() & ".ldf"
        Dim sSafeName As String = sDatabaseName.Trim().Replace("]", "]]")

        If conn.State = ConnectionState.Open Then
        Else
            conn.Open()
        End If
        sql = "CREATE DATABASE [" & sSafeName & "] ON PRIMARY(Name=[" & sSafeName & "_data], filename = '" & MdfDBFileName.Replace("'", "''") & "', size=300MB,maxsize=UNLIMITED, filegrowth=50MB)" & _
              "log on(name=[" & sSafeName & "_log], filename='" & LdfDBFileName.Replace("'", "''") & "',size=50MB,maxsize=UNLIMITED,filegrowth=10MB)"

        ' When ExecuteSQLStmt fails, the function falls through and returns the Boolean default,
        ' False.
        If ExecuteSQLStmt(sql) Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Wraps CreateTables so that a failure is reported to the user as well as returned.
    ''' </summary>
    Friend Function RunTableCreateSP() As Boolean
        If CreateTables() Then
            Return True
        Else
            MsgBox("Tables not Created Successfully")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Calls the server-side procedure _spCreateStoredProcedures on its own connection, independent
    ''' of conn. Open is outside the Try, so connection errors propagate, while any error from the
    ''' procedure returns False, and the Finally block disposes the connection either way.
    ''' </summary>
    Friend Function RunCreateStoredProceduresSP() As Boolean
        Dim cmd As New SqlCommand
        Dim myConnection As New SqlConnection(ConnectionString)
        myConnection.Open()
        cmd = myConnection.CreateCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "_spCreateStoredProcedures"
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            Return False
        Finally
            myConnection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file with StreamReader's default encoding detection. On any error the
    ''' message goes to ErrInfo and a message box, and "" is returned, which callers such as
    ''' CreateInitialStoredProcedures pass straight on as SQL text.
    ''' </summary>
    Friend Function GetFileContents(ByVal FullPath As String,
           Optional ByRef ErrInfo As String = "") As String
        ' Loads file

        Dim strContents As String
        Dim objReader As StreamReader

        Try

            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
            MsgBox(ErrInfo)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as RunCreateStoredProceduresSP, but it calls _spCreateTables. It opens a
    ''' private connection from ConnectionString, lets Open errors propagate and turns any execution
    ''' error into False.
    ''' </summary>
    Friend Function CreateTables() As Boolean
        Dim cmd As New SqlCommand
        Dim myConnection As New SqlConnection(ConnectionString)
        myConnection.Open()
        cmd = myConnection.CreateCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "_spCreateTables"
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            Return False
        Finally
            myConnection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Finds a SQL Server data folder in two registry steps: first it maps a named instance to its
    ''' instance id, then it reads that id's setup\SQLDataRoot. For example, id "ABC" leads to key
    ''' ...\Microsoft SQL Server\ABC\setup, and a root of "D:\Sql" gives "D:\Sql\data". If both
    ''' lookups fail, the result is just "\data".
    ''' </summary>
    Friend Function GetDataPath() As String
        Dim rcimInstanceId As String
        Dim sqlDataDir As String
        Dim rootDir As String
        Dim ERR_STRING As String = ""

        ' ERR_STRING is shared by both lookups, and RegValue only writes to it while it is empty,
        ' so it keeps the first failure's message.
        rcimInstanceId = RegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL", "RCIMSQLDATA2012", ERR_STRING)
        sqlDataDir = "SOFTWARE\Microsoft\Microsoft SQL Server\" & rcimInstanceId & "\setup"
        rootDir = RegValue(Microsoft.Win32.RegistryHive.LocalMachine, sqlDataDir, "SQLDataRoot", ERR_STRING)
        Return rootDir & "\data"
    End Function

    Public Function WriteToRegistry(ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object) As Boolean
        WriteToRegistry = True
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim regParentKey As Microsoft.Win32.RegistryKey

        Try
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot
                    regParentKey = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig
                    regParentKey = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser
                    regParentKey = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData
                    regParentKey = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine
                    regParentKey = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData
                    regParentKey = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users
                    regParentKey = Microsoft.Win32.Registry.Users
            End Select

            ' The key is opened writable and created when absent. Any exception makes the
            ' result False.
            regKey = regParentKey.OpenSubKey(SubKeyName, True)
            If regKey Is Nothing Then
                'Create sub key.
                regKey = regParentKey.CreateSubKey(SubKeyName)
            End If

            ' SetValue chooses the registry kind from the value's .NET type, so an Integer is
            ' stored as a DWORD and a String as a string value.
            regKey.SetValue(ValueName, Value)

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function StoreConnectionString(ByVal psConnString As String, psDatabaseName As String) As Boolean
        Try
            StoreConnectionString = True
        Catch ex As System.Exception
            StoreConnectionString = False
        End Try
    End Function

    ''' <summary>
    ''' Opens SubKeyName writable, creating it if absent, and treats each of its value names as a
    ''' database name. Any exception makes the function return Nothing instead of a collection.
    ''' </summary>
    Public Function RetrieveValueList(ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String) As Collection
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim regParentKey As Microsoft.Win32.RegistryKey
        Dim sDatabaseName As String
        Dim coll As New Collection
        Dim dbList() As String
        Dim dbRecord As clsGenericDataTypes.DatabaseRecord
        Try
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot
                    regParentKey = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig
                    regParentKey = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser
                    regParentKey = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData
                    regParentKey = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine
                    regParentKey = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData
                    regParentKey = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users
                    regParentKey = Microsoft.Win32.Registry.Users
            End Select

            regKey = regParentKey.OpenSubKey(SubKeyName, True)
            If regKey Is Nothing Then
                'Create sub key.
                regKey = regParentKey.CreateSubKey(SubKeyName)
            End If
            dbList = regKey.GetValueNames()
            dbRecord = New clsGenericDataTypes.DatabaseRecord
            For Each sDatabaseName In dbList

                dbRecord.DatabaseName = sDatabaseName
                ' The connection string is always read from the fixed install-database key under
                ' HKEY_CURRENT_USER, whatever hive and subkey the caller passed.
                dbRecord.ConnectionString = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Bravinor\Router-SELTEVIA 2008\InstallDatabase", sDatabaseName)
                coll.Add(dbRecord)
            Next
            For Each rec As clsGenericDataTypes.DatabaseRecord In coll
                dbRecord = rec
            Next
            Return coll
        Catch ex As System.Exception

        End Try
    End Function

    ''' <summary>
    ''' The schema is read before the data so that the Database, Server and ConnectionString columns
    ''' exist with their declared types. Both files are written back only when at least one row
    ''' changed. On an exception a message is shown and the function returns the default False.
    ''' </summary>
    Friend Function UpdateDatabaseList() As Boolean
        Dim fUpdatedXMLNeeded As Boolean = False
        Dim dtTable As DataTable = New DataTable

        Try

            dtTable.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
            dtTable.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
            For Each dRow As DataRow In dtTable.Rows
                Dim sDatabase As String = dRow.Item("Database").ToString
                Dim sServer As String = dRow.Item("Server").ToString
                ' The check ignores case. Rows already using a trusted connection are kept; others
                ' are rewritten by FormatAConnectionString.
                If dRow.Item("ConnectionString").ToString.ToUpper.Contains("TRUSTED_CONNECTION") Then
                Else
                    ' Besides returning the new string, FormatAConnectionString overwrites the
                    ' module's ConnectionString, so after the loop it holds the string of the last
                    ' row rewritten.
                    dRow.Item("ConnectionString") = FormatAConnectionString(sServer, "sa", "<password>", sDatabase)
                    fUpdatedXMLNeeded = True
                End If
            Next
            If fUpdatedXMLNeeded Then
                ' AcceptChanges marks every row unchanged before the table is saved back to the
                ' same XML and schema files it was loaded from.
                dtTable.AcceptChanges()
                dtTable.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
                dtTable.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
            End If
            dtTable.Dispose()
            Return True
        Catch ex As Exception
            MsgBox("Failure in UpdateDatabaseList. Error reported was: " & ex.Message)
        End Try
    End Function


End Module
