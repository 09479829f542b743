Partial Public Class frmSystemSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The exclude layers (Data.dvExcLayers) in lvExcludeLayers, as LoadLvOutsideLayers lists the
    ''' outside layers: the name, and the GUID as sub-item 1.
    ''' </summary>
    Private Sub LoadLvExcludeLayers()
        For i As Integer = 0 To Data.dvExcLayers.Count - 1
            lvExcludeLayers.Items.Add(Data.dvExcLayers.Item(i)("LayerName").ToString)
            lvExcludeLayers.Items(lvExcludeLayers.Items.Count - 1).SubItems.Add(Data.dvExcLayers.Item(i)("ExcLayerGUID").ToString)
        Next
    End Sub

    ' The other three grids of the NC variables tab, laid out as FormatDgvSystem lays out dgvSystem.
    Private Sub FormatDgvGeometric()
        FormatNCVarsGrid(dgvGeometric)
    End Sub

    Private Sub FormatDgvLayer()
        FormatNCVarsGrid(dgvLayer)
    End Sub

    Private Sub FormatDgvOther()
        FormatNCVarsGrid(dgvOther)
    End Sub

    Private Sub FormatNCVarsGrid(ByVal dgv As DataGridView)
        dgv.RowHeadersVisible = False
        For Each c As String() In New String()() {New String() {"VarName", "Name", "120"}, New String() {"VarValue", "Value", "100"}, New String() {"Comments", "Comments", "450"}}
            dgv.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c(0), .HeaderText = c(1), .Width = CInt(c(2)),
                            .ValueType = GetType(System.String), .SortMode = DataGridViewColumnSortMode.Automatic})
        Next
    End Sub

    ''' <summary>
    ''' As frmMaterialsProperties does: every lbl/btn/mnu/cmnu/opt/chk/gb/tsb control, at any depth,
    ''' gets the tooltip GetToolTip gives for "tt" &amp; its name. No tooltip texts ship with the
    ''' program, so GetToolTip gives none and the controls keep the designer's tooltips.
    ''' </summary>
    Private Sub SetToolTips(ByVal cntrl As Control)
        For Each c As Control In cntrl.Controls
            SetToolTips(c)
            If System.Text.RegularExpressions.Regex.IsMatch(c.Name, "^(lbl|btn|mnu|cmnu|opt|chk|gb|tsb)") Then
                Dim sTip As String = GetToolTip("tt" & c.Name, c.Text, Data.Defaults.LanguageId)
                If sTip <> "" Then ToolTip1.SetToolTip(c, sTip)
            End If
        Next
    End Sub

    Private Function GetToolTip(ByVal cntrlName As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Return ""
    End Function

End Class
