' Collection of clsWMFFileList entries, each built by Add from three names and stored with an
' optional key. No method here catches exceptions, so a duplicate key, bad index or missing key
' throws to the caller.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic

Public Class clsWMFFileLists
    ''' <summary>
    ''' Public, so callers can add or remove entries directly without going through Add.
    ''' </summary>
    Public mCol As Collection

#Region "Methods"


    Public Function Add(ByVal OriginalName As String, ByVal NestName As String, ByVal WMFFolderName As String, Optional ByVal sKey As String = "") As clsWMFFileList
        'create a new object
        Dim objNewMember As clsWMFFileList
        objNewMember = New clsWMFFileList


        'set the properties passed into the method
        objNewMember.OriginalName = OriginalName
        objNewMember.NestName = NestName
        objNewMember.WMFFolderName = WMFFolderName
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
    ''' The setter discards the value; entries change only through Add, Remove or mCol.
    ''' </summary>
    Public Property Item(ByVal vntIndexKey As Object) As clsWMFFileList
        Get
            Item = mCol(vntIndexKey)
        End Get
        Set(ByVal value As clsWMFFileList)
        End Set
    End Property

    Public Property Count() As Long
        Get
            Count = mCol.Count()
        End Get
        Set(ByVal value As Long)
        End Set
    End Property
    Public Sub Remove(ByVal vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Public Sub New()
        mCol = New Collection
    End Sub

#End Region



End Class
