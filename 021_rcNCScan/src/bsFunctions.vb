''' <summary>
''' Pulls the number that follows a delimiter out of a text line, returning -999999 when the
''' delimiter is missing, no number follows it, or the text cannot be converted.
''' </summary>
Module bsFunctions

    Public Function FindValueFromInString(ByRef sInstring As String, ByRef sDelimiter As String) As Double

        On Error GoTo ErrProc

        Dim ichar As Short
        Dim sCharacter As String
        Dim iEndpos As Short
        Dim sWorkString As String


        If InStr(sInstring, sDelimiter) Then
            sWorkString = Mid(sInstring, InStr(sInstring, sDelimiter) + Len(sDelimiter))
            For ichar = 1 To Len(sWorkString)
                sCharacter = Mid(sWorkString, ichar, 1)
                Select Case Asc(sCharacter)
                    ' ASCII 45 to 57 covers minus, period, slash and the digits, and the run ends
                    ' at the first other character; for example "G1 X-12.5 Y3" with "X" keeps
                    ' "-12.5" and yields -12.5.
                    Case 45 To 57
                        iEndpos = ichar
                    Case Else
                        iEndpos = ichar - 1
                        Exit For
                End Select
            Next
            If iEndpos = 0 Then
                FindValueFromInString = -999999.0#
                Exit Function
            End If
            FindValueFromInString = CDbl(Mid(sWorkString, 1, iEndpos))
        Else
            FindValueFromInString = -999999.0#
            Exit Function
        End If
        Exit Function

ErrProc:
        If Err.Number = 13 Then
            FindValueFromInString = -999999.0#
        End If

    End Function

End Module
