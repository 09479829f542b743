Imports rcGlobalExceptionHandler
Imports System.Security.Cryptography

''' <summary>
''' Produces activation codes. GenerateCypher draws a five-digit random string, and GeneratePermCode
''' and Generate30daycode each turn that string into seven three-character groups joined by dashes.
''' Both generators apply the same six digit formulas in the same order, so for one cypher their
''' first six groups always match. Only the seventh group differs: it is a further formula in the
''' permanent code and the fixed text 999 in the 30-day code. A shared exception handler and a GUID
''' helper are the only other members.
''' </summary>
Module bsGlobal
    ''' <summary>
    ''' Created once when the module is first used and shared by every caller in the assembly.
    ''' </summary>
    Public objExceptHandle As New clsExceptionHandler
    '*******************************************************************
    '*  GeneratePermCode()                                             *
    '*    This function reverse encodes a cypher for validation.       *
    '*  Input: String - five digit cypher                              *
    '*  Output: String - verification code                             *
    '*******************************************************************
    Public Function GeneratePermCode(psCypher As String) As String
        Dim liEncodedNum1 As Integer
        Dim liEncodedNum2 As Integer
        Dim liEncodedNum3 As Integer
        Dim liEncodedNum4 As Integer
        Dim liEncodedNum5 As Integer
        Dim liTempValue As Integer
        Dim lsCodedPart As String
        Dim lsTempValue As String
        Dim lsCodedCypher As String

        lsCodedPart = ""
        lsTempValue = ""
        lsCodedCypher = ""

        ' Each single-character substring is converted to Integer implicitly. A non-digit
        ' character throws a conversion error, and an input shorter than five characters throws on
        ' Substring.
        liEncodedNum1 = psCypher.Substring(0, 1)
        liEncodedNum2 = psCypher.Substring(1, 1)
        liEncodedNum3 = psCypher.Substring(2, 1)
        liEncodedNum4 = psCypher.Substring(3, 1)
        liEncodedNum5 = psCypher.Substring(4, 1)

        ' Worked example for cypher 12345 (digits 1,2,3,4,5): 1*5-2 = 3, which is under 20 and so
        ' is tripled to 9, giving group "009".
        liTempValue = ((liEncodedNum1 * liEncodedNum5) - liEncodedNum2)

        ' Each formula takes the absolute value before the small-value multiplier, so only
        ' magnitudes reach the padded text.
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 3
        End If

        ' The largest magnitude any of these formulas can reach from single digits is 162, so
        ' three characters always hold a group.
        lsCodedPart = liTempValue.ToString().PadLeft(3, "0")

        lsCodedCypher = lsCodedPart + "-"

        ' A sum of digits is never negative, so the sign check that follows never changes it. For
        ' 12345 the sum is 15, which is not under 10, giving "015".
        liTempValue = liEncodedNum2 + liEncodedNum1 + liEncodedNum5 + liEncodedNum3 + liEncodedNum4
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 10) Then
            liTempValue = liTempValue * 2
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")

        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        ' For 12345 this gives 3-5-8 = -10, which becomes 10 and then 30, giving "030".
        liTempValue = liEncodedNum3 - (liEncodedNum5 * liEncodedNum1) - (liEncodedNum2 * liEncodedNum4)
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 3
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        ' For 12345 this gives 8+9-5 = 12, which is doubled to 24, giving "024". The next formula
        ' gives 13, tripled to 39 ("039").
        liTempValue = (liEncodedNum4 * liEncodedNum2) + (liEncodedNum3 * liEncodedNum3) - liEncodedNum5
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 2
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        liTempValue = liEncodedNum5 + liEncodedNum4 - liEncodedNum1 + liEncodedNum3 + liEncodedNum2
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 3
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        ' For 12345 this gives 2-3+1-20 = -20, which becomes 20 and is not multiplied, giving
        ' "020". The value stays in liTempValue and feeds the seventh group.
        liTempValue = liEncodedNum2 - liEncodedNum3 + liEncodedNum1 - (liEncodedNum5 * liEncodedNum4)
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 2
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        ' The / operator divides as Double, and assigning the result to Integer rounds it to the
        ' nearest whole number, with ties going to the even neighbour. For 12345 this gives
        ' (1-2+3-20+20)/6+7 = 7.33, which becomes 7, giving "007".
        liTempValue = (((liEncodedNum1 - liEncodedNum2 + liEncodedNum3 - (liEncodedNum4 * liEncodedNum5) + liTempValue) / 6) + 7)
        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart

        ' For 12345 the full result is 009-015-030-024-039-020-007.
        Return lsCodedCypher
    End Function

    ''' <summary>
    ''' Repeats the first six groups of GeneratePermCode exactly, then appends
    ''' lsModifierForTempToken in place of the seventh formula. For 12345 the result is
    ''' 009-015-030-024-039-020-999.
    ''' </summary>
    Public Function Generate30daycode(psCypher As String) As String
        Dim liEncodedNum1 As Integer
        Dim liEncodedNum2 As Integer
        Dim liEncodedNum3 As Integer
        Dim liEncodedNum4 As Integer
        Dim liEncodedNum5 As Integer
        Dim liTempValue As Integer
        Dim lsCodedPart As String
        Dim lsTempValue As String
        Dim lsCodedCypher As String
        Dim lsModifierForTempToken As String = "999"

        lsCodedPart = ""
        lsTempValue = ""
        lsCodedCypher = ""

        liEncodedNum1 = psCypher.Substring(0, 1)
        liEncodedNum2 = psCypher.Substring(1, 1)
        liEncodedNum3 = psCypher.Substring(2, 1)
        liEncodedNum4 = psCypher.Substring(3, 1)
        liEncodedNum5 = psCypher.Substring(4, 1)

        liTempValue = ((liEncodedNum1 * liEncodedNum5) - liEncodedNum2)

        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 3
        End If

        lsCodedPart = liTempValue.ToString().PadLeft(3, "0")

        lsCodedCypher = lsCodedPart + "-"

        liTempValue = liEncodedNum2 + liEncodedNum1 + liEncodedNum5 + liEncodedNum3 + liEncodedNum4
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 10) Then
            liTempValue = liTempValue * 2
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")

        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        liTempValue = liEncodedNum3 - (liEncodedNum5 * liEncodedNum1) - (liEncodedNum2 * liEncodedNum4)
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 3
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        liTempValue = (liEncodedNum4 * liEncodedNum2) + (liEncodedNum3 * liEncodedNum3) - liEncodedNum5
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 2
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        liTempValue = liEncodedNum5 + liEncodedNum4 - liEncodedNum1 + liEncodedNum3 + liEncodedNum2
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 3
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-"

        liTempValue = liEncodedNum2 - liEncodedNum3 + liEncodedNum1 - (liEncodedNum5 * liEncodedNum4)
        If (liTempValue < 0) Then
            liTempValue = liTempValue * -1
        End If

        If (liTempValue < 20) Then
            liTempValue = liTempValue * 2
        End If

        lsCodedPart = liTempValue.ToString.PadLeft(3, "0")
        ' The fixed last group is the only way to tell this output apart from a permanent code
        ' made from the same cypher.
        lsCodedCypher = lsCodedCypher & lsCodedPart & "-" & lsModifierForTempToken

        Return lsCodedCypher
    End Function

    ''' <summary>
    ''' Creates a cypher
    ''' </summary>
    Public Function GenerateCypher() As String
        ' A cryptographic generator is created for each call and disposed of when the Using block
        ' ends.
        Using loRndOrigin As RandomNumberGenerator = RandomNumberGenerator.Create()
            ' Each call to NextRandomInt with 9 returns a value from 0 through 8, so every
            ' character of the cypher falls in that range.
            Dim liFromValue As Integer = NextRandomInt(loRndOrigin, 9)
            Dim liToValue As Integer = NextRandomInt(loRndOrigin, 9)
            Dim liToValue2 As Integer = NextRandomInt(loRndOrigin, 9)
            Dim liToValue3 As Integer = NextRandomInt(loRndOrigin, 9)

            Dim liToValue4 As Integer = NextRandomInt(loRndOrigin, 9)

            Return CStr(liFromValue) + CStr(liToValue) + CStr(liToValue2) + CStr(liToValue3) + CStr(liToValue4)
        End Using
    End Function

    Private Function NextRandomInt(ByVal poRng As RandomNumberGenerator, ByVal piMaxExclusive As Integer) As Integer
        Dim lbByte(0) As Byte
        ' The limit is the largest multiple of piMaxExclusive that is not above 256. For 9 this is
        ' 252, so the bytes 252 to 255 are rejected and each remainder stays equally likely.
        Dim liLimit As Integer = 256 - (256 Mod piMaxExclusive)
        Do
            ' Redraws until a byte falls below the limit. For small maximums few bytes are
            ' rejected, so the loop usually runs once.
            poRng.GetBytes(lbByte)
        Loop While lbByte(0) >= liLimit
        Return lbByte(0) Mod piMaxExclusive
    End Function

    ''' <summary>
    ''' Creates GUID code for the transaction.
    ''' </summary>
    Public Function GetGUID() As String
        ' Returns a new random GUID in its default hyphenated format.
        Return Guid.NewGuid.ToString()
    End Function

End Module
