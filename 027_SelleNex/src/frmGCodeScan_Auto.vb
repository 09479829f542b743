''' <summary>
''' Tools, Automatic G-Code Scanner: the limits the NC limits scan of a finished job checks, one
''' row per installed machine (Data.dvMachines, the file ncpost\Machines.XML). frmLSPEngine's
''' LoadScanParms reads them by post: LimitsChecking turns the scan on, X/Y/ZEnable picks what is
''' checked on each axis (0 nothing, 1 the lower limit, 2 the upper, 3 both).
''' </summary>
Public Class frmGCodeScan_Auto

    Private Sub frmGCodeScan_Auto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgMachines.DataSource = Data.dvMachines
        If dgMachines.Columns.Contains("MachineGUID") Then dgMachines.Columns("MachineGUID").Visible = False
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            dgMachines.EndEdit()
            ' A machine added in the grid gets its GUID here.
            For Each dr As DataRow In Data.dvMachines.Table.Rows
                If dr.RowState <> DataRowState.Deleted AndAlso Trim(Utilities.CheckNull(dr("MachineGUID"), rcMiscFunctions.clsUtility.nVarType.vString, "")) = "" Then
                    dr("MachineGUID") = Utilities.ReturnGUID
                End If
            Next
            Data.SaveInstalledMachines()
            Data.dvMachines.Table.AcceptChanges()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        dgMachines.CancelEdit()
        Data.dvMachines.Table.RejectChanges()
        Me.Close()
    End Sub

End Class
