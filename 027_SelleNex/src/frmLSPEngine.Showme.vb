' Shows the engine form as a modal dialog: one overload sets automatic exit before showing it, the
' other shows Cancel only in automated runs and returns the cancel flag afterwards.
Imports System.ComponentModel
Imports rcMiscFunctions.rcMiscFunctions
Imports telvoDex.telvoDex
Imports rcIWDataCollection.rcIWDataCollection
Imports rcCloudHook.rcCloudHookFunctions
Imports System.Data.SqlClient

Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    Private WithEvents backgroundWorker1 As BackgroundWorker

    'show without asking automatic or manual
    Public Function Showme(ByVal sAutoExit As String) As Object
        bAutoExit = True
        Me.ShowDialog()
    End Function

    Public Function Showme() As Boolean
        Me.btnCancel.Visible = bAutomated
        Me.ShowDialog()
        ' Read after ShowDialog returns, so it holds whatever the dialog set.
        Showme = bCancelAutomated
    End Function

End Class
