Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security

Public Class clsEncryption
    'Usage
    '* To encrypt a file:
    '      EncryptFile(FileToEncrypt, EncryptOutput)
    '* To decrypt a file:
    '      DecryptFile(FileToDecrypt, DecryptOutput)
    ' ----- <summary>
    ' Enum for how we will use encryption class
    ' Maybe used for other encryption algorigths
    ' ----- </summary>

    Dim fsInput As System.IO.FileStream
    ''' <summary>
    ''' The streams are held as fields so the Catch in EncryptOrDecryptFile can close them. Between
    ''' calls they keep referring to the last streams opened.
    ''' </summary>
    Dim fsOutput As System.IO.FileStream
    ''' <summary>
    ''' Cleared at the start of each EncryptOrDecryptFile call and set only once every stream has
    ''' closed without error; EncryptFile and DecryptFile return it.
    ''' </summary>
    Private bLastOperationSucceeded As Boolean

    Private Enum CryptoAction
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum
    ' ----- <summary>
    ' Private function that takes in a password
    ' and returns a 256-bit key valued byte array
    ' Note: There is no function to reverse this array
    ' ----- </summary>
    Private Function CreateKey(ByVal strPassword As String) As Byte()
        ' The key is the first 32 bytes (256 bits) of the SHA-512 digest of the password. Each
        ' character becomes one byte through Asc, and CByte throws if a character's code does not
        ' fit in a byte.
        Dim bytKey() As Byte
        Dim bytTemp() As Byte
        Dim bytHash() As Byte
        Dim objSHA512 As SHA512Managed
        Dim chrData() As Char = strPassword.ToCharArray
        Dim i As Integer
        Dim intLength As Integer = chrData.GetUpperBound(0)
        ReDim bytTemp(0 To intLength)

        For i = 0 To chrData.GetUpperBound(0)
            bytTemp(i) = CByte(Asc(chrData(i)))
        Next
        objSHA512 = New SHA512Managed()
        bytHash = objSHA512.ComputeHash(bytTemp)
        ReDim bytKey(0 To 31)

        For i = 0 To 31
            bytKey(i) = bytHash(i)
        Next

        Return bytKey

    End Function
    ' ----- <summary>
    ' Private function that creates the IV 128-bit (16 byte) byte array 
    ' from and password that is passed in. 
    ' Note: There is no function to reverse this array
    ' ----- </summary>

    Private Function CreateIV(ByVal strPassword As String) As Byte()
        ' Hashes the password the same way as CreateKey, but takes bytes 32 to 47 of the 64-byte
        ' digest, so the key and IV from one password come from separate slices of a single hash.
        Dim bytIV() As Byte
        Dim bytTemp() As Byte
        Dim bytHash() As Byte
        Dim objSHA512 As SHA512Managed
        Dim chrData() As Char = strPassword.ToCharArray
        Dim i As Integer
        Dim intLength As Integer = chrData.GetUpperBound(0)
        ReDim bytTemp(0 To intLength)

        For i = 0 To chrData.GetUpperBound(0)
            bytTemp(i) = CByte(Asc(chrData(i)))
        Next
        objSHA512 = New SHA512Managed()
        bytHash = objSHA512.ComputeHash(bytTemp)
        ReDim bytIV(0 To 15)

        For i = 32 To 47
            bytIV(i - 32) = bytHash(i)
        Next

        Return bytIV

    End Function

    ' ----- <summary>
    ' Takes in an input, file, output file, key, IV
    ' and, CryptoAction type and either encrypts or
    ' decrypts a file.
    ' ----- </summary>

    Private Sub EncryptOrDecryptFile(ByVal strInputFile As String, _
    ByVal strOutputFile As String, _
    ByVal bytKey() As Byte, _
    ByVal bytIV() As Byte, _
    ByVal Direction As CryptoAction)

        bLastOperationSucceeded = False
        Try

            fsInput = New System.IO.FileStream(strInputFile, FileMode.Open, FileAccess.Read)
            fsOutput = New System.IO.FileStream(strOutputFile, FileMode.OpenOrCreate, FileAccess.Write)
            ' OpenOrCreate does not truncate, so the length is reset to zero. Otherwise the tail
            ' of an older, longer output file would remain after the new data.
            fsOutput.SetLength(0)

            Dim bytBuffer(0 To 4096) As Byte
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsInput.Length
            Dim intBytesInCurrentBlock As Integer
            Dim csMyCryptoStream As CryptoStream

            ' With default settings, Rijndael uses 128-bit blocks in CBC mode with PKCS7 padding,
            ' which matches the 16-byte IV.
            Dim objRijndael As RijndaelManaged = New RijndaelManaged()

            Select Case Direction
                Case CryptoAction.ActionEncrypt

                    csMyCryptoStream = New CryptoStream(fsOutput, _
                                                        objRijndael.CreateEncryptor(bytKey, bytIV), CryptoStreamMode.Write)
                Case CryptoAction.ActionDecrypt

                    csMyCryptoStream = New CryptoStream(fsOutput, _
                                                        objRijndael.CreateDecryptor(bytKey, bytIV), CryptoStreamMode.Write)
            End Select

            ' The input length is read once before the loop. Each pass reads up to 4096 bytes and
            ' pushes them through the transform into fsOutput; a 10,000-byte file takes passes of
            ' 4096, 4096 and 1808 bytes.
            While lngBytesProcessed < lngFileLength

                intBytesInCurrentBlock = fsInput.Read(bytBuffer, 0, 4096)

                csMyCryptoStream.Write(bytBuffer, 0, intBytesInCurrentBlock)

                lngBytesProcessed = lngBytesProcessed + CLng(intBytesInCurrentBlock)

            End While
            ' Close the file out
            csMyCryptoStream.Close()
            ' Closing the crypto stream just before this line writes the final padded block. When
            ' decrypting with a wrong key, this is typically where a padding error is raised.
            fsInput.Close()
            fsOutput.Close()
            bLastOperationSucceeded = True
            Dim strCrLf As String = ControlChars.CrLf
            If Direction = CryptoAction.ActionEncrypt Then
                MsgBox("Encryption Complete" & strCrLf & strCrLf & _
                       "Total bytes processed = " & lngBytesProcessed.ToString, _
                       MsgBoxStyle.Information, "Done")
            Else
                MsgBox("Decryption Complete" & strCrLf & strCrLf & _
                       "Total bytes processed = " & lngBytesProcessed.ToString, _
                       MsgBoxStyle.Information, "Done")
            End If

        Catch objException As Exception When Err.Number = 53

            ' Reached when Err.Number is 53, the Visual Basic file-not-found code, for example
            ' when the input path does not exist; bLastOperationSucceeded stays False.
            MsgBox( _
                    "Please check to make sure the path and filename " & _
                    "are correct and if the file exists.", _
                    MsgBoxStyle.Exclamation, "Invalid Path or Filename")

        Catch objException As Exception

            ' Any other failure closes whatever streams the fields hold. The message depends only
            ' on the direction, so every decryption failure is reported as a wrong password.
            If fsInput IsNot Nothing Then fsInput.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()
            If Direction = CryptoAction.ActionDecrypt Then
                MsgBox("Please check to make sure that you entered the correct " & _
                    "password.", MsgBoxStyle.Exclamation, "Invalid Password")
            Else
                MsgBox("This file cannot be encrypted.", _
                    MsgBoxStyle.Exclamation, "Invalid File")
            End If

        End Try

    End Sub
    ' ----- <summary>
    ' Function to encrypt files.
    ' ----- </summary>
    Function EncryptFile(ByVal psInputFileName As String, ByVal psOutputFileName As String) As Boolean
        Dim bytIV() As Byte
        Dim bytKey() As Byte
        ' Both directions derive the key and IV from the same fixed password, so output from
        ' EncryptFile decrypts only through DecryptFile's identical derivation.
        bytKey = CreateKey("<ENCRYPTION_PASSWORD>")
        bytIV = CreateIV("<ENCRYPTION_PASSWORD>")

        Me.EncryptOrDecryptFile(psInputFileName, _
              psOutputFileName, _
              bytKey, _
              bytIV, _
              CryptoAction.ActionEncrypt)
        ' True only if the whole file was processed and all streams closed. Failures reach the
        ' user as message boxes and are not thrown.
        Return bLastOperationSucceeded
    End Function
    ' ----- <summary>
    ' Function to decrypt files.
    ' ----- </summary>
    Function DecryptFile(ByVal psInputFileName As String, ByVal psOutputFileName As String) As Boolean
        Dim bytIV() As Byte
        Dim bytKey() As Byte
        bytKey = CreateKey("<ENCRYPTION_PASSWORD>")
        bytIV = CreateIV("<ENCRYPTION_PASSWORD>")

        Me.EncryptOrDecryptFile(psInputFileName, _
              psOutputFileName, _
              bytKey, _
              bytIV, _
              CryptoAction.ActionDecrypt)
        Return bLastOperationSucceeded

    End Function

End Class
