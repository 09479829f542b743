' Tests of 001 Automation_RunJob: each way of starting it reaches the licence gate and ends there.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' This assembly run as a program: starts the runner's Main with the given arguments and answers
''' its dialogs as a user would (OK in the lock-location question and in message boxes, whose
''' texts it prints). "Main returned" is printed only if Main comes back instead of ending.
''' </summary>
Public Module GateRun
    <STAThread()> Public Sub Main(ByVal args As String())
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Name = "frmLockLocation" Then CType(f.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       Console.WriteLine("Message: " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        GetType(Automation_RunJob.frmLSPEngine).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
        Console.WriteLine("Main returned")
    End Sub
End Module

Public Class GateTests

    <Theory>
    <InlineData("")>
    <InlineData("0b6e1b7c-5f6d-4a8e-9d7c-2f1e3a4b5c6d")>
    <InlineData("C:\Router-SELTEVIA\Automation\Samples\Parts.xls")>
    Public Sub EachStartReportsTheMissingLockAndEnds(ByVal arg As String)
        ' No hardware key is attached (Sentinel stand-in); the lock is set to be looked for here.
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Bravinor")
        Dim old As Object = key.GetValue("LockType")
        key.SetValue("LockType", "0")
        key.Flush()
        Try
            Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutomationRunJob.Tests.exe") & """ """ & arg & """")
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            Using p As Process = Process.Start(psi)
                Dim output As String = p.StandardOutput.ReadToEnd()
                Assert.True(p.WaitForExit(60000))
                Assert.True(0 = p.ExitCode, psi.Arguments & ": " & p.StandardError.ReadToEnd())
                Assert.Equal("Message: A Router-SELTEVIA Hardware Lock was not found on this machine." & Environment.NewLine, output)
            End Using
        Finally
            If old Is Nothing Then key.DeleteValue("LockType", False) Else key.SetValue("LockType", old)
            key.Close()
        End Try
    End Sub

End Class
