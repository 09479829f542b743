Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Needs the run environment of env.sh (WINDRIVES, the WinPaths preload, the registry seeded from
''' install/registry/autocad.reg) and the SQL Server stand-in serving the Automation database.
''' </summary>
Public Class ExposerTests
    Private Const Bin As String = "C:\Router-SELTEVIA\Automation\bin\"

    Private Shared Function Conn() As SqlConnection
        Dim dt As New DataTable
        dt.ReadXmlSchema(Bin & "DBSettings.xsd")
        dt.ReadXml(Bin & "DBSettings.xml")
        Return New SqlConnection(CStr(dt.Select("IsDefaultDatabase = True")(0)("ConnectionString")))
    End Function

    <Fact>
    Public Sub HostedPluginWritesStatusRows()
        Assert.False(String.IsNullOrEmpty(Environment.GetEnvironmentVariable("WINDRIVES")), "source env.sh first")
        Dim here = AppDomain.CurrentDomain.BaseDirectory
        Dim root = Path.GetFullPath(Path.Combine(here, "..", "..", "..", "..", ".."))
        ' The plug-in where the registry's LOADER names it; the host from its own build.
        File.Copy(Path.Combine(root, "011_AutoCAD2008Exposer", "src", "bin", "Debug", "net48", "AutoCAD2008Exposer.dll"), Bin & "AutoCAD2008Exposer.dll", True)
        Dim acad = Path.Combine(root, "stubs", "AutoCAD", "acad", "bin", "Debug", "net48", "acad.exe")
        Using c = Conn()
            c.Open()
            Call New SqlCommand("DELETE FROM SysVarChangedEntries", c).ExecuteNonQuery()
        End Using
        Dim job = Guid.NewGuid.ToString
        File.WriteAllText("C:\Router-SELTEVIA\Automation\job.txt", job & ",0,1" & vbCrLf)
        ' What the nesting engine's startup LISP reports as it works, then its end signal.
        File.WriteAllText("C:\Router-SELTEVIA\Automation\startup.lsp",
            "(setvar ""MODEMACRO"" ""Cutting part 1"")" & vbLf &
            "(setvar ""MODEMACRO"" "" <&>Error on part 2"")" & vbLf &
            "(setvar ""MODEMACRO"" "" <&>Part 3 done"")" & vbLf &
            "(setvar ""HYPERLINKBASE"" ""Quit"")" & vbLf)
        Dim psi As New ProcessStartInfo("mono", """" & acad & """ C:/Router-SELTEVIA/Automation/startup.dwg /nologo")
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        Using p = Process.Start(psi)
            Dim log = p.StandardOutput.ReadToEndAsync()
            Dim ended = p.WaitForExit(60000)
            If Not ended Then p.Kill()
            File.Delete("C:\Router-SELTEVIA\Automation\startup.lsp")
            Assert.True(ended, "acad did not quit: " & log.Result)
        End Using
        Assert.False(File.Exists("C:\Router-SELTEVIA\Automation\job.txt"))

        Dim rows As New List(Of String)
        Using c = Conn()
            c.Open()
            Using r = New SqlCommand("SELECT JobGUID, Description, Status, Color FROM SysVarChangedEntries ORDER BY id", c).ExecuteReader()
                While r.Read()
                    rows.Add(String.Join("|", r(0), r(1), r(2), r(3)))
                End While
            End Using
        End Using
        ' No cut came between two <&> messages: the warning is logged before the second.
        Assert.Equal({job & "|Cutting part 1|0|Black", job & "|Error on part 2|0|Red",
                      job & "|No Cuts where made on this part. There may be a problem|0|Red", job & "|Part 3 done|0|Red", "Done|Done|0|Black"}, rows)
    End Sub
End Class
