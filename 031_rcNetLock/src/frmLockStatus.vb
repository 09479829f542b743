' Status window for LocateRCIMLock's progress; closing it first blocks the closing thread for two
' seconds.
Imports System.Threading

Public Class frmLockStatus

    Private Sub frmLockStatus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Threading.Thread.Sleep(2000)

    End Sub

    Private Sub frmLockStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
