Namespace CNCWizard

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmWizard
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblJobName = New System.Windows.Forms.Label
            Me.txtJobName = New System.Windows.Forms.TextBox
            Me.lblKnowledge = New System.Windows.Forms.Label
            Me.cboKnowledge = New System.Windows.Forms.ComboBox
            Me.lblDOIT = New System.Windows.Forms.Label
            Me.cboDOIT = New System.Windows.Forms.ComboBox
            Me.lblPost = New System.Windows.Forms.Label
            Me.cboPost = New System.Windows.Forms.ComboBox
            Me.btnFinish = New System.Windows.Forms.Button
            Me.btnCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'lblJobName
            '
            Me.lblJobName.Location = New System.Drawing.Point(12, 15)
            Me.lblJobName.Name = "lblJobName"
            Me.lblJobName.Size = New System.Drawing.Size(120, 18)
            Me.lblJobName.TabIndex = 0
            Me.lblJobName.Text = "Job name:"
            '
            'txtJobName
            '
            Me.txtJobName.Location = New System.Drawing.Point(138, 12)
            Me.txtJobName.Name = "txtJobName"
            Me.txtJobName.Size = New System.Drawing.Size(250, 20)
            Me.txtJobName.TabIndex = 1
            '
            'lblKnowledge
            '
            Me.lblKnowledge.Location = New System.Drawing.Point(12, 44)
            Me.lblKnowledge.Name = "lblKnowledge"
            Me.lblKnowledge.Size = New System.Drawing.Size(120, 18)
            Me.lblKnowledge.TabIndex = 2
            Me.lblKnowledge.Text = "Knowledge drawing:"
            '
            'cboKnowledge
            '
            Me.cboKnowledge.Location = New System.Drawing.Point(138, 41)
            Me.cboKnowledge.Name = "cboKnowledge"
            Me.cboKnowledge.Size = New System.Drawing.Size(250, 21)
            Me.cboKnowledge.TabIndex = 3
            '
            'lblDOIT
            '
            Me.lblDOIT.Location = New System.Drawing.Point(12, 73)
            Me.lblDOIT.Name = "lblDOIT"
            Me.lblDOIT.Size = New System.Drawing.Size(120, 18)
            Me.lblDOIT.TabIndex = 4
            Me.lblDOIT.Text = "DOIT file:"
            '
            'cboDOIT
            '
            Me.cboDOIT.Location = New System.Drawing.Point(138, 70)
            Me.cboDOIT.Name = "cboDOIT"
            Me.cboDOIT.Size = New System.Drawing.Size(250, 21)
            Me.cboDOIT.TabIndex = 5
            '
            'lblPost
            '
            Me.lblPost.Location = New System.Drawing.Point(12, 102)
            Me.lblPost.Name = "lblPost"
            Me.lblPost.Size = New System.Drawing.Size(120, 18)
            Me.lblPost.TabIndex = 6
            Me.lblPost.Text = "Post processor:"
            '
            'cboPost
            '
            Me.cboPost.Location = New System.Drawing.Point(138, 99)
            Me.cboPost.Name = "cboPost"
            Me.cboPost.Size = New System.Drawing.Size(250, 21)
            Me.cboPost.TabIndex = 7
            '
            'btnFinish
            '
            Me.btnFinish.Location = New System.Drawing.Point(232, 135)
            Me.btnFinish.Name = "btnFinish"
            Me.btnFinish.Size = New System.Drawing.Size(75, 23)
            Me.btnFinish.TabIndex = 8
            Me.btnFinish.Text = "Finish"
            '
            'btnCancel
            '
            Me.btnCancel.Location = New System.Drawing.Point(313, 135)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(75, 23)
            Me.btnCancel.TabIndex = 9
            Me.btnCancel.Text = "Cancel"
            '
            'frmWizard
            '
            Me.AcceptButton = Me.btnFinish
            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New System.Drawing.Size(400, 170)
            Me.Controls.Add(Me.lblJobName)
            Me.Controls.Add(Me.txtJobName)
            Me.Controls.Add(Me.lblKnowledge)
            Me.Controls.Add(Me.cboKnowledge)
            Me.Controls.Add(Me.lblDOIT)
            Me.Controls.Add(Me.cboDOIT)
            Me.Controls.Add(Me.lblPost)
            Me.Controls.Add(Me.cboPost)
            Me.Controls.Add(Me.btnFinish)
            Me.Controls.Add(Me.btnCancel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmWizard"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Job Wizard"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lblJobName As System.Windows.Forms.Label
        Friend WithEvents txtJobName As System.Windows.Forms.TextBox
        Friend WithEvents lblKnowledge As System.Windows.Forms.Label
        Friend WithEvents cboKnowledge As System.Windows.Forms.ComboBox
        Friend WithEvents lblDOIT As System.Windows.Forms.Label
        Friend WithEvents cboDOIT As System.Windows.Forms.ComboBox
        Friend WithEvents lblPost As System.Windows.Forms.Label
        Friend WithEvents cboPost As System.Windows.Forms.ComboBox
        Friend WithEvents btnFinish As System.Windows.Forms.Button
        Friend WithEvents btnCancel As System.Windows.Forms.Button
    End Class

End Namespace
