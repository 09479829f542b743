Imports Microsoft.Win32
Imports rcSecMonLib
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SentLibTests
    Private Const BRAVINOR As String = "HKEY_CURRENT_USER\SOFTWARE\Bravinor"

    ' Runs f with LockType set to value (Nothing: absent), then puts back what was there.
    Private Shared Function WithLockType(value As String, f As Func(Of Integer)) As Integer
        Dim k = Registry.CurrentUser.CreateSubKey("SOFTWARE\Bravinor")
        Dim old = k.GetValue("LockType")
        Try
            If value Is Nothing Then k.DeleteValue("LockType", False) Else k.SetValue("LockType", value)
            Return f()
        Finally
            If old Is Nothing Then k.DeleteValue("LockType", False) Else k.SetValue("LockType", old)
            k.Close()
        End Try
    End Function

    ' Presses a button of the lock-location dialog once it shows (the dialog is modal, so from a timer);
    ' with no button, closes it by its window box.
    Private Shared Function PressWhenShown(button As String) As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Name = "frmLockLocation" AndAlso f.Visible Then
                                       t.Stop()
                                       If button Is Nothing Then f.Close() Else CType(f.Controls(button), Button).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub UnsetLockTypeAsksWhereTheKeyIs()
        Dim sent As New clsSentLib
        Dim saved As Object = Nothing
        Using PressWhenShown("btnOk")
            Dim rc = WithLockType(Nothing, Function()
                                               Dim r = sent.DetermineLockLocation()
                                               saved = Registry.GetValue(BRAVINOR, "LockType", Nothing)
                                               Return r
                                           End Function)
            ' The probe finds no key, so the dialog offers Shared; OK saves it and the missing key is reported.
            Assert.Equal(CInt(clsSentLib.LockReturnCodes.LockNotFound), rc)
        End Using
        Assert.Equal("1", saved)
        ' Closed by its window box after that OK: cancelled, nothing saved.
        Using PressWhenShown(Nothing)
            Assert.Equal(CInt(clsSentLib.LockReturnCodes.LockNotSelected), WithLockType(Nothing, Function()
                                                                                                  Dim r = sent.DetermineLockLocation()
                                                                                                  saved = Registry.GetValue(BRAVINOR, "LockType", Nothing)
                                                                                                  Return r
                                                                                              End Function))
        End Using
        Assert.True(saved Is Nothing OrElse CStr(saved) = "")
    End Sub

    <Fact>
    Public Sub LockLocationRules()
        Dim sent As New clsSentLib
        Using PressWhenShown("btnCancel")
            ' Cancel saves nothing and reports the location as not chosen.
            Dim saved As Object = "x"
            Assert.Equal(CInt(clsSentLib.LockReturnCodes.LockNotSelected), WithLockType(Nothing, Function()
                                                                                                  Dim r = sent.DetermineLockLocation()
                                                                                                  saved = Registry.GetValue(BRAVINOR, "LockType", Nothing)
                                                                                                  Return r
                                                                                              End Function))
            Assert.True(saved Is Nothing OrElse CStr(saved) = "")
            ' A saved location is returned without the dialog (the timer would cancel it: 4).
            Assert.Equal(CInt(clsSentLib.LockLocations.LocalLock), WithLockType("0", AddressOf sent.DetermineLockLocation))
            Assert.Equal(CInt(clsSentLib.LockLocations.NetworkLock), WithLockType("1", AddressOf sent.DetermineLockLocation))
        End Using
    End Sub

    <Fact>
    Public Sub GetLockReportsNoKey()
        Dim desc As String = "unchanged"
        Dim st = New clsSentLib().GetLock(desc)
        Assert.Equal(CLng(clsSentLib.LockReturnStatus.LockRequestResult.FAIL_NO_LOCK_ATTACHED), st.Result)
        Assert.Null(st.Serial)
        Assert.Equal("unchanged", desc)
    End Sub
End Class
