''' <summary>
''' Reads and writes layout templates as XML files through XmlSerializer.
''' </summary>
Public Class LabelTemplateXMLSerializer

    Private layoutSerializer As New Xml.Serialization.XmlSerializer(GetType(LabelLayoutTemplate))

    ''' <summary>
    ''' Returns Nothing when the file cannot be read as a layout template.
    ''' </summary>
    Public Function DeserializeLabelLayoutTemplate(fileName As String) As LabelLayoutTemplate
        Try
            Using reader As New IO.StreamReader(fileName)
                Return CType(layoutSerializer.Deserialize(reader), LabelLayoutTemplate)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub SerializeLabelLayoutTemplate(fileName As String, template As LabelLayoutTemplate)
        Using writer As New IO.StreamWriter(fileName)
            layoutSerializer.Serialize(writer, template)
        End Using
    End Sub

End Class
