' Renders a material label as a raster image. It sizes a bitmap from the template, draws a label
' built from the job record and material string at the maker's resolution, then writes the file in
' the requested format.
Imports rcNewDataLayer

Public Class MaterialLabelBitmapMaker
    Inherits BitmapMaker

    Private jobRecord As JobRecord
    Private materialRecord As String

    Public Sub New(ByRef jobRec As JobRecord, material As String)
        jobRecord = jobRec
        materialRecord = material
    End Sub

    Public Overloads Sub CreateMaterialImage(filename As String, LabelTemplate As LabelTemplate, border As Boolean, fmt As Imaging.ImageFormat)

        ' CInt rounds fractional sizes with ties to even, so 3.5 becomes 4; if drawing throws,
        ' OutputImage is not reached.
        SetupBitmapProperties(CInt(LabelTemplate.LabelWidth), CInt(LabelTemplate.LabelHeight))

        Dim partLabel = New ZALRELIOMaterialLabel(jobRecord, materialRecord)
        partLabel.SetOutputResolution(outputDPIx, outputDPIy)
        partLabel.GeneratePartImage(labelGraphicsObj, LabelTemplate, border)
        OutputImage(filename, fmt)

    End Sub

End Class
