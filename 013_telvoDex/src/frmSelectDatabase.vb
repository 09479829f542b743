''' <summary>
''' Lists the databases of DBSettings.xml; OK makes the selected one the current (default)
''' database and writes the settings back. ShowMe returns True when a database was chosen.
''' </summary>
Public Class frmSelectDatabase
    ''' <summary>
    ''' Only btnOk_Click sets this flag to True, so Cancel and any other way of closing the form
    ''' leave ShowMe returning False.
    ''' </summary>
    Private mbSelected As Boolean = False
    Private mdtSettings As DataTable

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the return reads the flag that the OK or Cancel
    ''' handler left behind.
    ''' </summary>
    Public Function ShowMe() As Boolean
        Me.ShowDialog()
        Return mbSelected
    End Function

    Private Sub frmSelectDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mdtSettings = New DataTable
        ' The schema is read first so that the columns and their types exist before ReadXml loads
        ' the rows into them.
        mdtSettings.ReadXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        mdtSettings.ReadXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        lvDatabases.Items.Clear()
        For Each row As DataRow In mdtSettings.Rows
            ' Items are added in row order, and btnOk_Click maps the selected item back to its
            ' settings row through the item's Index.
            Dim item As ListViewItem = lvDatabases.Items.Add(row("Database").ToString)
            item.SubItems.Add(row("Server").ToString)
            If CBool(row("IsDefaultDatabase")) Then item.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' A double-click on the list runs the same OK path as the button.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click, lvDatabases.DoubleClick
        If lvDatabases.SelectedItems.Count = 0 Then
            MessageBox.Show("Select a database.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim iSelected As Integer = lvDatabases.SelectedItems(0).Index
        For i As Integer = 0 To mdtSettings.Rows.Count - 1
            ' Exactly one row ends up "True" and all others "False". For example, with three rows
            ' and the second selected, the rows become False, True, False.
            mdtSettings.Rows(i)("IsDefaultDatabase") = If(i = iSelected, "True", "False")
        Next
        mdtSettings.AcceptChanges()
        ' The data and schema go back to the same files that the Load handler read, so the next
        ' opening preselects the new default.
        mdtSettings.WriteXml(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xml")
        mdtSettings.WriteXmlSchema(objCommonSettings.RCIMWork & "\Automation\bin\DBSettings.xsd")
        mbSelected = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        mbSelected = False
        Me.Close()
    End Sub
End Class
