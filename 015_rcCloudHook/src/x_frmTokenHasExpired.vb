Public Class x_frmTokenHasExpired
    Private objTokenClass As clsToken
    Private bTokenInstalled As Boolean = False
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'if you have clicked this you already know you don't have a ralnelia.tkn.  So let the user attempt to copy your ralnelia.tkn into the store.
        Dim sMessage As String = ""

        sMessage &= "This option is used only if Technical Support has sent you a Token file." & _
                    " Has Technical Support provided you with a Token file"

        If MsgBox(sMessage, MsgBoxStyle.YesNo, "Token Install") = MsgBoxResult.Yes Then


            OpenFileDialog1.InitialDirectory = bsPublicVariables.sTokenLocation
            OpenFileDialog1.FileName = "ralnelia.tkn"
            OpenFileDialog1.Filter = "BraviNor Software Token file|ralnelia.tkn"
            OpenFileDialog1.CheckFileExists = True

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'copy the token file.

                My.Computer.FileSystem.CopyFile(OpenFileDialog1.FileName, bsPublicVariables.sTokenLocation, True) 'copy the file and overwrite any existing file

                'record that the token file was installed
                objTokenClass.ReadTokenFile()
                ' Stamps the install date into the token data and writes it back. The second read
                ' keeps the in-memory token matching the file.
                objTokenClass.CurrentTokenData.DateTamper = Now()
                objTokenClass.UpdateTokenFile()
                'reread the token!
                objTokenClass.ReadTokenFile() 'read the file again after the date is set

                ' Set before closing so ShowMe, waiting on ShowDialog, returns True.
                bTokenInstalled = True
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the dialog modally and returns True only when a token file was installed. objToken
    ''' must be set before the install button is used, since that path reads and writes through it.
    ''' </summary>
    Public Function ShowMe(ByVal psProdSerial As String, ByVal psLockSerial As String, ByVal nCount As Integer, ByRef objToken As clsToken) As Boolean
        objTokenClass = objToken
        ' Replace leaves the text unchanged when the placeholder is absent.
        lblWarning.Text = lblWarning.Text.Replace("~~Serial~~", psProdSerial)
        lblSerial.Text = lblSerial.Text.Replace("~~Serial~~", psProdSerial)
        lblLock.Text = lblLock.Text.Replace("~~HL~~", psLockSerial)

        Me.ShowDialog()

        Return bTokenInstalled

    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub x_frmTokenExpireWarning_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
