''' <summary>
''' Shows a modal picker and returns a database name. ShowMe stores the mode flag, blocks on
''' ShowDialog, and then returns whatever strDatabase holds after the form closes. In new-database
''' mode the name comes from the txtNewDB text box; otherwise it is the first selected list row.
''' Load fills the list with fixed rows.
''' </summary>
Public Class frmDatabaseList
    Dim mbNewDb As Boolean
    Dim strDatabase As String


    Public Function ShowMe(ByVal bNewDb As Boolean) As String

        mbNewDb = bNewDb
        ShowDialog()
        ShowMe = strDatabase

    End Function

    Private Sub frmDatabaseList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mbNewDb = False Then
            lvDbs.Height = 213 '213 - 26
        End If

        ' Cleared before any button can run, so closing the window by any route other than OK or
        ' double-click makes ShowMe return an empty string.
        strDatabase = ""
        With Me.lvDbs
            .Columns.Add("Name", 200, HorizontalAlignment.Left)
            .Columns.Add("Created Date", 100, HorizontalAlignment.Left)
            .Items.Add("Automation05192007", 0)
            .Items(.Items.Count - 1).SubItems.Add("04/01/2007")
            .Items.Add("Automation06012007", 0)
            .Items(.Items.Count - 1).SubItems.Add("06/01/2007")
            .Items.Add("Automation07012007", 0)
            .Items(.Items.Count - 1).SubItems.Add("07/01/2007")
        End With

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If mbNewDb = True Then
            strDatabase = txtNewDB.Text
        Else
            ' With nothing selected, OK leaves strDatabase empty, and the caller gets an empty
            ' string just as with Cancel.
            If lvDbs.SelectedItems.Count > 0 Then
                strDatabase = lvDbs.SelectedItems(0).Text
            End If
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        strDatabase = ""
        Me.Close()
    End Sub

    Private Sub lvDbs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDbs.DoubleClick
        If mbNewDb = True Then
            strDatabase = txtNewDB.Text
        Else
            strDatabase = lvDbs.SelectedItems(0).Text
        End If
        Me.Close()
    End Sub

End Class
