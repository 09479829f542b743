' Shared test fixture of the tests that use the database (alraLio.Tests, telvoDex.Tests and others link this file): the SQL Server stand-in answering .\RCIMSQLDATA2012 (started on a temp data folder when nothing answers) and the default database Automation made from the install scripts.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

<CollectionDefinition("sql")>
Public Class SqlCollection
    Implements ICollectionFixture(Of SqlFixture)
End Class

Public Class SqlFixture
    Implements IDisposable

    Public Const Master As String = "data source=.\RCIMSQLDATA2012;initial catalog=master;user id=sa;password=<sa_password>;Connect Timeout=5"
    Public Const Bin As String = "C:\Router-SELTEVIA\Automation\bin\"
    Public Const Backups As String = "C:\Router-SELTEVIA\Automation\Database\Backups\"
    Private Const AppKey As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"
    Private ReadOnly mLock As FileStream
    Private ReadOnly mSaved As New Dictionary(Of String, String)
    Private mServer As Process
    Private mDataLocation As Object
    Private mTempRoot As String = ""
    Private ReadOnly mMarker As String = Path.Combine(Path.GetTempPath(), "rcim-sql-tests.sqldatalocation")

    Public Sub New()
        ' One fixture at a time across test assemblies: they share the server, the settings files and the registry.
        Dim lockPath As String = Path.Combine(Path.GetTempPath(), "rcim-sql-tests.lock")
        Dim giveUp As Date = Now.AddMinutes(30)
        Do
            Try
                mLock = New FileStream(lockPath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
                mLock.Lock(0, 1)    ' Mono keeps FileShare within one process; the record lock holds across processes
            Catch ex As IOException
                If mLock IsNot Nothing Then mLock.Dispose()
                mLock = Nothing
                If Now > giveUp Then Throw New TimeoutException("Another test run has held " & lockPath & " for 30 minutes.")
                Threading.Thread.Sleep(500)
            End Try
        Loop While mLock Is Nothing
        If File.Exists(mMarker) Then
            ' a run that was killed left SQLDATALOCATION on its temp folder: put the saved value back
            Registry.SetValue(AppKey, "SQLDATALOCATION", File.ReadAllText(mMarker))
            File.Delete(mMarker)
        End If
        For Each f As String In {"DBSettings.xml", "DBSettings.xsd"}
            mSaved(f) = File.ReadAllText(Bin & f)
        Next
        For Each d As String In {"Knowledge", "DOIT"}
            Directory.CreateDirectory("C:\Router-SELTEVIA\Automation\" & d)
        Next
        Directory.CreateDirectory(Backups)
        Try
            If Not CanConnect() Then StartServer()
            Using cn As New SqlConnection(Master)
                cn.Open()
                If Not DatabaseExists(cn, "Automation") Then CreateFromScripts(cn, "Automation")
                If Not File.Exists(Backups & "NewDB.bak") Then
                    If Not DatabaseExists(cn, "NewDB") Then CreateFromScripts(cn, "NewDB")
                    Exec(cn, "BACKUP DATABASE [NewDB] TO DISK = N'" & Backups & "NewDB.bak' WITH INIT")
                    Exec(cn, "DROP DATABASE [NewDB]")
                End If
            End Using
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    Public Shared Function CanConnect() As Boolean
        Try
            Using cn As New SqlConnection(Master)
                cn.Open()
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Starts the stand-in on C:\Temp\RcimSqlTest&lt;pid&gt;\Data and points SQLDATALOCATION there while the tests run.</summary>
    Private Sub StartServer()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "SelleNex.sln"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Dim dll As String = Path.Combine(root, "stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll")
        mTempRoot = "C:\Temp\RcimSqlTest" & Process.GetCurrentProcess().Id
        Dim dataDir As String = Environment.GetEnvironmentVariable("WINDRIVES") & "/c/Temp/RcimSqlTest" & Process.GetCurrentProcess().Id & "/Data"
        Directory.CreateDirectory(dataDir)
        mDataLocation = Registry.GetValue(AppKey, "SQLDATALOCATION", Nothing)
        File.WriteAllText(mMarker, CStr(If(mDataLocation, "")))
        Registry.SetValue(AppKey, "SQLDATALOCATION", mTempRoot)
        Dim psi As New ProcessStartInfo("dotnet", """" & dll & """ --data """ & dataDir & """ --sa-password ""<sa_password>""")
        psi.UseShellExecute = False
        mServer = Process.Start(psi)
        Dim waited As Integer = 0
        Do Until CanConnect()
            Threading.Thread.Sleep(500)
            waited += 1
            If waited > 60 Then Throw New InvalidOperationException("The SQL Server stand-in did not answer.")
        Loop
    End Sub

    Public Shared Function DatabaseExists(cn As SqlConnection, name As String) As Boolean
        Using cmd As New SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE name = @n", cn)
            cmd.Parameters.AddWithValue("@n", name)
            Return CInt(cmd.ExecuteScalar()) > 0
        End Using
    End Function

    Public Shared Sub Exec(cn As SqlConnection, sql As String)
        Using cmd As New SqlCommand(sql, cn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>As clsSQLFunc.CreateDefaultDatabase: CREATE DATABASE with the logical files &lt;name&gt;_data and _log,
    ''' both install scripts as one batch each, then _spCreateTables.</summary>
    Public Shared Sub CreateFromScripts(cn As SqlConnection, name As String)
        Dim files As String = Registry.GetValue(AppKey, "SQLDATALOCATION", "") & "\Data\" & name
        Exec(cn, "CREATE DATABASE [" & name & "] ON PRIMARY (NAME = [" & name & "_data], FILENAME = '" & files & ".mdf') LOG ON (NAME = [" & name & "_log], FILENAME = '" & files & ".ldf')")
        Using db As New SqlConnection(Master.Replace("initial catalog=master", "initial catalog=" & name))
            db.Open()
            Exec(db, File.ReadAllText(Bin & "sqlCreateTables.sql"))
            Exec(db, File.ReadAllText(Bin & "sqlCreateStoredProcs.sql"))
            Exec(db, "EXEC _spCreateTables")
        End Using
    End Sub

    ''' <summary>Puts back the settings files found at the start (one row: Automation, the default).</summary>
    Public Sub RestoreSettings()
        For Each f As String In mSaved.Keys
            File.WriteAllText(Bin & f, mSaved(f))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RestoreSettings()
        If mServer IsNot Nothing Then
            If Not mServer.HasExited Then mServer.Kill()
            mServer.WaitForExit(10000)
            Registry.SetValue(AppKey, "SQLDATALOCATION", If(mDataLocation, ""))
            File.Delete(mMarker)
            Try
                Directory.Delete(mTempRoot, True)
            Catch ex As IOException
            End Try
        End If
        mLock.Dispose()
    End Sub
End Class
