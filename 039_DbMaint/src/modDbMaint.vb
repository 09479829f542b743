Imports System.Runtime.CompilerServices

''' <summary>
''' DbMaint.exe, the program 027's "Database Maintenance" menu starts (C:\Router-SELTEVIA\DbMaint.exe /r):
''' shows telvoDex's Database Maintenance window and ends with its action code (0 none, 1 new,
''' 2 current set, 3 backup, 4 restore, 5 delete). With /r it starts the main program, which
''' closed itself to let maintenance run, again when the window closes.
''' </summary>
Module modDbMaint
    ''' <summary>
    ''' Started by its Windows path, Mono looks for the assemblies beside it in the current folder (027 has
    ''' moved to C:\zalrelio_work), so they are taken from this file's own folder, as Windows does.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf FromOwnFolder
        Return ShowMaintenance(args)
    End Function

    ' telvoDex is loaded only when this is compiled, after the handler above is in place.
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function ShowMaintenance(ByVal args() As String) As Integer
        Application.EnableVisualStyles()
        Dim iAction As Short = New telvoDex.frmDBMaintenance().ShowMe()
        Dim sMain As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "SelleNex.exe")
        If args.Any(Function(a) a.Trim.ToUpper = "/R") AndAlso IO.File.Exists(sMain) Then Process.Start(sMain)
        Return iAction
    End Function

    Private Function FromOwnFolder(ByVal sender As Object, ByVal e As ResolveEventArgs) As Reflection.Assembly
        Dim sFile As String = IO.Path.Combine(My.Application.Info.DirectoryPath, New Reflection.AssemblyName(e.Name).Name & ".dll")
        Return If(IO.File.Exists(sFile), Reflection.Assembly.LoadFrom(sFile), Nothing)
    End Function
End Module
