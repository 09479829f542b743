Option Strict Off
Option Explicit On
''' <summary>
''' Ordered collection of clsSCN records held in a Microsoft.VisualBasic.Collection, so positions
''' start at 1.
''' </summary>
Public Class clsSCNs
    Implements System.Collections.IEnumerable
	Private mCol As Collection

	''' <summary>
	''' Copies the 32 strings onto a new clsSCN and stores it. An empty sKey adds it without a key.
	''' A non-empty key already in use makes Collection.Add throw, and nothing is added.
	''' </summary>
	Public Function Add(ByRef Field1 As String,ByRef Field2 As String,ByRef Field3 As String,ByRef Field4 As String,ByRef Field5 As String,ByRef Field6 As String,ByRef Field7 As String,ByRef Field8 As String,ByRef Field9 As String,ByRef Field10 As String,ByRef Field11 As String,ByRef Field12 As String,ByRef Field13 As String,ByRef Field14 As String,ByRef Field15 As String,ByRef Field16 As String,ByRef Field17 As String,ByRef Field18 As String,ByRef Field19 As String,ByRef Field20 As String,ByRef Field21 As String,ByRef Field22 As String,ByRef Field23 As String,ByRef Field24 As String,ByRef Field25 As String,ByRef Field26 As String,ByRef Field27 As String,ByRef Field28 As String,ByRef Field29 As String,ByRef Field30 As String,ByRef Field31 As String,ByRef Field32 As String, Optional ByRef sKey As String = "") As clsSCN
        'create a new object
        Dim objNewMember As clsSCN
        objNewMember = New clsSCN

        'set the properties passed into the method
        objNewMember.Field1 = Field1
        objNewMember.Field2 = Field2
        objNewMember.Field3 = Field3
        objNewMember.Field4 = Field4
        objNewMember.Field5 = Field5
        objNewMember.Field6 = Field6
        objNewMember.Field7 = Field7
        objNewMember.Field8 = Field8
        ' VB names are case-insensitive, so field9, field19 and field29 set the properties Field9,
        ' Field19 and Field29.
        objNewMember.field9 = Field9
        objNewMember.Field10 = Field10
        objNewMember.Field11 = Field11
        objNewMember.Field12 = Field12
        objNewMember.Field13 = Field13
        objNewMember.Field14 = Field14
        objNewMember.Field15 = Field15
        objNewMember.Field16 = Field16
        objNewMember.Field17 = Field17
        objNewMember.Field18 = Field18
        objNewMember.field19 = Field19
        objNewMember.Field20 = Field20
        objNewMember.Field21 = Field21
        objNewMember.Field22 = Field22
        objNewMember.Field23 = Field23
        objNewMember.Field24 = Field24
        objNewMember.Field25 = Field25
        objNewMember.Field26 = Field26
        objNewMember.Field27 = Field27
        objNewMember.Field28 = Field28
        objNewMember.field29 = Field29
        objNewMember.Field30 = Field30
        objNewMember.Field31 = Field31
        objNewMember.Field32 = Field32

        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function
    ''' <summary>
    ''' A numeric index starts at 1. A missing key or an out-of-range index raises an error rather
    ''' than returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsSCN
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)

            Item = mCol.Item(vntIndexKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count

            Count = mCol.Count()
        End Get
    End Property
    ''' <summary>
    ''' Yields the records in the order they were added.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        GetEnumerator = mCol.GetEnumerator

    End Function
    ''' <summary>
    ''' Removing by position shifts every later record down by one.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)

        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)

        mCol.Remove(vntIndexKey)

    End Sub

    Private Sub Class_Initialize_Renamed()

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
