''' <summary>
''' Start-up screen Main runs once the licence lock is found: it opens the database (Data) and
''' makes the utility functions (Utilities) that the job lookups and the engine use, then closes
''' itself. The import reports its progress in Status.
''' </summary>
Public Class frmSplashScreen

    Private Sub frmSplashScreen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Status.Text = "Opening the database..."
            Me.Refresh()
            Utilities = New rcMiscFunctions.clsUtility
            Data = New alraLio.clsData()
        Catch ex As Exception
            MessageBox.Show("The database could not be opened: " & ex.Message, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Close()
    End Sub

End Class
