' Writes a material label into a metafile sized from the template's width and height. It draws
' through the base class's graphics object at the maker's output resolution, then releases the
' metafile.
Imports rcNewDataLayer

Public Class MaterialLabelWMFMaker
    Inherits WMFMaker

    Private jobRecord As JobRecord
    Private materialRecord As String

    Public Sub New(ByRef jobRec As JobRecord, material As String)
        jobRecord = jobRec
        materialRecord = material
    End Sub

    Public Overloads Sub CreateMaterialImage(filename As String, LabelTemplate As LabelTemplate, border As Boolean, fmt As Imaging.ImageFormat)

        ' If this call throws, the Try below is never entered and DisposeMetaFile is not called.
        InitializeMetafile(filename, CInt(LabelTemplate.LabelWidth), CInt(LabelTemplate.LabelHeight))

        Try
            Dim partLabel = New ZALRELIOMaterialLabel(jobRecord, materialRecord)
            partLabel.SetOutputResolution(outputDPIx, outputDPIy)
            partLabel.GeneratePartImage(labelGraphicsObj, LabelTemplate, border)
        Finally
            ' Runs whether or not drawing succeeds, so the metafile is always released once it was
            ' opened.
            DisposeMetaFile()
        End Try

    End Sub

End Class
