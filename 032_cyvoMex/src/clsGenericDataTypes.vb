' Declares two plain structures: an operation's outcome fields, and a database name paired with
' its connection value.
Option Strict On

Public Class clsGenericDataTypes

    Public Structure DefaultReturnValue
        Dim Success As Boolean
        Dim Message As String
        Dim ErrorCode As Long
        ''' <summary>
        ''' Untyped extra payload; Option Strict requires an explicit cast when reading it.
        ''' </summary>
        Dim objMisc As Object
    End Structure

    Public Structure DatabaseRecord
        Dim DatabaseName As String
        Dim ConnectionString As Object
    End Structure

End Class
