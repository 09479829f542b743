' Holds one variable's name, value and PartGUID as plain strings; each property stores and returns
' its text unchanged, and an unset one reads as Nothing.
Imports System.Runtime.InteropServices
<ProgId("clsVariable_NET.clsVariable")> Public Class clsVariable
    Dim mvarVarName As String
    Dim mvarVarValue As String
    Dim mvarPartGUID As String
    ''' <summary>
    ''' No link to any part is enforced here; PartGUID is just stored text.
    ''' </summary>
    Public Property PartGUID() As String
        Get
            PartGUID = mvarPartGUID
        End Get
        Set(ByVal Value As String)
            mvarPartGUID = Value
        End Set
    End Property
    Public Property VarValue() As String
        Get
            VarValue = mvarVarValue
        End Get
        Set(ByVal Value As String)
            mvarVarValue = Value
        End Set
    End Property
    Public Property VarName() As String
        Get
            VarName = mvarVarName
        End Get
        Set(ByVal Value As String)
            mvarVarName = Value
        End Set
    End Property
End Class
