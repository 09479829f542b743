' Runs the expert main form's label-layout designer and the job-settings controls that write
' straight into the first row of Data.dvJobRecords. Labels are dragged over pnlLabelDesigner using
' the shared Dragging, cursorX and cursorY fields. On release a label either stays on the panel or
' snaps back to a fixed home position. The preview converts the panel size and each label's offset
' from the panel into inches in ptF, then builds the report, shows the viewer and opens the
' resulting PDF; the label-size boxes go the other way, from inches to pixels, through
' ResizeLabel. Text boxes, option buttons and check boxes each copy their value into one column of
' the job row as the user edits, some only after numeric checks.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ends a drag and decides where the label lands. Only the label's top-left corner is tested
    ''' against the panel's bounds, so a label dropped inside can still overhang the panel's right
    ''' or bottom edge.
    ''' </summary>
    Private Sub lblStockSize_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStockSize.MouseUp
        Dragging = False
        ' Left, Top and the panel bounds all sit in the same parent coordinates. For example, with
        ' the panel at Left 10 and Width 300, a drop at Left 320 is outside and snaps back, while
        ' a drop at Left 310 stays.
        If lblStockSize.Left < pnlLabelDesigner.Left Or lblStockSize.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblStockSize.Top < pnlLabelDesigner.Top Or lblStockSize.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            ' These are fixed home coordinates. lblOutFile returns to the same Left with a Top 19
            ' pixels lower, so the two parked labels sit stacked.
            lblStockSize.Left = 457
            lblStockSize.Top = 344
            lblStockSize.BackColor = Me.BackColor
            lblStockSize.BorderStyle = BorderStyle.FixedSingle
        Else
            ' A label left on the panel takes a white background; a parked label takes the form's
            ' colour instead.
            lblStockSize.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Records where inside the label the mouse was pressed. e.X and e.Y are relative to the label,
    ''' so this is the grab offset that MouseMove measures against.
    ''' </summary>
    Private Sub lblOutFile_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOutFile.MouseDown
        Dragging = True
        cursorX = e.X
        cursorY = e.Y
    End Sub

    Private Sub lblOutFile_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOutFile.MouseMove
        If Dragging = True Then
            Dim ctrl As Control = sender
            ' Moving by the change in the label-relative mouse position keeps the grab point under
            ' the cursor. For example, grabbed at x = 5 with the mouse now at x = 12, the label
            ' shifts 7 pixels right. The sender is used, so the handler works for whichever
            ' control raised it.
            ctrl.Left += e.X - cursorX
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same drop rule as lblStockSize_MouseUp, with its own home position. Clearing
    ''' Dragging here also stops the shared flag from moving any other label.
    ''' </summary>
    Private Sub lblOutFile_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOutFile.MouseUp
        Dragging = False
        If lblOutFile.Left < pnlLabelDesigner.Left Or lblOutFile.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblOutFile.Top < pnlLabelDesigner.Top Or lblOutFile.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            lblOutFile.Left = 457
            lblOutFile.Top = 363
            lblOutFile.BackColor = Me.BackColor
            lblOutFile.BorderStyle = BorderStyle.FixedSingle
        Else
            lblOutFile.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Captures the designed layout in inches before building the label report. ptF(0) holds the
    ''' panel's width and height; slots 1, 2, 3, 5, 6, 8, 11, 13, 14 and 15 hold each field label's
    ''' top-left offset from the panel's corner.
    ''' </summary>
    Private Sub btnPreviewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewLabel.Click
        '*** convert pixels to inches
        Dim pt As New Point()
        With pt
            .X = pnlLabelDesigner.Width
            .Y = pnlLabelDesigner.Height
            ptF(0) = ToInches(pnlLabelDesigner, pt)  'Pass label panel to arrive at DPI

            ' Subtracting the panel's Left and Top turns a form position into a position on the
            ' label. For example, a label at Left 130 on a panel at Left 100 becomes X 30; at 96
            ' DPI that is 0.3125 inches.
            .X = lblNestId.Left - pnlLabelDesigner.Left
            .Y = lblNestId.Top - pnlLabelDesigner.Top
            ptF(1) = ToInches(lblNestId, pt)

            .X = lblQty.Left - pnlLabelDesigner.Left
            .Y = lblQty.Top - pnlLabelDesigner.Top
            ptF(2) = ToInches(lblQty, pt)

            .X = lblPart.Left - pnlLabelDesigner.Left
            .Y = lblPart.Top - pnlLabelDesigner.Top
            ptF(3) = ToInches(lblPart, pt)

            .X = lblDesc.Left - pnlLabelDesigner.Left
            .Y = lblDesc.Top - pnlLabelDesigner.Top
            ptF(5) = ToInches(lblDesc, pt)

            .X = lblMaterial.Left - pnlLabelDesigner.Left
            .Y = lblMaterial.Top - pnlLabelDesigner.Top
            ptF(6) = ToInches(lblMaterial, pt)

            .X = lblSheet.Left - pnlLabelDesigner.Left
            .Y = lblSheet.Top - pnlLabelDesigner.Top
            ptF(8) = ToInches(lblSheet, pt)

            .X = lblSheetsToRun.Left - pnlLabelDesigner.Left
            .Y = lblSheetsToRun.Top - pnlLabelDesigner.Top
            ptF(11) = ToInches(lblSheetsToRun, pt)

            .X = lblWMFFile.Left - pnlLabelDesigner.Left
            .Y = lblWMFFile.Top - pnlLabelDesigner.Top
            ptF(13) = ToInches(lblWMFFile, pt)

            .X = lblStockSize.Left - pnlLabelDesigner.Left
            .Y = lblStockSize.Top - pnlLabelDesigner.Top
            ptF(14) = ToInches(lblStockSize, pt)

            .X = lblOutFile.Left - pnlLabelDesigner.Left
            .Y = lblOutFile.Top - pnlLabelDesigner.Top
            ptF(15) = ToInches(lblOutFile, pt)
        End With

        ' ptF is filled first, then the report is created and the viewer shown modally. The code
        ' waits there until the viewer is closed.
        CreateReport()
        Dim frm As frmReportViewer = New frmReportViewer()
        frm.ShowDialog()

        ' Runs only after the modal viewer closes. It hands the fixed PDF path to the shell, which
        ' opens the file in whatever program is associated with it, and disposes the viewer
        ' afterwards.
        Process.Start("C:\automation_code\labels.pdf")
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Divides each pixel coordinate by the control's screen DPI on that axis. For example, 384
    ''' pixels at 96 DPI gives 4.0 inches. The DPI comes from the control passed in, not from the
    ''' control whose position is being converted.
    ''' </summary>
    Private Function ToInches(ByVal ctrl As System.Windows.Forms.Control, ByVal p As Point) As PointF
        Dim g As Graphics = ctrl.CreateGraphics()
        Return New PointF(p.X / g.DpiX, p.Y / g.DpiY)
    End Function

    ''' <summary>
    ''' Does the reverse of ToInches by multiplying inches by the control's DPI. For example, 4.0
    ''' inches × 96 gives 384 pixels.
    ''' </summary>
    Private Function ToPixels(ByVal ctrl As System.Windows.Forms.Control, ByVal w As Double, ByVal h As Double) As PointF
        Dim g As Graphics = ctrl.CreateGraphics()

        Return New PointF(w * g.DpiX, h * g.DpiY)
    End Function

    ''' <summary>
    ''' Both dimensions are passed on every edit, so changing one box also reapplies the other. The
    ''' text boxes are converted implicitly to Double, so while either is blank or not a number the
    ''' panel keeps its size.
    ''' </summary>
    Private Sub txtLabelHeight_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabelHeight.Validated
        If IsNumeric(txtLabelWidth.Text) AndAlso IsNumeric(txtLabelHeight.Text) Then ResizeLabel(txtLabelWidth.Text, txtLabelHeight.Text)
    End Sub

    Private Sub txtLabelWidth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLabelWidth.Validated
        If IsNumeric(txtLabelWidth.Text) AndAlso IsNumeric(txtLabelHeight.Text) Then ResizeLabel(txtLabelWidth.Text, txtLabelHeight.Text)
    End Sub

    ''' <summary>
    ''' Both arguments are in inches. The Single results are assigned to the integer Width and
    ''' Height, so the panel is rounded to whole pixels; 2.55 inches at 96 DPI is 244.8, which
    ''' becomes 245.
    ''' </summary>
    Private Sub ResizeLabel(ByVal width As Double, ByVal height As Double)
        Dim pt As PointF = ToPixels(pnlLabelDesigner, width, height)
        With pnlLabelDesigner
            .Width = pt.X
            .Height = pt.Y
        End With
    End Sub

    ''' <summary>
    ''' Only lblNestId takes the chosen font and colour; the other field labels keep their own.
    ''' </summary>
    Private Sub cmnuEditLabels_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditLabels_Font.Click
        FontDialog1.ShowEffects = True
        FontDialog1.ShowColor = True
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            lblNestId.Font = FontDialog1.Font
            lblNestId.ForeColor = FontDialog1.Color
        End If
    End Sub
    ''' <summary>
    ''' Each key release copies the whole text into the job row. The empty Catch means that when
    ''' there is no job row, or the write fails, the keystroke is simply not stored and the user
    ''' sees nothing. LabelInfo2 to LabelInfo8 follow the same pattern.
    ''' </summary>
    Private Sub txtGenericLabel1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel1.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo1") = txtGenericLabel1.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel2.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo2") = txtGenericLabel2.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel3.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo3") = txtGenericLabel3.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel4.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo4") = txtGenericLabel4.Text

        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel5.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo5") = txtGenericLabel5.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel6_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel6.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo6") = txtGenericLabel6.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel7_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel7.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo7") = txtGenericLabel7.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGenericLabel8_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGenericLabel8.KeyUp
        Try
            Data.dvJobRecords(0)("LabelInfo8") = txtGenericLabel8.Text
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The quantity is stored exactly as typed, with no numeric check; any failed write is silently
    ''' dropped.
    ''' </summary>
    Private Sub txtDefaultQuantity_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDefaultQuantity.KeyUp
        Try
            Data.dvJobRecords(0)("DefaultQty") = txtDefaultQuantity.Text
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the post recorded in the knowledge drawing in the KnwDwgDir folder and offers it as
    ''' the choice on the message form.
    ''' </summary>
    Private Sub btnPrimaryPostMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrimaryPostMessage.Click
        Dim strKnowledgePost As String = My.Application.objAcad.GetPost(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & cboPrimaryKnows.Text)
        frmMainMessage.btnSelectCorrectPost.Text = "Select " & strKnowledgePost
        ' Mid(…, 4) drops the first three characters, the "?" and two spaces that GetPost puts
        ' before the warning. So the message form shows only the warning text. When ShowMe returns
        ' True, the job's post is switched to the knowledge post.
        If frmMainMessage.ShowMe(Mid(btnPrimaryPostMessage.Text, 4), True) Then
            cboPrimaryPosts.Text = strKnowledgePost
        End If
    End Sub

    ''' <summary>
    ''' The FileName argument is checked only for being blank; the file that is tested and read is
    ''' built from cboPrimaryKnows.Text. If the name is blank or the file is absent, the button's
    ''' visibility is left as it was.
    ''' </summary>
    Private Sub GetPost(ByVal FileName As String)
        '*** Is a file name selected?
        Try
            If Not FileName.Trim = "" Then
                '*** Does the file exist in the knowledge drawing directory?
                If My.Computer.FileSystem.FileExists(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & cboPrimaryKnows.Text) Then
                    ' The post is read from the knowledge drawing through the shared objAcad
                    ' object.
                    Dim strKnowledgePost As String = My.Application.objAcad.GetPost(Data.dvSystemDefaults(0)("KnwDwgDir") & "\" & cboPrimaryKnows.Text)
                    ' The comparison ignores case, so "Laser" and "LASER" count as the same post
                    ' and hide the warning.
                    If cboPrimaryPosts.Text.ToUpper <> strKnowledgePost.ToUpper Then
                        btnPrimaryPostMessage.Text = "?  The post used to create the knowledge is not" & vbNewLine & _
                                                     "the same as the post selected for this job." & vbNewLine & vbNewLine & _
                                                     "Depending on your post, this may or" & vbNewLine & _
                                                     "may not cause parts to be cut incorrectly." & vbNewLine & vbNewLine & _
                                                     "Knowledge Post: " & strKnowledgePost & vbNewLine & _
                                                     "Job Post: " & cboPrimaryPosts.Text
                        ' The warning text starts with "?" and two spaces, which
                        ' btnPrimaryPostMessage_Click strips with Mid before showing it.
                        btnPrimaryPostMessage.Visible = True

                    Else
                        btnPrimaryPostMessage.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure while reading the drawing or the defaults row hides the warning rather
            ' than showing a stale one.
            btnPrimaryPostMessage.Visible = False
        End Try
    End Sub

    Private Sub cmnuMaterials_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMaterials_New.Click
        Dim frm As frmMaterialsProperties
        frm = New frmMaterialsProperties()
        frm.ShowMe()
        'Load materials list
        LoadMaterials()
        ' The materials list is reloaded after ShowMe returns and before the form is disposed, so
        ' a material added there appears at once.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The delimiter is stored as typed on every key release, including a blank value. Delimiter3
    ''' to Delimiter5 work the same way.
    ''' </summary>
    Private Sub txtCustomDelimiter2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomDelimiter2.KeyUp
        Data.dvJobRecords(0)("Delimiter2") = txtCustomDelimiter2.Text
    End Sub

    Private Sub txtCustomDelimiter3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomDelimiter3.KeyUp
        Data.dvJobRecords(0)("Delimiter3") = txtCustomDelimiter3.Text
    End Sub

    Private Sub txtCustomDelimiter4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomDelimiter4.KeyUp
        Data.dvJobRecords(0)("Delimiter4") = txtCustomDelimiter4.Text
    End Sub

    Private Sub txtCustomDelimiter5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomDelimiter5.KeyUp
        Data.dvJobRecords(0)("Delimiter5") = txtCustomDelimiter5.Text
    End Sub

    Private Sub txtBridgeWidth_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBridgeWidth.KeyUp
        ' Skips text that is only part of a number (".", "-", "-.") or blank, so typing "-.5"
        ' stores only "-.5". Other text is stored as typed only when it is a number.
        If txtBridgeWidth.Text <> "." And txtBridgeWidth.Text <> "-." And txtBridgeWidth.Text <> "-" And txtBridgeWidth.Text.Trim() <> "" AndAlso IsNumeric(txtBridgeWidth.Text) Then
            Data.dvJobRecords(0)("BridgeWidth") = txtBridgeWidth.Text
        End If
    End Sub

    ''' <summary>
    ''' The box must hold a non-negative whole number. A bad entry is undone by putting back the
    ''' last stored MinCornerOffset, and the user is told why.
    ''' </summary>
    Private Sub txtMinCornerOffset_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMinCornerOffset.KeyUp
        ' A lone "." or "-" is rejected and the handler exits at once, so the later checks never
        ' see it.
        If txtMinCornerOffset.Text = "." Or txtMinCornerOffset.Text.Trim = "-" Then
            txtMinCornerOffset.Text = Data.dvJobRecords(0)("MinCornerOffset")
            MessageBox.Show("Minimum Corner Offset must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If IsNumeric(txtMinCornerOffset.Text) Then
            ' The text is converted to a number for the comparison. For example, "-3" is numeric
            ' and below 0, so the stored value is restored.
            If txtMinCornerOffset.Text < 0 Then
                txtMinCornerOffset.Text = Data.dvJobRecords(0)("MinCornerOffset")
                MessageBox.Show("Minimum Corner Offset must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf txtMinCornerOffset.Text.Trim <> "" Then
            txtMinCornerOffset.Text = Data.dvJobRecords(0)("MinCornerOffset")
            MessageBox.Show("Minimum Corner Offset must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Catches decimals that passed the numeric check. For example, "2.5" has "." at index 1,
        ' so it is reverted.
        If txtMinCornerOffset.Text.IndexOf(".") > 0 Then
            txtMinCornerOffset.Text = Data.dvJobRecords(0)("MinCornerOffset")
            MessageBox.Show("Decimals are not allowed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' After any revert the box holds the stored value, so this write puts the same value back.
        ' A blank box leaves the stored value unchanged.
        If txtMinCornerOffset.Text.Trim <> "" Then
            Data.dvJobRecords(0)("MinCornerOffset") = txtMinCornerOffset.Text
        End If
    End Sub

    ''' <summary>
    ''' Applies the same checks as txtMinCornerOffset_KeyUp, restoring from and saving to the
    ''' MinAngle column.
    ''' </summary>
    Private Sub txtMinBridgeAngle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMinBridgeAngle.KeyUp
        If txtMinBridgeAngle.Text = "." Or txtMinBridgeAngle.Text.Trim = "-" Then
            txtMinBridgeAngle.Text = Data.dvJobRecords(0)("MinAngle")
            MessageBox.Show("Minimum Bridge Angle must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If IsNumeric(txtMinBridgeAngle.Text) Then
            If txtMinBridgeAngle.Text < 0 Then
                txtMinBridgeAngle.Text = Data.dvJobRecords(0)("MinAngle")
                MessageBox.Show("Minimum Bridge Angle must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf txtMinBridgeAngle.Text.Trim <> "" Then
            txtMinBridgeAngle.Text = Data.dvJobRecords(0)("MinAngle")
            MessageBox.Show("Minimum Bridge Angle must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If txtMinBridgeAngle.Text.IndexOf(".") > 0 Then
            txtMinBridgeAngle.Text = Data.dvJobRecords(0)("MinAngle")
            MessageBox.Show("Decimals are not allowed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If txtMinBridgeAngle.Text.Trim <> "" Then
            Data.dvJobRecords(0)("MinAngle") = txtMinBridgeAngle.Text
        End If
    End Sub

    ''' <summary>
    ''' Applies the same checks as txtMinCornerOffset_KeyUp, restoring from and saving to the
    ''' MinBridgePerPart column.
    ''' </summary>
    Private Sub txtMaxBridgesPerPart_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMaxBridgesPerPart.KeyUp
        If txtMaxBridgesPerPart.Text = "." Or txtMaxBridgesPerPart.Text.Trim = "-" Then
            txtMaxBridgesPerPart.Text = Data.dvJobRecords(0)("MinBridgePerPart")
            MessageBox.Show("Maximum Bridges per Part must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If IsNumeric(txtMaxBridgesPerPart.Text) Then
            If txtMaxBridgesPerPart.Text < 0 Then
                txtMaxBridgesPerPart.Text = Data.dvJobRecords(0)("MinBridgePerPart")
                MessageBox.Show("Maximum Bridges per Part must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf txtMaxBridgesPerPart.Text.Trim <> "" Then
            txtMaxBridgesPerPart.Text = Data.dvJobRecords(0)("MinBridgePerPart")
            MessageBox.Show("Maximum Bridges per Part must be a whole number.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        If txtMaxBridgesPerPart.Text.IndexOf(".") > 0 Then
            txtMaxBridgesPerPart.Text = Data.dvJobRecords(0)("MinBridgePerPart")
            MessageBox.Show("Decimals are not allowed.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If txtMaxBridgesPerPart.Text.Trim <> "" Then
            Data.dvJobRecords(0)("MinBridgePerPart") = txtMaxBridgesPerPart.Text
        End If
    End Sub

    ''' <summary>
    ''' The extension is stored as typed, with no check on its form.
    ''' </summary>
    Private Sub txtFileExtension_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFileExtension.KeyUp
        Data.dvJobRecords(0)("NCCodeExtension") = txtFileExtension.Text
    End Sub

    ''' <summary>
    ''' The size is stored as typed, with no numeric check. txtLabelsTextSize below does the same
    ''' with LabelTextSize.
    ''' </summary>
    Private Sub txtSummaryReportTextSize_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSummaryReportTextSize.KeyUp
        Data.dvJobRecords(0)("SummaryTextSize") = txtSummaryReportTextSize.Text
    End Sub

    Private Sub txtLabelsTextSize_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLabelsTextSize.KeyUp
        Data.dvJobRecords(0)("LabelTextSize") = txtLabelsTextSize.Text
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the option being cleared and the one being chosen; writing only
    ''' when Checked gives one write per choice. The packing codes are 3 for auto, 4 for horizontal
    ''' and 5 for vertical.
    ''' </summary>
    Private Sub optAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAuto.CheckedChanged
        If optAuto.Checked Then
            Data.dvJobRecords(0)("PackingDirection") = 3
        End If
    End Sub

    Private Sub optHorizontalPacking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHorizontalPacking.CheckedChanged
        If optHorizontalPacking.Checked Then
            Data.dvJobRecords(0)("PackingDirection") = 4
        End If
    End Sub

    Private Sub optVerticalPacking_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVerticalPacking.CheckedChanged
        If optVerticalPacking.Checked Then
            Data.dvJobRecords(0)("PackingDirection") = 5
        End If
    End Sub

    ''' <summary>
    ''' The corner codes run clockwise from lower left: 1 is lower left, 2 upper left, 3 upper
    ''' right, 4 lower right. SheetOrgin below uses the same numbering.
    ''' </summary>
    Private Sub optNestStartPointLL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNestStartPointLL.CheckedChanged
        If optNestStartPointLL.Checked Then
            Data.dvJobRecords(0)("NestingStart") = 1 '*** Lower Left
        End If
    End Sub

    Private Sub optNestStartPointLR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNestStartPointLR.CheckedChanged
        If optNestStartPointLR.Checked Then
            Data.dvJobRecords(0)("NestingStart") = 4 '*** Lower Right
        End If
    End Sub

    Private Sub optNestStartPointUL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNestStartPointUL.CheckedChanged
        If optNestStartPointUL.Checked Then
            Data.dvJobRecords(0)("NestingStart") = 2 '*** Upper Left
        End If
    End Sub

    Private Sub optNestStartPointUR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNestStartPointUR.CheckedChanged
        If optNestStartPointUR.Checked Then
            Data.dvJobRecords(0)("NestingStart") = 3 '*** Upper Right
        End If
    End Sub

    Private Sub optSheetOrginLL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSheetOrginLL.CheckedChanged
        If optSheetOrginLL.Checked Then
            Data.dvJobRecords(0)("SheetOrgin") = 1 '*** Lower Left
        End If
    End Sub

    Private Sub optSheetOrginLR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSheetOrginLR.CheckedChanged
        If optSheetOrginLR.Checked Then
            Data.dvJobRecords(0)("SheetOrgin") = 4 '*** Lower Right

        End If
    End Sub

    Private Sub optSheetOrginUL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSheetOrginUL.CheckedChanged
        If optSheetOrginUL.Checked Then
            Data.dvJobRecords(0)("SheetOrgin") = 2 '*** Upper Left
        End If
    End Sub

    Private Sub optSheetOrginUR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSheetOrginUR.CheckedChanged
        If optSheetOrginUR.Checked Then
            Data.dvJobRecords(0)("SheetOrgin") = 3 '*** Upper Right
        End If
    End Sub

    ''' <summary>
    ''' The Click event is handled rather than CheckedChanged, so setting Checked from code does not
    ''' write to the job row. Only a user click does, and by then Checked already shows the new
    ''' state.
    ''' </summary>
    Private Sub chkDisplayRepeatedLayouts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayRepeatedLayouts.Click
        ' The Count check skips the write when no job row is loaded, instead of indexing an empty
        ' view. The check boxes below all follow this same guard.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("RepeatedLayout") = chkDisplayRepeatedLayouts.Checked
        End If
    End Sub

    Private Sub chkDXFLaser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDXFLaser.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("DXFLaser") = chkDXFLaser.Checked
        End If
    End Sub

    Private Sub chkIncludeSummaryReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeSummaryReport.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("SummaryReport") = chkIncludeSummaryReport.Checked
        End If
    End Sub

    Private Sub chkLabelParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLabelParts.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("LabelParts") = chkLabelParts.Checked
        End If
    End Sub

    Private Sub chkLabelRepeatedParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLabelRepeatedParts.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("LabelRepParts") = chkLabelRepeatedParts.Checked
        End If
    End Sub

    Private Sub chkPrintJobReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintJobReports.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("PrintJobReports") = chkPrintJobReports.Checked
        End If
    End Sub

    Private Sub chkPrintNests_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintNests.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("PrintNest") = chkPrintNests.Checked
        End If
    End Sub

    Private Sub chkPrintNonNested_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintNonNested.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("PrintSingleParts") = chkPrintNonNested.Checked
        End If
    End Sub

    Private Sub chkPrintOneBarcodePerSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintOneBarcodePerSheet.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("PrintSingleBarcode") = chkPrintOneBarcodePerSheet.Checked
        End If
    End Sub

    Private Sub chkPrintSheetQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintSheetQuantity.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("QtyPrintLabel") = chkPrintSheetQuantity.Checked
        End If

    End Sub

    Private Sub chkResetSheetCounter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResetSheetCounter.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("SheetNumberPersist") = chkResetSheetCounter.Checked
        End If
    End Sub

    Private Sub chkSaveAutoNestPartsTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveAutoNestPartsTasks.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("SaveAnestParts") = chkSaveAutoNestPartsTasks.Checked
        End If
    End Sub

    Private Sub chkSaveGeometry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveGeometry.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("SaveGeometry") = chkSaveGeometry.Checked
        End If
    End Sub

    Private Sub chkSaveNestPartsAsDrawings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveNestPartsAsDrawings.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("SaveNest") = chkSaveNestPartsAsDrawings.Checked
        End If
    End Sub

    Private Sub chkStartOnLongestSide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartOnLongestSide.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("StartPointLong") = chkStartOnLongestSide.Checked
        End If
    End Sub

    Private Sub chkUseAutoNestFontSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseAutoNestFontSettings.Click
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords(0)("UseAnestDefaults") = chkUseAutoNestFontSettings.Checked
        End If
    End Sub

End Class
