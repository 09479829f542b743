' Prints material labels using the inherited PrintMaker machinery. PrintImage passes the inherited
' file name, template and border to the base class. The PrintPage handler draws a label built from
' the stored job record and material string onto each page's Graphics.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Imaging
Imports rcNewDataLayer

Public Class MaterialLabelPrintMaker
    Inherits PrintMaker

    Private jobRecord As JobRecord
    Private materialRecord As String

    Public Sub New(ByRef jobRec As JobRecord, material As String)
        jobRecord = jobRec
        materialRecord = material
    End Sub

    Public Function PrintImage(printer As String)
        MyBase.PrintImage(fileName, printer, template, border)
    End Function

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim materialLabel = New ZALRELIOMaterialLabel(jobRecord, materialRecord)
        ' 100 by 100 matches the default hundredths-of-an-inch units of a print page's Graphics,
        ' not the resolution set on this maker.
        materialLabel.SetOutputResolution(100, 100)
        Dim labelGraphicsObj = e.Graphics
        materialLabel.GeneratePartImage(labelGraphicsObj, template, border)

    End Sub

End Class
