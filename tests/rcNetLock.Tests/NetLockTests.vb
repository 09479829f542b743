Imports rcNetLock
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class NetLockTests
    <Fact>
    Public Sub LocateRCIMLockFindsNoKeyServer()
        Dim net As New clsNetLock
        Dim st = net.LocateRCIMLock()
        ' No server answers and no unit is found: "unit not found" (9), not the "none free" of 10.
        Assert.False(st.Success)
        Assert.Equal(9, st.ErrorStatus)
        ' With no unit found, the serial is the string "0".
        Assert.Equal("0", st.hLockSerial)
        Assert.False(net.LockValid)
        ' The heartbeat timer stays off when no lock is held.
        Assert.False(net.tmHeartbeat.Enabled)
    End Sub

    <Fact>
    Public Sub HeartbeatWithoutKeyMakesLockInvalid()
        Dim net As New clsNetLock With {.LockValid = True}
        ' A heartbeat with no key clears LockValid, which the test had set to True.
        net.SendHeartbeat()
        Assert.False(net.LockValid)
        ' The send counter starts at 0 and counts this one heartbeat.
        Assert.Equal(1L, net.SendCount)
    End Sub

    <Fact>
    Public Sub LockStatusFormShowsAndHoldsOnClose()
        Using f As New frmLockStatus
            f.Show()
            Assert.Equal("Scanning for Locks", f.Text)
            Assert.IsType(Of RichTextBox)(f.Controls("txtStatus"))
            Dim sw = Stopwatch.StartNew()
            f.Close()
            ' Close takes at least about 1.9 seconds to return.
            Assert.True(sw.ElapsedMilliseconds >= 1900)
            ' A form opened with Show is disposed when it is closed.
            Assert.True(f.IsDisposed)
        End Using
    End Sub
End Class
