' Tests of 009 RcimRC.ShellExt, its host played here as Explorer plays it: the selected files handed
' over as a drop list, the context menu asked for, its item invoked.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Text
Imports System.Threading
Imports Xunit

''' <summary>The selection as Explorer hands it over: a CF_HDROP block (DROPFILES and wide names).</summary>
Public Class DropList
    Implements IDataObject
    ''' <summary>
    ''' Global memory block that holds the drop list. Every GetData call hands out this same
    ''' pointer, so all callers read one shared block.
    ''' </summary>
    Private ReadOnly hDrop As IntPtr

    Public Sub New(ByVal files As String())
        ' Names are joined with single nulls and end with two nulls, as the drop list format
        ' requires. For {"C:\a.dwg", "C:\b.dxf"} that is 8 + 1 + 8 + 2 = 19 chars, or 38 bytes
        ' after the header.
        Dim names As Char() = (String.Join(vbNullChar, files) & vbNullChar & vbNullChar).ToCharArray
        ' Size is the 20-byte DROPFILES header plus two bytes for each UTF-16 char.
        hDrop = Marshal.AllocHGlobal(20 + names.Length * 2)
        ' The header is five 32-bit fields. Offset 0 holds where the names start (20, just past
        ' the header). Offsets 4 and 8 (the point) and 12 (the non-client flag) are zero. Offset
        ' 16 is set to 1 to mark the names as wide.
        For Each field As Integer In {0, 4, 8, 12, 16}
            Marshal.WriteInt32(hDrop, field, If(field = 0, 20, If(field = 16, 1, 0)))
        Next
        ' Copying a Char array writes UTF-16 code units, which matches the wide flag set at offset
        ' 16.
        Marshal.Copy(names, 0, hDrop + 20, names.Length)
    End Sub

    ''' <summary>
    ''' Only the drop format is served. Any other format raises a COMException carrying the same
    ''' DV_E_FORMATETC code that QueryGetData returns for it.
    ''' </summary>
    Public Sub GetData(ByRef format As FORMATETC, ByRef medium As STGMEDIUM) Implements IDataObject.GetData
        If format.cfFormat <> RcimRC.ShellExt.CLIPFORMAT.CF_HDROP Then Throw New COMException("DV_E_FORMATETC", &H80040064)
        medium.tymed = TYMED.TYMED_HGLOBAL
        medium.unionmember = hDrop
    End Sub
    Public Sub GetDataHere(ByRef format As FORMATETC, ByRef medium As STGMEDIUM) Implements IDataObject.GetDataHere
        Throw New NotImplementedException()
    End Sub
    Public Function QueryGetData(ByRef format As FORMATETC) As Integer Implements IDataObject.QueryGetData
        ' Returns 0 for the drop format and the DV_E_FORMATETC code for anything else, so it
        ' agrees with GetData.
        Return If(format.cfFormat = RcimRC.ShellExt.CLIPFORMAT.CF_HDROP, 0, &H80040064)
    End Function
    Public Function GetCanonicalFormatEtc(ByRef formatIn As FORMATETC, ByRef formatOut As FORMATETC) As Integer Implements IDataObject.GetCanonicalFormatEtc
        formatOut = formatIn
        Return &H40130
    End Function
    Public Sub SetData(ByRef formatIn As FORMATETC, ByRef medium As STGMEDIUM, release As Boolean) Implements IDataObject.SetData
        Throw New NotImplementedException()
    End Sub
    Public Function EnumFormatEtc(direction As DATADIR) As IEnumFORMATETC Implements IDataObject.EnumFormatEtc
        Throw New NotImplementedException()
    End Function
    Public Function DAdvise(ByRef pFormatetc As FORMATETC, advf As ADVF, adviseSink As IAdviseSink, ByRef connection As Integer) As Integer Implements IDataObject.DAdvise
        Return &H80040003
    End Function
    Public Sub DUnadvise(connection As Integer) Implements IDataObject.DUnadvise
    End Sub
    Public Function EnumDAdvise(ByRef enumAdvise As IEnumSTATDATA) As Integer Implements IDataObject.EnumDAdvise
        Return &H80040003
    End Function
End Class

''' <summary>
''' Belongs to the "sql" collection, so xUnit runs it in turn with that collection's other classes
''' rather than in parallel, and hands it the SqlFixture.
''' </summary>
<Collection("sql")>
Public Class ShellExtTests
    Private Const Automation As String = "C:\Router-SELTEVIA\Automation\"
    <DllImport("user32.dll")> Private Shared Function CreatePopupMenu() As Integer
    End Function
    <DllImport("user32.dll")> Private Shared Function GetMenuItemCount(hMenu As Integer) As Integer
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Unicode)> Private Shared Function GetMenuStringW(hMenu As Integer, item As Integer, text As StringBuilder, cch As Integer, flags As Integer) As Integer
    End Function
    <DllImport("user32.dll")> Private Shared Function DestroyMenu(hMenu As Integer) As Boolean
    End Function

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this runs before every test. It copies the test
    ''' output's DLLs and runner files into the folder the runner is started from, overwriting the
    ''' copies from earlier tests.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
        ' The runner where the registry's NCPLocation puts it.
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            ' StartsWith also matches files whose names merely begin with the runner's name, such
            ' as a config file beside it.
            If f.EndsWith(".dll") OrElse Path.GetFileName(f).StartsWith("Automation_RunJob.exe") Then File.Copy(f, Automation & Path.GetFileName(f), True)
        Next
    End Sub

    ''' <summary>
    ''' Explorer's part: hands the extension the files, asks for its menu (returns the items'
    ''' texts) and invokes its item. Message boxes are answered with OK and collected.
    ''' </summary>
    Private Shared Function RightClickAndCut(ByVal files As String(), ByVal messages As List(Of String)) As List(Of String)
        ' Both are written on the worker thread and read here only after Join has returned.
        Dim items As New List(Of String), failure As Exception = Nothing
        ' The extension runs on its own STA thread, so its message boxes get a message loop while
        ' this thread waits with a timeout.
        Dim th As New Thread(
            Sub()
                ' A Forms timer ticks on the thread that created it. It therefore fires inside a
                ' message box's modal loop on this thread and can close the box.
                Dim tm As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler tm.Tick, Sub()
                                        ' ToList takes a copy first, because closing a form
                                        ' changes Application.OpenForms during the loop.
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If f.GetType.Name = "MessageBoxForm" Then
                                                ' The form is known only by its type name, so its
                                                ' text is read from a private field by reflection.
                                                messages.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                                f.Close()
                                            End If
                                        Next
                                    End Sub
                tm.Start()
                Try
                    Dim ext As New RcimRC.ShellExt.BatchResultContextMenu
                    ' The drop list is passed as an IUnknown pointer, the way the shell passes its
                    ' data object. The folder pointer is null and the key is 0.
                    ext.Initialize(IntPtr.Zero, Marshal.GetIUnknownForObject(New DropList(files)), 0)
                    Dim hMenu As Integer = CreatePopupMenu()
                    ' Items are inserted at position 0, with command ids from 1 up to &H7FFF and
                    ' no flags.
                    ext.QueryContextMenu(CUInt(hMenu), 0, 1, &H7FFF, 0)
                    For i As Integer = 0 To GetMenuItemCount(hMenu) - 1
                        Dim text As New StringBuilder(260)
                        ' Each item's text is read into a 260-char buffer. An item without text
                        ' comes back as an empty string.
                        GetMenuStringW(hMenu, i, text, text.Capacity, &H400)
                        items.Add(text.ToString)
                    Next
                    DestroyMenu(hMenu)
                    ' CMINVOKECOMMANDINFO for the first (only) command: verb 0.
                    Dim ici As IntPtr = Marshal.AllocHGlobal(56)
                    ' The block is zeroed first, so every field except the size is zero. That
                    ' includes the verb, which therefore picks the command at offset 0.
                    Marshal.Copy(New Byte(55) {}, 0, ici, 56)
                    ' The first field is the structure's own size in bytes.
                    Marshal.WriteInt32(ici, 56)
                    ext.InvokeCommand(ici)
                    Marshal.FreeHGlobal(ici)
                Catch ex As Exception
                    ' The exception is kept so the test thread can report it through Assert.Null
                    ' after Join.
                    failure = ex
                End Try
                tm.Dispose()
            End Sub)
        ' As a background thread, a hung extension cannot keep the test process alive once the
        ' timed-out Join has failed the test.
        th.IsBackground = True
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        ' Waits up to 60 seconds for the invoked item to return, including any message boxes it
        ' shows.
        Assert.True(th.Join(60000), "the menu item did not return")
        Assert.Null(failure)
        Return items
    End Function

    ''' <summary>True when a runner was started with arg on its command line; that runner (waiting at its lock gate) is ended.</summary>
    Private Shared Function RunnerStartedWith(ByVal arg As String) As Boolean
        ' Polls up to 40 times, 250 ms apart, giving a runner about 10 seconds to appear.
        For n As Integer = 1 To 40
            For Each p As Process In Process.GetProcesses
                Dim cmd As String = ""
                ' If a process has ended or its file can't be read, the IOException leaves cmd
                ' empty and that process simply doesn't match.
                Try
                    ' The /proc command line separates arguments with nulls. Turning them into
                    ' spaces lets Contains find both the runner name and the argument.
                    cmd = File.ReadAllText("/proc/" & p.Id & "/cmdline").Replace(vbNullChar, " ")
                Catch ex As IOException
                End Try
                If cmd.Contains("Automation_RunJob.exe") AndAlso cmd.Contains(arg) Then
                    ' The matching runner is killed as soon as it is found, so it does not outlive
                    ' the test.
                    p.Kill()
                    Return True
                End If
            Next
            Thread.Sleep(250)
        Next
        Return False
    End Function

    <Fact>
    Public Sub TheItemOnDrawingsAndAnScnMakesAJobOfThemAndRunsIt()
        Dim d As New alraLio.clsData()
        Dim maple As String = "Maple " & NewTag()
        ' A part of another job is already in the library.
        NewPart(d, NewJob(d, "Other " & NewTag()), 1, NewMaterial(d, maple, "M" & NewTag()), maple, "0")
        ' The data connection is closed before the extension runs.
        d.CloseConn()
        Dim folder As String = "C:\Temp\Selected " & NewTag() & "\"
        Directory.CreateDirectory(folder)
        ' The two drawings only need to exist. The SCN file's content is what the extension reads.
        Dim files As String() = {folder & "Door.dwg", folder & "Side.dxf", folder & "Shelf.scn"}
        File.WriteAllText(files(0), "")
        File.WriteAllText(files(1), "")
        ' A panel of 24 x 12 x 0.75 with one tagged variable; the last record of a macro is not read.
        File.WriteAllLines(files(2), {"PANEL,,,,,,,,,,,1,,,,24,12,,0.75" & New String(","c, 13),
                                      "VAR,HOLES,4,X,TAGGED" & New String(","c, 27), "END" & New String(","c, 31)})
        Dim messages As New List(Of String)

        ' The menu must hold the item and one more entry whose text reads as empty.
        Assert.Equal({"Cut with Router-SELTEVIA Automation Suite", ""}, RightClickAndCut(files, messages))

        Assert.Empty(messages)
        Dim parts As New List(Of String), names As New List(Of String), jobGUID As String = ""
        Using cn As New SqlConnection(SqlFixture.Master.Replace("catalog=master", "catalog=Automation"))
            cn.Open()
            ' Parts are matched by a name that begins with the selected folder and returned in
            ' part-number order. The subquery counts each part's HOLES tagged variables.
            Dim cmd As New SqlCommand("SELECT p.JobGUID, p.PartType, p.XDim, p.YDim, p.ZDim, (SELECT COUNT(*) FROM TagVars t WHERE t.PartGUID = p.PartGUID AND t.VarName = 'HOLES'), p.PassedPartName FROM PartRecord p WHERE p.PartName LIKE @f ORDER BY p.PartNum", cn)
            cmd.Parameters.AddWithValue("@f", folder & "%")
            Using r As SqlDataReader = cmd.ExecuteReader
                While r.Read
                    jobGUID = CStr(r(0))
                    ' Each row becomes "type X Y Z count". For the SCN panel that gives "SCN 24 12
                    ' 0.75 1".
                    parts.Add(String.Join(" ", r(1), r(2), r(3), r(4), r(5)))
                    names.Add(CStr(r(6)))
                End While
            End Using
            ' jobGUID holds the last row's job, and this count checks that such a job exists
            ' exactly once.
            Dim job As New SqlCommand("SELECT COUNT(*) FROM JobRecord WHERE JobGUID = @j", cn)
            job.Parameters.AddWithValue("@j", jobGUID)
            Assert.Equal(1, CInt(job.ExecuteScalar))
        End Using
        Assert.Equal("DWG", parts(0).Split(" "c)(0))
        Assert.Equal("DXF", parts(1).Split(" "c)(0))
        Assert.Equal("SCN 24 12 0.75 1", parts(2))
        ' Each part is named after its own drawing.
        Assert.Equal({"Door", "Side", "Shelf"}, names)
        ' The runner must have been started with the new job's GUID on its command line.
        Assert.True(RunnerStartedWith(jobGUID), "Automation_RunJob.exe was not started with the job")
    End Sub

    <Fact>
    Public Sub TheItemOnASpreadsheetHandsItToTheRunner()
        ' The spreadsheet is left empty; only its path and extension matter here.
        Dim xls As String = "C:\Temp\Selected " & NewTag() & "\Parts.xls"
        Directory.CreateDirectory(Path.GetDirectoryName(xls))
        File.WriteAllText(xls, "")
        Dim messages As New List(Of String)

        Assert.Equal({"Cut with Router-SELTEVIA Automation Suite", ""}, RightClickAndCut({xls}, messages))

        Assert.Empty(messages)
        ' The runner must receive the spreadsheet's own path on its command line.
        Assert.True(RunnerStartedWith(xls), "Automation_RunJob.exe was not started with the spreadsheet")
    End Sub

End Class
