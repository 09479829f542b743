<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class x_frmRegistration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(x_frmRegistration))
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInfoNotFound = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDataFound = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTextEditor8 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraMaskedEdit2 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraMaskedEdit1 = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTextEditor7 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor6 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTextEditor1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton2 = New Infragistics.Win.Misc.UltraButton()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraTextEditor8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 13)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(381, 41)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Router-SELTEVIA and Router-SELTEVIA Automation Suite have been installed using the followin" & _
    "g serial number: "
        '
        'UltraLabel2
        '
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(12, 60)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(63, 17)
        Me.UltraLabel2.TabIndex = 2
        Me.UltraLabel2.Text = "000-0000"
        '
        'lblInfoNotFound
        '
        Me.lblInfoNotFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoNotFound.Location = New System.Drawing.Point(12, 83)
        Me.lblInfoNotFound.Name = "lblInfoNotFound"
        Me.lblInfoNotFound.Size = New System.Drawing.Size(381, 97)
        Me.lblInfoNotFound.TabIndex = 3
        Me.lblInfoNotFound.Text = resources.GetString("lblInfoNotFound.Text")
        Me.lblInfoNotFound.Visible = False
        '
        'lblDataFound
        '
        Me.lblDataFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataFound.Location = New System.Drawing.Point(12, 83)
        Me.lblDataFound.Name = "lblDataFound"
        Me.lblDataFound.Size = New System.Drawing.Size(381, 97)
        Me.lblDataFound.TabIndex = 4
        Me.lblDataFound.Text = resources.GetString("lblDataFound.Text")
        Me.lblDataFound.Visible = False
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel12)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor8)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel11)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel10)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMaskedEdit2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraMaskedEdit1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel9)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel8)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel6)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel5)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor7)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor6)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor5)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor4)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor3)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraTextEditor1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 168)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(375, 338)
        Me.UltraGroupBox1.TabIndex = 5
        Me.UltraGroupBox1.Text = "Registration Information"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.AutoSize = True
        Me.UltraLabel12.Location = New System.Drawing.Point(6, 309)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(77, 14)
        Me.UltraLabel12.TabIndex = 19
        Me.UltraLabel12.Text = "Email Address"
        '
        'UltraTextEditor8
        '
        Me.UltraTextEditor8.Location = New System.Drawing.Point(103, 305)
        Me.UltraTextEditor8.Name = "UltraTextEditor8"
        Me.UltraTextEditor8.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor8.TabIndex = 18
        '
        'UltraLabel11
        '
        Me.UltraLabel11.AutoSize = True
        Me.UltraLabel11.Location = New System.Drawing.Point(6, 282)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(23, 14)
        Me.UltraLabel11.TabIndex = 17
        Me.UltraLabel11.Text = "Fax"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.AutoSize = True
        Me.UltraLabel10.Location = New System.Drawing.Point(6, 256)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(37, 14)
        Me.UltraLabel10.TabIndex = 16
        Me.UltraLabel10.Text = "Phone"
        '
        'UltraMaskedEdit2
        '
        Me.UltraMaskedEdit2.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMaskedEdit2.InputMask = "(###) ###-####"
        Me.UltraMaskedEdit2.Location = New System.Drawing.Point(103, 279)
        Me.UltraMaskedEdit2.Name = "UltraMaskedEdit2"
        Me.UltraMaskedEdit2.Size = New System.Drawing.Size(254, 20)
        Me.UltraMaskedEdit2.TabIndex = 15
        Me.UltraMaskedEdit2.Text = "() -"
        '
        'UltraMaskedEdit1
        '
        Me.UltraMaskedEdit1.EditAs = CType(1, Infragistics.Win.UltraWinMaskedEdit.EditAsType)
        Me.UltraMaskedEdit1.InputMask = "(###) ###-#### Ext. 99999"
        Me.UltraMaskedEdit1.Location = New System.Drawing.Point(103, 253)
        Me.UltraMaskedEdit1.Name = "UltraMaskedEdit1"
        Me.UltraMaskedEdit1.Size = New System.Drawing.Size(254, 20)
        Me.UltraMaskedEdit1.TabIndex = 14
        Me.UltraMaskedEdit1.Text = "() - Ext. "
        '
        'UltraLabel9
        '
        Me.UltraLabel9.AutoSize = True
        Me.UltraLabel9.Location = New System.Drawing.Point(6, 229)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(20, 14)
        Me.UltraLabel9.TabIndex = 13
        Me.UltraLabel9.Text = "Zip"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.AutoSize = True
        Me.UltraLabel8.Location = New System.Drawing.Point(6, 202)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(31, 14)
        Me.UltraLabel8.TabIndex = 12
        Me.UltraLabel8.Text = "State"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.AutoSize = True
        Me.UltraLabel7.Location = New System.Drawing.Point(6, 175)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(24, 14)
        Me.UltraLabel7.TabIndex = 11
        Me.UltraLabel7.Text = "City"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.AutoSize = True
        Me.UltraLabel6.Location = New System.Drawing.Point(6, 113)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(46, 14)
        Me.UltraLabel6.TabIndex = 10
        Me.UltraLabel6.Text = "Address"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.Location = New System.Drawing.Point(6, 86)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(59, 14)
        Me.UltraLabel5.TabIndex = 9
        Me.UltraLabel5.Text = "Last Name"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Location = New System.Drawing.Point(6, 59)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(59, 14)
        Me.UltraLabel4.TabIndex = 8
        Me.UltraLabel4.Text = "First Name"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(6, 32)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(53, 14)
        Me.UltraLabel3.TabIndex = 7
        Me.UltraLabel3.Text = "Company"
        '
        'UltraTextEditor7
        '
        Me.UltraTextEditor7.Location = New System.Drawing.Point(103, 225)
        Me.UltraTextEditor7.Name = "UltraTextEditor7"
        Me.UltraTextEditor7.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor7.TabIndex = 6
        '
        'UltraTextEditor6
        '
        Me.UltraTextEditor6.Location = New System.Drawing.Point(103, 198)
        Me.UltraTextEditor6.Name = "UltraTextEditor6"
        Me.UltraTextEditor6.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor6.TabIndex = 5
        '
        'UltraTextEditor5
        '
        Me.UltraTextEditor5.Location = New System.Drawing.Point(103, 171)
        Me.UltraTextEditor5.Name = "UltraTextEditor5"
        Me.UltraTextEditor5.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor5.TabIndex = 4
        '
        'UltraTextEditor4
        '
        Me.UltraTextEditor4.Location = New System.Drawing.Point(103, 109)
        Me.UltraTextEditor4.Multiline = True
        Me.UltraTextEditor4.Name = "UltraTextEditor4"
        Me.UltraTextEditor4.Size = New System.Drawing.Size(254, 56)
        Me.UltraTextEditor4.TabIndex = 3
        '
        'UltraTextEditor3
        '
        Me.UltraTextEditor3.Location = New System.Drawing.Point(103, 82)
        Me.UltraTextEditor3.Name = "UltraTextEditor3"
        Me.UltraTextEditor3.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor3.TabIndex = 2
        '
        'UltraTextEditor2
        '
        Me.UltraTextEditor2.Location = New System.Drawing.Point(103, 55)
        Me.UltraTextEditor2.Name = "UltraTextEditor2"
        Me.UltraTextEditor2.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor2.TabIndex = 1
        '
        'UltraTextEditor1
        '
        Me.UltraTextEditor1.Location = New System.Drawing.Point(103, 28)
        Me.UltraTextEditor1.Name = "UltraTextEditor1"
        Me.UltraTextEditor1.Size = New System.Drawing.Size(254, 21)
        Me.UltraTextEditor1.TabIndex = 0
        '
        'UltraButton1
        '
        Me.UltraButton1.Location = New System.Drawing.Point(123, 524)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(75, 23)
        Me.UltraButton1.TabIndex = 6
        Me.UltraButton1.Text = "OK"
        '
        'UltraButton2
        '
        Me.UltraButton2.Location = New System.Drawing.Point(204, 524)
        Me.UltraButton2.Name = "UltraButton2"
        Me.UltraButton2.Size = New System.Drawing.Size(75, 23)
        Me.UltraButton2.TabIndex = 7
        Me.UltraButton2.Text = "Cancel"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 563)
        Me.Controls.Add(Me.UltraButton2)
        Me.Controls.Add(Me.UltraButton1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.lblDataFound)
        Me.Controls.Add(Me.lblInfoNotFound)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form1"
        Me.Text = "Router-SELTEVIA Online Registration Application"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraTextEditor8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInfoNotFound As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDataFound As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTextEditor7 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor6 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTextEditor1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraMaskedEdit2 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMaskedEdit1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTextEditor8 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton2 As Infragistics.Win.Misc.UltraButton

End Class
