' Keeps clsVariable objects in a Visual Basic Collection, following the same pattern as
' ImportedDataItems. The constructor creates the Collection, and Add builds, appends and returns a
' new object. Item, Count, Remove and enumeration pass straight through, with 1-based indexes and
' case-insensitive keys.
Imports System.Runtime.InteropServices
<ProgId("clsVariables_NET.clsVariables")> Public Class clsVariables
    Implements System.Collections.IEnumerable
    Private mCol As Collection
    ''' <summary>
    ''' An empty or Nothing sKey adds the variable without a key, while a key already in use throws
    ''' ArgumentException. The ByRef arguments are only read.
    ''' </summary>
    Public Function Add(ByRef VarName As String, ByRef VarValue As String, ByRef PartGUID As String, Optional ByRef sKey As String = "") As clsVariable
        'create a new object
        Dim objNewMember As clsVariable
        objNewMember = New clsVariable


        'set the properties passed into the method
        objNewMember.VarName = VarName
        objNewMember.VarValue = VarValue
        objNewMember.PartGUID = PartGUID
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If


        'return the object created
        Add = objNewMember
        objNewMember = Nothing
    End Function
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsVariable
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function
    ''' <summary>
    ''' After a removal, every later item's index shifts down by one.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub
    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub
End Class
