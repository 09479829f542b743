Partial Class x_frmNewImpWiz
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(x_frmNewImpWiz))
        '
        'gd2
        '
        Me.gd2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.gd2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.gd2.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.gd2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.gd2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.gd2.DisplayLayout.GroupByBox.Hidden = True
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.gd2.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.gd2.DisplayLayout.MaxColScrollRegions = 1
        Me.gd2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gd2.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.gd2.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.gd2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.gd2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.gd2.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.gd2.DisplayLayout.Override.CellAppearance = Appearance7
        Me.gd2.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.gd2.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.gd2.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance9.TextHAlignAsString = "Left"
        Me.gd2.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.gd2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.gd2.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.gd2.DisplayLayout.Override.RowAppearance = Appearance10
        Me.gd2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gd2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.gd2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gd2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gd2.Location = New System.Drawing.Point(12, 127)
        Me.gd2.Name = "gd2"
        Me.gd2.Size = New System.Drawing.Size(1005, 74)
        Me.gd2.TabIndex = 3
        Me.gd2.Text = "UltraGrid2"
        '
        'gdData
        '
        Me.gdData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.gdData.DisplayLayout.Appearance = Appearance12
        Me.gdData.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.gdData.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.gdData.DisplayLayout.GroupByBox.Appearance = Appearance13
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.gdData.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance14
        Me.gdData.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.gdData.DisplayLayout.GroupByBox.Hidden = True
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance15.BackColor2 = System.Drawing.SystemColors.Control
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.gdData.DisplayLayout.GroupByBox.PromptAppearance = Appearance15
        Me.gdData.DisplayLayout.MaxColScrollRegions = 1
        Me.gdData.DisplayLayout.MaxRowScrollRegions = 1
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gdData.DisplayLayout.Override.ActiveCellAppearance = Appearance16
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.gdData.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.gdData.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.gdData.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Me.gdData.DisplayLayout.Override.CardAreaAppearance = Appearance18
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Appearance19.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.gdData.DisplayLayout.Override.CellAppearance = Appearance19
        Me.gdData.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.gdData.DisplayLayout.Override.CellPadding = 0
        Appearance20.BackColor = System.Drawing.SystemColors.Control
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.gdData.DisplayLayout.Override.GroupByRowAppearance = Appearance20
        Appearance21.TextHAlignAsString = "Left"
        Me.gdData.DisplayLayout.Override.HeaderAppearance = Appearance21
        Me.gdData.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Me.gdData.DisplayLayout.Override.RowAppearance = Appearance22
        Me.gdData.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gdData.DisplayLayout.Override.TemplateAddRowAppearance = Appearance23
        Me.gdData.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gdData.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gdData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gdData.Location = New System.Drawing.Point(13, 206)
        Me.gdData.Name = "gdData"
        Me.gdData.Size = New System.Drawing.Size(1004, 509)
        Me.gdData.TabIndex = 2
        Me.gdData.Text = "UltraGrid1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 724)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(1004, 23)
        Me.ProgressBar1.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optMatDesc)
        Me.GroupBox1.Controls.Add(Me.optMatCode)
        Me.GroupBox1.Location = New System.Drawing.Point(287, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 47)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Part Material Field Selection"
        '
        'optMatDesc
        '
        Me.optMatDesc.AutoSize = True
        Me.optMatDesc.Checked = True
        Me.optMatDesc.Location = New System.Drawing.Point(117, 23)
        Me.optMatDesc.Name = "optMatDesc"
        Me.optMatDesc.Size = New System.Drawing.Size(118, 17)
        Me.optMatDesc.TabIndex = 1
        Me.optMatDesc.TabStop = True
        Me.optMatDesc.Text = "Material Description"
        Me.optMatDesc.UseVisualStyleBackColor = True
        '
        'optMatCode
        '
        Me.optMatCode.AutoSize = True
        Me.optMatCode.Location = New System.Drawing.Point(13, 23)
        Me.optMatCode.Name = "optMatCode"
        Me.optMatCode.Size = New System.Drawing.Size(90, 17)
        Me.optMatCode.TabIndex = 0
        Me.optMatCode.Text = "Material Code"
        Me.optMatCode.UseVisualStyleBackColor = True
        '
        'gbOptions
        '
        Me.gbOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbOptions.Controls.Add(Me.Button3)
        Me.gbOptions.Controls.Add(Me.Button2)
        Me.gbOptions.Controls.Add(Me.txtHeaderRows)
        Me.gbOptions.Controls.Add(Me.cboSavedFormat)
        Me.gbOptions.Controls.Add(Me.lblNumHeaderRows)
        Me.gbOptions.Controls.Add(Me.lblSavedFormat)
        Me.gbOptions.Controls.Add(Me.GroupBox1)
        Me.gbOptions.Controls.Add(Me.btnDeleteFormat)
        Me.gbOptions.Controls.Add(Me.btnSaveFormat)
        Me.gbOptions.Location = New System.Drawing.Point(12, 12)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Size = New System.Drawing.Size(1004, 109)
        Me.gbOptions.TabIndex = 17
        Me.gbOptions.TabStop = False
        Me.gbOptions.Text = "Optional Features"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(287, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(275, 23)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Clear Current Column Format"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = My.Resources.Resources.Media_Player2
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(877, 27)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(121, 48)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Import"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtHeaderRows
        '
        Me.txtHeaderRows.Location = New System.Drawing.Point(706, 79)
        Me.txtHeaderRows.MaskInput = "nnnnn"
        Me.txtHeaderRows.Name = "txtHeaderRows"
        Me.txtHeaderRows.Size = New System.Drawing.Size(76, 21)
        Me.txtHeaderRows.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtHeaderRows.TabIndex = 19
        '
        'cboSavedFormat
        '
        Me.cboSavedFormat.Enabled = False
        Me.cboSavedFormat.FormattingEnabled = True
        Me.cboSavedFormat.Location = New System.Drawing.Point(122, 19)
        Me.cboSavedFormat.Name = "cboSavedFormat"
        Me.cboSavedFormat.Size = New System.Drawing.Size(159, 21)
        Me.cboSavedFormat.TabIndex = 4
        '
        'lblNumHeaderRows
        '
        Me.lblNumHeaderRows.AutoSize = True
        Me.lblNumHeaderRows.Location = New System.Drawing.Point(574, 83)
        Me.lblNumHeaderRows.Name = "lblNumHeaderRows"
        Me.lblNumHeaderRows.Size = New System.Drawing.Size(117, 13)
        Me.lblNumHeaderRows.TabIndex = 18
        Me.lblNumHeaderRows.Text = "Number of header rows"
        '
        'lblSavedFormat
        '
        Me.lblSavedFormat.AutoSize = True
        Me.lblSavedFormat.Location = New System.Drawing.Point(3, 22)
        Me.lblSavedFormat.Name = "lblSavedFormat"
        Me.lblSavedFormat.Size = New System.Drawing.Size(110, 13)
        Me.lblSavedFormat.TabIndex = 3
        Me.lblSavedFormat.Text = "Select a saved format"
        '
        'btnDeleteFormat
        '
        Me.btnDeleteFormat.Enabled = False
        Me.btnDeleteFormat.Location = New System.Drawing.Point(6, 75)
        Me.btnDeleteFormat.Name = "btnDeleteFormat"
        Me.btnDeleteFormat.Size = New System.Drawing.Size(275, 23)
        Me.btnDeleteFormat.TabIndex = 1
        Me.btnDeleteFormat.Text = "Delete selected format"
        Me.btnDeleteFormat.UseVisualStyleBackColor = True
        '
        'btnSaveFormat
        '
        Me.btnSaveFormat.Enabled = False
        Me.btnSaveFormat.Location = New System.Drawing.Point(6, 46)
        Me.btnSaveFormat.Name = "btnSaveFormat"
        Me.btnSaveFormat.Size = New System.Drawing.Size(275, 23)
        Me.btnSaveFormat.TabIndex = 0
        Me.btnSaveFormat.Text = "Save format (header rows and column headings)"
        Me.btnSaveFormat.UseVisualStyleBackColor = True
        '
        'x_frmNewImpWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 754)
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.gd2)
        Me.Controls.Add(Me.gdData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "x_frmNewImpWiz"
        Me.Text = "Import Wizard 2.0"
        CType(Me.UltraDataSource2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbOptions.ResumeLayout(False)
        Me.gbOptions.PerformLayout()
        CType(Me.txtHeaderRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
