<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMissingMaterial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMissingMaterial))
        Me.lblMissingMaterial = New System.Windows.Forms.Label
        Me.lblExistingMaterial = New System.Windows.Forms.Label
        Me.cboMaterials = New System.Windows.Forms.ComboBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnAddNew = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMissingMaterial
        '
        Me.lblMissingMaterial.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMissingMaterial.Location = New System.Drawing.Point(12, 9)
        Me.lblMissingMaterial.Name = "lblMissingMaterial"
        Me.lblMissingMaterial.Size = New System.Drawing.Size(346, 124)
        Me.lblMissingMaterial.TabIndex = 0
        Me.lblMissingMaterial.Text = "lblMissingMaterial"
        '
        'lblExistingMaterial
        '
        Me.lblExistingMaterial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExistingMaterial.AutoSize = True
        Me.lblExistingMaterial.Location = New System.Drawing.Point(12, 150)
        Me.lblExistingMaterial.Name = "lblExistingMaterial"
        Me.lblExistingMaterial.Size = New System.Drawing.Size(131, 13)
        Me.lblExistingMaterial.TabIndex = 1
        Me.lblExistingMaterial.Text = "Select an Existing Material"
        '
        'cboMaterials
        '
        Me.cboMaterials.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMaterials.FormattingEnabled = True
        Me.cboMaterials.Location = New System.Drawing.Point(15, 166)
        Me.cboMaterials.Name = "cboMaterials"
        Me.cboMaterials.Size = New System.Drawing.Size(190, 21)
        Me.cboMaterials.TabIndex = 2
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(162, 203)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNew.Location = New System.Drawing.Point(211, 164)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(118, 23)
        Me.btnAddNew.TabIndex = 4
        Me.btnAddNew.Text = "Add New Material"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'frmMissingMaterial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 238)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.cboMaterials)
        Me.Controls.Add(Me.lblExistingMaterial)
        Me.Controls.Add(Me.lblMissingMaterial)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMissingMaterial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Missing Material"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMissingMaterial As System.Windows.Forms.Label
    Friend WithEvents lblExistingMaterial As System.Windows.Forms.Label
    Friend WithEvents cboMaterials As System.Windows.Forms.ComboBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
End Class
