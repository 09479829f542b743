''' <summary>
''' Start-up screen shown by frmMainExpert_Load before the main window reads anything. It loads
''' what the main window uses: the database (Data), the utility functions (Utilities), the AutoCAD
''' version and front end (My.Application.objAcad) and the feature flags, then closes itself.
''' </summary>
Public Class frmSplashScreen

    Const MODULE_NAME As String = "frmSplashScreen"

    ''' <summary>Version text shown under the title; empty shows RCIM_VERSION.</summary>
    Public sVersion As String = ""

    Private Sub frmSplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblTitle.Text = MSGBOX_CAPTION
        lblVersion.Text = IIf(sVersion = "", RCIM_VERSION, sVersion)
    End Sub

    Private Sub frmSplashScreen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ShowStatus("Opening the database...")
            Data = New alraLio.clsData()

            ShowStatus("Loading...")
            Utilities = New rcMiscFunctions.clsUtility
            If Data.dvSystemDefaults.Count > 0 Then
                TiaraSS = Utilities.CheckBooleanNull(Data.dvSystemDefaults(0).Item("EnableTiaraSS"))
            End If

            ShowStatus("Looking for AutoCAD...")
            DetermineACADVersion()
            My.Application.objAcad = New clsObjectDBX
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, MODULE_NAME & "." & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
        Me.Close()
    End Sub

    Private Sub ShowStatus(ByVal psText As String)
        Status.Text = psText
        Me.Refresh()
    End Sub

End Class
