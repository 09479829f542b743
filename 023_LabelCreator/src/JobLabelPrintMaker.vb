' Prints job labels through the inherited PrintMaker machinery. PrintImage forwards the inherited
' file name, template and border to the base class. The PrintPage handler builds a job label from
' the stored record and version strings and draws it onto each printed page.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Imaging
Imports rcNewDataLayer

Public Class JobLabelPrintMaker
    Inherits PrintMaker

    Private jobRecord As JobRecord
    Private version As String
    Private acadversion As String

    Public Sub New(ByRef jobRec As JobRecord, version As String, acadversion As String)
        jobRecord = jobRec
        Me.version = version
        Me.acadversion = acadversion
    End Sub

    Public Function PrintImage(printer As String)
        MyBase.PrintImage(fileName, printer, template, border)
    End Function

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim jobLabel = New ZALRELIOJobLabel(jobRecord, version, acadversion)
        ' Fixed at 100 by 100, the hundredths-of-an-inch unit of a print page's Graphics by
        ' default, in place of any resolution set on this maker.
        jobLabel.SetOutputResolution(100, 100)
        Dim labelGraphicsObj = e.Graphics
        jobLabel.GeneratePartImage(labelGraphicsObj, template, border)

    End Sub

End Class
