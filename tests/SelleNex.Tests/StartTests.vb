' The start: Sub Main up to the lock gate.
Imports Microsoft.Win32
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub StartStopsAtTheLockGate()
        ' A first start on a machine with no hardware key (Sentinel stand-in): the lock-location
        ' question is answered "Local", Main reports the missing key and ends; no window opens.
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Bravinor")
        Dim old As Object = key.GetValue("LockType")
        key.DeleteValue("LockType", False)
        Try
            Dim texts = RunWithDialogs(Sub() Asm.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
            Assert.Equal({"A Router-SELTEVIA Hardware Lock was not found on this computer."}, texts)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is SelleNex.frmMDIMain)
        Finally
            If old Is Nothing Then key.DeleteValue("LockType", False) Else key.SetValue("LockType", old)
            key.Close()
        End Try
    End Sub

End Class
