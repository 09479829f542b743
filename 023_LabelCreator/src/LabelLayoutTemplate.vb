''' <summary>
''' Holds the settings that describe a label sheet layout as plain auto-implemented properties with
''' no validation or behaviour: a name, orientation, panel shape and rounding, the number of panels
''' across and down, and the sizes and margins of both the page and each panel.
''' </summary>
Public Class LabelLayoutTemplate

#Region "Properties"
    Public Enum PanelShapeEnum
        Rounded
        Rectangle
        Oval
    End Enum

    Public Enum OrientationEnum
        Portrait
        Landscape
    End Enum

    Property PanelShape As PanelShapeEnum
    Property Orientation As OrientationEnum
    Property Name As String
    Public Property PanelShapeRounding As Single
    Public Property NumPanelsVertical As Single
    Public Property NumPanelsHorizontal As Single
    Public Property PageSizeHorizontal As Single
    Public Property PageSizeVertical As Single
    Public Property PageMarginVertical As Single
    Public Property PageMarginHorizontal As Single
    Public Property PanelSizeVertical As Single
    Public Property PanelSizeHorizontal As Single
    Public Property PanelMarginVertical As Single
    Public Property PanelMarginHorizontal As Single

#End Region

End Class
