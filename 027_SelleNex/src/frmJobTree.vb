''' <summary>
''' Add Assembly: the job library as a tree (folders, then their jobs; jobs at the top level after
''' the folders). The job picked is added to the current job (row 0 of Data.dvJobRecords) as an
''' assembly part: a part named after that job, IsAssembly set and AssemblyGUID its JobGUID, so a
''' job run nests that job's parts with it.
''' </summary>
Public Class frmJobTree

    Private Sub frmJobTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sCurrentJob As String = Data.dvJobRecords(0).Item("JobGUID").ToString
        Dim colFolders As New Dictionary(Of String, TreeNode)
        Dim nd As TreeNode
        For Each dr As DataRow In Data.ds.Tables("FolderStructures").Select("", "FolderName")
            nd = New TreeNode(dr("FolderName").ToString)
            colFolders(dr("FolderGUID").ToString) = nd
        Next
        For Each dr As DataRow In Data.ds.Tables("FolderStructures").Select("", "FolderName")
            nd = colFolders(dr("FolderGUID").ToString)
            If colFolders.ContainsKey(dr("SubordinateTo").ToString) Then
                colFolders(dr("SubordinateTo").ToString).Nodes.Add(nd)
            Else
                tvJobs.Nodes.Add(nd)
            End If
        Next
        ' Jobs go under their folder; those at the top of the library (no folder) at the top.
        For Each dr As DataRow In Data.dvJobRecords.Table.Select("", "JobName")
            If dr("JobGUID").ToString = sCurrentJob Then Continue For
            If colFolders.ContainsKey(dr("FolderGUID").ToString) Then
                nd = colFolders(dr("FolderGUID").ToString).Nodes.Add(dr("JobName").ToString)
            Else
                nd = tvJobs.Nodes.Add(dr("JobName").ToString)
            End If
            nd.Tag = dr("JobGUID").ToString
        Next
        tvJobs.ExpandAll()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If tvJobs.SelectedNode Is Nothing OrElse tvJobs.SelectedNode.Tag Is Nothing Then
            MessageBox.Show("Select the job to add as an assembly.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim drJob As DataRowView = Data.dvJobRecords(0)
            Dim sName As String = tvJobs.SelectedNode.Text
            ' The next part number of the current job.
            Dim lPartNum As Long = 1
            For Each dr As DataRow In Data.dvPartRecords.Table.Select("JobGUID = '" & drJob("JobGUID").ToString.Replace("'", "''") & "'")
                lPartNum = Math.Max(lPartNum, CLng(Utilities.CheckNull(dr("PartNum"), rcMiscFunctions.clsUtility.nVarType.nvLong, 0)) + 1)
            Next
            Data.AddPart(Utilities.ReturnGUID, drJob("JobGUID"), sName, "", "0", "", "", "", _
                         drJob("DefaultQty"), "", False, "1", "", "", "", "", "", "", "", "", "", "", "", "", "", _
                         drJob("ShapeDone"), 0, Utilities.GetPartType(sName), True, CStr(tvJobs.SelectedNode.Tag), _
                         drJob("DOITFile"), drJob("DOITFile"), drJob("PrimaryDrawing"), drJob("SecondaryDrawing"), _
                         drJob("PrimaryPost"), drJob("SecondaryPost"), False, 90, sName, lPartNum, "", "", "", _
                         False, False, False, True, drJob("StartPointLong"), False, "", True, True, True, True, True, True, _
                         "Same as Material", drJob("DefaultFillerQty"), False, "0")
            Data.SavePartRecords()
            If newFrmMain IsNot Nothing Then newFrmMain.LoadDgParts()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
