''' <summary>
''' Positional column counter for reading a row column by column. ColumnCounter(True, n) starts
''' at n and returns it; ColumnCounter(False, , True) returns the current column; ColumnCounter(False)
''' moves to the next column and returns it.
''' </summary>
Public Class clsColumnCounter

    Private nColumn As Integer

    Public Function ColumnCounter(ByVal bReset As Boolean, Optional ByVal nStart As Integer = 0, Optional ByVal bPeek As Boolean = False) As Integer
        If bReset Then
            nColumn = nStart
        ElseIf Not bPeek Then
            nColumn += 1
        End If
        Return nColumn
    End Function

End Class
