Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The start of the wizard (ShowMe), its worksheet question, and the handlers of its buttons, its
''' saved-format list and its row of column types (gd2 row 0; the chosen type is also the data
''' column's caption, which the import reads).
''' </summary>
Partial Public Class x_frmNewImpWiz

    ''' <summary>
    ''' The first entry is the placeholder every column starts with and returns to. Each entry is
    ''' both the value and the display text in objValueList, and a saved spec stores this text
    ''' itself rather than its index.
    ''' </summary>
    Private Shared ReadOnly DataTypes() As String = {"Select Data Type", "Ignore", "Part Name", "Part Material", "Qty", "X Dim", "Y Dim", "Z Dim",
        "Ignore Panel", "Backside", "Description", "Label Info 1", "Label Info 2", "Label Info 3", "Label Info 4", "Label Info 5", "Label Info 6",
        "Label Info 7", "Label Info 8", "Rotate Part", "Rotate Angle", "Knowledge Drawing", "DOIT File", "Post Processor", "Print Nests",
        "Print Single Parts", "Job Name", "Filler Qty", "Start Point Longest Side", "Nest Rotation", "Mirror", "Mirror Type", "Veneer Match Name",
        "Veneer Match Location Point", "Veneer Match Rotation", "Packing Direction", "Nesting Start", "Sheet Origin", "NC Code Extension", "Variable"}

    ''' <summary>
    ''' Sets the wizard up and loads the file (psFileName, else the one the user picks). Shown, the
    ''' user maps and imports; automated, psSavedFormat maps the file and it is imported unshown,
    ''' the job named after the file. The rows end up in ds.
    ''' </summary>
    Public Sub ShowMe(Optional ByVal pbAutomated As Boolean = False, Optional ByVal psSavedFormat As String = "", Optional ByVal psFileName As String = "")
        ' CreateTables adds named tables to ds, and adding an existing name throws, so ShowMe can
        ' run only once per form.
        CreateTables()
        ' Loads the quantity-variable names that x_frmVarQTY keeps in the registry.
        LoadVarArray()
        Macros = New clsMacroFunctions
        LoadFormatCombo()
        ' The single row of gd2 holds one data type for each column of the file.
        UltraDataSource2.Rows.SetCount(1)
        For Each sType As String In DataTypes
            objValueList.ValueListItems.Add(sType, sType)
        Next
        ' gd2_AfterCellUpdate ignores writes while bLoading is True. bLoading is cleared only
        ' after ImportFile, so these placeholder writes leave the data captions alone.
        For Each c As UltraGridColumn In gd2.DisplayLayout.Bands(0).Columns
            c.ValueList = objValueList
            gd2.Rows(0).Cells(c.Index).Value = DataTypes(0)
        Next
        ' A passed name enables the format controls and names the job after the full path. A
        ' picked file goes through GetFile instead, and those controls are not touched here.
        If Len(psFileName) > 0 Then
            sExcelFileName = psFileName
            sJbName = psFileName
            txtHeaderRows.Enabled = True
            cboSavedFormat.Enabled = True
            btnDeleteFormat.Enabled = True
            btnSaveFormat.Enabled = True
        Else
            psFileName = GetFile()
        End If
        ' An empty name from either route ends ShowMe before any import or dialog.
        If Len(psFileName) = 0 Then Exit Sub
        ImportFile(psFileName)
        SetColumnWidth()
        bLoading = False
        If pbAutomated Then
            ' Here the saved format alone maps the columns, and the import runs with no form
            ' shown.
            ApplyFormat(psSavedFormat)
            ProcessImportedData(True, psFileName)
        Else
            ShowDialog()
        End If
    End Sub

    ''' <summary>The worksheet the user picks from the workbook's sheets; "" when none is picked.</summary>
    Private Function GetSheetNumber(ByVal plstSheets As List(Of bsMisc.SheetList)) As String
        ' The dialog returns the chosen sheet's name, not a number, and the Using block disposes
        ' it on every path.
        Using frm As New Form With {.Text = "Select Worksheet", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen,
                                    .ClientSize = New Size(240, 200), .MinimizeBox = False, .MaximizeBox = False}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill}
            Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            For Each s As bsMisc.SheetList In plstSheets
                lst.Items.Add(s.Name)
            Next
            ' plstSheets must hold at least one sheet, because setting index 0 on an empty list
            ' throws.
            lst.SelectedIndex = 0
            frm.Controls.Add(lst)
            frm.Controls.Add(ok)
            frm.AcceptButton = ok
            ' Closing the dialog any other way leaves it not OK, so "" is returned.
            If frm.ShowDialog() = DialogResult.OK Then Return CStr(lst.SelectedItem)
        End Using
        Return ""
    End Function

    Private Sub gd2_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs) Handles gd2.AfterCellUpdate
        ' gd2 can have more columns than gdData. An edit beyond the file's columns changes no
        ' caption.
        If bLoading OrElse e.Cell.Column.Index >= gdData.DisplayLayout.Bands(0).Columns.Count Then Exit Sub
        ' The gd2 column index equals the data column index, so the chosen type becomes the
        ' caption the import reads.
        gdData.DisplayLayout.Bands(0).Columns(e.Cell.Column.Index).Header.Caption = CStr(e.Cell.Value)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ProcessImportedData(False, "")
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>Every column of the file goes back to "Select Data Type".</summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' Only the file's columns are reset, and each write also resets its data caption through
        ' gd2_AfterCellUpdate.
        For i As Integer = 0 To gdData.DisplayLayout.Bands(0).Columns.Count - 1
            gd2.Rows(0).Cells(i).Value = DataTypes(0)
        Next
    End Sub

    Private Sub cboSavedFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSavedFormat.SelectedIndexChanged
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Choosing a saved format applies it to the columns at once.
        ApplyFormat(cboSavedFormat.Text)
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the spec ApplyFormat reads: header rows, ",type" for each column of the file, ":"; and
    ''' the material option.
    ''' </summary>
    Private Sub btnSaveFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveFormat.Click
        ' TopMost is turned off so the InputBox can appear above the form, and it is restored
        ' afterwards.
        Me.TopMost = False
        Dim sNewFormatSpec As String = CStr(txtHeaderRows.Value)
        For i As Integer = 0 To gdData.DisplayLayout.Bands(0).Columns.Count - 1
            ' With 1 header row and columns Part Name, Qty and Ignore, the spec becomes "1,Part
            ' Name,Qty,Ignore:".
            sNewFormatSpec &= "," & Trim(Convert.ToString(gd2.Rows(0).Cells(i).Value))
        Next
        sNewFormatSpec &= ":"
        Dim sFormatName As String = InputBox("Please enter a name for this format.", "Saved Format Name")
        Me.TopMost = True
        ' A cancelled or empty name saves nothing.
        If Len(sFormatName) > 0 Then
            ' The lookup uses the trimmed name. A match prompts before its spec and material
            ' option are replaced.
            Dim wizformat As rcNewDataLayer.WizFormat = Data.Entity_List_WizFormats.Retrieve(sFormatName.Trim)
            If wizformat Is Nothing Then
                wizformat = New rcNewDataLayer.WizFormat With {.FormatName = sFormatName, .FormatSpec = sNewFormatSpec, .MaterialFormat = optMatCode.Checked}
                Data.Entity_List_WizFormats.Add(wizformat, True)
                cboSavedFormat.Items.Add(sFormatName)
            ElseIf MessageBox.Show("Name already exists.  Do you want to overwrite the existing format?", "Name Exists", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                wizformat.FormatSpec = sNewFormatSpec
                wizformat.MaterialFormat = optMatCode.Checked
                ' The overwritten entity is saved, and the combo already lists its name.
                Data.SaveChanges(Name)
            End If
        End If
    End Sub

    Private Sub btnDeleteFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteFormat.Click
        Try
            ' The format is found by the combo text. An unknown name does nothing and shows no
            ' message.
            Dim wizformat As rcNewDataLayer.WizFormat = Data.Entity_List_WizFormats.Retrieve(cboSavedFormat.Text)
            If wizformat IsNot Nothing Then
                Data.Entity_List_WizFormats.Remove(wizformat, True)
                cboSavedFormat.Items.Remove(cboSavedFormat.Text)
                cboSavedFormat.Text = ""
                MsgBox("This saved format has been deleted.", MsgBoxStyle.Information, "Format Deleted")
            End If
        Catch ex As Exception
            ' Any failure is shown with this method's name, and the combo is left as it was.
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ". Error message is: " & ex.Message)
        End Try
    End Sub
End Class
