Partial Class frmMainExpert
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tpNesting.Controls.Add(Me.gbNSheetOrigin)
        Me.tpNesting.Controls.Add(Me.gbNNestingStartPoint)
        Me.tpNesting.Controls.Add(Me.gbNPackingDirection)
        Me.tpNesting.Controls.Add(Me.gbNLayoutPresentation)
        Me.tpNesting.Controls.Add(Me.chkSaveAutoNestPartsTasks)
        Me.tpNesting.Controls.Add(Me.chkSaveNestPartsAsDrawings)
        Me.tpNesting.Location = New System.Drawing.Point(4, 22)
        Me.tpNesting.Name = "tpNesting"
        Me.tpNesting.Size = New System.Drawing.Size(614, 567)
        Me.tpNesting.TabIndex = 5
        Me.tpNesting.Text = "Nesting"
        Me.tpNesting.UseVisualStyleBackColor = True
        '
        'gbNSheetOrigin
        '
        Me.gbNSheetOrigin.Controls.Add(Me.Label18)
        Me.gbNSheetOrigin.Controls.Add(Me.optSheetOrginLR)
        Me.gbNSheetOrigin.Controls.Add(Me.optSheetOrginLL)
        Me.gbNSheetOrigin.Controls.Add(Me.optSheetOrginUR)
        Me.gbNSheetOrigin.Controls.Add(Me.optSheetOrginUL)
        Me.gbNSheetOrigin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNSheetOrigin.Location = New System.Drawing.Point(266, 216)
        Me.gbNSheetOrigin.Name = "gbNSheetOrigin"
        Me.gbNSheetOrigin.Size = New System.Drawing.Size(224, 100)
        Me.gbNSheetOrigin.TabIndex = 7
        Me.gbNSheetOrigin.TabStop = False
        Me.gbNSheetOrigin.Text = "Sheet Origin"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(56, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 32)
        Me.Label18.TabIndex = 2
        '
        'optSheetOrginLR
        '
        Me.optSheetOrginLR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSheetOrginLR.Location = New System.Drawing.Point(168, 72)
        Me.optSheetOrginLR.Name = "optSheetOrginLR"
        Me.optSheetOrginLR.Size = New System.Drawing.Size(16, 24)
        Me.optSheetOrginLR.TabIndex = 4
        '
        'optSheetOrginLL
        '
        Me.optSheetOrginLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSheetOrginLL.Location = New System.Drawing.Point(48, 72)
        Me.optSheetOrginLL.Name = "optSheetOrginLL"
        Me.optSheetOrginLL.Size = New System.Drawing.Size(16, 24)
        Me.optSheetOrginLL.TabIndex = 3
        '
        'optSheetOrginUR
        '
        Me.optSheetOrginUR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSheetOrginUR.Location = New System.Drawing.Point(168, 16)
        Me.optSheetOrginUR.Name = "optSheetOrginUR"
        Me.optSheetOrginUR.Size = New System.Drawing.Size(16, 24)
        Me.optSheetOrginUR.TabIndex = 1
        '
        'optSheetOrginUL
        '
        Me.optSheetOrginUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSheetOrginUL.Location = New System.Drawing.Point(48, 16)
        Me.optSheetOrginUL.Name = "optSheetOrginUL"
        Me.optSheetOrginUL.Size = New System.Drawing.Size(16, 24)
        Me.optSheetOrginUL.TabIndex = 0
        '
        'gbNNestingStartPoint
        '
        Me.gbNNestingStartPoint.Controls.Add(Me.Label19)
        Me.gbNNestingStartPoint.Controls.Add(Me.optNestStartPointLR)
        Me.gbNNestingStartPoint.Controls.Add(Me.optNestStartPointLL)
        Me.gbNNestingStartPoint.Controls.Add(Me.optNestStartPointUR)
        Me.gbNNestingStartPoint.Controls.Add(Me.optNestStartPointUL)
        Me.gbNNestingStartPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNNestingStartPoint.Location = New System.Drawing.Point(266, 112)
        Me.gbNNestingStartPoint.Name = "gbNNestingStartPoint"
        Me.gbNNestingStartPoint.Size = New System.Drawing.Size(224, 100)
        Me.gbNNestingStartPoint.TabIndex = 6
        Me.gbNNestingStartPoint.TabStop = False
        Me.gbNNestingStartPoint.Text = "Nesting Start Point"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(56, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 32)
        Me.Label19.TabIndex = 2
        '
        'optNestStartPointLR
        '
        Me.optNestStartPointLR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNestStartPointLR.Location = New System.Drawing.Point(168, 72)
        Me.optNestStartPointLR.Name = "optNestStartPointLR"
        Me.optNestStartPointLR.Size = New System.Drawing.Size(16, 24)
        Me.optNestStartPointLR.TabIndex = 4
        '
        'optNestStartPointLL
        '
        Me.optNestStartPointLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNestStartPointLL.Location = New System.Drawing.Point(48, 72)
        Me.optNestStartPointLL.Name = "optNestStartPointLL"
        Me.optNestStartPointLL.Size = New System.Drawing.Size(16, 24)
        Me.optNestStartPointLL.TabIndex = 3
        '
        'optNestStartPointUR
        '
        Me.optNestStartPointUR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNestStartPointUR.Location = New System.Drawing.Point(168, 16)
        Me.optNestStartPointUR.Name = "optNestStartPointUR"
        Me.optNestStartPointUR.Size = New System.Drawing.Size(16, 24)
        Me.optNestStartPointUR.TabIndex = 1
        '
        'optNestStartPointUL
        '
        Me.optNestStartPointUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNestStartPointUL.Location = New System.Drawing.Point(48, 16)
        Me.optNestStartPointUL.Name = "optNestStartPointUL"
        Me.optNestStartPointUL.Size = New System.Drawing.Size(16, 24)
        Me.optNestStartPointUL.TabIndex = 0
        '
        'gbNPackingDirection
        '
        Me.gbNPackingDirection.Controls.Add(Me.optVerticalPacking)
        Me.gbNPackingDirection.Controls.Add(Me.optHorizontalPacking)
        Me.gbNPackingDirection.Controls.Add(Me.optAuto)
        Me.gbNPackingDirection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNPackingDirection.Location = New System.Drawing.Point(266, 8)
        Me.gbNPackingDirection.Name = "gbNPackingDirection"
        Me.gbNPackingDirection.Size = New System.Drawing.Size(224, 96)
        Me.gbNPackingDirection.TabIndex = 5
        Me.gbNPackingDirection.TabStop = False
        Me.gbNPackingDirection.Text = "Packing Direction Control"
        '
        'optVerticalPacking
        '
        Me.optVerticalPacking.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optVerticalPacking.Location = New System.Drawing.Point(16, 64)
        Me.optVerticalPacking.Name = "optVerticalPacking"
        Me.optVerticalPacking.Size = New System.Drawing.Size(136, 24)
        Me.optVerticalPacking.TabIndex = 2
        Me.optVerticalPacking.Text = "Vertical Packing"
        '
        'optHorizontalPacking
        '
        Me.optHorizontalPacking.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optHorizontalPacking.Location = New System.Drawing.Point(16, 40)
        Me.optHorizontalPacking.Name = "optHorizontalPacking"
        Me.optHorizontalPacking.Size = New System.Drawing.Size(136, 24)
        Me.optHorizontalPacking.TabIndex = 1
        Me.optHorizontalPacking.Text = "Horizontal Packing"
        '
        'optAuto
        '
        Me.optAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAuto.Location = New System.Drawing.Point(16, 16)
        Me.optAuto.Name = "optAuto"
        Me.optAuto.Size = New System.Drawing.Size(136, 24)
        Me.optAuto.TabIndex = 0
        Me.optAuto.Text = "Auto"
        '
        'gbNLayoutPresentation
        '
        Me.gbNLayoutPresentation.Controls.Add(Me.gbNReport)
        Me.gbNLayoutPresentation.Controls.Add(Me.cboAccuracies)
        Me.gbNLayoutPresentation.Controls.Add(Me.lblNAccuracy)
        Me.gbNLayoutPresentation.Controls.Add(Me.cboMeasurements)
        Me.gbNLayoutPresentation.Controls.Add(Me.chkDisplayRepeatedLayouts)
        Me.gbNLayoutPresentation.Controls.Add(Me.lblNMeasurement)
        Me.gbNLayoutPresentation.Controls.Add(Me.gbNLabels)
        Me.gbNLayoutPresentation.Controls.Add(Me.chkUseAutoNestFontSettings)
        Me.gbNLayoutPresentation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNLayoutPresentation.Location = New System.Drawing.Point(8, 8)
        Me.gbNLayoutPresentation.Name = "gbNLayoutPresentation"
        Me.gbNLayoutPresentation.Size = New System.Drawing.Size(242, 354)
        Me.gbNLayoutPresentation.TabIndex = 0
        Me.gbNLayoutPresentation.TabStop = False
        Me.gbNLayoutPresentation.Text = "Nested Layout Presentation"
        '
        'gbNReport
        '
        Me.gbNReport.Controls.Add(Me.txtNestSummaryLength)
        Me.gbNReport.Controls.Add(Me.txtSummaryReportTextSize)
        Me.gbNReport.Controls.Add(Me.cboNestSummaryLocations)
        Me.gbNReport.Controls.Add(Me.chkIncludeSummaryReport)
        Me.gbNReport.Controls.Add(Me.lblNReportTextSize)
        Me.gbNReport.Controls.Add(Me.Label60)
        Me.gbNReport.Controls.Add(Me.Label61)
        Me.gbNReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNReport.Location = New System.Drawing.Point(16, 120)
        Me.gbNReport.Name = "gbNReport"
        Me.gbNReport.Size = New System.Drawing.Size(215, 123)
        Me.gbNReport.TabIndex = 1
        Me.gbNReport.TabStop = False
        Me.gbNReport.Text = "Summary Report"
        '
        'txtNestSummaryLength
        '
        Me.txtNestSummaryLength.Location = New System.Drawing.Point(77, 93)
        Me.txtNestSummaryLength.Name = "txtNestSummaryLength"
        Me.txtNestSummaryLength.Size = New System.Drawing.Size(100, 20)
        Me.txtNestSummaryLength.TabIndex = 6
        '
        'txtSummaryReportTextSize
        '
        Me.txtSummaryReportTextSize.Location = New System.Drawing.Point(77, 40)
        Me.txtSummaryReportTextSize.Name = "txtSummaryReportTextSize"
        Me.txtSummaryReportTextSize.Size = New System.Drawing.Size(100, 20)
        Me.txtSummaryReportTextSize.TabIndex = 2
        '
        'cboNestSummaryLocations
        '
        Me.cboNestSummaryLocations.FormattingEnabled = True
        Me.cboNestSummaryLocations.Location = New System.Drawing.Point(77, 66)
        Me.cboNestSummaryLocations.Name = "cboNestSummaryLocations"
        Me.cboNestSummaryLocations.Size = New System.Drawing.Size(121, 21)
        Me.cboNestSummaryLocations.TabIndex = 4
        '
        'chkIncludeSummaryReport
        '
        Me.chkIncludeSummaryReport.AutoSize = True
        Me.chkIncludeSummaryReport.Location = New System.Drawing.Point(8, 16)
        Me.chkIncludeSummaryReport.Name = "chkIncludeSummaryReport"
        Me.chkIncludeSummaryReport.Size = New System.Drawing.Size(142, 17)
        Me.chkIncludeSummaryReport.TabIndex = 0
        Me.chkIncludeSummaryReport.Text = "Include Summary Report"
        '
        'lblNReportTextSize
        '
        Me.lblNReportTextSize.Location = New System.Drawing.Point(6, 43)
        Me.lblNReportTextSize.Name = "lblNReportTextSize"
        Me.lblNReportTextSize.Size = New System.Drawing.Size(54, 28)
        Me.lblNReportTextSize.TabIndex = 1
        Me.lblNReportTextSize.Text = "Text Size"
        Me.lblNReportTextSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(17, 69)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(48, 13)
        Me.Label60.TabIndex = 3
        Me.Label60.Text = "Location"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(17, 96)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(40, 13)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "Length"
        '
        'cboAccuracies
        '
        Me.cboAccuracies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccuracies.Location = New System.Drawing.Point(114, 247)
        Me.cboAccuracies.Name = "cboAccuracies"
        Me.cboAccuracies.Size = New System.Drawing.Size(117, 21)
        Me.cboAccuracies.TabIndex = 9
        Me.cboAccuracies.Text = "cboAccuracies"
        '
        'lblNAccuracy
        '
        Me.lblNAccuracy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAccuracy.Location = New System.Drawing.Point(18, 250)
        Me.lblNAccuracy.Name = "lblNAccuracy"
        Me.lblNAccuracy.Size = New System.Drawing.Size(82, 23)
        Me.lblNAccuracy.TabIndex = 8
        Me.lblNAccuracy.Text = "Accuracy"
        '
        'cboMeasurements
        '
        Me.cboMeasurements.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMeasurements.Location = New System.Drawing.Point(115, 274)
        Me.cboMeasurements.Name = "cboMeasurements"
        Me.cboMeasurements.Size = New System.Drawing.Size(116, 21)
        Me.cboMeasurements.TabIndex = 11
        Me.cboMeasurements.Text = "cboMeasurements"
        '
        'chkDisplayRepeatedLayouts
        '
        Me.chkDisplayRepeatedLayouts.AutoSize = True
        Me.chkDisplayRepeatedLayouts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayRepeatedLayouts.Location = New System.Drawing.Point(21, 326)
        Me.chkDisplayRepeatedLayouts.Name = "chkDisplayRepeatedLayouts"
        Me.chkDisplayRepeatedLayouts.Size = New System.Drawing.Size(150, 17)
        Me.chkDisplayRepeatedLayouts.TabIndex = 13
        Me.chkDisplayRepeatedLayouts.Text = "Display Repeated Layouts"
        '
        'lblNMeasurement
        '
        Me.lblNMeasurement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNMeasurement.Location = New System.Drawing.Point(18, 277)
        Me.lblNMeasurement.Name = "lblNMeasurement"
        Me.lblNMeasurement.Size = New System.Drawing.Size(78, 23)
        Me.lblNMeasurement.TabIndex = 10
        Me.lblNMeasurement.Text = "Measurement"
        '
        'gbNLabels
        '
        Me.gbNLabels.Controls.Add(Me.txtLabelsTextSize)
        Me.gbNLabels.Controls.Add(Me.lblNLabelTextSize)
        Me.gbNLabels.Controls.Add(Me.chkLabelRepeatedParts)
        Me.gbNLabels.Controls.Add(Me.chkLabelParts)
        Me.gbNLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNLabels.Location = New System.Drawing.Point(16, 16)
        Me.gbNLabels.Name = "gbNLabels"
        Me.gbNLabels.Size = New System.Drawing.Size(215, 100)
        Me.gbNLabels.TabIndex = 0
        Me.gbNLabels.TabStop = False
        Me.gbNLabels.Text = "Labels"
        '
        'txtLabelsTextSize
        '
        Me.txtLabelsTextSize.Location = New System.Drawing.Point(77, 67)
        Me.txtLabelsTextSize.Name = "txtLabelsTextSize"
        Me.txtLabelsTextSize.Size = New System.Drawing.Size(100, 20)
        Me.txtLabelsTextSize.TabIndex = 3
        '
        'lblNLabelTextSize
        '
        Me.lblNLabelTextSize.Location = New System.Drawing.Point(4, 70)
        Me.lblNLabelTextSize.Name = "lblNLabelTextSize"
        Me.lblNLabelTextSize.Size = New System.Drawing.Size(70, 28)
        Me.lblNLabelTextSize.TabIndex = 2
        Me.lblNLabelTextSize.Text = "Text Size"
        Me.lblNLabelTextSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkLabelRepeatedParts
        '
        Me.chkLabelRepeatedParts.AutoSize = True
        Me.chkLabelRepeatedParts.Location = New System.Drawing.Point(8, 40)
        Me.chkLabelRepeatedParts.Name = "chkLabelRepeatedParts"
        Me.chkLabelRepeatedParts.Size = New System.Drawing.Size(129, 17)
        Me.chkLabelRepeatedParts.TabIndex = 1
        Me.chkLabelRepeatedParts.Text = "Label Repeated Parts"
        '
        'chkLabelParts
        '
        Me.chkLabelParts.AutoSize = True
        Me.chkLabelParts.Location = New System.Drawing.Point(8, 16)
        Me.chkLabelParts.Name = "chkLabelParts"
        Me.chkLabelParts.Size = New System.Drawing.Size(79, 17)
        Me.chkLabelParts.TabIndex = 0
        Me.chkLabelParts.Text = "Label Parts"
        '
        'chkUseAutoNestFontSettings
        '
        Me.chkUseAutoNestFontSettings.AutoSize = True
        Me.chkUseAutoNestFontSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseAutoNestFontSettings.Location = New System.Drawing.Point(21, 303)
        Me.chkUseAutoNestFontSettings.Name = "chkUseAutoNestFontSettings"
        Me.chkUseAutoNestFontSettings.Size = New System.Drawing.Size(164, 17)
        Me.chkUseAutoNestFontSettings.TabIndex = 12
        Me.chkUseAutoNestFontSettings.Text = "Use AutoNEST Font Settings"
        '
        'chkSaveAutoNestPartsTasks
        '
        Me.chkSaveAutoNestPartsTasks.AutoSize = True
        Me.chkSaveAutoNestPartsTasks.Location = New System.Drawing.Point(16, 390)
        Me.chkSaveAutoNestPartsTasks.Name = "chkSaveAutoNestPartsTasks"
        Me.chkSaveAutoNestPartsTasks.Size = New System.Drawing.Size(185, 17)
        Me.chkSaveAutoNestPartsTasks.TabIndex = 3
        Me.chkSaveAutoNestPartsTasks.Text = "Save AutoNEST Parts and Tasks"
        '
        'chkSaveNestPartsAsDrawings
        '
        Me.chkSaveNestPartsAsDrawings.AutoSize = True
        Me.chkSaveNestPartsAsDrawings.Location = New System.Drawing.Point(16, 367)
        Me.chkSaveNestPartsAsDrawings.Name = "chkSaveNestPartsAsDrawings"
        Me.chkSaveNestPartsAsDrawings.Size = New System.Drawing.Size(181, 17)
        Me.chkSaveNestPartsAsDrawings.TabIndex = 2
        Me.chkSaveNestPartsAsDrawings.Text = "Save Nests or Parts as Drawings"
        '
        'tpAdvancedNesting
        '
        Me.tpAdvancedNesting.Controls.Add(Me.cboCartControlKeys)
        Me.tpAdvancedNesting.Controls.Add(Me.lblCartControlKey)
        Me.tpAdvancedNesting.Controls.Add(Me.gbAdvNestLayoutPresentation)
        Me.tpAdvancedNesting.Controls.Add(Me.gbNestingBridge)
        Me.tpAdvancedNesting.Controls.Add(Me.chkEnableBacksideNesting)
        Me.tpAdvancedNesting.Location = New System.Drawing.Point(4, 22)
        Me.tpAdvancedNesting.Name = "tpAdvancedNesting"
        Me.tpAdvancedNesting.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAdvancedNesting.Size = New System.Drawing.Size(614, 567)
        Me.tpAdvancedNesting.TabIndex = 8
        Me.tpAdvancedNesting.Text = "Advanced Nesting"
        Me.tpAdvancedNesting.UseVisualStyleBackColor = True
        '
        'cboCartControlKeys
        '
        Me.cboCartControlKeys.FormattingEnabled = True
        Me.cboCartControlKeys.Location = New System.Drawing.Point(175, 164)
        Me.cboCartControlKeys.Name = "cboCartControlKeys"
        Me.cboCartControlKeys.Size = New System.Drawing.Size(115, 21)
        Me.cboCartControlKeys.TabIndex = 3
        '
        'lblCartControlKey
        '
        Me.lblCartControlKey.AutoSize = True
        Me.lblCartControlKey.Location = New System.Drawing.Point(5, 167)
        Me.lblCartControlKey.Name = "lblCartControlKey"
        Me.lblCartControlKey.Size = New System.Drawing.Size(158, 13)
        Me.lblCartControlKey.TabIndex = 2
        Me.lblCartControlKey.Text = "Open Cart Control Grouping Key"
        '
        'gbAdvNestLayoutPresentation
        '
        Me.gbAdvNestLayoutPresentation.Controls.Add(Me.txtNestHorzSpacing)
        Me.gbAdvNestLayoutPresentation.Controls.Add(Me.lblHorizontalSpacing)
        Me.gbAdvNestLayoutPresentation.Controls.Add(Me.lblVerticalSpacing)
        Me.gbAdvNestLayoutPresentation.Controls.Add(Me.txtNestLayoutsPerRow)
        Me.gbAdvNestLayoutPresentation.Controls.Add(Me.lblLayoutsPerRow)
        Me.gbAdvNestLayoutPresentation.Controls.Add(Me.txtNestVertSpacing)
        Me.gbAdvNestLayoutPresentation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAdvNestLayoutPresentation.Location = New System.Drawing.Point(8, 8)
        Me.gbAdvNestLayoutPresentation.Name = "gbAdvNestLayoutPresentation"
        Me.gbAdvNestLayoutPresentation.Size = New System.Drawing.Size(224, 115)
        Me.gbAdvNestLayoutPresentation.TabIndex = 0
        Me.gbAdvNestLayoutPresentation.TabStop = False
        Me.gbAdvNestLayoutPresentation.Text = "Nested Layout Presentation"
        '
        'txtNestHorzSpacing
        '
        Me.txtNestHorzSpacing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNestHorzSpacing.Location = New System.Drawing.Point(106, 23)
        Me.txtNestHorzSpacing.Name = "txtNestHorzSpacing"
        Me.txtNestHorzSpacing.Size = New System.Drawing.Size(94, 20)
        Me.txtNestHorzSpacing.TabIndex = 1
        '
        'lblHorizontalSpacing
        '
        Me.lblHorizontalSpacing.AutoSize = True
        Me.lblHorizontalSpacing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHorizontalSpacing.Location = New System.Drawing.Point(4, 26)
        Me.lblHorizontalSpacing.Name = "lblHorizontalSpacing"
        Me.lblHorizontalSpacing.Size = New System.Drawing.Size(96, 13)
        Me.lblHorizontalSpacing.TabIndex = 0
        Me.lblHorizontalSpacing.Text = "Horizontal Spacing"
        '
        'lblVerticalSpacing
        '
        Me.lblVerticalSpacing.AutoSize = True
        Me.lblVerticalSpacing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerticalSpacing.Location = New System.Drawing.Point(4, 53)
        Me.lblVerticalSpacing.Name = "lblVerticalSpacing"
        Me.lblVerticalSpacing.Size = New System.Drawing.Size(84, 13)
        Me.lblVerticalSpacing.TabIndex = 2
        Me.lblVerticalSpacing.Text = "Vertical Spacing"
        '
        'txtNestLayoutsPerRow
        '
        Me.txtNestLayoutsPerRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNestLayoutsPerRow.Location = New System.Drawing.Point(106, 75)
        Me.txtNestLayoutsPerRow.Name = "txtNestLayoutsPerRow"
        Me.txtNestLayoutsPerRow.Size = New System.Drawing.Size(94, 20)
        Me.txtNestLayoutsPerRow.TabIndex = 5
        '
        'lblLayoutsPerRow
        '
        Me.lblLayoutsPerRow.AutoSize = True
        Me.lblLayoutsPerRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayoutsPerRow.Location = New System.Drawing.Point(6, 78)
        Me.lblLayoutsPerRow.Name = "lblLayoutsPerRow"
        Me.lblLayoutsPerRow.Size = New System.Drawing.Size(87, 13)
        Me.lblLayoutsPerRow.TabIndex = 4
        Me.lblLayoutsPerRow.Text = "Layouts per Row"
        '
        'txtNestVertSpacing
        '
        Me.txtNestVertSpacing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNestVertSpacing.Location = New System.Drawing.Point(106, 49)
        Me.txtNestVertSpacing.Name = "txtNestVertSpacing"
        Me.txtNestVertSpacing.Size = New System.Drawing.Size(94, 20)
        Me.txtNestVertSpacing.TabIndex = 3
        '
        'gbNestingBridge
        '
        Me.gbNestingBridge.Controls.Add(Me.optAdvNestCommon)
        Me.gbNestingBridge.Controls.Add(Me.optAdvNestBridge)
        Me.gbNestingBridge.Controls.Add(Me.optAdvNestOff)
        Me.gbNestingBridge.Controls.Add(Me.txtBridgeWidth)
        Me.gbNestingBridge.Controls.Add(Me.txtMaxBridgesPerPart)
        Me.gbNestingBridge.Controls.Add(Me.txtMinBridgeAngle)
        Me.gbNestingBridge.Controls.Add(Me.txtMinCornerOffset)
        Me.gbNestingBridge.Controls.Add(Me.lblMaxBridgesPerPart)
        Me.gbNestingBridge.Controls.Add(Me.lblMinAngle)
        Me.gbNestingBridge.Controls.Add(Me.lblMinCornerOffset)
        Me.gbNestingBridge.Controls.Add(Me.lblBridgeWidth)
        Me.gbNestingBridge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbNestingBridge.Location = New System.Drawing.Point(238, 8)
        Me.gbNestingBridge.Name = "gbNestingBridge"
        Me.gbNestingBridge.Size = New System.Drawing.Size(280, 152)
        Me.gbNestingBridge.TabIndex = 4
        Me.gbNestingBridge.TabStop = False
        Me.gbNestingBridge.Text = "Nesting Bridge Parameters"
        '
        'optAdvNestCommon
        '
        Me.optAdvNestCommon.AutoSize = True
        Me.optAdvNestCommon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAdvNestCommon.Location = New System.Drawing.Point(174, 16)
        Me.optAdvNestCommon.Name = "optAdvNestCommon"
        Me.optAdvNestCommon.Size = New System.Drawing.Size(89, 17)
        Me.optAdvNestCommon.TabIndex = 2
        Me.optAdvNestCommon.TabStop = True
        Me.optAdvNestCommon.Text = "Common Line"
        Me.optAdvNestCommon.UseVisualStyleBackColor = True
        '
        'optAdvNestBridge
        '
        Me.optAdvNestBridge.AutoSize = True
        Me.optAdvNestBridge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAdvNestBridge.Location = New System.Drawing.Point(69, 16)
        Me.optAdvNestBridge.Name = "optAdvNestBridge"
        Me.optAdvNestBridge.Size = New System.Drawing.Size(72, 17)
        Me.optAdvNestBridge.TabIndex = 1
        Me.optAdvNestBridge.TabStop = True
        Me.optAdvNestBridge.Text = "Staydown"
        Me.optAdvNestBridge.UseVisualStyleBackColor = True
        '
        'optAdvNestOff
        '
        Me.optAdvNestOff.AutoSize = True
        Me.optAdvNestOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAdvNestOff.Location = New System.Drawing.Point(11, 16)
        Me.optAdvNestOff.Name = "optAdvNestOff"
        Me.optAdvNestOff.Size = New System.Drawing.Size(39, 17)
        Me.optAdvNestOff.TabIndex = 0
        Me.optAdvNestOff.TabStop = True
        Me.optAdvNestOff.Text = "Off"
        Me.optAdvNestOff.UseVisualStyleBackColor = True
        '
        'txtBridgeWidth
        '
        Me.txtBridgeWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBridgeWidth.Location = New System.Drawing.Point(160, 43)
        Me.txtBridgeWidth.Name = "txtBridgeWidth"
        Me.txtBridgeWidth.Size = New System.Drawing.Size(100, 20)
        Me.txtBridgeWidth.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtBridgeWidth, "A negative value for Bridge width is an overlap, positive is a bridge")
        '
        'txtMaxBridgesPerPart
        '
        Me.txtMaxBridgesPerPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxBridgesPerPart.Location = New System.Drawing.Point(160, 117)
        Me.txtMaxBridgesPerPart.Name = "txtMaxBridgesPerPart"
        Me.txtMaxBridgesPerPart.Size = New System.Drawing.Size(100, 20)
        Me.txtMaxBridgesPerPart.TabIndex = 10
        '
        'txtMinBridgeAngle
        '
        Me.txtMinBridgeAngle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinBridgeAngle.Location = New System.Drawing.Point(160, 93)
        Me.txtMinBridgeAngle.Name = "txtMinBridgeAngle"
        Me.txtMinBridgeAngle.Size = New System.Drawing.Size(100, 20)
        Me.txtMinBridgeAngle.TabIndex = 8
        '
        'txtMinCornerOffset
        '
        Me.txtMinCornerOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinCornerOffset.Location = New System.Drawing.Point(160, 69)
        Me.txtMinCornerOffset.Name = "txtMinCornerOffset"
        Me.txtMinCornerOffset.Size = New System.Drawing.Size(100, 20)
        Me.txtMinCornerOffset.TabIndex = 6
        '
        'lblMaxBridgesPerPart
        '
        Me.lblMaxBridgesPerPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxBridgesPerPart.Location = New System.Drawing.Point(8, 120)
        Me.lblMaxBridgesPerPart.Name = "lblMaxBridgesPerPart"
        Me.lblMaxBridgesPerPart.Size = New System.Drawing.Size(152, 23)
        Me.lblMaxBridgesPerPart.TabIndex = 9
        Me.lblMaxBridgesPerPart.Text = "Maximum Bridges Per Part"
        '
        'lblMinAngle
        '
        Me.lblMinAngle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinAngle.Location = New System.Drawing.Point(8, 96)
        Me.lblMinAngle.Name = "lblMinAngle"
        Me.lblMinAngle.Size = New System.Drawing.Size(152, 23)
        Me.lblMinAngle.TabIndex = 7
        Me.lblMinAngle.Text = "Minimum Bridge Angle"
        '
        'lblMinCornerOffset
        '
        Me.lblMinCornerOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinCornerOffset.Location = New System.Drawing.Point(8, 72)
        Me.lblMinCornerOffset.Name = "lblMinCornerOffset"
        Me.lblMinCornerOffset.Size = New System.Drawing.Size(152, 23)
        Me.lblMinCornerOffset.TabIndex = 5
        Me.lblMinCornerOffset.Text = "Minimum Corner Offset"
        '
        'lblBridgeWidth
        '
        Me.lblBridgeWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBridgeWidth.Location = New System.Drawing.Point(8, 48)
        Me.lblBridgeWidth.Name = "lblBridgeWidth"
        Me.lblBridgeWidth.Size = New System.Drawing.Size(152, 23)
        Me.lblBridgeWidth.TabIndex = 3
        Me.lblBridgeWidth.Text = "Bridge Width"
        Me.ToolTip1.SetToolTip(Me.lblBridgeWidth, "A negative value for Bridge width is an overlap, positive is a bridge")
        '
        'chkEnableBacksideNesting
        '
        Me.chkEnableBacksideNesting.AutoSize = True
        Me.chkEnableBacksideNesting.Location = New System.Drawing.Point(8, 142)
        Me.chkEnableBacksideNesting.Name = "chkEnableBacksideNesting"
        Me.chkEnableBacksideNesting.Size = New System.Drawing.Size(145, 17)
        Me.chkEnableBacksideNesting.TabIndex = 1
        Me.chkEnableBacksideNesting.Text = "Enable Backside Nesting"
        Me.chkEnableBacksideNesting.UseVisualStyleBackColor = True
        '
        'tpDynVars
        '
        Me.tpDynVars.BackColor = System.Drawing.Color.Transparent
        Me.tpDynVars.Controls.Add(Me.dgDynamicVars)
        Me.tpDynVars.Location = New System.Drawing.Point(4, 22)
        Me.tpDynVars.Name = "tpDynVars"
        Me.tpDynVars.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDynVars.Size = New System.Drawing.Size(614, 567)
        Me.tpDynVars.TabIndex = 1
        Me.tpDynVars.Text = "Dynamic Variables"
        Me.tpDynVars.UseVisualStyleBackColor = True
        '
        'dgDynamicVars
        '
        Me.dgDynamicVars.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDynamicVars.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgDynamicVars.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDynamicVars.ContextMenuStrip = Me.cmnuDynVars
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDynamicVars.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgDynamicVars.Location = New System.Drawing.Point(6, 6)
        Me.dgDynamicVars.Name = "dgDynamicVars"
        Me.dgDynamicVars.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDynamicVars.Size = New System.Drawing.Size(592, 558)
        Me.dgDynamicVars.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dgDynamicVars, "List of Dynamic Variables")
        '
        'cmnuDynVars
        '
        Me.cmnuDynVars.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuDynVars_Title, Me.ToolStripSeparator14, Me.cmnuDynVars_Add, Me.cmnuDynVars_Delete})
        Me.cmnuDynVars.Name = "cmnuDynVars"
        Me.cmnuDynVars.Size = New System.Drawing.Size(206, 76)
        '
        'cmnuDynVars_Title
        '
        Me.cmnuDynVars_Title.Name = "cmnuDynVars_Title"
        Me.cmnuDynVars_Title.Size = New System.Drawing.Size(205, 22)
        Me.cmnuDynVars_Title.Text = "Dynamic Variables Menu"
        Me.cmnuDynVars_Title.Visible = False
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(202, 6)
        Me.ToolStripSeparator14.Visible = False
        '
        'cmnuDynVars_Add
        '
        Me.cmnuDynVars_Add.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.cmnuDynVars_Add.Name = "cmnuDynVars_Add"
        Me.cmnuDynVars_Add.Size = New System.Drawing.Size(205, 22)
        Me.cmnuDynVars_Add.Text = "&Add"
        '
        'cmnuDynVars_Delete
        '
        Me.cmnuDynVars_Delete.Name = "cmnuDynVars_Delete"
        Me.cmnuDynVars_Delete.Size = New System.Drawing.Size(205, 22)
        Me.cmnuDynVars_Delete.Text = "&Delete"
        '
        'tpPrintingAndLabels
        '
        Me.tpPrintingAndLabels.BackColor = System.Drawing.Color.Transparent
        Me.tpPrintingAndLabels.Controls.Add(Me.GroupBox26)
        Me.tpPrintingAndLabels.Controls.Add(Me.gbPLPrinting)
        Me.tpPrintingAndLabels.Controls.Add(Me.GroupBox12)
        Me.tpPrintingAndLabels.Location = New System.Drawing.Point(4, 22)
        Me.tpPrintingAndLabels.Name = "tpPrintingAndLabels"
        Me.tpPrintingAndLabels.Size = New System.Drawing.Size(614, 567)
        Me.tpPrintingAndLabels.TabIndex = 1
        Me.tpPrintingAndLabels.Text = "Printing and Labels"
        Me.tpPrintingAndLabels.UseVisualStyleBackColor = True
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.optBottomUp)
        Me.GroupBox26.Controls.Add(Me.optTopDownLabels)
        Me.GroupBox26.Location = New System.Drawing.Point(9, 13)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(336, 73)
        Me.GroupBox26.TabIndex = 23
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Assembly Labels"
        '
        'optBottomUp
        '
        Me.optBottomUp.AutoSize = True
        Me.optBottomUp.Location = New System.Drawing.Point(18, 44)
        Me.optBottomUp.Name = "optBottomUp"
        Me.optBottomUp.Size = New System.Drawing.Size(213, 17)
        Me.optBottomUp.TabIndex = 1
        Me.optBottomUp.TabStop = True
        Me.optBottomUp.Text = "Use Bottom Up Label Data Precedence"
        Me.optBottomUp.UseVisualStyleBackColor = True
        '
        'optTopDownLabels
        '
        Me.optTopDownLabels.AutoSize = True
        Me.optTopDownLabels.Location = New System.Drawing.Point(18, 21)
        Me.optTopDownLabels.Name = "optTopDownLabels"
        Me.optTopDownLabels.Size = New System.Drawing.Size(213, 17)
        Me.optTopDownLabels.TabIndex = 0
        Me.optTopDownLabels.TabStop = True
        Me.optTopDownLabels.Text = "Use Top Down Label Data Precedence"
        Me.optTopDownLabels.UseVisualStyleBackColor = True
        '
        'gbPLPrinting
        '
        Me.gbPLPrinting.Controls.Add(Me.chkCreateSummaryReport)
        Me.gbPLPrinting.Controls.Add(Me.chkPrintNests)
        Me.gbPLPrinting.Controls.Add(Me.chkResetSheetCounter)
        Me.gbPLPrinting.Controls.Add(Me.lblPLPrinter)
        Me.gbPLPrinting.Controls.Add(Me.cboPrinters)
        Me.gbPLPrinting.Controls.Add(Me.chkPrintNonNested)
        Me.gbPLPrinting.Controls.Add(Me.chkPrintJobReports)
        Me.gbPLPrinting.Controls.Add(Me.chkPrintOneBarcodePerSheet)
        Me.gbPLPrinting.Controls.Add(Me.chkPrintSheetQuantity)
        Me.gbPLPrinting.Location = New System.Drawing.Point(9, 118)
        Me.gbPLPrinting.Name = "gbPLPrinting"
        Me.gbPLPrinting.Size = New System.Drawing.Size(336, 233)
        Me.gbPLPrinting.TabIndex = 14
        Me.gbPLPrinting.TabStop = False
        Me.gbPLPrinting.Text = "Printing and Reporting"
        Me.ToolTip1.SetToolTip(Me.gbPLPrinting, "Printing options")
        '
        'chkCreateSummaryReport
        '
        Me.chkCreateSummaryReport.AutoSize = True
        Me.chkCreateSummaryReport.Location = New System.Drawing.Point(16, 184)
        Me.chkCreateSummaryReport.Name = "chkCreateSummaryReport"
        Me.chkCreateSummaryReport.Size = New System.Drawing.Size(138, 17)
        Me.chkCreateSummaryReport.TabIndex = 8
        Me.chkCreateSummaryReport.Text = "Create Summary Report"
        Me.chkCreateSummaryReport.UseVisualStyleBackColor = True
        '
        'chkPrintNests
        '
        Me.chkPrintNests.AutoSize = True
        Me.chkPrintNests.Location = New System.Drawing.Point(16, 40)
        Me.chkPrintNests.Name = "chkPrintNests"
        Me.chkPrintNests.Size = New System.Drawing.Size(77, 17)
        Me.chkPrintNests.TabIndex = 0
        Me.chkPrintNests.Text = "Print Nests"
        '
        'chkResetSheetCounter
        '
        Me.chkResetSheetCounter.AutoSize = True
        Me.chkResetSheetCounter.Location = New System.Drawing.Point(16, 88)
        Me.chkResetSheetCounter.Name = "chkResetSheetCounter"
        Me.chkResetSheetCounter.Size = New System.Drawing.Size(211, 17)
        Me.chkResetSheetCounter.TabIndex = 2
        Me.chkResetSheetCounter.Text = "Reset Sheet Counter for Each Material "
        Me.ToolTip1.SetToolTip(Me.chkResetSheetCounter, "Sheet counter is found on output files.  ")
        '
        'lblPLPrinter
        '
        Me.lblPLPrinter.Location = New System.Drawing.Point(6, 16)
        Me.lblPLPrinter.Name = "lblPLPrinter"
        Me.lblPLPrinter.Size = New System.Drawing.Size(78, 32)
        Me.lblPLPrinter.TabIndex = 6
        Me.lblPLPrinter.Text = "Select Printer"
        '
        'cboPrinters
        '
        Me.cboPrinters.Location = New System.Drawing.Point(90, 13)
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Size = New System.Drawing.Size(240, 21)
        Me.cboPrinters.TabIndex = 7
        Me.cboPrinters.Text = "cboPrinters"
        '
        'chkPrintNonNested
        '
        Me.chkPrintNonNested.AutoSize = True
        Me.chkPrintNonNested.Location = New System.Drawing.Point(16, 64)
        Me.chkPrintNonNested.Name = "chkPrintNonNested"
        Me.chkPrintNonNested.Size = New System.Drawing.Size(134, 17)
        Me.chkPrintNonNested.TabIndex = 1
        Me.chkPrintNonNested.Text = "Print Non-Nested Parts"
        '
        'chkPrintJobReports
        '
        Me.chkPrintJobReports.AutoSize = True
        Me.chkPrintJobReports.Location = New System.Drawing.Point(16, 112)
        Me.chkPrintJobReports.Name = "chkPrintJobReports"
        Me.chkPrintJobReports.Size = New System.Drawing.Size(156, 17)
        Me.chkPrintJobReports.TabIndex = 3
        Me.chkPrintJobReports.Text = "Print Material Usage Report"
        '
        'chkPrintOneBarcodePerSheet
        '
        Me.chkPrintOneBarcodePerSheet.AutoSize = True
        Me.chkPrintOneBarcodePerSheet.Location = New System.Drawing.Point(16, 160)
        Me.chkPrintOneBarcodePerSheet.Name = "chkPrintOneBarcodePerSheet"
        Me.chkPrintOneBarcodePerSheet.Size = New System.Drawing.Size(191, 17)
        Me.chkPrintOneBarcodePerSheet.TabIndex = 5
        Me.chkPrintOneBarcodePerSheet.Text = "Print One Barcode Label per Sheet"
        '
        'chkPrintSheetQuantity
        '
        Me.chkPrintSheetQuantity.AutoSize = True
        Me.chkPrintSheetQuantity.Location = New System.Drawing.Point(16, 136)
        Me.chkPrintSheetQuantity.Name = "chkPrintSheetQuantity"
        Me.chkPrintSheetQuantity.Size = New System.Drawing.Size(164, 17)
        Me.chkPrintSheetQuantity.TabIndex = 4
        Me.chkPrintSheetQuantity.Text = "Print Sheet Quantity on Label"
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel8)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel8)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel7)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel7)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel6)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel6)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel5)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel5)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel4)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel4)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel3)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel3)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel2)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel2)
        Me.GroupBox12.Controls.Add(Me.lblPLLabel1)
        Me.GroupBox12.Controls.Add(Me.txtGenericLabel1)
        Me.GroupBox12.Location = New System.Drawing.Point(364, 13)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(216, 233)
        Me.GroupBox12.TabIndex = 13
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Labels"
        '
        'lblPLLabel8
        '
        Me.lblPLLabel8.Location = New System.Drawing.Point(11, 199)
        Me.lblPLLabel8.Name = "lblPLLabel8"
        Me.lblPLLabel8.Size = New System.Drawing.Size(88, 17)
        Me.lblPLLabel8.TabIndex = 14
        Me.lblPLLabel8.Text = "Generic Label 8"
        Me.lblPLLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel8
        '
        Me.txtGenericLabel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel8.Location = New System.Drawing.Point(103, 196)
        Me.txtGenericLabel8.Name = "txtGenericLabel8"
        Me.txtGenericLabel8.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel8.TabIndex = 15
        '
        'lblPLLabel7
        '
        Me.lblPLLabel7.Location = New System.Drawing.Point(11, 173)
        Me.lblPLLabel7.Name = "lblPLLabel7"
        Me.lblPLLabel7.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel7.TabIndex = 12
        Me.lblPLLabel7.Text = "Generic Label 7"
        Me.lblPLLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel7
        '
        Me.txtGenericLabel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel7.Location = New System.Drawing.Point(103, 170)
        Me.txtGenericLabel7.Name = "txtGenericLabel7"
        Me.txtGenericLabel7.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel7.TabIndex = 13
        '
        'lblPLLabel6
        '
        Me.lblPLLabel6.Location = New System.Drawing.Point(11, 147)
        Me.lblPLLabel6.Name = "lblPLLabel6"
        Me.lblPLLabel6.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel6.TabIndex = 10
        Me.lblPLLabel6.Text = "Generic Label 6"
        Me.lblPLLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel6
        '
        Me.txtGenericLabel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel6.Location = New System.Drawing.Point(103, 144)
        Me.txtGenericLabel6.Name = "txtGenericLabel6"
        Me.txtGenericLabel6.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel6.TabIndex = 11
        '
        'lblPLLabel5
        '
        Me.lblPLLabel5.Location = New System.Drawing.Point(11, 121)
        Me.lblPLLabel5.Name = "lblPLLabel5"
        Me.lblPLLabel5.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel5.TabIndex = 8
        Me.lblPLLabel5.Text = "Generic Label 5"
        Me.lblPLLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel5
        '
        Me.txtGenericLabel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel5.Location = New System.Drawing.Point(103, 118)
        Me.txtGenericLabel5.Name = "txtGenericLabel5"
        Me.txtGenericLabel5.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel5.TabIndex = 9
        '
        'lblPLLabel4
        '
        Me.lblPLLabel4.Location = New System.Drawing.Point(11, 95)
        Me.lblPLLabel4.Name = "lblPLLabel4"
        Me.lblPLLabel4.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel4.TabIndex = 6
        Me.lblPLLabel4.Text = "Generic Label 4"
        Me.lblPLLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel4
        '
        Me.txtGenericLabel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel4.Location = New System.Drawing.Point(103, 92)
        Me.txtGenericLabel4.Name = "txtGenericLabel4"
        Me.txtGenericLabel4.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel4.TabIndex = 7
        '
        'lblPLLabel3
        '
        Me.lblPLLabel3.Location = New System.Drawing.Point(11, 69)
        Me.lblPLLabel3.Name = "lblPLLabel3"
        Me.lblPLLabel3.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel3.TabIndex = 4
        Me.lblPLLabel3.Text = "Generic Label 3"
        Me.lblPLLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel3
        '
        Me.txtGenericLabel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel3.Location = New System.Drawing.Point(103, 66)
        Me.txtGenericLabel3.Name = "txtGenericLabel3"
        Me.txtGenericLabel3.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel3.TabIndex = 5
        '
        'lblPLLabel2
        '
        Me.lblPLLabel2.Location = New System.Drawing.Point(11, 43)
        Me.lblPLLabel2.Name = "lblPLLabel2"
    End Sub

End Class
