''' <summary>
''' Shows the limit events found for a run and can print them as a report, which also closes the
''' form. If the AutoPrintLimitCheckRpt system default is on, the form prints and closes during
''' Load. PrintReport copies each event into the shared LimitCheckerResults table, prints from it,
''' and then empties it again. The grid refuses all edits.
''' </summary>
Public Class frmLimitsCheckResults

    ''' <summary>
    ''' Read with indexes 1 through Count, and must be set before Load when auto-print is on.
    ''' </summary>
    Public EventList As rcNCScan.clsLimitEvents


    Private Sub frmLimitsCheckResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Data.dvSystemDefaults(0).Item("AutoPrintLimitCheckRpt") Then
            Cursor.Current = Cursors.WaitCursor
            PrintReport()
            Me.Close()
            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Cursor.Current = Cursors.WaitCursor

        PrintReport()

        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PrintReport()
        Dim rpt As rptCheckLimits = Nothing
        Try

            Dim dr As DataRow
            rpt = New rptCheckLimits

            'First Populate the Limit Checker Data
            'by first cleaning the current LimitCheckerResults view of records
            Dim i As Integer

            ' Deleting from the end keeps the indexes still to visit from shifting, and clears
            ' rows left over from an earlier run.
            For i = Data.dvLimitCheckerResults.Count - 1 To 0 Step -1
                Data.dvLimitCheckerResults(i).Delete()
            Next

            For i = 1 To EventList.Count
                dr = Data.ds.Tables("LimitCheckerResults").NewRow()
                dr.Item("CodeFile") = Utilities.GetPartNameFromPath(EventList(i).NCCodeFile)
                dr.Item("LineNum") = EventList(i).LineNumber
                dr.Item("Axis") = EventList(i).Axis
                dr.Item("EffectiveValue") = EventList(i).AxisValue
                dr.Item("LowerLimit") = EventList(i).AxisLowerLimt
                dr.Item("UpperLimit") = EventList(i).AxisUpperLimit
                Data.ds.Tables("LimitCheckerResults").Rows.Add(dr)
            Next

            ' Committing removes the deleted rows and keeps the added ones, so the table holds
            ' only this run's events.
            Data.ds.Tables("LimitCheckerResults").AcceptChanges()

            rpt.Load()
            rpt.SetDataSource(Data.dvLimitCheckerResults.Table)
            ' Prints one uncollated copy; the page range 0 to 0 means all pages.
            rpt.PrintToPrinter(1, False, 0, 0)

            ' Emptied again after printing so the shared table keeps no rows from this run.
            For i = Data.dvLimitCheckerResults.Count - 1 To 0 Step -1
                Data.dvLimitCheckerResults(i).Delete()
            Next
            Data.ds.Tables("LimitCheckerResults").AcceptChanges()

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString)
        Finally
            ' rpt is still Nothing if its constructor threw, so only a created report is closed
            ' and disposed.
            If rpt IsNot Nothing Then
                rpt.Close()
                rpt.Dispose()
            End If
        End Try
    End Sub

    Private Sub dgLimits_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgLimits.CellBeginEdit
        ' Cancelling every edit keeps the grid read-only.
        e.Cancel = True
    End Sub
End Class
