Imports Microsoft.Win32
Imports rcCloudHook
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the TorraRex stand-in (http://127.0.0.1:8731/TorraRex/) unless it already listens.</summary>
Public Class TorraRexService
    Implements IDisposable
    ''' <summary>
    ''' This stays Nothing when the service was already listening at construction, so Dispose then
    ''' has nothing to stop.
    ''' </summary>
    Private ReadOnly proc As Process

    ''' <summary>
    ''' xUnit creates this fixture once for CloudHookTests and disposes it after them. If something
    ''' already accepts connections on the port, that service is reused and not started again.
    ''' </summary>
    Public Sub New()
        If Listening() Then Return
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TorraRexStandIn.exe")
        ' Under Mono the executable is launched through mono with its quoted path as the argument;
        ' otherwise it is started directly with no arguments.
        Dim onMono = Type.GetType("Mono.Runtime") IsNot Nothing
        proc = Process.Start(New ProcessStartInfo(If(onMono, "mono", exe), If(onMono, """" & exe & """", "")) With {.UseShellExecute = False})
        ' Waits at most 100 polls of 100 ms, about ten seconds, for the port to open; if it never
        ' opens, the constructor still returns and the tests go on.
        For i = 1 To 100
            If Listening() Then Exit For
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Private Shared Function Listening() As Boolean
        Try
            ' Any successful TCP connect counts as listening, and the client is closed at once;
            ' any exception, such as a refused connection, gives False.
            Using c As New Net.Sockets.TcpClient("127.0.0.1", 8731)
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If proc IsNot Nothing AndAlso Not proc.HasExited Then proc.Kill()
    End Sub
End Class

''' <summary>
''' These tests change real HKEY_CURRENT_USER values; the assembly attribute above runs tests one at
''' a time, so the changes do not overlap.
''' </summary>
Public Class CloudHookTests
    Implements IClassFixture(Of TorraRexService)
    Private Const AUTH As String = "Software\Microsoft\SubVeriAuth"
    Private Const SEAT As String = "Software\BRAVINOR.COM\Applications\Router-SELTEVIA"

    ' Runs f with the registry values given (Nothing: absent), then puts back what was there.
    Private Shared Sub WithRegistry(values As Dictionary(Of String, String), f As Action)
        ' Holds each name's prior value, or Nothing where it was absent, for the Finally block to
        ' write back or delete.
        Dim saved As New Dictionary(Of String, Object)
        For Each kv In values
            ' Each name is split at its last backslash: AUTH & "\RSTrack" opens or creates the key
            ' AUTH and addresses the value RSTrack.
            Using k = Registry.CurrentUser.CreateSubKey(IO.Path.GetDirectoryName(kv.Key))
                Dim n = IO.Path.GetFileName(kv.Key)
                saved(kv.Key) = k.GetValue(n)
                ' The False passed to DeleteValue means no exception is thrown when the value is
                ' already absent.
                If kv.Value Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, kv.Value)
            End Using
        Next
        Try
            f()
        Finally
            ' The old values are restored even when f throws, including when an assertion inside
            ' it fails.
            For Each kv In saved
                Using k = Registry.CurrentUser.CreateSubKey(IO.Path.GetDirectoryName(kv.Key))
                    If kv.Value Is Nothing Then k.DeleteValue(IO.Path.GetFileName(kv.Key), False) Else k.SetValue(IO.Path.GetFileName(kv.Key), kv.Value)
                End Using
            Next
        End Try
    End Sub

    ''' <summary>
    ''' RSInit holds the tick count of the moment daysAgo days before now. The expected tracks fit a
    ''' count raised by those days for a checked serial: track 1 set thirty days ago reads 31, and
    ''' track 29 set today stays 29.
    ''' </summary>
    Private Shared Function Counter(daysAgo As Integer, track As Integer) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {AUTH & "\RSInit", Now.AddDays(-daysAgo).Ticks.ToString}, {AUTH & "\RSTrack", track.ToString},
            {AUTH & "\RSNext", "5"}, {AUTH & "\RSDAD", "0"}, {AUTH & "\RSKey", "12345"}}
    End Function

    Private Shared Function Track() As String
        Return CStr(Registry.GetValue("HKEY_CURRENT_USER\" & AUTH, "RSTrack", Nothing))
    End Function

    ' Closes every dialog the call shows (they are modal, so from a timer) and returns their captions.
    Private Shared Function Dialogs(f As Action) As List(Of String)
        Dim seen As New List(Of String)
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   ' The forms are copied to a list first because closing one
                                   ' changes Application.OpenForms during the loop; hidden forms
                                   ' are neither recorded nor closed.
                                   For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If d.Visible Then seen.Add(d.Text) : d.Close()
                                   Next
                               End Sub
            t.Start()
            f()
        End Using
        Return seen
    End Function

    <Fact>
    Public Sub RunJobCheckIsRefusedByTheService()
        ' The Run Job form of the check: a checked serial, 30 days since the last count.
        Dim values = Counter(30, 1)
        values(SEAT & "\RCIMSerial") = "8200123"
        Dim ok As Boolean = True
        Dim shown As List(Of String) = Nothing
        WithRegistry(values, Sub()
                                 shown = Dialogs(Sub() ok = New clsCloudHook().CheckAuthStatus())
                                 ' RSTrack is read inside the callback because WithRegistry puts
                                 ' the old value back when it returns.
                                 Assert.Equal("31", Track())
                             End Sub)
        Assert.False(ok)
        Assert.Equal({"Router-seltevia Authorization Expired"}, shown)
    End Sub

    <Fact>
    Public Sub CounterRules()
        ' The cases pass the serial as an argument, so no RCIMSerial value is set for them; st is
        ' overwritten by each case.
        Dim hook As New clsCloudHook
        Dim st As clsCloudHook.CloudHookReturnStatus
        ' Before the day limit: counted, no service call, allowed.
        WithRegistry(Counter(0, 29), Sub()
                                         Assert.Empty(Dialogs(Sub() st = hook.CheckAuthStatus("9300777")))
                                         Assert.Equal("29", Track())
                                     End Sub)
        Assert.True(st.ReturnValue)
        Assert.True(st.CloudHookConnectionFailed)
        ' A serial outside the checked prefixes is allowed without counting, even past the limit.
        WithRegistry(Counter(40, 40), Sub()
                                          Assert.Empty(Dialogs(Sub() st = hook.CheckAuthStatus("4500777")))
                                          Assert.Equal("40", Track())
                                      End Sub)
        Assert.True(st.ReturnValue)
        ' An unchecked serial leaves RSTrack at 40 even though the limit has passed, and the
        ' status asks for a default token.
        Assert.True(st.MakeDefaultToken)
        ' No serial installed: refused.
        WithRegistry(New Dictionary(Of String, String) From {{SEAT & "\RCIMSerial", Nothing}},
                     Sub() Assert.False(hook.CheckAuthStatus()))
    End Sub

    <Fact>
    Public Sub TokenFileEncryptionReportsWhetherItWorked()
        ' A token encrypted and read back is reported done; a file that was never encrypted is not.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "rcCloudHook" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            Dim plain = IO.Path.Combine(dir, "token.txt"), sealed = IO.Path.Combine(dir, "token.rtf"), back = IO.Path.Combine(dir, "back.txt")
            IO.File.WriteAllText(plain, "8200123|RS|False|2")
            Dim enc As New clsEncryption, ok As Boolean
            ' AndAlso runs DecryptFile only if EncryptFile returned True; neither step should show
            ' a dialog.
            Assert.Empty(Dialogs(Sub() ok = enc.EncryptFile(plain, sealed) AndAlso enc.DecryptFile(sealed, back)))
            Assert.True(ok)
            Assert.Equal("8200123|RS|False|2", IO.File.ReadAllText(back))
            ' The plain file was never encrypted, so decrypting it shows one dialog and returns
            ' False.
            Assert.Equal({"Invalid Password"}, Dialogs(Sub() ok = enc.DecryptFile(plain, back)))
            Assert.False(ok)
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub
End Class
