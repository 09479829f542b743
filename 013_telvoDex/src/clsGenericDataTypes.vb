''' <summary>
''' Holds two value structures: a database name with its connection value, and a success flag with
''' message, error code and extra object.
''' </summary>
Public Class clsGenericDataTypes

    Public Structure DatabaseRecord
        ''' <summary>
        ''' In a Structure, Dim declares Public fields, so these are as accessible as the fields
        ''' below.
        ''' </summary>
        Dim DatabaseName As String
        Dim ConnectionString As Object
    End Structure

    Public Structure DefaultReturnValue
        Public Success As Boolean
        Public Message As String
        Public ErrorCode As Long
        Public objMisc As Object
    End Structure

End Class
