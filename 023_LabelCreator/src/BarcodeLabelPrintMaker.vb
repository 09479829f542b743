' Prints barcode labels through the inherited PrintMaker machinery. PrintImage forwards the
' inherited file name, template and border to the base implementation. The PrintPage handler on
' the inherited PrintDocument1 draws a fresh label onto the page's Graphics each time a page is
' printed.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Imaging
Imports rcNewDataLayer

Public Class BarcodeLabelPrintMaker
    Inherits PrintMaker

    Private stockSize As String
    Private ncCodeFile As String
    Private sheetsToRun As String

    Public Sub New(stockSize As String, ncCodeFile As String, sheetsToRun As String)
        Me.stockSize = stockSize
        Me.ncCodeFile = ncCodeFile
        Me.sheetsToRun = sheetsToRun
    End Sub

    Public Function PrintImage(printer As String)
        MyBase.PrintImage(fileName, printer, template, border)
    End Function

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim barcodeLabel = New ZALRELIOBarcodeLabel(stockSize, ncCodeFile, sheetsToRun)
        ' 100 by 100 matches the hundredths of an inch a print page's Graphics uses by default. It
        ' is used here instead of any resolution set on this maker.
        barcodeLabel.SetOutputResolution(100, 100)
        Dim labelGraphicsObj = e.Graphics
        barcodeLabel.GenerateBarcodeImage(labelGraphicsObj, template, border)

    End Sub

End Class
