''' <summary>
''' Holds clsSCN records in a Visual Basic Collection, giving keyed or positional access, removal, a
''' count and For Each support. Add builds a record from 32 strings and stores it with or without a
''' key. The other members delegate to the same inner collection, which the constructor creates.
''' </summary>
Friend Class clsSCNs
    Implements System.Collections.IEnumerable

#Region "Class Variables"
    Private mCol As Collection
#End Region

#Region "Public functions"
    ''' <summary>
    ''' The arguments are ByRef but only read, so callers' variables are left unchanged. An empty
    ''' sKey adds by position only, while a key already present makes Collection.Add raise an
    ''' ArgumentException.
    ''' </summary>
    Public Function Add(ByRef Field1 As String, ByRef Field2 As String, ByRef Field3 As String, ByRef Field4 As String, ByRef Field5 As String, ByRef Field6 As String, ByRef Field7 As String, ByRef Field8 As String, ByRef Field9 As String, ByRef Field10 As String, ByRef Field11 As String, ByRef Field12 As String, ByRef Field13 As String, ByRef Field14 As String, ByRef Field15 As String, ByRef Field16 As String, ByRef Field17 As String, ByRef Field18 As String, ByRef Field19 As String, ByRef Field20 As String, ByRef Field21 As String, ByRef Field22 As String, ByRef Field23 As String, ByRef Field24 As String, ByRef Field25 As String, ByRef Field26 As String, ByRef Field27 As String, ByRef Field28 As String, ByRef Field29 As String, ByRef Field30 As String, ByRef Field31 As String, ByRef Field32 As String, Optional ByRef sKey As String = "") As clsSCN
        Dim objNewMember As clsSCN

        objNewMember = New clsSCN
        objNewMember.Field1 = Field1
        objNewMember.Field2 = Field2
        objNewMember.Field3 = Field3
        objNewMember.Field4 = Field4
        objNewMember.Field5 = Field5
        objNewMember.Field6 = Field6
        objNewMember.Field7 = Field7
        objNewMember.Field8 = Field8
        objNewMember.Field9 = Field9
        objNewMember.Field10 = Field10
        objNewMember.Field11 = Field11
        objNewMember.Field12 = Field12
        objNewMember.Field13 = Field13
        objNewMember.Field14 = Field14
        objNewMember.Field15 = Field15
        objNewMember.Field16 = Field16
        objNewMember.Field17 = Field17
        objNewMember.Field18 = Field18
        objNewMember.Field19 = Field19
        objNewMember.Field20 = Field20
        objNewMember.Field21 = Field21
        objNewMember.Field22 = Field22
        objNewMember.Field23 = Field23
        objNewMember.Field24 = Field24
        objNewMember.Field25 = Field25
        objNewMember.Field26 = Field26
        objNewMember.Field27 = Field27
        objNewMember.Field28 = Field28
        objNewMember.Field29 = Field29
        objNewMember.Field30 = Field30
        objNewMember.Field31 = Field31
        objNewMember.Field32 = Field32

        'return the object created
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If
        Add = objNewMember
        ' Clearing the local does not affect the returned record, since Add already holds the
        ' reference.
        objNewMember = Nothing
    End Function

    ''' <summary>
    ''' An integer argument is a 1-based position, so Item(1) is the first record added; a string
    ''' argument is looked up as a key.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsSCN
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Delegating to the inner collection makes For Each yield the clsSCN records in the order they
    ''' were added.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function
    ''' <summary>
    ''' Removing by position shifts every later record down one place, so Count drops by one and
    ''' later positions change.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        Call mCol.Remove(vntIndexKey)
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
#End Region

End Class
