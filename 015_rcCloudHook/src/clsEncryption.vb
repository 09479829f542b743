Imports System.IO
Imports System.Security.Cryptography

Public Class clsEncryption
    Private strFileToEncrypt As String
    Private strFileToDecrypt As String
    Private strOutputEncrypt As String
    Private strOutputDecrypt As String
    Private fsInput As System.IO.FileStream
    Private fsOutput As System.IO.FileStream
    Private blnSuccess As Boolean
    Private Enum CryptoAction
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

    Private Function CreateKey(ByVal strPassword As String) As Byte()
        'Convert strPassword to an array and store in chrData.
        Dim chrData As Char() = strPassword.ToCharArray
        'Use intLength to get strPassword size.
        Dim intLength As Integer = chrData.GetUpperBound(0)
        'Declare bytDataToHash and make it the same size as chrData.
        Dim bytDataToHash(intLength) As Byte

        'Use For Next to convert and store chrData into bytDataToHash.
        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        'Declare what hash to use.
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        'Declare bytResult, Hash bytDataToHash and store it in bytResult.
        Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
        'Declare bytKey(31).  It will hold 256 bits.
        Dim bytKey(31) As Byte

        'Store the first 256 bits of bytResult into bytKey.
        For i As Integer = 0 To 31
            bytKey(i) = bytResult(i)
        Next

        Return bytKey 'Return the key.
    End Function

    Private Function CreateIV(ByVal strPassword As String) As Byte()
        'Convert strPassword to an array and store in chrData.
        Dim chrData As Char() = strPassword.ToCharArray
        'Use intLength to get strPassword size.
        Dim intLength As Integer = chrData.GetUpperBound(0)
        'Declare bytDataToHash and make it the same size as chrData.
        Dim bytDataToHash(intLength) As Byte

        'Use For Next to convert and store chrData into bytDataToHash.
        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        'Declare what hash to use.
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        'Declare bytResult, Hash bytDataToHash and store it in bytResult.
        Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
        'Declare bytIV(15).  It will hold 128 bits.
        Dim bytIV(15) As Byte

        'Store bits 256 through 383 into bytIV.
        For i As Integer = 32 To 47
            bytIV(i - 32) = bytResult(i)
        Next

        Return bytIV 'Return the IV.
    End Function

    Private Sub EncryptOrDecryptFile(ByVal strInputFile As String, _
                                        ByVal strOutputFile As String, _
                                        ByVal bytKey As Byte(), _
                                        ByVal bytIV As Byte(), _
                                        ByVal Direction As CryptoAction)

        blnSuccess = False
        Try
            fsInput = New System.IO.FileStream(strInputFile, FileMode.Open, FileAccess.Read)
            fsOutput = New System.IO.FileStream(strOutputFile, FileMode.OpenOrCreate, FileAccess.Write)
            fsOutput.SetLength(0) 'Delete file contents if any exists.

            Dim bytBuffer(4096) As Byte 'Hold a chunk of file to write to disk.
            Dim lngBytesProcessed As Long = 0 'Hold total bytes processed.
            Dim lngFileLength As Long = fsInput.Length 'Hold total input file length.
            Dim intBytesInCurrentBlock As Integer 'How many bytes to write to disk.

            'Declare your CryptoServiceProvider.
            Dim csp As New RijndaelManaged
            'Open a CryptoStream.
            Dim cs As CryptoStream

            Select Case Direction
                Case CryptoAction.ActionEncrypt 'If encrypting.
                    'Create encryptor.
                    cs = New CryptoStream(fsOutput, _
                                            csp.CreateEncryptor(bytKey, bytIV), _
                                            CryptoStreamMode.Write)
                Case CryptoAction.ActionDecrypt 'If decrypting.
                    'Create decryptor.
                    cs = New CryptoStream(fsOutput, _
                                            csp.CreateDecryptor(bytKey, bytIV), _
                                            CryptoStreamMode.Write)
            End Select

            'Convert file chunk by chunk.
            While lngBytesProcessed < lngFileLength
                'Read file and put data in bytBuffer.
                intBytesInCurrentBlock = fsInput.Read(bytBuffer, 0, 4096)
                'Write bytBuffer data to cs CryptoStream.
                cs.Write(bytBuffer, 0, intBytesInCurrentBlock)
                'Add the number of bytes processed in this block and
                'loop to the total number of bytes processed.
                lngBytesProcessed = lngBytesProcessed + _
                                        CLng(intBytesInCurrentBlock)
            End While

            cs.Close() 'Close the CryptoStream.
            fsInput.Close() 'Close the input file stream.
            fsOutput.Close() 'Close the output file stream.
            blnSuccess = True
        Catch fnfEx As Exception When Err.Number = 53
            MsgBox("Please check to make sure the path and filename " & _
                    "are correct and if the file exists.", _
                    MsgBoxStyle.Exclamation, "Invalid Path or Filename")
        Catch ex As Exception
            If fsInput IsNot Nothing Then fsInput.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()

            'If this is true then you are decrypting and probably typed
            'a wrong password.
            If Direction = CryptoAction.ActionDecrypt Then
                MsgBox("Please check to make sure that you entered the correct " & _
                        "password.", _
                        MsgBoxStyle.Exclamation, "Invalid Password")
            Else
                MsgBox("This file cannot be encrypted.", _
                        MsgBoxStyle.Exclamation, "Invalid File")
            End If
        End Try
    End Sub

    Function EncryptFile(ByVal psInputFileName As String, ByVal psOutputFileName As String) As Boolean
        Dim bytKey() As Byte = CreateKey("ENCRYPTION_PASSWORD_PLACEHOLDER")
        Dim bytIV() As Byte = CreateIV("ENCRYPTION_PASSWORD_PLACEHOLDER")
        EncryptOrDecryptFile(psInputFileName, psOutputFileName, _
                bytKey, bytIV, CryptoAction.ActionEncrypt)
        Return blnSuccess
    End Function

    Function DecryptFile(ByVal psInputFileName As String, ByVal psOutputFileName As String) As Boolean
        Dim bytKey() As Byte = CreateKey("ENCRYPTION_PASSWORD_PLACEHOLDER")
        Dim bytIV() As Byte = CreateIV("ENCRYPTION_PASSWORD_PLACEHOLDER")
        EncryptOrDecryptFile(psInputFileName, psOutputFileName, _
                bytKey, bytIV, CryptoAction.ActionDecrypt)
        Return blnSuccess
    End Function
End Class
