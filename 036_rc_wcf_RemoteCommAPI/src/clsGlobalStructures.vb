''' <summary>
''' Structures passed between the parts and the data layer.
''' </summary>
Public Class clsGlobalStructures

    ''' <summary>One property of an entity: its name and .NET type, used to write a schema.</summary>
    Public Class PropertyData
        Public Property Name As String
        Public Property DataType As Type
    End Class

    ''' <summary>What the Pack and Go wizard returns: last folder used and the last job imported.</summary>
    Public Class ImportWizardReturnValue
        Public sLastLoc As String = ""
        Public sJobGUID As String = ""
    End Class

    ''' <summary>Drawings, posts and DOIT files a template job gives its parts.</summary>
    Public Structure TemplatePartdata
        Dim PrimKNWFile As String
        Dim SecKNWFile As String
        Dim PrimPost As String
        Dim SecPost As String
        Dim PrimDOIT As String
        Dim SecDOIT As String
    End Structure

End Class
