Imports System.IO

''' <summary>
''' The Mironex door import (Tools, Test): ShowMe gets its files as one comma-separated list and
''' shows each with whether it is there. No import is made: the form says so, and the caller's
''' job-library refresh finds nothing new.
''' </summary>
Public Class frmSSMironex

    Public Sub ShowMe(ByVal psFiles As String)
        lstFiles.Items.Clear()
        For Each sFile As String In psFiles.Split(","c)
            If sFile.Trim <> "" Then
                lstFiles.Items.Add(sFile.Trim & If(File.Exists(sFile.Trim), "", "   (not found)"))
            End If
        Next
        lblStatus.Text = "The Mironex door import is not part of this installation; no jobs were made."
        Me.ShowDialog()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
