' Collects labels and renders them as single labels or label sheets, as printouts or image files.
' The templates come from the labeling parameters and are loaded once, in the constructor. Each
' enabled label type's template is deserialized and also stored in a dictionary keyed by label
' type for the sheet generators. If any enabled template or the sheet layout fails to load,
' labeling is disabled and no generators are created. Callers add labels, may set a sheet file
' name, then call ProcessLabels, which sends output to the print, metafile, PDF or bitmap
' generator according to the parameters.
Imports rcNewDataLayer


Public Class ZALRELIOLabelProcessor

    ''' <summary>
    ''' Labels are kept in insertion order, and ProcessLabels handles them in that order.
    ''' </summary>
    Private labelList As New List(Of IRCIMLabel)
    Private parameters As ZALRELIOLabelingParameters

    Private labelSerializer As New LabelTemplateXMLSerializer
    Private PartTemplate As LabelTemplate
    Private JobTemplate As LabelTemplate
    Private ScrapTemplate As LabelTemplate
    Private MaterialTemplate As LabelTemplate
    Private NCCodeTemplate As LabelTemplate
    ''' <summary>
    ''' Holds only templates that are enabled and loaded, each under its own label type, so each key
    ''' is added at most once per instance.
    ''' </summary>
    Private TemplateDictionary As New Dictionary(Of LabelTemplate.LabelTypeEnum, LabelTemplate)

    Private sheetFilename As String
    Private sheetTemplate As LabelLayoutTemplate

    Private bitmapGenerator As BitmapGenerator
    Private wmfGenerator As WMFGenerator
    Private printGenerator As PrintGenerator
    Private pdfGenerator As PDFGenerator

    ''' <summary>
    ''' Once set, the generators stay Nothing, and GenerateSingleLabel and ProcessLabels return
    ''' False without drawing.
    ''' </summary>
    Private DisableLabeling As Boolean = False

    Private outputFormat As LabelGraphicGenerator.LabelOutputFileFormat

    Public Sub New(params As ZALRELIOLabelingParameters)
        parameters = params

        ' Must run after parameters is assigned, because ConvertImageFmt reads parameters, not its
        ' argument.
        outputFormat = ConvertImageFmt(parameters.LabelImageFormat)

        If parameters.PartLabelEnabled Then
            PartTemplate = labelSerializer.DeserializeLabelTemplate(parameters.PartTemplate)
            ' A template that deserializes to Nothing disables labeling, but loading continues for
            ' the remaining types.
            If Not (PartTemplate Is Nothing) Then
                TemplateDictionary.Add(LabelTemplate.LabelTypeEnum.Part, PartTemplate)
            Else
                DisableLabeling = True
            End If
        End If

        If parameters.JobLabelEnabled Then
            JobTemplate = labelSerializer.DeserializeLabelTemplate(parameters.JobTemplate)
            If Not (JobTemplate Is Nothing) Then
                TemplateDictionary.Add(LabelTemplate.LabelTypeEnum.Job, JobTemplate)
            Else
                DisableLabeling = True
            End If
        End If

        If parameters.NCCodeLabelEnabled Then
            NCCodeTemplate = labelSerializer.DeserializeLabelTemplate(parameters.NCCodeTemplate)
            If Not (NCCodeTemplate Is Nothing) Then
                TemplateDictionary.Add(LabelTemplate.LabelTypeEnum.NCCode, NCCodeTemplate)
            Else
                DisableLabeling = True
            End If
        End If

        If parameters.MaterialLabelEnabled Then
            MaterialTemplate = labelSerializer.DeserializeLabelTemplate(parameters.MaterialTemplate)
            If Not (MaterialTemplate Is Nothing) Then
                TemplateDictionary.Add(LabelTemplate.LabelTypeEnum.Material, MaterialTemplate)
            Else
                DisableLabeling = True
            End If
        End If

        If parameters.ScrapLabelEnabled Then
            ScrapTemplate = labelSerializer.DeserializeLabelTemplate(parameters.ScrapTemplate)
            If Not (ScrapTemplate Is Nothing) Then
                TemplateDictionary.Add(LabelTemplate.LabelTypeEnum.Scrap, ScrapTemplate)
            Else
                DisableLabeling = True
            End If
        End If

        If parameters.SheetLabelsEnabled Then
            ' When sheet labels are disabled, sheetTemplate stays Nothing and the generators are
            ' built with Nothing.
            sheetTemplate = labelSerializer.DeserializeLabelLayoutTemplate(parameters.sheetTemplate)
            If sheetTemplate Is Nothing Then
                DisableLabeling = True
            End If
        End If

        ' Stops before any generator is created, so every later drawing path depends on the
        ' DisableLabeling checks.
        If DisableLabeling Then Return

        bitmapGenerator = New BitmapGenerator(parameters, sheetTemplate)
        wmfGenerator = New WMFGenerator(parameters, sheetTemplate)
        printGenerator = New PrintGenerator(parameters, sheetTemplate)
        pdfGenerator = New PDFGenerator(parameters, sheetTemplate)

    End Sub

    Public Sub SetSheetFilename(filename As String)
        sheetFilename = filename
    End Sub

    Public Sub AddLabel(label As IRCIMLabel)
        labelList.Add(label)
    End Sub

    Public Function RemoveLabel(label As IRCIMLabel) As Boolean
        Return labelList.Remove(label)
    End Function

    Public Function RemoveLabelAt(index As Integer) As Boolean
        ' RemoveAt throws ArgumentOutOfRangeException for a bad index, so this returns True or
        ' throws and never returns False.
        labelList.RemoveAt(index)
        Return True
    End Function

    Public Function Clear() As Boolean
        labelList.Clear()
        Return True
    End Function

    Public Function Count() As Integer
        ' Returns 0 only when the list reference is Nothing; an empty list also gives 0, from
        ' Count.
        If Not (labelList Is Nothing) Then
            Return labelList.Count
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Renders one label with a template the caller supplies, without using the stored list. It
    ''' returns False only when labeling is disabled, and True otherwise, even when single labels
    ''' are turned off and nothing is drawn.
    ''' </summary>
    Public Function GenerateSingleLabel(label As IRCIMLabel, labelTemplate As LabelTemplate, fmt As LabelGraphicGenerator.LabelOutputFileFormat) As Boolean

        If DisableLabeling Then
            Return False
        End If

        If parameters.SingleLabelEnabled Then
            ' Printing and image output are independent, so both can happen for the same label.
            If parameters.LabelPrint Then
                printGenerator.GenerateSingleImage(label, labelTemplate)
            End If
            If parameters.LabelImage Then
                ' Only wmf goes to the metafile generator; any other format value goes to the
                ' bitmap generator.
                If fmt.Equals(LabelGraphicGenerator.LabelOutputFileFormat.wmf) Then
                    wmfGenerator.GenerateSingleBitmap(label, labelTemplate, fmt)
                Else
                    bitmapGenerator.GenerateSingleBitmap(label, labelTemplate, fmt)
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The result comes from parameters.LabelImageFormat; every caller in this class passes that
    ''' same property. Unmatched text, such as "EMF", and Nothing both fall to Case Else and give
    ''' png.
    ''' </summary>
    Private Function ConvertImageFmt(fmt As String) As LabelGraphicGenerator.LabelOutputFileFormat
        Select Case parameters.LabelImageFormat
            Case "WMF"
                Return LabelGraphicGenerator.LabelOutputFileFormat.wmf
            Case "PNG"
                Return LabelGraphicGenerator.LabelOutputFileFormat.png
            Case "JPEG"
                Return LabelGraphicGenerator.LabelOutputFileFormat.jpeg
            Case "TIFF"
                Return LabelGraphicGenerator.LabelOutputFileFormat.tiff
            Case "GIF"
                Return LabelGraphicGenerator.LabelOutputFileFormat.gif
            Case "BMP"
                Return LabelGraphicGenerator.LabelOutputFileFormat.bmp
            Case "PDF"
                Return LabelGraphicGenerator.LabelOutputFileFormat.pdf
            Case Else
                Return LabelGraphicGenerator.LabelOutputFileFormat.png
        End Select
    End Function

    ''' <summary>
    ''' Returns False if labeling is disabled or any step throws, and True otherwise. Output written
    ''' before an exception is left in place; for example, a finished printout stays if a later
    ''' image step fails.
    ''' </summary>
    Public Function ProcessLabels(Optional ByVal sheetFN As String = "") As Boolean

        If DisableLabeling Then
            Return False
        End If

        ' A non-empty argument replaces the stored sheet file name and remains for later calls; an
        ' empty one keeps the name from SetSheetFilename.
        If Not String.IsNullOrEmpty(sheetFN) Then
            sheetFilename = sheetFN
        End If

        Try
            ' Starts with the part template, and a label matching none of the checks below keeps
            ' the previous label's template. For example, a JobLabel followed by a label of
            ' another type both use JobTemplate.
            Dim labelTemplate As LabelTemplate = PartTemplate
            If parameters.SingleLabelEnabled Then
                For Each label In labelList

                    ' GetType Is matches the exact type only, so a subclass of JobLabel falls
                    ' through. If that type's template was not enabled, the template here is
                    ' Nothing.
                    If (label.GetType Is GetType(JobLabel)) Then
                        labelTemplate = JobTemplate
                    ElseIf (label.GetType Is GetType(PartLabel)) Then
                        labelTemplate = PartTemplate
                    ElseIf (label.GetType Is GetType(ScrapLabel)) Then
                        labelTemplate = ScrapTemplate
                    ElseIf (label.GetType Is GetType(NCCodeLabel)) Then
                        labelTemplate = NCCodeTemplate
                    ElseIf (label.GetType Is GetType(MaterialLabel)) Then
                        labelTemplate = MaterialTemplate
                    End If
                    If parameters.LabelPrint Then
                        printGenerator.GenerateSingleImage(label, labelTemplate)
                    End If
                    If parameters.LabelImage Then
                        ' wmf goes to the metafile generator and pdf to the PDF generator. Other
                        ' formats go to the bitmap generator with the converted format, which
                        ' equals outputFormat.
                        If outputFormat.Equals(LabelGraphicGenerator.LabelOutputFileFormat.wmf) Then
                            wmfGenerator.GenerateSingleBitmap(label, labelTemplate, LabelGraphicGenerator.LabelOutputFileFormat.wmf)
                        ElseIf outputFormat.Equals(LabelGraphicGenerator.LabelOutputFileFormat.pdf) Then
                            pdfGenerator.GenerateSingleImage(label, labelTemplate)
                        Else
                            bitmapGenerator.GenerateSingleBitmap(label, labelTemplate, ConvertImageFmt(parameters.LabelImageFormat))
                        End If
                    End If

                Next
            End If

            'LABEL SHEETS
            If parameters.SheetLabelsEnabled() Then
                ' Sheets use the whole label list and the template dictionary, so each generator
                ' looks up templates by label type instead of using labelTemplate from the loop.
                If parameters.LabelPrint Then
                    printGenerator.GenerateSheetBitmaps(sheetFilename, labelList, TemplateDictionary)
                End If
                If parameters.LabelImage Then
                    ' Comparing ConvertImageFmt's result gives the same answer as outputFormat,
                    ' since both come from the same parameter.
                    If (ConvertImageFmt(parameters.LabelImageFormat).Equals(LabelGraphicGenerator.LabelOutputFileFormat.wmf)) Then
                        wmfGenerator.GenerateSheetBitmaps(sheetFilename, labelList, TemplateDictionary, LabelGraphicGenerator.LabelOutputFileFormat.wmf)
                    ElseIf outputFormat.Equals(LabelGraphicGenerator.LabelOutputFileFormat.pdf) Then
                        pdfGenerator.GenerateSheetBitmaps(sheetFilename, labelList, TemplateDictionary)
                    Else
                        bitmapGenerator.GenerateSheetBitmaps(sheetFilename, labelList, TemplateDictionary, outputFormat)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception from any generator ends processing for the remaining labels and
            ' sheets, and is reported only as False.
            Return False
        End Try

        Return True
    End Function

End Class
