' Supplies the text for each named control on a scrap inventory label by mapping control names to
' fields of the scrap record given to the constructor. It also provides a fixed title and today's
' date. The mapping follows the same pattern as the part label, but with far fewer names.
Imports rcNewDataLayer.Scrap


Public Class ScrapLabel
    Implements IRCIMLabel

    Private scrap As rcNewDataLayer.Scrap

    Sub New(ByRef scrapRec As rcNewDataLayer.Scrap)
        scrap = scrapRec
    End Sub


    Property filename As String Implements IRCIMLabel.filename

    ''' <summary>
    ''' Matching ignores case, and a Nothing controlName throws at ToUpper.
    ''' </summary>
    Public Function GetMappedValue(controlName As String) As String Implements IRCIMLabel.GetMappedValue

        Dim rValue As String = ""
        Dim cn As String = controlName.ToUpper

        Select Case cn
            Case "TITLE"
                ' A constant banner, independent of the scrap record.
                rValue = "**** SCRAP INVENTORY ****"
            Case "XDIM"
                rValue = scrap.XDim
            Case "YDIM"
                rValue = scrap.YDim
            Case "QTY"
                rValue = scrap.Qty
            Case "MATERIALCODE"
                rValue = scrap.MaterialCode
            Case "DATE"
                rValue = DateTime.Today.ToShortDateString
            Case Else
                ' Unmapped names come back unchanged, in their original casing.
                rValue = controlName
        End Select

        Return rValue

    End Function

End Class
