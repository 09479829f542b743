<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTouchAndCut
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSelectKnowledge As System.Windows.Forms.Label
    Friend WithEvents lblSelectDOIT As System.Windows.Forms.Label
    Friend WithEvents cboKnowledgeDrawings As System.Windows.Forms.ComboBox
    Friend WithEvents cboDOITFiles As System.Windows.Forms.ComboBox
    Friend WithEvents btnTouchAndCut As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTouchAndCut))
        Me.btnTouchAndCut = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblSelectKnowledge = New System.Windows.Forms.Label
        Me.lblSelectDOIT = New System.Windows.Forms.Label
        Me.cboKnowledgeDrawings = New System.Windows.Forms.ComboBox
        Me.cboDOITFiles = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnTouchAndCut
        '
        Me.btnTouchAndCut.Location = New System.Drawing.Point(200, 80)
        Me.btnTouchAndCut.Name = "btnTouchAndCut"
        Me.btnTouchAndCut.Size = New System.Drawing.Size(96, 23)
        Me.btnTouchAndCut.TabIndex = 0
        Me.btnTouchAndCut.Text = "Touch and Cut"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(304, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'lblSelectKnowledge
        '
        Me.lblSelectKnowledge.Location = New System.Drawing.Point(16, 32)
        Me.lblSelectKnowledge.Name = "lblSelectKnowledge"
        Me.lblSelectKnowledge.Size = New System.Drawing.Size(200, 23)
        Me.lblSelectKnowledge.TabIndex = 2
        Me.lblSelectKnowledge.Text = "Please Select a Knowledge Drawing"
        '
        'lblSelectDOIT
        '
        Me.lblSelectDOIT.Location = New System.Drawing.Point(224, 32)
        Me.lblSelectDOIT.Name = "lblSelectDOIT"
        Me.lblSelectDOIT.Size = New System.Drawing.Size(200, 16)
        Me.lblSelectDOIT.TabIndex = 3
        Me.lblSelectDOIT.Text = "Please Select a DOIT File"
        '
        'cboKnowledgeDrawings
        '
        Me.cboKnowledgeDrawings.Location = New System.Drawing.Point(16, 48)
        Me.cboKnowledgeDrawings.Name = "cboKnowledgeDrawings"
        Me.cboKnowledgeDrawings.Size = New System.Drawing.Size(176, 21)
        Me.cboKnowledgeDrawings.TabIndex = 4
        Me.cboKnowledgeDrawings.Text = "cboKnowledgeDrawings"
        '
        'cboDOITFiles
        '
        Me.cboDOITFiles.Location = New System.Drawing.Point(224, 48)
        Me.cboDOITFiles.Name = "cboDOITFiles"
        Me.cboDOITFiles.Size = New System.Drawing.Size(176, 21)
        Me.cboDOITFiles.TabIndex = 5
        Me.cboDOITFiles.Text = "cboDOITFiles"
        '
        'frmTouchAndCut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 118)
        Me.Controls.Add(Me.cboDOITFiles)
        Me.Controls.Add(Me.cboKnowledgeDrawings)
        Me.Controls.Add(Me.lblSelectDOIT)
        Me.Controls.Add(Me.lblSelectKnowledge)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnTouchAndCut)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(175, 120)
        Me.Name = MODULE_NAME
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Touch and Cut"
        Me.ResumeLayout(False)

    End Sub
End Class
