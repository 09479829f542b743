Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class clsMatReportLineItems

    Private mCol As Collection

    ''' <summary>
    ''' An empty sKey adds the item without a key. A key that is already in use makes Collection.Add
    ''' throw.
    ''' </summary>
    Public Function Add(ByVal MaterialCode As String, ByVal Dimension As String, ByVal Qty As String, ByVal Priority As String, ByVal EnclosedRect As String, Optional ByVal sKey As String = "") As clsMatReportLineItem

        Dim objNewMember As clsMatReportLineItem

        objNewMember = New clsMatReportLineItem

        objNewMember.MaterialCode = MaterialCode
        objNewMember.Dimension = Dimension
        objNewMember.Qty = Qty
        objNewMember.Priority = Priority
        objNewMember.EnclosedRect = EnclosedRect

        If Len(sKey) = 0 Then

            mCol.Add(objNewMember)

        Else

            mCol.Add(objNewMember, sKey)

        End If

        Add = objNewMember
        objNewMember = Nothing
    End Function

    ''' <summary>
    ''' Takes a 1-based position or a string key. An assignment through this setter is silently
    ''' ignored.
    ''' </summary>
    Default Public Overloads Property Item(ByVal vntIndexKey As Object) As clsMatReportLineItem
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
        Set(ByVal Value As clsMatReportLineItem)

        End Set
    End Property

    ''' <summary>
    ''' Assigning Count has no effect.
    ''' </summary>
    Public Overloads Property Count() As Long
        Get
            Count = mCol.Count()
        End Get
        Set(ByVal Value As Long)

        End Set
    End Property

    ''' <summary>
    ''' An index or key that is not present makes this throw.
    ''' </summary>
    Public Sub Remove(ByVal vntIndexKey As Object)

        mCol.Remove(vntIndexKey)

    End Sub

    Public Sub New()
        MyBase.New()
        mCol = New Collection
    End Sub
End Class
