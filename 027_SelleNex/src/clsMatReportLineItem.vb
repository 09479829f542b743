''' <summary>
''' Holds the values of one material report line. Each property is typed Object but stored in a
''' String field, so a value that is set is converted to its string form (a Qty of 5 reads back as
''' "5") and getting it returns that string boxed as Object.
''' </summary>
Public Class clsMatReportLineItem

    ''' <summary>
    ''' Nothing assigned through a property stays Nothing rather than becoming an empty string.
    ''' </summary>
    Private mvarMaterialCode As String
    Private mvarDimension As String
    Private mvarQty As String
    Private mvarPriority As String
    Private mvarEnclosedRect As String

    Public Property Qty() As Object
        Get
            Qty = mvarQty
        End Get
        Set(ByVal value As Object)
            mvarQty = value
        End Set
    End Property

    Public Property Dimension() As Object
        Get
            Dimension = mvarDimension
        End Get
        Set(ByVal value As Object)
            mvarDimension = value
        End Set
    End Property

    Public Property MaterialCode() As Object
        Get
            MaterialCode = mvarMaterialCode
        End Get
        Set(ByVal value As Object)
            mvarMaterialCode = value
        End Set
    End Property

    Public Property EnclosedRect() As Object
        Get
            EnclosedRect = mvarEnclosedRect
        End Get
        Set(ByVal value As Object)
            mvarEnclosedRect = value
        End Set
    End Property

    Public Property Priority() As Object
        Get
            Priority = mvarPriority
        End Get
        Set(ByVal value As Object)
            mvarPriority = value
        End Set
    End Property
End Class
