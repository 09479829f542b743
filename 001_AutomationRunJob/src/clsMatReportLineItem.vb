' Holds one material report line: material code, dimension, quantity, priority and enclosed
' rectangle, each kept as a string.
Option Strict Off
Option Explicit On
Public Class clsMatReportLineItem

    Private mvarMaterialCode As String '/* local copy */
    Private mvarDimension As String '/* local copy */
    Private mvarQty As String '/* local copy */
    Private mvarPriority As String '/* local copy */
    Private mvarEnclosedRect As String

    ''' <summary>
    ''' These properties are typed Object but stored in String fields. With Option Strict Off, a set
    ''' value is converted to a string, so a non-string value comes back as its text form, e.g.
    ''' setting Qty to 5 returns "5".
    ''' </summary>
    Public Property Qty() As Object
        Get
            Qty = mvarQty
        End Get
        Set(ByVal Value As Object)
            mvarQty = Value
        End Set
    End Property

    Public Property Dimension() As Object
        Get
            Dimension = mvarDimension
        End Get
        Set(ByVal Value As Object)
            mvarDimension = Value
        End Set
    End Property

    Public Property MaterialCode() As Object
        Get
            MaterialCode = mvarMaterialCode
        End Get
        Set(ByVal Value As Object)
            mvarMaterialCode = Value
        End Set
    End Property

    Public Property EnclosedRect() As Object
        Get
            EnclosedRect = mvarEnclosedRect
        End Get
        Set(ByVal Value As Object)
            mvarEnclosedRect = Value
        End Set
    End Property

    Public Property Priority() As Object
        Get
            Priority = mvarPriority
        End Get
        Set(ByVal Value As Object)
            mvarPriority = Value
        End Set
    End Property
End Class
