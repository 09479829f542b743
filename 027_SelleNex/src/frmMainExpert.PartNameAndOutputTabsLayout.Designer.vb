Partial Class frmMainExpert
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        '
        'lblPLLabel2
        '
        Me.lblPLLabel2.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel2.TabIndex = 2
        Me.lblPLLabel2.Text = "Generic Label 2"
        Me.lblPLLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel2
        '
        Me.txtGenericLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel2.Location = New System.Drawing.Point(103, 40)
        Me.txtGenericLabel2.Name = "txtGenericLabel2"
        Me.txtGenericLabel2.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel2.TabIndex = 3
        '
        'lblPLLabel1
        '
        Me.lblPLLabel1.Location = New System.Drawing.Point(11, 17)
        Me.lblPLLabel1.Name = "lblPLLabel1"
        Me.lblPLLabel1.Size = New System.Drawing.Size(88, 23)
        Me.lblPLLabel1.TabIndex = 0
        Me.lblPLLabel1.Text = "Generic Label 1"
        Me.lblPLLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtGenericLabel1
        '
        Me.txtGenericLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenericLabel1.Location = New System.Drawing.Point(103, 14)
        Me.txtGenericLabel1.Name = "txtGenericLabel1"
        Me.txtGenericLabel1.Size = New System.Drawing.Size(98, 20)
        Me.txtGenericLabel1.TabIndex = 1
        '
        'tpReports
        '
        Me.tpReports.BackColor = System.Drawing.Color.Transparent
        Me.tpReports.Controls.Add(Me.lblPNSampleName)
        Me.tpReports.Controls.Add(Me.txtSamplePartName)
        Me.tpReports.Controls.Add(Me.gbPNS5)
        Me.tpReports.Controls.Add(Me.gbPNS4)
        Me.tpReports.Controls.Add(Me.gbPNS3)
        Me.tpReports.Controls.Add(Me.gbPNS2)
        Me.tpReports.Controls.Add(Me.gbPNS1)
        Me.tpReports.Location = New System.Drawing.Point(4, 22)
        Me.tpReports.Name = "tpReports"
        Me.tpReports.Size = New System.Drawing.Size(614, 567)
        Me.tpReports.TabIndex = 7
        Me.tpReports.Text = "Part Name"
        Me.tpReports.UseVisualStyleBackColor = True
        '
        'lblPNSampleName
        '
        Me.lblPNSampleName.AutoSize = True
        Me.lblPNSampleName.Location = New System.Drawing.Point(5, 426)
        Me.lblPNSampleName.Name = "lblPNSampleName"
        Me.lblPNSampleName.Size = New System.Drawing.Size(95, 13)
        Me.lblPNSampleName.TabIndex = 5
        Me.lblPNSampleName.Text = "Sample Part Name"
        '
        'txtSamplePartName
        '
        Me.txtSamplePartName.Enabled = False
        Me.txtSamplePartName.Location = New System.Drawing.Point(106, 423)
        Me.txtSamplePartName.Name = "txtSamplePartName"
        Me.txtSamplePartName.Size = New System.Drawing.Size(454, 20)
        Me.txtSamplePartName.TabIndex = 4
        '
        'gbPNS5
        '
        Me.gbPNS5.Controls.Add(Me.optS5Label4)
        Me.gbPNS5.Controls.Add(Me.optS5Label3)
        Me.gbPNS5.Controls.Add(Me.optS5Label2)
        Me.gbPNS5.Controls.Add(Me.optS5Label1)
        Me.gbPNS5.Controls.Add(Me.optS5ZDim)
        Me.gbPNS5.Controls.Add(Me.optS5None)
        Me.gbPNS5.Controls.Add(Me.optS5Material)
        Me.gbPNS5.Controls.Add(Me.optS5JobName)
        Me.gbPNS5.Controls.Add(Me.optS5Quantity)
        Me.gbPNS5.Controls.Add(Me.optS5PartNumber)
        Me.gbPNS5.Controls.Add(Me.optS5XDim)
        Me.gbPNS5.Controls.Add(Me.optS5PartName)
        Me.gbPNS5.Controls.Add(Me.optS5YDim)
        Me.gbPNS5.Controls.Add(Me.txtCustomDelimiter5)
        Me.gbPNS5.Controls.Add(Me.lblPNS5Prefix)
        Me.gbPNS5.Location = New System.Drawing.Point(456, 8)
        Me.gbPNS5.Name = "gbPNS5"
        Me.gbPNS5.Size = New System.Drawing.Size(104, 390)
        Me.gbPNS5.TabIndex = 4
        Me.gbPNS5.TabStop = False
        Me.gbPNS5.Text = "Section 5"
        '
        'optS5Label4
        '
        Me.optS5Label4.Location = New System.Drawing.Point(8, 280)
        Me.optS5Label4.Name = "optS5Label4"
        Me.optS5Label4.Size = New System.Drawing.Size(88, 24)
        Me.optS5Label4.TabIndex = 11
        Me.optS5Label4.Text = "Label 4"
        '
        'optS5Label3
        '
        Me.optS5Label3.Location = New System.Drawing.Point(8, 256)
        Me.optS5Label3.Name = "optS5Label3"
        Me.optS5Label3.Size = New System.Drawing.Size(88, 24)
        Me.optS5Label3.TabIndex = 10
        Me.optS5Label3.Text = "Label 3"
        '
        'optS5Label2
        '
        Me.optS5Label2.Location = New System.Drawing.Point(8, 232)
        Me.optS5Label2.Name = "optS5Label2"
        Me.optS5Label2.Size = New System.Drawing.Size(88, 24)
        Me.optS5Label2.TabIndex = 9
        Me.optS5Label2.Text = "Label 2"
        '
        'optS5Label1
        '
        Me.optS5Label1.Location = New System.Drawing.Point(8, 208)
        Me.optS5Label1.Name = "optS5Label1"
        Me.optS5Label1.Size = New System.Drawing.Size(88, 24)
        Me.optS5Label1.TabIndex = 8
        Me.optS5Label1.Text = "Label 1"
        '
        'optS5ZDim
        '
        Me.optS5ZDim.Location = New System.Drawing.Point(8, 136)
        Me.optS5ZDim.Name = "optS5ZDim"
        Me.optS5ZDim.Size = New System.Drawing.Size(88, 24)
        Me.optS5ZDim.TabIndex = 5
        Me.optS5ZDim.Text = "Z Dim"
        '
        'optS5None
        '
        Me.optS5None.Location = New System.Drawing.Point(8, 304)
        Me.optS5None.Name = "optS5None"
        Me.optS5None.Size = New System.Drawing.Size(88, 24)
        Me.optS5None.TabIndex = 12
        Me.optS5None.Text = "None"
        '
        'optS5Material
        '
        Me.optS5Material.Location = New System.Drawing.Point(8, 64)
        Me.optS5Material.Name = "optS5Material"
        Me.optS5Material.Size = New System.Drawing.Size(88, 24)
        Me.optS5Material.TabIndex = 2
        Me.optS5Material.Text = "Material"
        '
        'optS5JobName
        '
        Me.optS5JobName.Location = New System.Drawing.Point(8, 184)
        Me.optS5JobName.Name = "optS5JobName"
        Me.optS5JobName.Size = New System.Drawing.Size(88, 24)
        Me.optS5JobName.TabIndex = 7
        Me.optS5JobName.Text = "Job Name"
        '
        'optS5Quantity
        '
        Me.optS5Quantity.Location = New System.Drawing.Point(8, 160)
        Me.optS5Quantity.Name = "optS5Quantity"
        Me.optS5Quantity.Size = New System.Drawing.Size(88, 24)
        Me.optS5Quantity.TabIndex = 6
        Me.optS5Quantity.Text = "Quantity"
        '
        'optS5PartNumber
        '
        Me.optS5PartNumber.Location = New System.Drawing.Point(8, 40)
        Me.optS5PartNumber.Name = "optS5PartNumber"
        Me.optS5PartNumber.Size = New System.Drawing.Size(88, 24)
        Me.optS5PartNumber.TabIndex = 1
        Me.optS5PartNumber.Text = "Part Number"
        '
        'optS5XDim
        '
        Me.optS5XDim.Location = New System.Drawing.Point(8, 88)
        Me.optS5XDim.Name = "optS5XDim"
        Me.optS5XDim.Size = New System.Drawing.Size(88, 24)
        Me.optS5XDim.TabIndex = 3
        Me.optS5XDim.Text = "X Dim"
        '
        'optS5PartName
        '
        Me.optS5PartName.Location = New System.Drawing.Point(8, 16)
        Me.optS5PartName.Name = "optS5PartName"
        Me.optS5PartName.Size = New System.Drawing.Size(88, 24)
        Me.optS5PartName.TabIndex = 0
        Me.optS5PartName.Text = "Part Name"
        '
        'optS5YDim
        '
        Me.optS5YDim.Location = New System.Drawing.Point(8, 112)
        Me.optS5YDim.Name = "optS5YDim"
        Me.optS5YDim.Size = New System.Drawing.Size(88, 24)
        Me.optS5YDim.TabIndex = 4
        Me.optS5YDim.Text = "Y Dim"
        '
        'txtCustomDelimiter5
        '
        Me.txtCustomDelimiter5.Location = New System.Drawing.Point(8, 364)
        Me.txtCustomDelimiter5.Name = "txtCustomDelimiter5"
        Me.txtCustomDelimiter5.Size = New System.Drawing.Size(80, 20)
        Me.txtCustomDelimiter5.TabIndex = 14
        '
        'lblPNS5Prefix
        '
        Me.lblPNS5Prefix.Location = New System.Drawing.Point(6, 349)
        Me.lblPNS5Prefix.Name = "lblPNS5Prefix"
        Me.lblPNS5Prefix.Size = New System.Drawing.Size(80, 23)
        Me.lblPNS5Prefix.TabIndex = 13
        Me.lblPNS5Prefix.Text = "Section Prefix"
        '
        'gbPNS4
        '
        Me.gbPNS4.Controls.Add(Me.optS4Label4)
        Me.gbPNS4.Controls.Add(Me.optS4Label3)
        Me.gbPNS4.Controls.Add(Me.optS4Label2)
        Me.gbPNS4.Controls.Add(Me.optS4Label1)
        Me.gbPNS4.Controls.Add(Me.optS4ZDim)
        Me.gbPNS4.Controls.Add(Me.optS4None)
        Me.gbPNS4.Controls.Add(Me.optS4Material)
        Me.gbPNS4.Controls.Add(Me.optS4JobName)
        Me.gbPNS4.Controls.Add(Me.optS4Quantity)
        Me.gbPNS4.Controls.Add(Me.optS4PartNumber)
        Me.gbPNS4.Controls.Add(Me.optS4XDim)
        Me.gbPNS4.Controls.Add(Me.optS4PartName)
        Me.gbPNS4.Controls.Add(Me.optS4YDim)
        Me.gbPNS4.Controls.Add(Me.txtCustomDelimiter4)
        Me.gbPNS4.Controls.Add(Me.lblPNS4Prefix)
        Me.gbPNS4.Location = New System.Drawing.Point(344, 8)
        Me.gbPNS4.Name = "gbPNS4"
        Me.gbPNS4.Size = New System.Drawing.Size(104, 390)
        Me.gbPNS4.TabIndex = 3
        Me.gbPNS4.TabStop = False
        Me.gbPNS4.Text = "Section 4"
        '
        'optS4Label4
        '
        Me.optS4Label4.Location = New System.Drawing.Point(8, 280)
        Me.optS4Label4.Name = "optS4Label4"
        Me.optS4Label4.Size = New System.Drawing.Size(88, 24)
        Me.optS4Label4.TabIndex = 11
        Me.optS4Label4.Text = "Label 4"
        '
        'optS4Label3
        '
        Me.optS4Label3.Location = New System.Drawing.Point(8, 256)
        Me.optS4Label3.Name = "optS4Label3"
        Me.optS4Label3.Size = New System.Drawing.Size(88, 24)
        Me.optS4Label3.TabIndex = 10
        Me.optS4Label3.Text = "Label 3"
        '
        'optS4Label2
        '
        Me.optS4Label2.Location = New System.Drawing.Point(8, 232)
        Me.optS4Label2.Name = "optS4Label2"
        Me.optS4Label2.Size = New System.Drawing.Size(88, 24)
        Me.optS4Label2.TabIndex = 9
        Me.optS4Label2.Text = "Label 2"
        '
        'optS4Label1
        '
        Me.optS4Label1.Location = New System.Drawing.Point(8, 208)
        Me.optS4Label1.Name = "optS4Label1"
        Me.optS4Label1.Size = New System.Drawing.Size(88, 24)
        Me.optS4Label1.TabIndex = 8
        Me.optS4Label1.Text = "Label 1"
        '
        'optS4ZDim
        '
        Me.optS4ZDim.Location = New System.Drawing.Point(8, 136)
        Me.optS4ZDim.Name = "optS4ZDim"
        Me.optS4ZDim.Size = New System.Drawing.Size(88, 24)
        Me.optS4ZDim.TabIndex = 5
        Me.optS4ZDim.Text = "Z Dim"
        '
        'optS4None
        '
        Me.optS4None.Location = New System.Drawing.Point(8, 304)
        Me.optS4None.Name = "optS4None"
        Me.optS4None.Size = New System.Drawing.Size(88, 24)
        Me.optS4None.TabIndex = 12
        Me.optS4None.Text = "None"
        '
        'optS4Material
        '
        Me.optS4Material.Location = New System.Drawing.Point(8, 64)
        Me.optS4Material.Name = "optS4Material"
        Me.optS4Material.Size = New System.Drawing.Size(88, 24)
        Me.optS4Material.TabIndex = 2
        Me.optS4Material.Text = "Material"
        '
        'optS4JobName
        '
        Me.optS4JobName.Location = New System.Drawing.Point(8, 184)
        Me.optS4JobName.Name = "optS4JobName"
        Me.optS4JobName.Size = New System.Drawing.Size(88, 24)
        Me.optS4JobName.TabIndex = 7
        Me.optS4JobName.Text = "Job Name"
        '
        'optS4Quantity
        '
        Me.optS4Quantity.Location = New System.Drawing.Point(8, 160)
        Me.optS4Quantity.Name = "optS4Quantity"
        Me.optS4Quantity.Size = New System.Drawing.Size(88, 24)
        Me.optS4Quantity.TabIndex = 6
        Me.optS4Quantity.Text = "Quantity"
        '
        'optS4PartNumber
        '
        Me.optS4PartNumber.Location = New System.Drawing.Point(8, 40)
        Me.optS4PartNumber.Name = "optS4PartNumber"
        Me.optS4PartNumber.Size = New System.Drawing.Size(88, 24)
        Me.optS4PartNumber.TabIndex = 1
        Me.optS4PartNumber.Text = "Part Number"
        '
        'optS4XDim
        '
        Me.optS4XDim.Location = New System.Drawing.Point(8, 88)
        Me.optS4XDim.Name = "optS4XDim"
        Me.optS4XDim.Size = New System.Drawing.Size(88, 24)
        Me.optS4XDim.TabIndex = 3
        Me.optS4XDim.Text = "X Dim"
        '
        'optS4PartName
        '
        Me.optS4PartName.Location = New System.Drawing.Point(8, 16)
        Me.optS4PartName.Name = "optS4PartName"
        Me.optS4PartName.Size = New System.Drawing.Size(88, 24)
        Me.optS4PartName.TabIndex = 0
        Me.optS4PartName.Text = "Part Name"
        '
        'optS4YDim
        '
        Me.optS4YDim.Location = New System.Drawing.Point(8, 112)
        Me.optS4YDim.Name = "optS4YDim"
        Me.optS4YDim.Size = New System.Drawing.Size(88, 24)
        Me.optS4YDim.TabIndex = 4
        Me.optS4YDim.Text = "Y Dim"
        '
        'txtCustomDelimiter4
        '
        Me.txtCustomDelimiter4.Location = New System.Drawing.Point(8, 364)
        Me.txtCustomDelimiter4.Name = "txtCustomDelimiter4"
        Me.txtCustomDelimiter4.Size = New System.Drawing.Size(80, 20)
        Me.txtCustomDelimiter4.TabIndex = 14
        '
        'lblPNS4Prefix
        '
        Me.lblPNS4Prefix.Location = New System.Drawing.Point(6, 349)
        Me.lblPNS4Prefix.Name = "lblPNS4Prefix"
        Me.lblPNS4Prefix.Size = New System.Drawing.Size(80, 23)
        Me.lblPNS4Prefix.TabIndex = 13
        Me.lblPNS4Prefix.Text = "Section Prefix"
        '
        'gbPNS3
        '
        Me.gbPNS3.Controls.Add(Me.optS3Label4)
        Me.gbPNS3.Controls.Add(Me.optS3Label3)
        Me.gbPNS3.Controls.Add(Me.optS3Label2)
        Me.gbPNS3.Controls.Add(Me.optS3Label1)
        Me.gbPNS3.Controls.Add(Me.optS3ZDim)
        Me.gbPNS3.Controls.Add(Me.optS3None)
        Me.gbPNS3.Controls.Add(Me.optS3Material)
        Me.gbPNS3.Controls.Add(Me.optS3JobName)
        Me.gbPNS3.Controls.Add(Me.optS3Quantity)
        Me.gbPNS3.Controls.Add(Me.optS3PartNumber)
        Me.gbPNS3.Controls.Add(Me.optS3XDim)
        Me.gbPNS3.Controls.Add(Me.optS3PartName)
        Me.gbPNS3.Controls.Add(Me.optS3YDim)
        Me.gbPNS3.Controls.Add(Me.txtCustomDelimiter3)
        Me.gbPNS3.Controls.Add(Me.lblPNS3Prefix)
        Me.gbPNS3.Location = New System.Drawing.Point(232, 8)
        Me.gbPNS3.Name = "gbPNS3"
        Me.gbPNS3.Size = New System.Drawing.Size(104, 390)
        Me.gbPNS3.TabIndex = 2
        Me.gbPNS3.TabStop = False
        Me.gbPNS3.Text = "Section 3"
        '
        'optS3Label4
        '
        Me.optS3Label4.Location = New System.Drawing.Point(8, 280)
        Me.optS3Label4.Name = "optS3Label4"
        Me.optS3Label4.Size = New System.Drawing.Size(88, 24)
        Me.optS3Label4.TabIndex = 11
        Me.optS3Label4.Text = "Label 4"
        '
        'optS3Label3
        '
        Me.optS3Label3.Location = New System.Drawing.Point(8, 256)
        Me.optS3Label3.Name = "optS3Label3"
        Me.optS3Label3.Size = New System.Drawing.Size(88, 24)
        Me.optS3Label3.TabIndex = 10
        Me.optS3Label3.Text = "Label 3"
        '
        'optS3Label2
        '
        Me.optS3Label2.Location = New System.Drawing.Point(8, 232)
        Me.optS3Label2.Name = "optS3Label2"
        Me.optS3Label2.Size = New System.Drawing.Size(88, 24)
        Me.optS3Label2.TabIndex = 9
        Me.optS3Label2.Text = "Label 2"
        '
        'optS3Label1
        '
        Me.optS3Label1.Location = New System.Drawing.Point(8, 208)
        Me.optS3Label1.Name = "optS3Label1"
        Me.optS3Label1.Size = New System.Drawing.Size(88, 24)
        Me.optS3Label1.TabIndex = 8
        Me.optS3Label1.Text = "Label 1"
        '
        'optS3ZDim
        '
        Me.optS3ZDim.Location = New System.Drawing.Point(8, 136)
        Me.optS3ZDim.Name = "optS3ZDim"
        Me.optS3ZDim.Size = New System.Drawing.Size(88, 24)
        Me.optS3ZDim.TabIndex = 5
        Me.optS3ZDim.Text = "Z Dim"
        '
        'optS3None
        '
        Me.optS3None.Location = New System.Drawing.Point(8, 304)
        Me.optS3None.Name = "optS3None"
        Me.optS3None.Size = New System.Drawing.Size(88, 24)
        Me.optS3None.TabIndex = 12
        Me.optS3None.Text = "None"
        '
        'optS3Material
        '
        Me.optS3Material.Location = New System.Drawing.Point(8, 64)
        Me.optS3Material.Name = "optS3Material"
        Me.optS3Material.Size = New System.Drawing.Size(88, 24)
        Me.optS3Material.TabIndex = 2
        Me.optS3Material.Text = "Material"
        '
        'optS3JobName
        '
        Me.optS3JobName.Location = New System.Drawing.Point(8, 184)
        Me.optS3JobName.Name = "optS3JobName"
        Me.optS3JobName.Size = New System.Drawing.Size(88, 24)
        Me.optS3JobName.TabIndex = 7
        Me.optS3JobName.Text = "Job Name"
        '
        'optS3Quantity
        '
        Me.optS3Quantity.Location = New System.Drawing.Point(8, 160)
        Me.optS3Quantity.Name = "optS3Quantity"
        Me.optS3Quantity.Size = New System.Drawing.Size(88, 24)
        Me.optS3Quantity.TabIndex = 6
        Me.optS3Quantity.Text = "Quantity"
        '
        'optS3PartNumber
        '
        Me.optS3PartNumber.Location = New System.Drawing.Point(8, 40)
        Me.optS3PartNumber.Name = "optS3PartNumber"
        Me.optS3PartNumber.Size = New System.Drawing.Size(88, 24)
        Me.optS3PartNumber.TabIndex = 1
        Me.optS3PartNumber.Text = "Part Number"
        '
        'optS3XDim
        '
        Me.optS3XDim.Location = New System.Drawing.Point(8, 88)
        Me.optS3XDim.Name = "optS3XDim"
        Me.optS3XDim.Size = New System.Drawing.Size(88, 24)
        Me.optS3XDim.TabIndex = 3
        Me.optS3XDim.Text = "X Dim"
        '
        'optS3PartName
        '
        Me.optS3PartName.Location = New System.Drawing.Point(8, 16)
        Me.optS3PartName.Name = "optS3PartName"
        Me.optS3PartName.Size = New System.Drawing.Size(88, 24)
        Me.optS3PartName.TabIndex = 0
        Me.optS3PartName.Text = "Part Name"
        '
        'optS3YDim
        '
        Me.optS3YDim.Location = New System.Drawing.Point(8, 112)
        Me.optS3YDim.Name = "optS3YDim"
        Me.optS3YDim.Size = New System.Drawing.Size(88, 24)
        Me.optS3YDim.TabIndex = 4
        Me.optS3YDim.Text = "Y Dim"
        '
        'txtCustomDelimiter3
        '
        Me.txtCustomDelimiter3.Location = New System.Drawing.Point(8, 364)
        Me.txtCustomDelimiter3.Name = "txtCustomDelimiter3"
        Me.txtCustomDelimiter3.Size = New System.Drawing.Size(80, 20)
        Me.txtCustomDelimiter3.TabIndex = 14
        '
        'lblPNS3Prefix
        '
        Me.lblPNS3Prefix.Location = New System.Drawing.Point(8, 349)
        Me.lblPNS3Prefix.Name = "lblPNS3Prefix"
        Me.lblPNS3Prefix.Size = New System.Drawing.Size(80, 23)
        Me.lblPNS3Prefix.TabIndex = 13
        Me.lblPNS3Prefix.Text = "Section Prefix"
        '
        'gbPNS2
        '
        Me.gbPNS2.Controls.Add(Me.optS2Label4)
        Me.gbPNS2.Controls.Add(Me.optS2Label3)
        Me.gbPNS2.Controls.Add(Me.optS2Label2)
        Me.gbPNS2.Controls.Add(Me.optS2Label1)
        Me.gbPNS2.Controls.Add(Me.txtCustomDelimiter2)
        Me.gbPNS2.Controls.Add(Me.lblPNS2Prefix)
        Me.gbPNS2.Controls.Add(Me.optS2ZDim)
        Me.gbPNS2.Controls.Add(Me.optS2None)
        Me.gbPNS2.Controls.Add(Me.optS2Material)
        Me.gbPNS2.Controls.Add(Me.optS2JobName)
        Me.gbPNS2.Controls.Add(Me.optS2Quantity)
        Me.gbPNS2.Controls.Add(Me.optS2PartNumber)
        Me.gbPNS2.Controls.Add(Me.optS2XDim)
        Me.gbPNS2.Controls.Add(Me.optS2PartName)
        Me.gbPNS2.Controls.Add(Me.optS2YDim)
        Me.gbPNS2.Location = New System.Drawing.Point(120, 8)
        Me.gbPNS2.Name = "gbPNS2"
        Me.gbPNS2.Size = New System.Drawing.Size(104, 390)
        Me.gbPNS2.TabIndex = 1
        Me.gbPNS2.TabStop = False
        Me.gbPNS2.Text = "Section 2"
        '
        'optS2Label4
        '
        Me.optS2Label4.Location = New System.Drawing.Point(8, 280)
        Me.optS2Label4.Name = "optS2Label4"
        Me.optS2Label4.Size = New System.Drawing.Size(88, 24)
        Me.optS2Label4.TabIndex = 11
        Me.optS2Label4.Text = "Label 4"
        '
        'optS2Label3
        '
        Me.optS2Label3.Location = New System.Drawing.Point(8, 256)
        Me.optS2Label3.Name = "optS2Label3"
        Me.optS2Label3.Size = New System.Drawing.Size(88, 24)
        Me.optS2Label3.TabIndex = 10
        Me.optS2Label3.Text = "Label 3"
        '
        'optS2Label2
        '
        Me.optS2Label2.Location = New System.Drawing.Point(8, 232)
        Me.optS2Label2.Name = "optS2Label2"
        Me.optS2Label2.Size = New System.Drawing.Size(88, 24)
        Me.optS2Label2.TabIndex = 9
        Me.optS2Label2.Text = "Label 2"
        '
        'optS2Label1
        '
        Me.optS2Label1.Location = New System.Drawing.Point(8, 208)
        Me.optS2Label1.Name = "optS2Label1"
        Me.optS2Label1.Size = New System.Drawing.Size(88, 24)
        Me.optS2Label1.TabIndex = 8
        Me.optS2Label1.Text = "Label 1"
        '
        'txtCustomDelimiter2
        '
        Me.txtCustomDelimiter2.Location = New System.Drawing.Point(8, 364)
        Me.txtCustomDelimiter2.Name = "txtCustomDelimiter2"
        Me.txtCustomDelimiter2.Size = New System.Drawing.Size(80, 20)
        Me.txtCustomDelimiter2.TabIndex = 14
        '
        'lblPNS2Prefix
        '
        Me.lblPNS2Prefix.Location = New System.Drawing.Point(8, 349)
        Me.lblPNS2Prefix.Name = "lblPNS2Prefix"
        Me.lblPNS2Prefix.Size = New System.Drawing.Size(80, 23)
        Me.lblPNS2Prefix.TabIndex = 13
        Me.lblPNS2Prefix.Text = "Section Prefix"
        '
        'optS2ZDim
        '
        Me.optS2ZDim.Location = New System.Drawing.Point(8, 136)
        Me.optS2ZDim.Name = "optS2ZDim"
        Me.optS2ZDim.Size = New System.Drawing.Size(88, 24)
        Me.optS2ZDim.TabIndex = 5
        Me.optS2ZDim.Text = "Z Dim"
        '
        'optS2None
        '
        Me.optS2None.Location = New System.Drawing.Point(8, 304)
        Me.optS2None.Name = "optS2None"
        Me.optS2None.Size = New System.Drawing.Size(88, 24)
        Me.optS2None.TabIndex = 12
        Me.optS2None.Text = "None"
        '
        'optS2Material
        '
        Me.optS2Material.Location = New System.Drawing.Point(8, 64)
        Me.optS2Material.Name = "optS2Material"
        Me.optS2Material.Size = New System.Drawing.Size(88, 24)
        Me.optS2Material.TabIndex = 2
        Me.optS2Material.Text = "Material"
        '
        'optS2JobName
        '
        Me.optS2JobName.Location = New System.Drawing.Point(8, 184)
        Me.optS2JobName.Name = "optS2JobName"
        Me.optS2JobName.Size = New System.Drawing.Size(88, 24)
        Me.optS2JobName.TabIndex = 7
        Me.optS2JobName.Text = "Job Name"
        '
        'optS2Quantity
        '
        Me.optS2Quantity.Location = New System.Drawing.Point(8, 160)
        Me.optS2Quantity.Name = "optS2Quantity"
        Me.optS2Quantity.Size = New System.Drawing.Size(88, 24)
        Me.optS2Quantity.TabIndex = 6
        Me.optS2Quantity.Text = "Quantity"
        '
        'optS2PartNumber
        '
        Me.optS2PartNumber.Location = New System.Drawing.Point(8, 40)
        Me.optS2PartNumber.Name = "optS2PartNumber"
        Me.optS2PartNumber.Size = New System.Drawing.Size(88, 24)
        Me.optS2PartNumber.TabIndex = 1
        Me.optS2PartNumber.Text = "Part Number"
        '
        'optS2XDim
        '
        Me.optS2XDim.Location = New System.Drawing.Point(8, 88)
        Me.optS2XDim.Name = "optS2XDim"
        Me.optS2XDim.Size = New System.Drawing.Size(88, 24)
        Me.optS2XDim.TabIndex = 3
        Me.optS2XDim.Text = "X Dim"
        '
        'optS2PartName
        '
        Me.optS2PartName.Location = New System.Drawing.Point(8, 16)
        Me.optS2PartName.Name = "optS2PartName"
        Me.optS2PartName.Size = New System.Drawing.Size(88, 24)
        Me.optS2PartName.TabIndex = 0
        Me.optS2PartName.Text = "Part Name"
        '
        'optS2YDim
        '
        Me.optS2YDim.Location = New System.Drawing.Point(8, 112)
        Me.optS2YDim.Name = "optS2YDim"
        Me.optS2YDim.Size = New System.Drawing.Size(88, 24)
        Me.optS2YDim.TabIndex = 4
        Me.optS2YDim.Text = "Y Dim"
        '
        'gbPNS1
        '
        Me.gbPNS1.Controls.Add(Me.optS1PartNumber)
        Me.gbPNS1.Controls.Add(Me.optS1PartName)
        Me.gbPNS1.Location = New System.Drawing.Point(8, 8)
        Me.gbPNS1.Name = "gbPNS1"
        Me.gbPNS1.Size = New System.Drawing.Size(104, 390)
        Me.gbPNS1.TabIndex = 0
        Me.gbPNS1.TabStop = False
        Me.gbPNS1.Text = "Section 1"
        '
        'optS1PartNumber
        '
        Me.optS1PartNumber.Location = New System.Drawing.Point(8, 40)
        Me.optS1PartNumber.Name = "optS1PartNumber"
        Me.optS1PartNumber.Size = New System.Drawing.Size(88, 24)
        Me.optS1PartNumber.TabIndex = 3
        Me.optS1PartNumber.Text = "Part Number"
        '
        'optS1PartName
        '
        Me.optS1PartName.Location = New System.Drawing.Point(8, 16)
        Me.optS1PartName.Name = "optS1PartName"
        Me.optS1PartName.Size = New System.Drawing.Size(88, 24)
        Me.optS1PartName.TabIndex = 2
        Me.optS1PartName.Text = "Part Name"
        '
        'tpOutputFiles
        '
        Me.tpOutputFiles.BackColor = System.Drawing.Color.Transparent
        Me.tpOutputFiles.Controls.Add(Me.txtSampleCNCName)
        Me.tpOutputFiles.Controls.Add(Me.txtFileExtension)
        Me.tpOutputFiles.Controls.Add(Me.gbOFS5)
        Me.tpOutputFiles.Controls.Add(Me.gbOFS4)
        Me.tpOutputFiles.Controls.Add(Me.gbOFS3)
        Me.tpOutputFiles.Controls.Add(Me.gbOFS2)
        Me.tpOutputFiles.Controls.Add(Me.gbOFS1)
        Me.tpOutputFiles.Controls.Add(Me.cboFileExtensions)
        Me.tpOutputFiles.Controls.Add(Me.lblOFExtension)
        Me.tpOutputFiles.Location = New System.Drawing.Point(4, 22)
        Me.tpOutputFiles.Name = "tpOutputFiles"
        Me.tpOutputFiles.Size = New System.Drawing.Size(614, 567)
        Me.tpOutputFiles.TabIndex = 0
        Me.tpOutputFiles.Text = "Output Files"
        Me.tpOutputFiles.UseVisualStyleBackColor = True
        '
        'txtSampleCNCName
        '
        Me.txtSampleCNCName.Location = New System.Drawing.Point(3, 423)
        Me.txtSampleCNCName.Name = "txtSampleCNCName"
        Me.txtSampleCNCName.Size = New System.Drawing.Size(525, 20)
        Me.txtSampleCNCName.TabIndex = 8
        '
        'txtFileExtension
        '
        Me.txtFileExtension.Location = New System.Drawing.Point(117, 5)
        Me.txtFileExtension.Name = "txtFileExtension"
        Me.txtFileExtension.Size = New System.Drawing.Size(59, 20)
        Me.txtFileExtension.TabIndex = 7
        '
        'gbOFS5
        '
        Me.gbOFS5.Controls.Add(Me.optS5NoneOut)
        Me.gbOFS5.Controls.Add(Me.optS5MaterialOut)
        Me.gbOFS5.Controls.Add(Me.optS5Label2Out)
        Me.gbOFS5.Controls.Add(Me.optS5JobNameOut)
        Me.gbOFS5.Controls.Add(Me.optS5Label1Out)
        Me.gbOFS5.Controls.Add(Me.optS5FirstMaterialAttributeOut)
        Me.gbOFS5.Location = New System.Drawing.Point(164, 216)
        Me.gbOFS5.Name = "gbOFS5"
        Me.gbOFS5.Size = New System.Drawing.Size(150, 168)
        Me.gbOFS5.TabIndex = 6
        Me.gbOFS5.TabStop = False
        Me.gbOFS5.Text = "Section 5"
        '
        'optS5NoneOut
        '
        Me.optS5NoneOut.Location = New System.Drawing.Point(8, 136)
        Me.optS5NoneOut.Name = "optS5NoneOut"
        Me.optS5NoneOut.Size = New System.Drawing.Size(104, 24)
        Me.optS5NoneOut.TabIndex = 5
        Me.optS5NoneOut.Text = "None"
        '
        'optS5MaterialOut
        '
        Me.optS5MaterialOut.Location = New System.Drawing.Point(8, 40)
        Me.optS5MaterialOut.Name = "optS5MaterialOut"
        Me.optS5MaterialOut.Size = New System.Drawing.Size(128, 24)
        Me.optS5MaterialOut.TabIndex = 1
        Me.optS5MaterialOut.Text = "Material Name"
        '
        'optS5Label2Out
        '
        Me.optS5Label2Out.Location = New System.Drawing.Point(8, 112)
        Me.optS5Label2Out.Name = "optS5Label2Out"
        Me.optS5Label2Out.Size = New System.Drawing.Size(128, 24)
        Me.optS5Label2Out.TabIndex = 4
        Me.optS5Label2Out.Text = "Label Field 2"
        '
        'optS5JobNameOut
        '
        Me.optS5JobNameOut.Location = New System.Drawing.Point(8, 16)
        Me.optS5JobNameOut.Name = "optS5JobNameOut"
        Me.optS5JobNameOut.Size = New System.Drawing.Size(128, 24)
        Me.optS5JobNameOut.TabIndex = 0
        Me.optS5JobNameOut.Text = "Job Name"
        '
        'optS5Label1Out
        '
        Me.optS5Label1Out.Location = New System.Drawing.Point(8, 88)
        Me.optS5Label1Out.Name = "optS5Label1Out"
        Me.optS5Label1Out.Size = New System.Drawing.Size(128, 24)
        Me.optS5Label1Out.TabIndex = 3
        Me.optS5Label1Out.Text = "Label Field 1"
        '
        'optS5FirstMaterialAttributeOut
        '
        Me.optS5FirstMaterialAttributeOut.Location = New System.Drawing.Point(8, 64)
        Me.optS5FirstMaterialAttributeOut.Name = "optS5FirstMaterialAttributeOut"
        Me.optS5FirstMaterialAttributeOut.Size = New System.Drawing.Size(136, 24)
        Me.optS5FirstMaterialAttributeOut.TabIndex = 2
        Me.optS5FirstMaterialAttributeOut.Text = "First Material Attribute"
        '
        'gbOFS4
        '
        Me.gbOFS4.Controls.Add(Me.optS4NoneOut)
        Me.gbOFS4.Controls.Add(Me.optS4MaterialOut)
        Me.gbOFS4.Controls.Add(Me.optS4Label2Out)
        Me.gbOFS4.Controls.Add(Me.optS4JobNameOut)
        Me.gbOFS4.Controls.Add(Me.optS4Label1Out)
        Me.gbOFS4.Controls.Add(Me.optS4FirstMaterialAttributeOut)
        Me.gbOFS4.Location = New System.Drawing.Point(8, 216)
        Me.gbOFS4.Name = "gbOFS4"
        Me.gbOFS4.Size = New System.Drawing.Size(150, 168)
        Me.gbOFS4.TabIndex = 5
        Me.gbOFS4.TabStop = False
        Me.gbOFS4.Text = "Section 4"
        '
        'optS4NoneOut
        '
        Me.optS4NoneOut.Location = New System.Drawing.Point(8, 136)
        Me.optS4NoneOut.Name = "optS4NoneOut"
        Me.optS4NoneOut.Size = New System.Drawing.Size(104, 24)
        Me.optS4NoneOut.TabIndex = 5
        Me.optS4NoneOut.Text = "None"
        '
        'optS4MaterialOut
        '
        Me.optS4MaterialOut.Location = New System.Drawing.Point(8, 40)
        Me.optS4MaterialOut.Name = "optS4MaterialOut"
        Me.optS4MaterialOut.Size = New System.Drawing.Size(128, 24)
        Me.optS4MaterialOut.TabIndex = 1
        Me.optS4MaterialOut.Text = "Material Name"
        '
        'optS4Label2Out
        '
        Me.optS4Label2Out.Location = New System.Drawing.Point(8, 112)
        Me.optS4Label2Out.Name = "optS4Label2Out"
        Me.optS4Label2Out.Size = New System.Drawing.Size(128, 24)
        Me.optS4Label2Out.TabIndex = 4
        Me.optS4Label2Out.Text = "Label Field 2"
        '
        'optS4JobNameOut
        '
        Me.optS4JobNameOut.Location = New System.Drawing.Point(8, 16)
        Me.optS4JobNameOut.Name = "optS4JobNameOut"
        Me.optS4JobNameOut.Size = New System.Drawing.Size(128, 24)
        Me.optS4JobNameOut.TabIndex = 0
        Me.optS4JobNameOut.Text = "Job Name"
        '
        'optS4Label1Out
        '
        Me.optS4Label1Out.Location = New System.Drawing.Point(8, 88)
        Me.optS4Label1Out.Name = "optS4Label1Out"
        Me.optS4Label1Out.Size = New System.Drawing.Size(128, 24)
        Me.optS4Label1Out.TabIndex = 3
        Me.optS4Label1Out.Text = "Label Field 1"
        '
        'optS4FirstMaterialAttributeOut
        '
        Me.optS4FirstMaterialAttributeOut.Location = New System.Drawing.Point(8, 64)
        Me.optS4FirstMaterialAttributeOut.Name = "optS4FirstMaterialAttributeOut"
        Me.optS4FirstMaterialAttributeOut.Size = New System.Drawing.Size(136, 24)
        Me.optS4FirstMaterialAttributeOut.TabIndex = 2
        Me.optS4FirstMaterialAttributeOut.Text = "First Material Attribute"
        '
        'gbOFS3
        '
        Me.gbOFS3.Controls.Add(Me.optS3NoneOut)
        Me.gbOFS3.Controls.Add(Me.optS3MaterialOut)
        Me.gbOFS3.Controls.Add(Me.optS3Label2Out)
        Me.gbOFS3.Controls.Add(Me.optS3JobNameOut)
        Me.gbOFS3.Controls.Add(Me.optS3Label1Out)
        Me.gbOFS3.Controls.Add(Me.optS3FirstMaterialAttributeOut)
        Me.gbOFS3.Location = New System.Drawing.Point(320, 42)
        Me.gbOFS3.Name = "gbOFS3"
        Me.gbOFS3.Size = New System.Drawing.Size(150, 168)
        Me.gbOFS3.TabIndex = 4
        Me.gbOFS3.TabStop = False
        Me.gbOFS3.Text = "Section 3"
        '
        'optS3NoneOut
        '
        Me.optS3NoneOut.Location = New System.Drawing.Point(8, 136)
        Me.optS3NoneOut.Name = "optS3NoneOut"
        Me.optS3NoneOut.Size = New System.Drawing.Size(104, 24)
        Me.optS3NoneOut.TabIndex = 5
        Me.optS3NoneOut.Text = "None"
        '
        'optS3MaterialOut
        '
        Me.optS3MaterialOut.Location = New System.Drawing.Point(8, 40)
        Me.optS3MaterialOut.Name = "optS3MaterialOut"
        Me.optS3MaterialOut.Size = New System.Drawing.Size(136, 24)
        Me.optS3MaterialOut.TabIndex = 1
        Me.optS3MaterialOut.Text = "Material Name"
        '
        'optS3Label2Out
        '
        Me.optS3Label2Out.Location = New System.Drawing.Point(8, 112)
        Me.optS3Label2Out.Name = "optS3Label2Out"
        Me.optS3Label2Out.Size = New System.Drawing.Size(136, 24)
        Me.optS3Label2Out.TabIndex = 4
        Me.optS3Label2Out.Text = "Label Field 2"
        '
        'optS3JobNameOut
        '
        Me.optS3JobNameOut.Location = New System.Drawing.Point(8, 16)
        Me.optS3JobNameOut.Name = "optS3JobNameOut"
        Me.optS3JobNameOut.Size = New System.Drawing.Size(136, 24)
        Me.optS3JobNameOut.TabIndex = 0
        Me.optS3JobNameOut.Text = "Job Name"
        '
        'optS3Label1Out
        '
        Me.optS3Label1Out.Location = New System.Drawing.Point(8, 88)
        Me.optS3Label1Out.Name = "optS3Label1Out"
        Me.optS3Label1Out.Size = New System.Drawing.Size(136, 24)
        Me.optS3Label1Out.TabIndex = 3
        Me.optS3Label1Out.Text = "Label Field 1"
        '
        'optS3FirstMaterialAttributeOut
        '
        Me.optS3FirstMaterialAttributeOut.Location = New System.Drawing.Point(8, 64)
        Me.optS3FirstMaterialAttributeOut.Name = "optS3FirstMaterialAttributeOut"
        Me.optS3FirstMaterialAttributeOut.Size = New System.Drawing.Size(136, 24)
        Me.optS3FirstMaterialAttributeOut.TabIndex = 2
        Me.optS3FirstMaterialAttributeOut.Text = "First Material Attribute"
        '
        'gbOFS2
        '
        Me.gbOFS2.Controls.Add(Me.optS2NoneOut)
        Me.gbOFS2.Controls.Add(Me.optS2MaterialOut)
        Me.gbOFS2.Controls.Add(Me.optS2Label2Out)
        Me.gbOFS2.Controls.Add(Me.optS2JobNameOut)
        Me.gbOFS2.Controls.Add(Me.optS2Label1Out)
        Me.gbOFS2.Controls.Add(Me.optS2FirstMaterialAttributeOut)
        Me.gbOFS2.Location = New System.Drawing.Point(164, 42)
        Me.gbOFS2.Name = "gbOFS2"
        Me.gbOFS2.Size = New System.Drawing.Size(150, 168)
        Me.gbOFS2.TabIndex = 3
        Me.gbOFS2.TabStop = False
        Me.gbOFS2.Text = "Section 2"
        '
        'optS2NoneOut
        '
        Me.optS2NoneOut.Location = New System.Drawing.Point(8, 136)
        Me.optS2NoneOut.Name = "optS2NoneOut"
        Me.optS2NoneOut.Size = New System.Drawing.Size(104, 24)
        Me.optS2NoneOut.TabIndex = 5
        Me.optS2NoneOut.Text = "None"
        '
        'optS2MaterialOut
        '
        Me.optS2MaterialOut.Location = New System.Drawing.Point(8, 40)
        Me.optS2MaterialOut.Name = "optS2MaterialOut"
        Me.optS2MaterialOut.Size = New System.Drawing.Size(128, 24)
        Me.optS2MaterialOut.TabIndex = 1
        Me.optS2MaterialOut.Text = "Material Name"
        '
        'optS2Label2Out
        '
        Me.optS2Label2Out.Location = New System.Drawing.Point(8, 112)
        Me.optS2Label2Out.Name = "optS2Label2Out"
        Me.optS2Label2Out.Size = New System.Drawing.Size(128, 24)
        Me.optS2Label2Out.TabIndex = 4
        Me.optS2Label2Out.Text = "Label Field 2"
        '
        'optS2JobNameOut
        '
        Me.optS2JobNameOut.Location = New System.Drawing.Point(8, 16)
        Me.optS2JobNameOut.Name = "optS2JobNameOut"
        Me.optS2JobNameOut.Size = New System.Drawing.Size(128, 24)
        Me.optS2JobNameOut.TabIndex = 0
        Me.optS2JobNameOut.Text = "Job Name"
        '
        'optS2Label1Out
        '
        Me.optS2Label1Out.Location = New System.Drawing.Point(8, 88)
        Me.optS2Label1Out.Name = "optS2Label1Out"
        Me.optS2Label1Out.Size = New System.Drawing.Size(128, 24)
        Me.optS2Label1Out.TabIndex = 3
        Me.optS2Label1Out.Text = "Label Field 1"
        '
        'optS2FirstMaterialAttributeOut
        '
        Me.optS2FirstMaterialAttributeOut.Location = New System.Drawing.Point(8, 64)
        Me.optS2FirstMaterialAttributeOut.Name = "optS2FirstMaterialAttributeOut"
        Me.optS2FirstMaterialAttributeOut.Size = New System.Drawing.Size(136, 24)
        Me.optS2FirstMaterialAttributeOut.TabIndex = 2
        Me.optS2FirstMaterialAttributeOut.Text = "First Material Attribute"
        '
        'gbOFS1
        '
        Me.gbOFS1.Controls.Add(Me.optS1MaterialOut)
        Me.gbOFS1.Controls.Add(Me.optS1Label2Out)
        Me.gbOFS1.Controls.Add(Me.optS1JobNameOut)
        Me.gbOFS1.Controls.Add(Me.optS1Label1Out)
        Me.gbOFS1.Controls.Add(Me.optS1FirstMaterialAttributeOut)
        Me.gbOFS1.Location = New System.Drawing.Point(8, 42)
        Me.gbOFS1.Name = "gbOFS1"
        Me.gbOFS1.Size = New System.Drawing.Size(150, 168)
        Me.gbOFS1.TabIndex = 2
        Me.gbOFS1.TabStop = False
        Me.gbOFS1.Text = "Section 1"
        '
        'optS1MaterialOut
        '
        Me.optS1MaterialOut.Location = New System.Drawing.Point(8, 40)
        Me.optS1MaterialOut.Name = "optS1MaterialOut"
        Me.optS1MaterialOut.Size = New System.Drawing.Size(128, 24)
        Me.optS1MaterialOut.TabIndex = 1
        Me.optS1MaterialOut.Text = "Material Name"
        '
        'optS1Label2Out
        '
        Me.optS1Label2Out.Location = New System.Drawing.Point(8, 112)
        Me.optS1Label2Out.Name = "optS1Label2Out"
        Me.optS1Label2Out.Size = New System.Drawing.Size(128, 24)
        Me.optS1Label2Out.TabIndex = 4
        Me.optS1Label2Out.Text = "Label Field 2"
        '
        'optS1JobNameOut
        '
        Me.optS1JobNameOut.Location = New System.Drawing.Point(8, 16)
        Me.optS1JobNameOut.Name = "optS1JobNameOut"
        Me.optS1JobNameOut.Size = New System.Drawing.Size(128, 24)
        Me.optS1JobNameOut.TabIndex = 0
        Me.optS1JobNameOut.Text = "Job Name"
        '
        'optS1Label1Out
        '
        Me.optS1Label1Out.Location = New System.Drawing.Point(8, 88)
        Me.optS1Label1Out.Name = "optS1Label1Out"
        Me.optS1Label1Out.Size = New System.Drawing.Size(128, 24)
        Me.optS1Label1Out.TabIndex = 3
        Me.optS1Label1Out.Text = "Label Field 1"
        '
        'optS1FirstMaterialAttributeOut
        '
        Me.optS1FirstMaterialAttributeOut.Location = New System.Drawing.Point(8, 64)
        Me.optS1FirstMaterialAttributeOut.Name = "optS1FirstMaterialAttributeOut"
        Me.optS1FirstMaterialAttributeOut.Size = New System.Drawing.Size(136, 24)
        Me.optS1FirstMaterialAttributeOut.TabIndex = 2
        Me.optS1FirstMaterialAttributeOut.Text = "First Material Attribute"
        '
        'cboFileExtensions
        '
        Me.cboFileExtensions.Location = New System.Drawing.Point(184, 5)
        Me.cboFileExtensions.Name = "cboFileExtensions"
        Me.cboFileExtensions.Size = New System.Drawing.Size(121, 21)
        Me.cboFileExtensions.TabIndex = 1
        Me.cboFileExtensions.Text = "cboFileExtensions"
        Me.cboFileExtensions.Visible = False
        '
        'lblOFExtension
        '
        Me.lblOFExtension.Location = New System.Drawing.Point(8, 8)
        Me.lblOFExtension.Name = "lblOFExtension"
        Me.lblOFExtension.Size = New System.Drawing.Size(112, 47)
        Me.lblOFExtension.TabIndex = 0
        Me.lblOFExtension.Text = "Output File Extension"
        '
        'tpMisc
        '
        Me.tpMisc.BackColor = System.Drawing.Color.Transparent
        Me.tpMisc.Location = New System.Drawing.Point(4, 22)
        Me.tpMisc.Name = "tpMisc"
        Me.tpMisc.Size = New System.Drawing.Size(614, 567)
        Me.tpMisc.TabIndex = 3
        Me.tpMisc.Text = "Misc"
        Me.tpMisc.UseVisualStyleBackColor = True
        '
        'tpResults
        '
        Me.tpResults.BackColor = System.Drawing.Color.Transparent
        Me.tpResults.Controls.Add(Me.dgLogEntries)
        Me.tpResults.Location = New System.Drawing.Point(4, 22)
        Me.tpResults.Name = "tpResults"
        Me.tpResults.Size = New System.Drawing.Size(614, 567)
        Me.tpResults.TabIndex = 2
        Me.tpResults.Text = "Results"
        Me.tpResults.UseVisualStyleBackColor = True
        '
        'dgLogEntries
        '
        Me.dgLogEntries.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgLogEntries.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgLogEntries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLogEntries.ContextMenuStrip = Me.cmnuLogEntries
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLogEntries.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgLogEntries.Location = New System.Drawing.Point(6, 6)
        Me.dgLogEntries.Name = "dgLogEntries"
        Me.dgLogEntries.Size = New System.Drawing.Size(592, 558)
        Me.dgLogEntries.TabIndex = 0
        '
        'cmnuLogEntries
        '
        Me.cmnuLogEntries.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnLogEntries_Title, Me.ToolStripSeparator17, Me.cmnuLogEntries_New, Me.cmnuLogEntries_Edit, Me.cmnuLogEntries_Delete})
        Me.cmnuLogEntries.Name = "cmnuLogEntries"
        Me.cmnuLogEntries.Size = New System.Drawing.Size(159, 98)
        '
        'cmnLogEntries_Title
        '
        Me.cmnLogEntries_Title.Name = "cmnLogEntries_Title"
        Me.cmnLogEntries_Title.Size = New System.Drawing.Size(158, 22)
        Me.cmnLogEntries_Title.Text = "Log Entry Menu"
        Me.cmnLogEntries_Title.Visible = False
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(155, 6)
        Me.ToolStripSeparator17.Visible = False
        '
        'cmnuLogEntries_New
        '
        Me.cmnuLogEntries_New.Name = "cmnuLogEntries_New"
        Me.cmnuLogEntries_New.Size = New System.Drawing.Size(158, 22)
        Me.cmnuLogEntries_New.Text = "&New"
        '
        'cmnuLogEntries_Edit
        '
        Me.cmnuLogEntries_Edit.Name = "cmnuLogEntries_Edit"
        Me.cmnuLogEntries_Edit.Size = New System.Drawing.Size(158, 22)
        Me.cmnuLogEntries_Edit.Text = "&Edit"
        '
        'cmnuLogEntries_Delete
        '
        Me.cmnuLogEntries_Delete.Name = "cmnuLogEntries_Delete"
        Me.cmnuLogEntries_Delete.Size = New System.Drawing.Size(158, 22)
        Me.cmnuLogEntries_Delete.Text = "&Delete"
        '
        'tpLabelDesigner
        '
        Me.tpLabelDesigner.BackColor = System.Drawing.Color.Transparent
        Me.tpLabelDesigner.Controls.Add(Me.GroupBox25)
        Me.tpLabelDesigner.Location = New System.Drawing.Point(4, 22)
        Me.tpLabelDesigner.Name = "tpLabelDesigner"
        Me.tpLabelDesigner.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLabelDesigner.Size = New System.Drawing.Size(614, 567)
        Me.tpLabelDesigner.TabIndex = 6
        Me.tpLabelDesigner.Text = "Label Designer"
        Me.tpLabelDesigner.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox25.Controls.Add(Me.Panel7)
        Me.GroupBox25.Controls.Add(Me.btnPreviewLabel)
        Me.GroupBox25.Controls.Add(Me.lblOutFile)
        Me.GroupBox25.Controls.Add(Me.lblStockSize)
        Me.GroupBox25.Controls.Add(Me.lblWMFFile)
        Me.GroupBox25.Controls.Add(Me.Label43)
        Me.GroupBox25.Controls.Add(Me.lblSheetsToRun)
        Me.GroupBox25.Controls.Add(Me.Label45)
        Me.GroupBox25.Controls.Add(Me.Label48)
        Me.GroupBox25.Controls.Add(Me.lblSheet)
        Me.GroupBox25.Controls.Add(Me.Label53)
        Me.GroupBox25.Controls.Add(Me.Label54)
        Me.GroupBox25.Controls.Add(Me.lblDesc)
        Me.GroupBox25.Controls.Add(Me.Label55)
        Me.GroupBox25.Controls.Add(Me.lblPart)
        Me.GroupBox25.Controls.Add(Me.lblQty)
        Me.GroupBox25.Controls.Add(Me.lblNestId)
        Me.GroupBox25.Controls.Add(Me.pnlLabelDesigner)
        Me.GroupBox25.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox25.Name = "GroupBox25"
    End Sub

End Class
