' Shows the results of a limits check and prints them as a Crystal report. The caller fills
' EventList before the form loads. If a system default is set, Load prints at once and closes the
' form; otherwise the Print button does the same. PrintReport empties the shared
' LimitCheckerResults table and adds one row per event. It then writes an XML copy, binds the
' report to the table, chooses a printer, prints, and empties the table again.
Imports System.Data.SqlClient
Imports System.Reflection.MethodBase
Imports rcNCScan
Imports telvoDex
Imports rcMiscFunctions
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Public Class frmLimitsCheckResults

    ''' <summary>
    ''' Must be set before Load, because auto-print reads it there; items are read by index from 1
    ''' to Count.
    ''' </summary>
    Public EventList As clsLimitEvents

#Region "Form Events"

    Private Sub frmLimitsCheckResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads only the first row of system defaults; when the flag is true the form prints and
        ' closes without waiting for a button.
        If CBool(modStartUp.Data.dvSystemDefaults(0).Item("AutoPrintLimitCheckRpt")) Then
            Cursor.Current = Cursors.WaitCursor
            PrintReport()
            Me.Close()
            Cursor.Current = Cursors.Default
        End If
    End Sub

#End Region

#Region "Button Clicks"

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Cursor.Current = Cursors.WaitCursor
        PrintReport()
        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Miscellaneous"

    Private Sub PrintReport()
        Dim row As DataRow
        Dim i As Integer
        Dim CrXRpt As rptCheckLimits = Nothing

        Try
            CrXRpt = New rptCheckLimits
            With modStartUp.Data.dvLimitCheckerResults
                ' Deleting from the last index down keeps the lower view indexes valid while rows
                ' drop out.
                For i = .Count - 1 To 0 Step -1
                    .Item(i).Delete()
                Next
            End With

            ' An empty list adds no rows, so the report prints with no data.
            For i = 1 To EventList.Count
                row = modStartUp.Data.ds.Tables("LimitCheckerResults").NewRow
                ' A new GUID for each row keeps row keys unique, even when two events are
                ' otherwise identical.
                row("LimitGUID") = Guid.NewGuid.ToString
                row("CodeFile") = modStartUp.Utilities.GetPartNameFromPath(Me.EventList(i).NCCodeFile)
                row("LineNum") = Me.EventList(i).LineNumber
                row("Axis") = Me.EventList(i).Axis
                row("EffectiveValue") = Me.EventList(i).AxisValue
                row("LowerLimit") = Me.EventList(i).AxisLowerLimt
                row("UpperLimit") = Me.EventList(i).AxisUpperLimit
                modStartUp.Data.ds.Tables("LimitCheckerResults").Rows.Add(row)
            Next

            ' Commits the deletions and additions, so deleted rows are gone before the table is
            ' copied for XML and bound to the report.
            modStartUp.Data.ds.Tables("LimitCheckerResults").AcceptChanges()

            CrXRpt.Load()

            Dim dsTemp As New DataSet
            dsTemp.Tables.Add(modStartUp.Data.dvLimitCheckerResults.Table.Copy)
            Try
                ' The XML copy is optional; the report still prints if the folder is missing.
                dsTemp.WriteXml("c:\JalreMex\Automation\LimitsChecker.xml")
            Catch ex As Exception
            End Try

            dsTemp = Nothing


            CrXRpt.SetDataSource(modStartUp.Data.dvLimitCheckerResults.Table)

            Try
                ' If the job printer can't be read or set, the catch tells the user and falls back
                ' to the system default printer.
                CrXRpt.PrintOptions.PrinterName = CStr(modStartUp.Data.dvJobRecords(0).Item("DefaultACADPrinter"))
            Catch ex As Exception
                Dim objPD As New PrintDocument
                Dim sDefPrinter As String = objPD.PrinterSettings.PrinterName
                MessageBox.Show("There was a problem printing to " & modStartUp.Data.dvJobRecords(0).Item("DefaultACADPrinter") & "." & vbCrLf & vbCrLf & _
               "The default printer will be used." & vbCrLf & vbCrLf & _
               "Default Printer: " & sDefPrinter, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                CrXRpt.PrintOptions.PrinterName = sDefPrinter
            End Try

            ' Prints one uncollated copy; page bounds of 0 and 0 print every page.
            CrXRpt.PrintToPrinter(1, False, 0, 0)

            'clear the limit checker storage table
            With modStartUp.Data.dvLimitCheckerResults
                ' Emptying the table after printing leaves no stale results in the shared dataset
                ' for the next check.
                For i = .Count - 1 To 0 Step -1
                    .Item(i).Delete()
                Next
            End With
            modStartUp.Data.ds.Tables("LimitCheckerResults").AcceptChanges()
        Catch ex As Exception
            ' Any failure goes through ErrorWrapper, and the Finally block still closes and
            ' disposes the report.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, GetCurrentMethod.Name, "", "")
        Finally
            If CrXRpt IsNot Nothing Then
                CrXRpt.Close()
                CrXRpt.Dispose()
            End If
        End Try
    End Sub

    Private Sub dgLimits_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgLimits.CellBeginEdit
        ' Cancelling every edit keeps the grid read-only.
        e.Cancel = True
    End Sub

#End Region

End Class
