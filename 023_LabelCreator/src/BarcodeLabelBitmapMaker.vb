' Renders a barcode label to an image file using BitmapMaker's inherited setup and output steps,
' while an RCIMBarcodeLabel built from the stored stock size, NC code file and sheets-to-run
' values does the drawing.
Imports System.Drawing.Imaging

Public Class BarcodeLabelBitmapMaker
    Inherits BitmapMaker

    Private stockSize As String
    Private ncCodeFile As String
    Private sheetsToRun As String


    Public Sub New(ByVal stockSize As String, ByVal ncCodeFile As String, ByVal sheetsToRun As String)
        MyBase.New()
        Me.stockSize = stockSize
        Me.ncCodeFile = ncCodeFile
        Me.sheetsToRun = sheetsToRun
    End Sub

    Public Sub CreateBarcodeImage(filename As String, ByVal LabelTemplate As LabelTemplate, ByVal border As Boolean, ByVal fmt As ImageFormat)
        ' Sets up the inherited bitmap from the template size before the label reads the inherited
        ' DPI and graphics object. CInt rounds fractional dimensions to whole numbers.
        SetupBitmapProperties(CInt(LabelTemplate.LabelWidth), CInt(LabelTemplate.LabelHeight))

        Dim brLbl As RCIMBarcodeLabel = New RCIMBarcodeLabel(stockSize, ncCodeFile, sheetsToRun)
        brLbl.SetOutputResolution(outputDPIx, outputDPIy)

        brLbl.GenerateBarcodeImage(labelGraphicsObj, LabelTemplate, border)

        OutputImage(filename, fmt)

    End Sub

End Class
