Partial Public Class frmPartProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enables what applies to the part's file type (the extension without its dot, or "MJF" for a
    ''' selection of parts with no file type): macro settings and manual origin for SCN macros only,
    ''' and for an MJF job the same limits chkManualOriginPart_CheckedChanged sets for it.
    ''' </summary>
    Private Sub SetScreenStatus(ByVal psPartType As String)
        Select Case psPartType.ToUpper
            Case "SCN"
                gbMacros.Enabled = True
                chkManualOriginPart.Enabled = True
            Case "MJF"
                gbPartOrientation.Enabled = False
                gbMacros.Enabled = False
                optCodeAsSinglePart.Text = "Manual layout macro job"
                optNestPart.Text = "Nest the parts in this MJF file"
                optHasBacksideMacro.Enabled = False
                chkStartLongSide.Enabled = False
                optBoth.Enabled = False
                optIrregularStock.Enabled = False
                chkManualOriginPart.Enabled = True
                chkIgnoreLayerPanel.Enabled = False
                cboMaterials.Enabled = False
                lblPartMaterial.Enabled = False
            Case Else
                gbMacros.Enabled = False
                chkManualOriginPart.Enabled = False
        End Select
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
