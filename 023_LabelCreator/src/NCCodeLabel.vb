''' <summary>
''' Supplies the text for label controls, built from the stock size, NC code file and sheets-to-run
''' values given at construction; the label asks GetMappedValue once per control name.
''' </summary>
Public Class NCCodeLabel
    Implements IRCIMLabel

    Private stockSize As String
    Private ncCodeFile As String
    Private sheetsToRun As String
    Public Property filename As String Implements IRCIMLabel.filename

    Public Sub New(stockSize As String, ncCodeFile As String, sheetsToRun As String)
        Me.stockSize = stockSize
        Me.ncCodeFile = ncCodeFile
        Me.sheetsToRun = sheetsToRun
    End Sub

    Public Function GetMappedValue(ByVal controlName As String) As String Implements IRCIMLabel.GetMappedValue
        Dim val As String = ""

        ' Uppercasing makes the match case-insensitive, so "StockSize" and "stocksize" both return
        ' stockSize.
        Select Case controlName.ToUpper
            Case "STOCKSIZE"
                val = stockSize
            Case "NCCODEFILE"
                val = ncCodeFile
            Case "SHEETSTORUN"
                val = sheetsToRun
            Case "DATE"
                ' Today's date in the current culture's short format.
                val = DateTime.Today.ToShortDateString
            Case Else
                ' Unknown names come back unchanged, so a control named "Title" shows "Title".
                val = controlName
        End Select

        Return val
    End Function
End Class
