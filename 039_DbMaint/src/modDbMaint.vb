''' <summary>
''' DbMaint.exe, the program 027's "Database Maintenance" menu starts (C:\Router-SELTEVIA\DbMaint.exe /r):
''' shows telvoDex's Database Maintenance window and ends with its action code (0 none, 1 new,
''' 2 current set, 3 backup, 4 restore, 5 delete). With /r it starts the main program, which
''' closed itself to let maintenance run, again when the window closes.
''' </summary>
Module modDbMaint
    Function Main(ByVal args() As String) As Integer
        Application.EnableVisualStyles()
        Dim iAction As Short = New telvoDex.frmDBMaintenance().ShowMe()
        Dim sMain As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "SelleNex.exe")
        If args.Any(Function(a) a.Trim.ToUpper = "/R") AndAlso IO.File.Exists(sMain) Then Process.Start(sMain)
        Return iAction
    End Function
End Module
