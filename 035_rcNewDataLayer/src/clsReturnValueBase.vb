''' <summary>
''' Result of a data-layer call: whether it worked, a message, and a value.
''' </summary>
Public Class clsReturnValueBase
    Public Property ReturnStatus As Boolean = True
    Public Property ReturnStatusMessage As String = ""
    Public Property ReturnValueBoolean As Boolean
    Public Property ReturnValueString As String = ""

    Public Shared Function Failed(ByVal psMessage As String) As clsReturnValueBase
        Return New clsReturnValueBase With {.ReturnStatus = False, .ReturnStatusMessage = psMessage}
    End Function
End Class
