<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLimitsCheckResults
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLimitsCheckResults))
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.dgLimits = New System.Windows.Forms.DataGridView
        Me.CodeFile = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LineNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Axis = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EffectiveValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LowerLimit = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UpperLimit = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgLimits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(373, 410)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(454, 410)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 23)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'dgLimits
        '
        Me.dgLimits.AllowUserToAddRows = False
        Me.dgLimits.AllowUserToDeleteRows = False
        Me.dgLimits.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLimits.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLimits.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeFile, Me.LineNum, Me.Axis, Me.EffectiveValue, Me.LowerLimit, Me.UpperLimit})
        Me.dgLimits.Location = New System.Drawing.Point(12, 12)
        Me.dgLimits.Name = "dgLimits"
        Me.dgLimits.RowHeadersVisible = False
        Me.dgLimits.Size = New System.Drawing.Size(517, 392)
        Me.dgLimits.TabIndex = 3
        '
        'CodeFile
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Red
        Me.CodeFile.DefaultCellStyle = DataGridViewCellStyle1
        Me.CodeFile.HeaderText = "Code File"
        Me.CodeFile.Name = "CodeFile"
        Me.CodeFile.Width = 165
        '
        'LineNum
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LineNum.DefaultCellStyle = DataGridViewCellStyle2
        Me.LineNum.HeaderText = "Line #"
        Me.LineNum.Name = "LineNum"
        Me.LineNum.Width = 45
        '
        'Axis
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Axis.DefaultCellStyle = DataGridViewCellStyle3
        Me.Axis.HeaderText = "Axis"
        Me.Axis.Name = "Axis"
        Me.Axis.Width = 38
        '
        'EffectiveValue
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Red
        Me.EffectiveValue.DefaultCellStyle = DataGridViewCellStyle4
        Me.EffectiveValue.HeaderText = "Effective Value"
        Me.EffectiveValue.Name = "EffectiveValue"
        Me.EffectiveValue.Width = 90
        '
        'LowerLimit
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LowerLimit.DefaultCellStyle = DataGridViewCellStyle5
        Me.LowerLimit.HeaderText = "Lower Limit"
        Me.LowerLimit.Name = "LowerLimit"
        Me.LowerLimit.Width = 78
        '
        'UpperLimit
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.UpperLimit.DefaultCellStyle = DataGridViewCellStyle6
        Me.UpperLimit.HeaderText = "Upper Limit"
        Me.UpperLimit.Name = "UpperLimit"
        Me.UpperLimit.Width = 78
        '
        'frmLimitsCheckResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 441)
        Me.Controls.Add(Me.dgLimits)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLimitsCheckResults"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Limits Check Results"
        CType(Me.dgLimits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents dgLimits As System.Windows.Forms.DataGridView
    Friend WithEvents CodeFile As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LineNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Axis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EffectiveValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LowerLimit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UpperLimit As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
