' Builds material labels for a job record and a material string. The label template is loaded from
' XML once, in the constructor. That template, the border flag and a stored filename go to a print
' maker, a metafile maker and a bitmap maker. Set the filename with SetLabelFilename before
' creating images or a preview, because it starts as Nothing. Resolution is pushed into a maker
' right before it draws: printers through SetPrinterResolution or PartPrintPreview, and images
' through CreateLabelImage.
Imports System.Drawing.Printing
Imports rcGlobalExceptionHandler
Imports rcNewDataLayer

Public Class MaterialLabelCreator

    Private filename As String
    Private labelTemplate As LabelTemplate
    Private templateLoaded As Boolean = False
    Private border As Boolean = False
    Private printerDPIx As Integer = 96
    Private printerDPIy As Integer = 96
    Private imageDPIx As Integer = 96
    Private imageDPIy As Integer = 96
    Public objErrorHandler As clsExceptionHandler
    Private printImageMaker As MaterialLabelPrintMaker
    Private bitmapMaker As MaterialLabelBitmapMaker
    Private wmfMaker As MaterialLabelWMFMaker
    Private jobRecord As JobRecord
    Private materialRecord As String

    Public Sub New(ByRef jobRec As JobRecord, material As String, labelTemplateFilename As String, border As Boolean)
        ' Both fields are assigned before the makers are constructed below, because the makers
        ' copy them at construction.
        jobRecord = jobRec
        materialRecord = material
        LoadLabelTemplate(labelTemplateFilename)
        Me.border = border
        printImageMaker = New MaterialLabelPrintMaker(jobRecord, materialRecord)
        wmfMaker = New MaterialLabelWMFMaker(jobRecord, materialRecord)
        bitmapMaker = New MaterialLabelBitmapMaker(jobRecord, materialRecord)
    End Sub

    Public Sub SetLabelFilename(name As String)
        filename = name
    End Sub

    Public Sub SetPrinterResolution(dpix As Integer, dpiy As Integer)
        printerDPIx = dpix
        printerDPIy = dpiy
        ' Only the print maker takes this resolution; the two image makers keep their own, set in
        ' CreateLabelImage.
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
            ' Wmf or Emf goes to the metafile maker and every other format to the bitmap maker.
            ' Each pass reuses the same filename.
            If fmt.Equals(System.Drawing.Imaging.ImageFormat.Wmf) Or fmt.Equals(System.Drawing.Imaging.ImageFormat.Emf) Then
                wmfMaker.CreateMaterialImage(filename, labelTemplate, border, fmt)
            Else
                bitmapMaker.CreateMaterialImage(filename, labelTemplate, border, fmt)
            End If
        Next
    End Sub

    Public Sub PrintLabelImage(printer As String, kind As PrinterResolutionKind)
        ' The resolution kind must be applied before PrintImage, which prints with the maker's
        ' current settings.
        printImageMaker.SetPrinterResolution(kind)
        printImageMaker.PrintImage(printer)
    End Sub

    Public Function PartPrintPreview(xDPI As Object, yDPI As Object) As PrintDocument
        ' Overrides any resolution set by SetPrinterResolution, because both calls set the same
        ' maker's value.
        printImageMaker.SetOutputResolution(xDPI, yDPI)
        Return printImageMaker.PrintPreview(filename, labelTemplate, border)
    End Function

End Class
