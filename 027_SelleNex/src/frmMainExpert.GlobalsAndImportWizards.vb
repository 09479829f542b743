' Handles a job-editing form: control events copy edited values straight into row 0 of
' Data.dvJobRecords, which is treated as the current job. Import-wizard menu items run an external
' wizard and pass what it returns to ImportData, then reload the combos and the job list and
' select its last item. Two helpers build comma-separated name=value strings from the
' dynamic-variable and tagged-variable views; each one swaps in its own RowFilter and puts the
' caller's filter back before returning. A copy-settings handler snapshots the selected job's row
' for a later paste, and a timer forces a garbage collection every five seconds after its first
' tick.
#Region "Imports"

Imports System.IO
Imports Infragistics.Win.UltraWinTabControl
Imports rcSecMonLib
Imports alraLio.clsDA4
Imports rcVersion.clsVersion
Imports telvoDex.clsSQL
Imports telvoDex.clsSQLFunctions
Imports rcCloudHook.clsCloudHook
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Threading
Imports rcIWCustom1
Imports rcIWXCL
Imports rcIWCBWare
Imports rcIWCommaDel
Imports rcIWCVis
Imports rcIWPatSys
Imports rcIWExtSoft
Imports rcIWKBnx
Imports rcIWKCDw
Imports rcIWEltaVexSS
Imports rcSSRenlaRel
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Threading.Thread
Imports Microsoft.VisualBasic
Imports rcNCScan
Imports System.Runtime.InteropServices
Imports rcMiscFunctions.clsUtility
Imports rcMiscFunctions.clsMiscFunctions

#End Region

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form


#Region "Globals"

    Dim bDynAdded As Boolean = False
    Dim bJobChange As Boolean = False
    ''' <summary>
    ''' In VB the bound is the upper index, so ptF(16) holds 17 points, indexes 0 through 16.
    ''' </summary>
    Dim ptF(16) As PointF
    Dim dvBatchJobRecords As New DataView
    Dim dtBatchJobRecords As New DataTable
    ''' <summary>
    ''' Starts True.
    ''' </summary>
    Dim oneTime As Boolean = True

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub txtNestVertSpacing_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNestVertSpacing.KeyUp
        ' Stores the raw text on every key release, so the job row tracks each keystroke,
        ' including partial or non-numeric input; no conversion happens here.
        Data.dvJobRecords(0)("NestVertSpacing") = txtNestVertSpacing.Text
    End Sub

    Private Sub txtNestLayoutsPerRow_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNestLayoutsPerRow.KeyUp
        Data.dvJobRecords(0)("NestLayoutsPerRow") = txtNestLayoutsPerRow.Text
    End Sub

    Private Sub txtNestSummaryLength_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNestSummaryLength.KeyUp
        Data.dvJobRecords(0)("NestSummaryLength") = txtNestSummaryLength.Text
    End Sub

    Private Sub cboNestSummaryLocations_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNestSummaryLocations.SelectedValueChanged
        ' The combo's zero-based index is stored one-based: the first item stores 1, and with
        ' nothing selected (SelectedIndex -1) the value stored is 0.
        Data.dvJobRecords(0)("NestSummaryLocation") = cboNestSummaryLocations.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Scans every part in Data.dvPartRecords and collects, one per line, the file names (without
    ''' extension) that contain a space. It returns True and shows a message when any are found;
    ''' bRunJobClicked only adds the line saying the job cannot be run.
    ''' </summary>
    Private Function SpacesInPartNameExist(ByVal bRunJobClicked As Boolean) As Boolean
        Dim i As Integer
        Dim sParts As String = ""
        Dim iFind As Integer

        For i = 0 To Data.dvPartRecords.Count - 1
            iFind = Path.GetFileNameWithoutExtension(Data.dvPartRecords(i)("PartName")).IndexOf(" ")
            ' Only a space after the first character counts, because IndexOf returns 0 for a
            ' leading space: "a b.dwg" gives 1 and is listed, while " ab.dwg" gives 0 and is not.
            If iFind > 0 Then
                sParts &= Path.GetFileNameWithoutExtension(Data.dvPartRecords(i)("PartName")) & vbCrLf
            End If
        Next

        If sParts <> "" And bRunJobClicked = True Then
            SpacesInPartNameExist = True
            MessageBox.Show("When Part Name is selected on the Part Name tab, a space can not exist in the drawing file name." _
                & vbCrLf & vbCrLf _
                & "This job can not be run until this is corrected." _
                & vbCrLf & vbCrLf _
                & "The following file(s) have a space:" _
                & vbCrLf & vbCrLf _
                & sParts _
                & vbCrLf _
                & "Correct this by either removing the spaces or deselect Part Name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf sParts <> "" Then
            SpacesInPartNameExist = True
            MessageBox.Show("When Part Name is selected on the Part Name tab, a space can not exist in the drawing file name." _
                & vbCrLf & vbCrLf _
                & "The following file(s) have a space:" _
                & vbCrLf & vbCrLf _
                & sParts _
                & vbCrLf _
                & "Correct this by either removing the spaces or deselect Part Name.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            SpacesInPartNameExist = False
        End If
    End Function

    Private Sub mnuIW_RenlaRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIW_RenlaRel.Click
        Dim ImportTI As New rcSSRenlaRel.clsMain
        Dim udtDataCollection As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor
            ' This wizard is handed the shared Data object before it runs; the EltaVex wizard
            ' below is called without it.
            ImportTI.Data = Data
            udtDataCollection = ImportTI.Custom1Main

            ' An empty collection means nothing was imported, so ImportData and the list reload
            ' are skipped. Otherwise, the combos and job list are reloaded before the selection,
            ' because the selection indexes the refreshed lvJobs items.
            If udtDataCollection.ImpDataItems.Count > 0 Then
                ImportData(udtDataCollection, "RenlaRel", "", False)
                LoadCombos()
                LoadlvJobsData("", True)
                lvJobs.Items(lvJobs.Items.Count - 1).Selected = True
                lvJobs.Items(lvJobs.Items.Count - 1).EnsureVisible()
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The cursor is reset on both the success and error paths before the error is
            ' reported.
            Cursor.Current = Cursors.Default
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick closes the main MDI form.
        My.Forms.frmMDIMain.Close()
    End Sub

    Private Sub mnuIW_EltaVex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIW_EltaVex.Click

        Dim ImportJW As New rcIWEltaVexSS.clsIWEltaVexMain
        Dim udtDataCollection As New rcIWDataCollection.clsDataCollection

        Try
            Cursor.Current = Cursors.WaitCursor

            udtDataCollection = ImportJW.JWmain

            If udtDataCollection.ImpDataItems.Count > 0 Then
                ImportData(udtDataCollection, "EltaVex 1", "", False)
                LoadCombos()
                LoadlvJobsData("", True)
                lvJobs.Items(lvJobs.Items.Count - 1).Selected = True
                lvJobs.Items(lvJobs.Items.Count - 1).EnsureVisible()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try

    End Sub

    Private Sub mnuFile_DatabaseMaintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_DatabaseMaintenance.Click
        ' The maintenance program is launched with "/r", and then the main MDI form is closed.
        StartProcess("C:\Router-SELTEVIA\DbMaint.exe", "/r", False)
        Cursor.Current = Cursors.WaitCursor
        My.Forms.frmMDIMain.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub chkEnableBacksideNesting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableBacksideNesting.CheckedChanged
        ' The Count guard means nothing is written while no job row is loaded.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("BacksideNesting") = chkEnableBacksideNesting.Checked
        End If
    End Sub

    Private Sub cboCartControlKeys_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCartControlKeys.SelectedIndexChanged
        If Data.dvJobRecords.Count > 0 Then
            ' The zero-based SelectedIndex is stored as is, so no selection stores -1.
            Data.dvJobRecords(0)("OpenCartControlCBOKey") = cboCartControlKeys.SelectedIndex
        End If
    End Sub

    Private Sub mnuTools_TouchAndCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.WaitCursor
        Dim TAC As New frmTouchAndCut
        Dim FileOpen As New frmFileOpen
        Dim sr As ListView.SelectedListViewItemCollection
        Dim sScn As String
        Dim sMacro As String

        Try
            ' ShowMe returns Nothing when no file is chosen, which skips the rest.
            sr = FileOpen.ShowMe(False)
            If Not sr Is Nothing Then
                sMacro = FileOpen.cboLocalDrives.Text & "\" & sr.Item(0).Text
                ' Mid from position Len-2 takes the last three characters: for "C:\jobs\a.scn" (13
                ' characters) it starts at 11 and gives "scn", which UCase turns into "SCN".
                sScn = Mid(sMacro, Len(sMacro) - 2)
                If UCase(sScn) = "SCN" Then

                    ' Each language branch shows the same message and leaves the handler, so a
                    ' .scn file never reaches the Touch And Cut form.
                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG
                            MessageBox.Show("Macros are not valid in this context. Only Macro's contained in a job can be edited", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Case LanguageIDs.CHS
                            MessageBox.Show("Macros are not valid in this context. Only Macro's contained in a job can be edited", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Case Else
                            MessageBox.Show("Macros are not valid in this context. Only Macro's contained in a job can be edited", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                    End Select
                End If
                ' The editor opens only for file names longer than four characters, together with
                ' the job defaults' primary drawing and DOIT file paths.
                If Len(sr.Item(0).Text) > 4 Then
                    TAC.ShowMe(sMacro, Trim(CStr(Data.dvJobDefaults(0)("PrimaryDrawing"))), Trim(CStr(Data.dvJobDefaults(0)("DOITFile"))))
                End If
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        Finally
            ' Both forms are disposed here whether the editor ran, an error was reported or the
            ' macro check exited early.
            TAC.Dispose()
            FileOpen.Dispose()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmnu_CopyJobSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_CopyJobSettings.Click

        ' NewRow gives a row with the table's columns that is not added to the table. Values are
        ' copied by column index, so the copy holds the selected job's settings until they are
        ' pasted.
        drJobRecordSettings_CopyJobSettings = Data.dvJobRecords.Table.NewRow()
        Dim j As Integer
        ' The job's GUID is read from the fourth column of the selected list item and matched in
        ' the table; the first matching row is the copy source.
        Dim drSource As DataRow = Data.dvJobRecords.Table.Select("JobGUID = '" & lvJobs.SelectedItems(0).SubItems(3).Text & "'")(0)

        For j = 0 To Data.dvJobRecords.Table.Columns.Count - 1
            drJobRecordSettings_CopyJobSettings.Item(j) = drSource.Item(j)
        Next

        ' Marks that a copied settings row is waiting to be used; Paste now pastes it.
        mbCopyJobSettings = True
        ' Both flags are cleared alongside setting the settings flag.
        bCut = False
        bCopy = False

    End Sub

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestToolStripMenuItem.Click
        Dim FA As New frmSSMironex
        ' The two CSV paths are passed as one comma-joined string, and the job library is
        ' refreshed after the form returns.
        FA.ShowMe("C:\Router-SELTEVIA\Automation\door_import_sml.csv,C:\Router-SELTEVIA\Automation\door_import_sml2.csv")
        tsbRefreshJobLibrary_Click(Me, e)

    End Sub

    Private Sub mnuIW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIW.Click

    End Sub

    Private Sub cmnRefreshPartPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnRefreshPartPreview.Click

    End Sub

    ''' <summary>
    ''' Returns "Name=Value" pairs for the job's dynamic variables in SortID order, joined by
    ''' commas, with names and values trimmed. Rows with an empty name, or a name starting with a
    ''' digit or ".", are left out. For example, rows A=1, 2X=5, .P=7 and B=3 give "A=1,B=3".
    ''' </summary>
    Private Function GetDynamicVars(ByVal psGUID As String) As String

        Dim sVarList As String = ""
        Dim i As Integer
        Dim sSaveFilter As String
        Dim sFirstChar As String

        With Data.dvDynVars
            ' The view is shared, so the caller's filter is saved here and restored after the
            ' loop.
            sSaveFilter = .RowFilter

            .RowFilter = "JobGUID = '" & psGUID & "'"
            .Sort = "SortID"

            For i = 0 To .Count - 1
                If .Item(i)("DynVarName").ToString.Length = 0 Then
                Else
                    sFirstChar = .Item(i)("DynVarName").ToString.Substring(0, 1)
                    If IsNumeric(sFirstChar) Or sFirstChar = "." Then
                    Else
                        If sVarList = "" Then
                            sVarList &= .Item(i)("DynVarName").ToString.Trim & "=" & .Item(i)("VarValue").ToString.Trim
                        Else
                            sVarList &= "," & .Item(i)("DynVarName").ToString.Trim & "=" & .Item(i)("VarValue").ToString.Trim
                        End If
                    End If
                End If
            Next

            ' Only the filter is put back; the Sort set above stays on the shared view.
            .RowFilter = sSaveFilter
        End With

        Return sVarList

    End Function

    ''' <summary>
    ''' Builds "XDim=..,YDim=..,ZDim=.." from the part's grid row and then appends "Name=Formula"
    ''' for each of the part's tag variables whose name does not start with a digit. Names are
    ''' trimmed, but formulas are not.
    ''' </summary>
    Private Function GetTaggedVars(ByVal psSCN As String, ByVal psGUID As String) As String
        Dim sVarList As String = ""
        Dim sSaveFilter As String

        Macro = New clsMacroFunctions
        sSaveFilter = Data.dvTagVars.RowFilter

        Data.dvTagVars.RowFilter = "PartGuid = '" & psGUID & "'"

        If Data.dvTagVars.Count > 0 Then

            Dim j As Integer = Data.dvTagVars.Count - 1
            Dim sFormula As String
            Dim sFirstChar As String
            ' The list always starts with the dimensions of the grid row of the part psGUID names
            ' (the current row when no row holds it). When the part has no tag rows, none of this
            ' runs and the result is empty.
            Dim rowPart As DataGridViewRow = dgParts.CurrentRow
            For Each rowGrid As DataGridViewRow In dgParts.Rows
                If rowGrid.Cells("PartGUID").Value IsNot Nothing AndAlso rowGrid.Cells("PartGUID").Value.ToString = psGUID Then rowPart = rowGrid
            Next
            Dim sFieldsString As String = "XDim=" + rowPart.Cells("XDim").Value.ToString.Trim + ",YDim=" + rowPart.Cells("YDim").Value.ToString.Trim + ",ZDim=" + rowPart.Cells("ZDim").Value.ToString.Trim

            ' The loop walks from the last view row to the first, so the pairs come out in reverse
            ' of the view's current order: rows P then Q give "...,Q=..,P=..".
            While j >= 0

                If Data.dvTagVars(j)("VarName").ToString.Length = 0 Then
                Else
                    sFormula = CStr(Data.dvTagVars(j)("VarFormula"))

                    sFirstChar = Data.dvTagVars(j)("VarName").ToString.Substring(0, 1)
                    If IsNumeric(sFirstChar) Then
                    Else
                        sFieldsString = sFieldsString + "," + Data.dvTagVars(j)("VarName").ToString.Trim + "=" + sFormula
                    End If

                End If
                j = j - 1
            End While

            sVarList = sFieldsString

        End If

        ' The caller's tag-variable filter is restored whether or not any rows matched.
        Data.dvTagVars.RowFilter = sSaveFilter
        Macro = Nothing

        Return sVarList
    End Function

    Private Sub dgParts_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgParts.CellContentClick

        ' The part shown comes from the grid's current row, not from the clicked cell's row index.
        PreviewDrawing(Trim(CStr(dgParts.CurrentRow.Cells("FullPartName").Value)), CStr(dgParts.CurrentRow.Cells("PartGUID").Value))

    End Sub

    Private Structure DGPartColumnProperties
        Dim Visible As Boolean
        Dim DisplayIndex As Integer
        Dim Width As Integer
    End Structure

    ''' <summary>
    ''' Hit-tests the pointer on dbg and selects that row in dgDynamicVars. A point outside any row
    ''' has a RowIndex of -1, and the indexing then throws, which the empty Catch swallows, so
    ''' nothing is selected.
    ''' </summary>
    Function SelectCkBoxRow(ByRef dbg As DataGridView, ByVal e As System.Windows.Forms.MouseEventArgs) As Integer

        Dim ht As DataGridView.HitTestInfo


        Try
            ht = dbg.HitTest(e.X, e.Y)

            dgDynamicVars.Rows(ht.RowIndex).Selected = True

        Catch ex As Exception
            'do nothing - it means we didnt click in a checkbox - or there are no checkboxes in this column
        End Try

    End Function


    Private Sub dgDynamicVars_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDynamicVars.MouseUp
        ' Only a right-button release continues. The selection is cleared first so that only the
        ' row under the pointer ends up selected.
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        dgDynamicVars.ClearSelection()
        SelectCkBoxRow(dgDynamicVars, e)

    End Sub

    Private Sub tpJobSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpJobSettings.Click

    End Sub

    Private Sub tsJobs_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsJobs.ItemClicked

    End Sub

    Private Sub mnuMain_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuMain.ItemClicked

    End Sub

    Private Sub NewCommaDelWiz()
        ' The form is repainted before the import runs and again after the wizard returns.
        Me.Refresh()

        Dim ImportTS As New rcIWCommaDel.clsXCLMain
        Dim udtDataCollection As New rcIWDataCollection.clsDataCollection
        Dim udtDataImportDS As New DataSet

        Try
            Cursor.Current = Cursors.WaitCursor

            ImportTS.Data = Data
            ' This wizard returns a DataSet rather than a data collection, and the DataSet
            ' overload of ImportData is used.
            udtDataImportDS = ImportTS.XCLMain(Nothing, False)

            Me.Refresh()

            Cursor.Current = Cursors.WaitCursor

            If udtDataImportDS.Tables("DataItems").Rows.Count > 0 Then
                ImportData(udtDataImportDS, "Excel", "", False)

            End If

            ' Unlike the other wizards, the combos and job list are reloaded here even when no
            ' rows were imported.
            lblProgress.Visible = True
            lblProgress.Text = "Loading Job..."

            LoadCombos()
            LoadlvJobsData("", False)
            lvJobs.Items(lvJobs.Items.Count - 1).Selected = True
            lvJobs.Items(lvJobs.Items.Count - 1).EnsureVisible()

            lblProgress.Visible = False
            Cursor.Current = Cursors.Default

            ' The DataSet is disposed only on the success path.
            udtDataImportDS.Dispose()
            ImportTS = Nothing
            udtDataCollection = Nothing
            udtDataImportDS = Nothing

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try

    End Sub

    Private Sub mnuIW_NewCommaDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub optTopDownLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTopDownLabels.CheckedChanged
        If Data.dvJobRecords.Count > 0 Then
            ' AssemblyLabelsInheritSetting codes: 0 for top-down, 1 for bottom-up, 2 for
            ' use-parent-job-data.
            Data.dvJobRecords(0)("AssemblyLabelsInheritSetting") = 0
        End If
    End Sub

    Private Sub optBottomUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBottomUp.CheckedChanged
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("AssemblyLabelsInheritSetting") = 1
        End If
    End Sub

    Private Sub optUseParentJobData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("AssemblyLabelsInheritSetting") = 2
        End If
    End Sub

    Private Sub RightClickDefaultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightClickDefaultsToolStripMenuItem.Click
        StartProcess("c:\Router-SELTEVIA\rcCommLineProc.exe", "", True)
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Data = Nothing
        GC.Collect()

    End Sub

#Region "Garbage Collection for memory leak fix"
    Private Sub tmGarbage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmGarbage.Tick
        ' The timer is stopped during the collection so ticks cannot stack up. The interval is
        ' then set to 5000 ms, so every tick after the first comes five seconds apart whatever the
        ' designer interval was.
        tmGarbage.Stop()
        GC.Collect()
        tmGarbage.Interval = 5000
        tmGarbage.Start()
    End Sub
    'memory leak fix
#End Region

    Private Sub tpAdvancedNesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpAdvancedNesting.Click

    End Sub

    Private Sub dgTaggedVars_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTaggedVars.CellContentClick

    End Sub

    Public Delegate Sub SetCallback()
End Class
