' Builds barcode labels from a stock size, an NC code file and a sheets-to-run string. The label
' template is read from XML once, in the constructor. That template, the border flag and a stored
' output filename go to three makers: one prints, one writes Wmf and Emf files, and one writes the
' other image formats. Call SetLabelFilename before creating images or previews, because the
' filename starts as Nothing and is passed on unchanged. Each maker gets its resolution just
' before it draws.
Imports System.Drawing.Printing
Imports rcGlobalExceptionHandler
Imports rcNewDataLayer

Public Class BarcodeLabelCreator

    Private filename As String
    Private stockSize As String
    Private ncCodeFile As String
    Private sheetsToRun As String
    Private labelTemplate As LabelTemplate
    Private templateLoaded As Boolean = False
    Private border As Boolean = False
    ''' <summary>
    ''' These 96 defaults reach the print maker only through SetPrinterResolution, and the image
    ''' makers only through CreateLabelImage.
    ''' </summary>
    Private printerDPIx As Integer = 96
    Private printerDPIy As Integer = 96
    Private imageDPIx As Integer = 96
    Private imageDPIy As Integer = 96
    Public objErrorHandler As clsExceptionHandler
    Private printImageMaker As BarcodeLabelPrintMaker
    Private bitmapMaker As BarcodeLabelBitmapMaker
    Private wmfMaker As BarcodeLabelWMFMaker

    Public Sub New(stockSize As String, ncCodeFile As String, sheetsToRun As String, labelTemplateFilename As String, border As Boolean)
        Me.stockSize = stockSize
        Me.ncCodeFile = ncCodeFile
        Me.sheetsToRun = sheetsToRun
        LoadLabelTemplate(labelTemplateFilename)
        Me.border = border
        ' All three makers get the same three strings, so printed, metafile and bitmap output show
        ' the same label content.
        printImageMaker = New BarcodeLabelPrintMaker(stockSize, ncCodeFile, sheetsToRun)
        wmfMaker = New BarcodeLabelWMFMaker(stockSize, ncCodeFile, sheetsToRun)
        bitmapMaker = New BarcodeLabelBitmapMaker(stockSize, ncCodeFile, sheetsToRun)
    End Sub

    Public Sub SetLabelFilename(name As String)
        filename = name
    End Sub

    Public Sub SetPrinterResolution(dpix As Integer, dpiy As Integer)
        printerDPIx = dpix
        printerDPIy = dpiy
        printImageMaker.SetOutputResolution(printerDPIx, printerDPIy)
    End Sub

    Private Sub LoadLabelTemplate(ByVal labelTemplateFilename As String)
        Dim labelSerializer As New LabelTemplateXMLSerializer
        labelTemplate = labelSerializer.DeserializeLabelTemplate(labelTemplateFilename)
        templateLoaded = True
    End Sub

    Public Sub CreateLabelImage(list As List(Of System.Drawing.Imaging.ImageFormat), imgDPIx As Integer, imgDPIy As Integer)
        imageDPIx = imgDPIx
        imageDPIy = imgDPIy
        wmfMaker.SetOutputResolution(imageDPIx, imageDPIy)
        bitmapMaker.SetOutputResolution(imageDPIx, imageDPIy)

        For Each fmt In list
            ' Wmf and Emf both go to the metafile maker; any other format, such as Png, goes to
            ' the bitmap maker. An empty list writes no file but still updates both makers'
            ' resolution.
            If fmt.Equals(System.Drawing.Imaging.ImageFormat.Wmf) Or fmt.Equals(System.Drawing.Imaging.ImageFormat.Emf) Then
                wmfMaker.CreateBarcodeImage(filename, labelTemplate, border, fmt)
            Else
                bitmapMaker.CreateBarcodeImage(filename, labelTemplate, border, fmt)
            End If
        Next
    End Sub

    Public Sub PrintLabelImage(printer As String, kind As PrinterResolutionKind)
        printImageMaker.SetPrinterResolution(kind)
        printImageMaker.PrintImage(printer)
    End Sub

    Public Function PartPrintPreview(xDPI As Object, yDPI As Object) As PrintDocument
        ' This resolution replaces any value SetPrinterResolution gave the print maker, because
        ' both set the same maker's resolution and the later call wins.
        printImageMaker.SetOutputResolution(xDPI, yDPI)
        Return printImageMaker.PrintPreview(filename, labelTemplate, border)
    End Function

End Class
