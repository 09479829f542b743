<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigLabels
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigLabels))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtLabel1 = New System.Windows.Forms.TextBox
        Me.chkQtyInStock1 = New System.Windows.Forms.CheckBox
        Me.chkPONum1 = New System.Windows.Forms.CheckBox
        Me.chkExpShipDate1 = New System.Windows.Forms.CheckBox
        Me.chkActualOrderQty1 = New System.Windows.Forms.CheckBox
        Me.chkCustName1 = New System.Windows.Forms.CheckBox
        Me.chkMatCode1 = New System.Windows.Forms.CheckBox
        Me.chkQty1 = New System.Windows.Forms.CheckBox
        Me.chkDxfFileName1 = New System.Windows.Forms.CheckBox
        Me.chkFolderName1 = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtLabel2 = New System.Windows.Forms.TextBox
        Me.chkQtyInStock2 = New System.Windows.Forms.CheckBox
        Me.chkPONum2 = New System.Windows.Forms.CheckBox
        Me.chkExpShipDate2 = New System.Windows.Forms.CheckBox
        Me.chkActualOrderQty2 = New System.Windows.Forms.CheckBox
        Me.chkCustName2 = New System.Windows.Forms.CheckBox
        Me.chkMatCode2 = New System.Windows.Forms.CheckBox
        Me.chkQty2 = New System.Windows.Forms.CheckBox
        Me.chkDxfFileName2 = New System.Windows.Forms.CheckBox
        Me.chkFolderName2 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtLabel3 = New System.Windows.Forms.TextBox
        Me.chkQtyInStock3 = New System.Windows.Forms.CheckBox
        Me.chkPONum3 = New System.Windows.Forms.CheckBox
        Me.chkExpShipDate3 = New System.Windows.Forms.CheckBox
        Me.chkActualOrderQty3 = New System.Windows.Forms.CheckBox
        Me.chkCustName3 = New System.Windows.Forms.CheckBox
        Me.chkMatCode3 = New System.Windows.Forms.CheckBox
        Me.chkQty3 = New System.Windows.Forms.CheckBox
        Me.chkDxfFileName3 = New System.Windows.Forms.CheckBox
        Me.chkFolderName3 = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtLabel4 = New System.Windows.Forms.TextBox
        Me.chkQtyInStock4 = New System.Windows.Forms.CheckBox
        Me.chkPONum4 = New System.Windows.Forms.CheckBox
        Me.chkExpShipDate4 = New System.Windows.Forms.CheckBox
        Me.chkActualOrderQty4 = New System.Windows.Forms.CheckBox
        Me.chkCustName4 = New System.Windows.Forms.CheckBox
        Me.chkMatCode4 = New System.Windows.Forms.CheckBox
        Me.chkQty4 = New System.Windows.Forms.CheckBox
        Me.chkDxfFileName4 = New System.Windows.Forms.CheckBox
        Me.chkFolderName4 = New System.Windows.Forms.CheckBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtLabel1)
        Me.GroupBox1.Controls.Add(Me.chkQtyInStock1)
        Me.GroupBox1.Controls.Add(Me.chkPONum1)
        Me.GroupBox1.Controls.Add(Me.chkExpShipDate1)
        Me.GroupBox1.Controls.Add(Me.chkActualOrderQty1)
        Me.GroupBox1.Controls.Add(Me.chkCustName1)
        Me.GroupBox1.Controls.Add(Me.chkMatCode1)
        Me.GroupBox1.Controls.Add(Me.chkQty1)
        Me.GroupBox1.Controls.Add(Me.chkDxfFileName1)
        Me.GroupBox1.Controls.Add(Me.chkFolderName1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(158, 375)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Label Field 1"
        '
        'txtLabel1
        '
        Me.txtLabel1.Location = New System.Drawing.Point(6, 226)
        Me.txtLabel1.Multiline = True
        Me.txtLabel1.Name = "txtLabel1"
        Me.txtLabel1.Size = New System.Drawing.Size(145, 143)
        Me.txtLabel1.TabIndex = 9
        '
        'chkQtyInStock1
        '
        Me.chkQtyInStock1.AutoSize = True
        Me.chkQtyInStock1.Location = New System.Drawing.Point(12, 203)
        Me.chkQtyInStock1.Name = "chkQtyInStock1"
        Me.chkQtyInStock1.Size = New System.Drawing.Size(108, 17)
        Me.chkQtyInStock1.TabIndex = 8
        Me.chkQtyInStock1.Text = "Quantity In Stock"
        Me.chkQtyInStock1.UseVisualStyleBackColor = True
        '
        'chkPONum1
        '
        Me.chkPONum1.AutoSize = True
        Me.chkPONum1.Location = New System.Drawing.Point(12, 180)
        Me.chkPONum1.Name = "chkPONum1"
        Me.chkPONum1.Size = New System.Drawing.Size(87, 17)
        Me.chkPONum1.TabIndex = 7
        Me.chkPONum1.Text = "P.O. Number"
        Me.chkPONum1.UseVisualStyleBackColor = True
        '
        'chkExpShipDate1
        '
        Me.chkExpShipDate1.AutoSize = True
        Me.chkExpShipDate1.Location = New System.Drawing.Point(12, 157)
        Me.chkExpShipDate1.Name = "chkExpShipDate1"
        Me.chkExpShipDate1.Size = New System.Drawing.Size(121, 17)
        Me.chkExpShipDate1.TabIndex = 6
        Me.chkExpShipDate1.Text = "Expected Ship Date"
        Me.chkExpShipDate1.UseVisualStyleBackColor = True
        '
        'chkActualOrderQty1
        '
        Me.chkActualOrderQty1.AutoSize = True
        Me.chkActualOrderQty1.Location = New System.Drawing.Point(12, 134)
        Me.chkActualOrderQty1.Name = "chkActualOrderQty1"
        Me.chkActualOrderQty1.Size = New System.Drawing.Size(127, 17)
        Me.chkActualOrderQty1.TabIndex = 5
        Me.chkActualOrderQty1.Text = "Actual Order Quantity"
        Me.chkActualOrderQty1.UseVisualStyleBackColor = True
        '
        'chkCustName1
        '
        Me.chkCustName1.AutoSize = True
        Me.chkCustName1.Location = New System.Drawing.Point(12, 111)
        Me.chkCustName1.Name = "chkCustName1"
        Me.chkCustName1.Size = New System.Drawing.Size(101, 17)
        Me.chkCustName1.TabIndex = 4
        Me.chkCustName1.Text = "Customer Name"
        Me.chkCustName1.UseVisualStyleBackColor = True
        '
        'chkMatCode1
        '
        Me.chkMatCode1.AutoSize = True
        Me.chkMatCode1.Location = New System.Drawing.Point(12, 88)
        Me.chkMatCode1.Name = "chkMatCode1"
        Me.chkMatCode1.Size = New System.Drawing.Size(91, 17)
        Me.chkMatCode1.TabIndex = 3
        Me.chkMatCode1.Text = "Material Code"
        Me.chkMatCode1.UseVisualStyleBackColor = True
        '
        'chkQty1
        '
        Me.chkQty1.AutoSize = True
        Me.chkQty1.Location = New System.Drawing.Point(12, 65)
        Me.chkQty1.Name = "chkQty1"
        Me.chkQty1.Size = New System.Drawing.Size(65, 17)
        Me.chkQty1.TabIndex = 2
        Me.chkQty1.Text = "Quantity"
        Me.chkQty1.UseVisualStyleBackColor = True
        '
        'chkDxfFileName1
        '
        Me.chkDxfFileName1.AutoSize = True
        Me.chkDxfFileName1.Location = New System.Drawing.Point(12, 42)
        Me.chkDxfFileName1.Name = "chkDxfFileName1"
        Me.chkDxfFileName1.Size = New System.Drawing.Size(97, 17)
        Me.chkDxfFileName1.TabIndex = 1
        Me.chkDxfFileName1.Text = "DXF File Name"
        Me.chkDxfFileName1.UseVisualStyleBackColor = True
        '
        'chkFolderName1
        '
        Me.chkFolderName1.AutoSize = True
        Me.chkFolderName1.Location = New System.Drawing.Point(12, 19)
        Me.chkFolderName1.Name = "chkFolderName1"
        Me.chkFolderName1.Size = New System.Drawing.Size(86, 17)
        Me.chkFolderName1.TabIndex = 0
        Me.chkFolderName1.Text = "Folder Name"
        Me.chkFolderName1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtLabel2)
        Me.GroupBox2.Controls.Add(Me.chkQtyInStock2)
        Me.GroupBox2.Controls.Add(Me.chkPONum2)
        Me.GroupBox2.Controls.Add(Me.chkExpShipDate2)
        Me.GroupBox2.Controls.Add(Me.chkActualOrderQty2)
        Me.GroupBox2.Controls.Add(Me.chkCustName2)
        Me.GroupBox2.Controls.Add(Me.chkMatCode2)
        Me.GroupBox2.Controls.Add(Me.chkQty2)
        Me.GroupBox2.Controls.Add(Me.chkDxfFileName2)
        Me.GroupBox2.Controls.Add(Me.chkFolderName2)
        Me.GroupBox2.Location = New System.Drawing.Point(176, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(158, 375)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Label Field 2"
        '
        'txtLabel2
        '
        Me.txtLabel2.Location = New System.Drawing.Point(6, 226)
        Me.txtLabel2.Multiline = True
        Me.txtLabel2.Name = "txtLabel2"
        Me.txtLabel2.Size = New System.Drawing.Size(145, 143)
        Me.txtLabel2.TabIndex = 9
        '
        'chkQtyInStock2
        '
        Me.chkQtyInStock2.AutoSize = True
        Me.chkQtyInStock2.Location = New System.Drawing.Point(12, 203)
        Me.chkQtyInStock2.Name = "chkQtyInStock2"
        Me.chkQtyInStock2.Size = New System.Drawing.Size(108, 17)
        Me.chkQtyInStock2.TabIndex = 8
        Me.chkQtyInStock2.Text = "Quantity In Stock"
        Me.chkQtyInStock2.UseVisualStyleBackColor = True
        '
        'chkPONum2
        '
        Me.chkPONum2.AutoSize = True
        Me.chkPONum2.Location = New System.Drawing.Point(12, 180)
        Me.chkPONum2.Name = "chkPONum2"
        Me.chkPONum2.Size = New System.Drawing.Size(87, 17)
        Me.chkPONum2.TabIndex = 7
        Me.chkPONum2.Text = "P.O. Number"
        Me.chkPONum2.UseVisualStyleBackColor = True
        '
        'chkExpShipDate2
        '
        Me.chkExpShipDate2.AutoSize = True
        Me.chkExpShipDate2.Location = New System.Drawing.Point(12, 157)
        Me.chkExpShipDate2.Name = "chkExpShipDate2"
        Me.chkExpShipDate2.Size = New System.Drawing.Size(121, 17)
        Me.chkExpShipDate2.TabIndex = 6
        Me.chkExpShipDate2.Text = "Expected Ship Date"
        Me.chkExpShipDate2.UseVisualStyleBackColor = True
        '
        'chkActualOrderQty2
        '
        Me.chkActualOrderQty2.AutoSize = True
        Me.chkActualOrderQty2.Location = New System.Drawing.Point(12, 134)
        Me.chkActualOrderQty2.Name = "chkActualOrderQty2"
        Me.chkActualOrderQty2.Size = New System.Drawing.Size(127, 17)
        Me.chkActualOrderQty2.TabIndex = 5
        Me.chkActualOrderQty2.Text = "Actual Order Quantity"
        Me.chkActualOrderQty2.UseVisualStyleBackColor = True
        '
        'chkCustName2
        '
        Me.chkCustName2.AutoSize = True
        Me.chkCustName2.Location = New System.Drawing.Point(12, 111)
        Me.chkCustName2.Name = "chkCustName2"
        Me.chkCustName2.Size = New System.Drawing.Size(101, 17)
        Me.chkCustName2.TabIndex = 4
        Me.chkCustName2.Text = "Customer Name"
        Me.chkCustName2.UseVisualStyleBackColor = True
        '
        'chkMatCode2
        '
        Me.chkMatCode2.AutoSize = True
        Me.chkMatCode2.Location = New System.Drawing.Point(12, 88)
        Me.chkMatCode2.Name = "chkMatCode2"
        Me.chkMatCode2.Size = New System.Drawing.Size(91, 17)
        Me.chkMatCode2.TabIndex = 3
        Me.chkMatCode2.Text = "Material Code"
        Me.chkMatCode2.UseVisualStyleBackColor = True
        '
        'chkQty2
        '
        Me.chkQty2.AutoSize = True
        Me.chkQty2.Location = New System.Drawing.Point(12, 65)
        Me.chkQty2.Name = "chkQty2"
        Me.chkQty2.Size = New System.Drawing.Size(65, 17)
        Me.chkQty2.TabIndex = 2
        Me.chkQty2.Text = "Quantity"
        Me.chkQty2.UseVisualStyleBackColor = True
        '
        'chkDxfFileName2
        '
        Me.chkDxfFileName2.AutoSize = True
        Me.chkDxfFileName2.Location = New System.Drawing.Point(12, 42)
        Me.chkDxfFileName2.Name = "chkDxfFileName2"
        Me.chkDxfFileName2.Size = New System.Drawing.Size(97, 17)
        Me.chkDxfFileName2.TabIndex = 1
        Me.chkDxfFileName2.Text = "DXF File Name"
        Me.chkDxfFileName2.UseVisualStyleBackColor = True
        '
        'chkFolderName2
        '
        Me.chkFolderName2.AutoSize = True
        Me.chkFolderName2.Location = New System.Drawing.Point(12, 19)
        Me.chkFolderName2.Name = "chkFolderName2"
        Me.chkFolderName2.Size = New System.Drawing.Size(86, 17)
        Me.chkFolderName2.TabIndex = 0
        Me.chkFolderName2.Text = "Folder Name"
        Me.chkFolderName2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtLabel3)
        Me.GroupBox3.Controls.Add(Me.chkQtyInStock3)
        Me.GroupBox3.Controls.Add(Me.chkPONum3)
        Me.GroupBox3.Controls.Add(Me.chkExpShipDate3)
        Me.GroupBox3.Controls.Add(Me.chkActualOrderQty3)
        Me.GroupBox3.Controls.Add(Me.chkCustName3)
        Me.GroupBox3.Controls.Add(Me.chkMatCode3)
        Me.GroupBox3.Controls.Add(Me.chkQty3)
        Me.GroupBox3.Controls.Add(Me.chkDxfFileName3)
        Me.GroupBox3.Controls.Add(Me.chkFolderName3)
        Me.GroupBox3.Location = New System.Drawing.Point(340, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(158, 375)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Label Field 3"
        '
        'txtLabel3
        '
        Me.txtLabel3.Location = New System.Drawing.Point(6, 226)
        Me.txtLabel3.Multiline = True
        Me.txtLabel3.Name = "txtLabel3"
        Me.txtLabel3.Size = New System.Drawing.Size(145, 143)
        Me.txtLabel3.TabIndex = 9
        '
        'chkQtyInStock3
        '
        Me.chkQtyInStock3.AutoSize = True
        Me.chkQtyInStock3.Location = New System.Drawing.Point(12, 203)
        Me.chkQtyInStock3.Name = "chkQtyInStock3"
        Me.chkQtyInStock3.Size = New System.Drawing.Size(108, 17)
        Me.chkQtyInStock3.TabIndex = 8
        Me.chkQtyInStock3.Text = "Quantity In Stock"
        Me.chkQtyInStock3.UseVisualStyleBackColor = True
        '
        'chkPONum3
        '
        Me.chkPONum3.AutoSize = True
        Me.chkPONum3.Location = New System.Drawing.Point(12, 180)
        Me.chkPONum3.Name = "chkPONum3"
        Me.chkPONum3.Size = New System.Drawing.Size(87, 17)
        Me.chkPONum3.TabIndex = 7
        Me.chkPONum3.Text = "P.O. Number"
        Me.chkPONum3.UseVisualStyleBackColor = True
        '
        'chkExpShipDate3
        '
        Me.chkExpShipDate3.AutoSize = True
        Me.chkExpShipDate3.Location = New System.Drawing.Point(12, 157)
        Me.chkExpShipDate3.Name = "chkExpShipDate3"
        Me.chkExpShipDate3.Size = New System.Drawing.Size(121, 17)
        Me.chkExpShipDate3.TabIndex = 6
        Me.chkExpShipDate3.Text = "Expected Ship Date"
        Me.chkExpShipDate3.UseVisualStyleBackColor = True
        '
        'chkActualOrderQty3
        '
        Me.chkActualOrderQty3.AutoSize = True
        Me.chkActualOrderQty3.Location = New System.Drawing.Point(12, 134)
        Me.chkActualOrderQty3.Name = "chkActualOrderQty3"
        Me.chkActualOrderQty3.Size = New System.Drawing.Size(127, 17)
        Me.chkActualOrderQty3.TabIndex = 5
        Me.chkActualOrderQty3.Text = "Actual Order Quantity"
        Me.chkActualOrderQty3.UseVisualStyleBackColor = True
        '
        'chkCustName3
        '
        Me.chkCustName3.AutoSize = True
        Me.chkCustName3.Location = New System.Drawing.Point(12, 111)
        Me.chkCustName3.Name = "chkCustName3"
        Me.chkCustName3.Size = New System.Drawing.Size(101, 17)
        Me.chkCustName3.TabIndex = 4
        Me.chkCustName3.Text = "Customer Name"
        Me.chkCustName3.UseVisualStyleBackColor = True
        '
        'chkMatCode3
        '
        Me.chkMatCode3.AutoSize = True
        Me.chkMatCode3.Location = New System.Drawing.Point(12, 88)
        Me.chkMatCode3.Name = "chkMatCode3"
        Me.chkMatCode3.Size = New System.Drawing.Size(91, 17)
        Me.chkMatCode3.TabIndex = 3
        Me.chkMatCode3.Text = "Material Code"
        Me.chkMatCode3.UseVisualStyleBackColor = True
        '
        'chkQty3
        '
        Me.chkQty3.AutoSize = True
        Me.chkQty3.Location = New System.Drawing.Point(12, 65)
        Me.chkQty3.Name = "chkQty3"
        Me.chkQty3.Size = New System.Drawing.Size(65, 17)
        Me.chkQty3.TabIndex = 2
        Me.chkQty3.Text = "Quantity"
        Me.chkQty3.UseVisualStyleBackColor = True
        '
        'chkDxfFileName3
        '
        Me.chkDxfFileName3.AutoSize = True
        Me.chkDxfFileName3.Location = New System.Drawing.Point(12, 42)
        Me.chkDxfFileName3.Name = "chkDxfFileName3"
        Me.chkDxfFileName3.Size = New System.Drawing.Size(97, 17)
        Me.chkDxfFileName3.TabIndex = 1
        Me.chkDxfFileName3.Text = "DXF File Name"
        Me.chkDxfFileName3.UseVisualStyleBackColor = True
        '
        'chkFolderName3
        '
        Me.chkFolderName3.AutoSize = True
        Me.chkFolderName3.Location = New System.Drawing.Point(12, 19)
        Me.chkFolderName3.Name = "chkFolderName3"
        Me.chkFolderName3.Size = New System.Drawing.Size(86, 17)
        Me.chkFolderName3.TabIndex = 0
        Me.chkFolderName3.Text = "Folder Name"
        Me.chkFolderName3.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtLabel4)
        Me.GroupBox4.Controls.Add(Me.chkQtyInStock4)
        Me.GroupBox4.Controls.Add(Me.chkPONum4)
        Me.GroupBox4.Controls.Add(Me.chkExpShipDate4)
        Me.GroupBox4.Controls.Add(Me.chkActualOrderQty4)
        Me.GroupBox4.Controls.Add(Me.chkCustName4)
        Me.GroupBox4.Controls.Add(Me.chkMatCode4)
        Me.GroupBox4.Controls.Add(Me.chkQty4)
        Me.GroupBox4.Controls.Add(Me.chkDxfFileName4)
        Me.GroupBox4.Controls.Add(Me.chkFolderName4)
        Me.GroupBox4.Location = New System.Drawing.Point(504, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(158, 375)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Label Field 4"
        '
        'txtLabel4
        '
        Me.txtLabel4.Location = New System.Drawing.Point(6, 226)
        Me.txtLabel4.Multiline = True
        Me.txtLabel4.Name = "txtLabel4"
        Me.txtLabel4.Size = New System.Drawing.Size(145, 143)
        Me.txtLabel4.TabIndex = 9
        '
        'chkQtyInStock4
        '
        Me.chkQtyInStock4.AutoSize = True
        Me.chkQtyInStock4.Location = New System.Drawing.Point(12, 203)
        Me.chkQtyInStock4.Name = "chkQtyInStock4"
        Me.chkQtyInStock4.Size = New System.Drawing.Size(108, 17)
        Me.chkQtyInStock4.TabIndex = 8
        Me.chkQtyInStock4.Text = "Quantity In Stock"
        Me.chkQtyInStock4.UseVisualStyleBackColor = True
        '
        'chkPONum4
        '
        Me.chkPONum4.AutoSize = True
        Me.chkPONum4.Location = New System.Drawing.Point(12, 180)
        Me.chkPONum4.Name = "chkPONum4"
        Me.chkPONum4.Size = New System.Drawing.Size(87, 17)
        Me.chkPONum4.TabIndex = 7
        Me.chkPONum4.Text = "P.O. Number"
        Me.chkPONum4.UseVisualStyleBackColor = True
        '
        'chkExpShipDate4
        '
        Me.chkExpShipDate4.AutoSize = True
        Me.chkExpShipDate4.Location = New System.Drawing.Point(12, 157)
        Me.chkExpShipDate4.Name = "chkExpShipDate4"
        Me.chkExpShipDate4.Size = New System.Drawing.Size(121, 17)
        Me.chkExpShipDate4.TabIndex = 6
        Me.chkExpShipDate4.Text = "Expected Ship Date"
        Me.chkExpShipDate4.UseVisualStyleBackColor = True
        '
        'chkActualOrderQty4
        '
        Me.chkActualOrderQty4.AutoSize = True
        Me.chkActualOrderQty4.Location = New System.Drawing.Point(12, 134)
        Me.chkActualOrderQty4.Name = "chkActualOrderQty4"
        Me.chkActualOrderQty4.Size = New System.Drawing.Size(127, 17)
        Me.chkActualOrderQty4.TabIndex = 5
        Me.chkActualOrderQty4.Text = "Actual Order Quantity"
        Me.chkActualOrderQty4.UseVisualStyleBackColor = True
        '
        'chkCustName4
        '
        Me.chkCustName4.AutoSize = True
        Me.chkCustName4.Location = New System.Drawing.Point(12, 111)
        Me.chkCustName4.Name = "chkCustName4"
        Me.chkCustName4.Size = New System.Drawing.Size(101, 17)
        Me.chkCustName4.TabIndex = 4
        Me.chkCustName4.Text = "Customer Name"
        Me.chkCustName4.UseVisualStyleBackColor = True
        '
        'chkMatCode4
        '
        Me.chkMatCode4.AutoSize = True
        Me.chkMatCode4.Location = New System.Drawing.Point(12, 88)
        Me.chkMatCode4.Name = "chkMatCode4"
        Me.chkMatCode4.Size = New System.Drawing.Size(91, 17)
        Me.chkMatCode4.TabIndex = 3
        Me.chkMatCode4.Text = "Material Code"
        Me.chkMatCode4.UseVisualStyleBackColor = True
        '
        'chkQty4
        '
        Me.chkQty4.AutoSize = True
        Me.chkQty4.Location = New System.Drawing.Point(12, 65)
        Me.chkQty4.Name = "chkQty4"
        Me.chkQty4.Size = New System.Drawing.Size(65, 17)
        Me.chkQty4.TabIndex = 2
        Me.chkQty4.Text = "Quantity"
        Me.chkQty4.UseVisualStyleBackColor = True
        '
        'chkDxfFileName4
        '
        Me.chkDxfFileName4.AutoSize = True
        Me.chkDxfFileName4.Location = New System.Drawing.Point(12, 42)
        Me.chkDxfFileName4.Name = "chkDxfFileName4"
        Me.chkDxfFileName4.Size = New System.Drawing.Size(97, 17)
        Me.chkDxfFileName4.TabIndex = 1
        Me.chkDxfFileName4.Text = "DXF File Name"
        Me.chkDxfFileName4.UseVisualStyleBackColor = True
        '
        'chkFolderName4
        '
        Me.chkFolderName4.AutoSize = True
        Me.chkFolderName4.Location = New System.Drawing.Point(12, 19)
        Me.chkFolderName4.Name = "chkFolderName4"
        Me.chkFolderName4.Size = New System.Drawing.Size(86, 17)
        Me.chkFolderName4.TabIndex = 0
        Me.chkFolderName4.Text = "Folder Name"
        Me.chkFolderName4.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(506, 393)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(587, 393)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmConfigLabels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 426)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigLabels"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configure Labels"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLabel1 As System.Windows.Forms.TextBox
    Friend WithEvents chkQtyInStock1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPONum1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkExpShipDate1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkActualOrderQty1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustName1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatCode1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkQty1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDxfFileName1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolderName1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLabel2 As System.Windows.Forms.TextBox
    Friend WithEvents chkQtyInStock2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPONum2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkExpShipDate2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkActualOrderQty2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustName2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatCode2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkQty2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDxfFileName2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolderName2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLabel3 As System.Windows.Forms.TextBox
    Friend WithEvents chkQtyInStock3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPONum3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkExpShipDate3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkActualOrderQty3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustName3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatCode3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkQty3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDxfFileName3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolderName3 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLabel4 As System.Windows.Forms.TextBox
    Friend WithEvents chkQtyInStock4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPONum4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkExpShipDate4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkActualOrderQty4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustName4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatCode4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkQty4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDxfFileName4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolderName4 As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
