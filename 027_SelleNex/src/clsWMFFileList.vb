' Holds three name values for one entry: an original name, a nest name and a folder name, each
' kept in its own field behind a read/write property.
Option Strict Off
Option Explicit On

Public Class clsWMFFileList
    Dim mvarOriginalName As String
    Dim mvarNestName As String
    Dim mvarWMFFolderName As String

#Region "Methods"

    Public Property WMFFolderName() As String
        Get
            WMFFolderName = mvarWMFFolderName
        End Get
        Set(ByVal value As String)
            mvarWMFFolderName = value
        End Set
    End Property

    Public Property NestName() As String
        Get
            NestName = mvarNestName
        End Get
        Set(ByVal value As String)
            mvarNestName = value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object but stored in a String field, so with Option Strict Off any assigned value is
    ''' converted to text.
    ''' </summary>
    Public Property OriginalName() As Object
        Get

            OriginalName = mvarOriginalName
        End Get
        Set(ByVal value As Object)

            mvarOriginalName = value
        End Set
    End Property

#End Region



End Class
