''' <summary>
''' Modal dialog that asks whether the hardware lock is attached to this machine or shared on the
''' network. The caller sets sLockDetected before ShowMe so that Load can preselect the matching
''' option and add a note to its label. The answer goes back through the module-level
''' nHardwareLockStatus, which the buttons set before closing and ShowMe reads once ShowDialog
''' returns.
''' </summary>
Public Class frmLockLocation

    ''' <summary>
    ''' Set this before calling ShowMe, because Load reads it to decide which option starts checked.
    ''' </summary>
    Public sLockDetected As Boolean

    ''' <summary>
    ''' Blocks in ShowDialog until the form closes, then returns the status the buttons
    ''' store (cancelled when closed any other way): 0 local, 1 shared, 2 cancelled.
    ''' </summary>
    Public Function ShowMe() As Byte

        ' The value is set to 2 before showing so that a close through the title bar, which runs
        ' neither button handler, still reads as cancelled.
        nHardwareLockStatus = 2
        Me.ShowDialog()
        Return CByte(nHardwareLockStatus)

    End Function

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Any state other than local counts as shared (1), including neither option being checked.
        If optLocal.Checked Then
            nHardwareLockStatus = 0
        Else
            nHardwareLockStatus = 1
        End If

        Me.Close()

    End Sub

    Private Sub frmLockLocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If sLockDetected Then
            optLocal.Checked = True
            optLocal.Text = optLocal.Text & "  (A scan detected a Router-SELTEVIA Hardware lock physically attached to this machine)"
        Else
            optShared.Checked = True
            optShared.Text = optShared.Text & "  (A scan did not detect a Router-SELTEVIA Hardware lock physically attached to this machine)"
        End If

        RichTextBox1.Text = "Router-SELTEVIA now offers an easier and less complicated method of using your hardware lock. " & vbCr & vbCr
        RichTextBox1.Text = RichTextBox1.Text & "If your lock is located on this machine and will not be shared with other computers on the network please select the LOCAL, NOT SHARED check box below. " & vbCr & vbCr
        RichTextBox1.Text = RichTextBox1.Text & "This new method will eliminate the problem of locks not releasing after being acquired by either Automation or by Cam Companion" & vbCr & vbCr
        RichTextBox1.Text = RichTextBox1.Text & "If your lock is not physically located on this machine, or if you share this lock with others on your network, you cannot use this method. Please select the SHARED check box box below"
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        nHardwareLockStatus = 2
        Me.Close()
    End Sub
End Class
