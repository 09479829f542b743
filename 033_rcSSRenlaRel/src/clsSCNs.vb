' Keeps clsSCN records in a VB Collection. Positions in it start at 1, and each item may have an
' optional string key. Add builds a clsSCN from 32 strings, copies each into the matching Field,
' stores it with or without a key and returns it. Item and Count read through to the collection,
' and their setters do nothing. Errors in Add and Remove are shown in a message box and not
' rethrown, so callers must check results themselves.
Option Strict Off
Option Explicit On
Public Class clsSCNs
    Private Const MODULE_NAME As String = "clsSCNs"
    Private mCol As Collection

    Public Function Add(ByVal Field1 As String, ByVal Field2 As String, ByVal Field3 As String, ByVal Field4 As String, ByVal Field5 As String, ByVal Field6 As String,
       ByVal Field7 As String, ByVal Field8 As String, ByVal Field9 As String, ByVal Field10 As String, ByVal Field11 As String, ByVal Field12 As String,
       ByVal Field13 As String, ByVal Field14 As String, ByVal Field15 As String, ByVal Field16 As String, ByVal Field17 As String,
        ByVal Field18 As String, ByVal Field19 As String, ByVal Field20 As String, ByVal Field21 As String, ByVal Field22 As String, ByVal Field23 As String,
       ByVal Field24 As String, ByVal Field25 As String, ByVal Field26 As String, ByVal Field27 As String, ByVal Field28 As String, ByVal Field29 As String,
       ByVal Field30 As String, ByVal Field31 As String, ByVal Field32 As String, Optional ByVal sKey As String = "") As clsSCN
        ' create a new object

        Dim objNewMember As clsSCN

        ' If anything in the block fails, the Catch shows the message and Add returns Nothing
        ' instead of a record, so callers that use the return value should test it.
        Try


            objNewMember = New clsSCN

            ' set the properties passed into the method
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


            ' With no key, records are added with no duplicate check, so the same line read twice
            ' is stored twice. A key already in the Collection raises an error, which the Catch
            ' below handles, and the new record is not stored. Collection keys ignore case, so
            ' "ab" and "AB" clash.
            If Len(sKey) = 0 Then
                mCol.Add(objNewMember)
            Else
                mCol.Add(objNewMember, sKey)
            End If


            'return the object created
            Add = objNewMember
            objNewMember = Nothing

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' vntIndexKey is either a 1-based position, where 1 is the earliest record still held, or a
    ''' key string. A position out of range or an unknown key raises the Collection's error, which
    ''' is not caught here. Assigning to Item has no effect.
    ''' </summary>
    Default Public Property Item(ByVal vntIndexKey As Object) As clsSCN
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = mCol.Item(vntIndexKey)
        End Get
        Set(value As clsSCN)

        End Set
    End Property

    ''' <summary>
    ''' Read straight from the Collection. After three calls to Add and one Remove it returns 2.
    ''' Assigning to Count changes nothing.
    ''' </summary>
    Public Property Count() As Long
        Get
            '% Count  Used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get
        Set(value As Long)

        End Set
    End Property

    ''' <summary>
    ''' Removing by position shifts every later record down by one. An index saved before the call
    ''' then points at the next record.
    ''' </summary>
    Public Sub Remove(ByVal vntIndexKey As Object)
        Try
            mCol.Remove(vntIndexKey)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub New()
        Try
            ' mCol must exist before Add, Item, Count or Remove are used, because none of them
            ' create it.
            mCol = New Collection
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Only drops the reference to the Collection. The records themselves are left to the garbage
    ''' collector.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Try
            mCol = Nothing
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
