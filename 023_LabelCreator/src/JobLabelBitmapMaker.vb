' Renders a job label as a raster image. It sets up a bitmap from the template's size, draws a
' label built from the job record and both version strings at the maker's resolution, then writes
' it in the requested format.
Imports rcNewDataLayer

Public Class JobLabelBitmapMaker
    Inherits BitmapMaker

    Private jobRecord As JobRecord
    Private version As String
    Private acadversion As String

    ''' <summary>
    ''' ByRef matters only during this call; the field does not stay linked to the caller's
    ''' variable.
    ''' </summary>
    Public Sub New(ByRef jobRec As JobRecord, version As String, acadversion As String)
        jobRecord = jobRec
        Me.version = version
        Me.acadversion = acadversion
    End Sub

    Public Overloads Sub CreateJobImage(filename As String, LabelTemplate As LabelTemplate, border As Boolean, fmt As Imaging.ImageFormat)

        SetupBitmapProperties(CInt(LabelTemplate.LabelWidth), CInt(LabelTemplate.LabelHeight))

        Dim jobLabel = New ZALRELIOJobLabel(jobRecord, version, acadversion)
        jobLabel.SetOutputResolution(outputDPIx, outputDPIy)
        jobLabel.GeneratePartImage(labelGraphicsObj, LabelTemplate, border)
        ' No Try surrounds the drawing, so an exception there skips this write and no file is
        ' produced.
        OutputImage(filename, fmt)

    End Sub

End Class
