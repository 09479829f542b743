' Writes a barcode label into a metafile sized from the template's label width and height. It
' draws through the graphics object the WMFMaker base provides, at the maker's output resolution,
' then releases the metafile.
Imports rcNewDataLayer

Public Class BarcodeLabelWMFMaker
    Inherits WMFMaker

    Private stockSize As String
    Private ncCodeFile As String
    Private sheetsToRun As String

    Public Sub New(stockSize As String, ncCodeFile As String, sheetsToRun As String)
        Me.stockSize = stockSize
        Me.ncCodeFile = ncCodeFile
        Me.sheetsToRun = sheetsToRun
    End Sub

    Public Overloads Sub CreateBarcodeImage(filename As String, LabelTemplate As LabelTemplate, border As Boolean, fmt As Imaging.ImageFormat)

        ' CInt rounds a fractional size to the nearest integer with ties to even, so 2.5 becomes
        ' 2. The Finally releases the metafile even if drawing throws.
        InitializeMetafile(filename, CInt(LabelTemplate.LabelWidth), CInt(LabelTemplate.LabelHeight))

        Try
            Dim barcodeLabel = New ZALRELIOBarcodeLabel(stockSize, ncCodeFile, sheetsToRun)
            barcodeLabel.SetOutputResolution(outputDPIx, outputDPIy)
            barcodeLabel.GenerateBarcodeImage(labelGraphicsObj, LabelTemplate, border)
        Finally
            DisposeMetaFile()
        End Try

    End Sub


End Class
