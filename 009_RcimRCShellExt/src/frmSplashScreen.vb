''' <summary>
''' Shown while the menu item creates the job; it shows the suite's name and sVersion.
''' </summary>
Public Class frmSplashScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>Version text under the name.</summary>
    Public sVersion As String = ""

    Private lblTitle As New Label With {.Text = "Router-SELTEVIA Automation Suite", .Font = New Font("Microsoft Sans Serif", 14.25!, FontStyle.Bold),
                                        .TextAlign = ContentAlignment.MiddleCenter, .Bounds = New Rectangle(12, 20, 396, 30)}
    ''' <summary>
    ''' Starts empty; the Load handler copies sVersion into it, so callers must set sVersion before
    ''' showing the form.
    ''' </summary>
    Private lblVersion As New Label With {.TextAlign = ContentAlignment.MiddleCenter, .Bounds = New Rectangle(12, 58, 396, 20)}
    Private Status As New Label With {.Text = "Creating the job...", .Bounds = New Rectangle(12, 90, 396, 20)}

    Public Sub New()
        Me.ClientSize = New Size(420, 120)
        ' With no control box, the title bar has no close button for the user.
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.BackColor = Color.White
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.AddRange(New Control() {lblTitle, lblVersion, Status})
    End Sub

    Private Sub frmSplashScreen_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Load runs once before the first display, so changing sVersion afterwards leaves the
        ' label unchanged.
        lblVersion.Text = sVersion
    End Sub

End Class
