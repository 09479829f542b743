''' <summary>
''' On load, the form writes an empty marker file at a fixed path, then starts the program whose
''' path AutoCADPath returns, passing /nologo, and stays open. Each step reports exceptions through
''' modStartUp.ErrorWrapper instead of raising them. CloseMe lets any thread close the form by
''' marshalling the call onto the UI thread.
''' </summary>
Public Class frmWaitDialog

#Region "Inits"
    Private Const MODULE_NAME As String = "frmWaitDialog"
    Private bLoaded As Boolean

#End Region

#Region "Delegates"
    Delegate Sub SetCallback()
#End Region


#Region "Private Subs and Functions"

    Private Sub RunLSPRoutine()
        Dim sMarkerFile As String
        Try

            sMarkerFile = "C:\Router-SELTEVIA\Automation\updatePreview.txt"
            ' Creating the StreamWriter creates or empties the file, and closing it at once leaves
            ' a zero-length file. If this throws, for example because the folder is missing, the
            ' process start below is skipped, since both share one Try.
            Dim objStream As New System.IO.StreamWriter(sMarkerFile)
            objStream.Close()

            ' Process.Start returns at once and does not wait for the program to exit.
            System.Diagnostics.Process.Start(AutoCADPath(), " /nologo")

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub ExitSub()
        Try

            Me.Close()

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
#End Region

#Region "Form Events"
    Private Sub frmWaitDialog_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If bLoaded Then

            End If
        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub



    Private Sub frmWaitDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The flag is set before RunLSPRoutine, so it stays True even when that routine fails.
            bLoaded = True

            RunLSPRoutine()

        Catch ex As Exception
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

#End Region

#Region "Global Subs and Functions"
    Private Sub CloseMe()

        ' InvokeRequired is True off the UI thread. Invoke then re-runs CloseMe on the UI thread
        ' and blocks the caller until Close returns.
        If Me.InvokeRequired Then
            Dim d As New SetCallback(AddressOf CloseMe)
            Me.Invoke(d)
        Else
            Me.Close()
        End If

    End Sub

#End Region

End Class
