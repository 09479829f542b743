' Warns that the software token is missing and offers two ways to restore it: fetching it from the
' authorization server by serial number, or copying a token file the user picks. ShowMe must be
' called first, because it stores the calling clsToken that AttemptToReloadToken relies on, fills
' the label placeholders and then shows the form modally. The button handlers set the form-level
' result flag while the dialog is open, and ShowMe returns that flag once the dialog closes.
Imports rcGlobalDeclarations.bsGlobal
Imports rcGlobalDeclarations.bsPublicVariables

Public Class x_frmTokenMissingWarning

#Region " Variable Declarations "
    Private Const FILE_NAME As String = "x_frmTokenMissingWarning.vb"
    ''' <summary>
    ''' The result ShowMe reports. Only a successful retrieval or copy sets it True, so closing with
    ''' OK or cancelling the prompts leaves it False.
    ''' </summary>
    Private bReturn As Boolean = False
    Public clsTokenData As clsToken

#End Region

#Region " Methods & Functions "

    Private Function AttemptToReloadToken() As Boolean
        ' This local shadows the form-level flag, so the outcome reaches ShowMe only when the
        ' retrieve handler assigns the return value to the field.
        Dim bReturn As Boolean = False
        Dim objReturn As New rcCloudHook.TorraRex.stTokenData

        Try
            'Attempt to get the token from the master server.
            objReturn = clsTokenData.TBWebAuth.GetTokenizedDataBySerial(RCIMSerialNum)

            ' When ReturnStatus is False the call itself failed. When it is True, ReturnValue
            ' picks the case: 0 writes the token file, 1 means an unregistered serial, and 2 or
            ' more means a server-side exception. A negative value matches no branch and leaves
            ' the result False.
            If Not objReturn.ReturnStatus Then
                MsgBox("Attempt to obtain token from the Authorization server failed with the following error: " & objReturn.ReturnStatusMessage)
                bReturn = False
            Else
                If objReturn.ReturnValue = 0 Then
                    bReturn = clsTokenData.CreateTokenFile(objReturn)
                ElseIf objReturn.ReturnValue = 1 Then
                    MsgBox("It appears that the serial number used to install this copy of the software is not registered on our authorization servers. This could simply be a mistake on our part. Please contact BraviNor.example at (555) 555-0100 for assistance.", MsgBoxStyle.Critical, "Serial Number Discrepancy")
                    bReturn = False
                ElseIf objReturn.ReturnValue >= 2 Then
                    MsgBox("An attempt to contact the authorization server failed with the following exception: " & vbCr & objReturn.ReturnStatusMessage & vbCr & "Please contact BraviNor.example at (555) 555-0100 for assistance.", MsgBoxStyle.Critical, "Serial Number Discrepancy")
                    bReturn = False
                End If
            End If
        Catch ex As Exception
            ' Any exception is shown to the user rather than rethrown, and the result stays False.
            MsgBox("Attempt to contact Authorization server failed with the following exception: " & ex.Message, MsgBoxStyle.Information, "Error occured")

        End Try

        Return bReturn

    End Function

    Public Function ShowMe(ByVal psProdSerial As String, ByVal psLockSerial As String, ByRef clsCallingClass As clsToken) As Boolean

        Try
            clsTokenData = clsCallingClass
            ' This replaces a placeholder in the label's existing text. On a second call the
            ' placeholder is already gone, so the label keeps the first serial.
            lblSerial.Text = lblSerial.Text.Replace("~~Serial~~", psProdSerial)
            lblLock.Text = lblLock.Text.Replace("~~HL~~", psLockSerial)

            ' This blocks until the form closes, and the button handlers run during this wait.
            Me.ShowDialog()

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, String.Empty, Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, String.Empty))
        End Try

        Return bReturn

    End Function

#End Region

#Region " Event Handlers "

    Private Sub cmdManualInstall_Click(sender As Object, e As EventArgs) Handles cmdManualInstall.Click
        Try
            If MsgBox("This option is used only if Technical Support has sent you a Token file, or you know to what location is has been moved from this computer. Do You wish to proceed?",
                      MsgBoxStyle.YesNo, "Token Install") = MsgBoxResult.Yes Then
                OpenFileDialog1.InitialDirectory = sTokenLocation
                OpenFileDialog1.FileName = "ralnelia.tkn"
                OpenFileDialog1.Filter = "BraviNor Software Token file|ralnelia.tkn"
                OpenFileDialog1.CheckFileExists = True
                ' The picker opens in the token folder, lists only files named ralnelia.tkn and
                ' accepts only an existing file.
                If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    'Copy the token to the proper location.
                    My.Computer.FileSystem.CopyFile(OpenFileDialog1.FileName, sTokenLocation)
                    ' This is reached only if the copy finished without throwing; a failed copy
                    ' goes to the handler below and leaves the flag unchanged.
                    bReturn = True
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, String.Empty, Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, String.Empty))
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            Me.Close()
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, String.Empty, Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, String.Empty))
        End Try
    End Sub

    Private Sub cmdRetrieve_Click(sender As Object, e As EventArgs) Handles cmdRetrieve.Click
        Try
            bReturn = AttemptToReloadToken()
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, String.Empty, Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, String.Empty))
        End Try
        ' This sits outside the Try, so the form closes after every retrieval attempt, whether it
        ' succeeded, failed or threw.
        Me.Close()

    End Sub

#End Region

End Class
