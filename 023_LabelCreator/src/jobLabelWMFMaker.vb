' Writes a job label into a metafile sized from the template's label width and height. It draws a
' label built from the job record, version and build string through the base class's graphics
' object, then releases the metafile.
Imports rcNewDataLayer

Public Class JobLabelWMFMaker
    Inherits WMFMaker

    Private jobrecord As JobRecord
    Private version As String
    Private acadversion As String

    ''' <summary>
    ''' The build argument is kept as acadversion; the record field does not stay linked to the
    ''' caller's variable after this call.
    ''' </summary>
    Public Sub New(ByRef jobRec As JobRecord, version As String, build As String)
        jobrecord = jobRec
        Me.version = version
        Me.acadversion = build
    End Sub

    Public Overloads Sub CreateJobImage(filename As String, LabelTemplate As LabelTemplate, border As Boolean, fmt As Imaging.ImageFormat)

        InitializeMetafile(filename, CInt(LabelTemplate.LabelWidth), CInt(LabelTemplate.LabelHeight))

        Try
            Dim jobLabel = New ZALRELIOJobLabel(jobrecord, version, acadversion)
            jobLabel.SetOutputResolution(outputDPIx, outputDPIy)
            jobLabel.GeneratePartImage(labelGraphicsObj, LabelTemplate, border)
        Finally
            ' Releases the metafile even if drawing throws.
            DisposeMetaFile()
        End Try

    End Sub

End Class
