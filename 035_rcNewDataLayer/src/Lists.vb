' The list classes of the entities.

Public Class JobRecord_List
    Inherits EntityList(Of JobRecord)
End Class

Public Class PartRecord_List
    Inherits EntityList(Of PartRecord)

    Public Enum SortFields
        JobPartNo
    End Enum

    ''' <summary>Sorts the parts by their number in the job.</summary>
    Public Sub SortMe(ByVal psField As SortFields)
        Dim sorted As List(Of PartRecord) = Me.OrderBy(Function(p) p.PartNum.GetValueOrDefault).ToList
        Clear()
        AddRange(sorted)
    End Sub
End Class

Public Class TagVar_List
    Inherits EntityList(Of TagVar)

    Public Enum SortFields
        PipeSeq
    End Enum

    ''' <summary>Sorts the variables in the order they were entered (SortID).</summary>
    Public Sub Sortme(ByVal psField As SortFields)
        Dim sorted As List(Of TagVar) = Me.OrderBy(Function(v) v.SortID.GetValueOrDefault).ToList
        Clear()
        AddRange(sorted)
    End Sub
End Class

Public Class DynVar_List
    Inherits EntityList(Of DynVar)
End Class

Public Class Material_List
    Inherits EntityList(Of Material)
End Class

Public Class Material_Short_List
    Inherits EntityList(Of Material_Short)
End Class

Public Class Scrap_List
    Inherits EntityList(Of Scrap)
End Class

Public Class SystemDefault_List
    Inherits EntityList(Of SystemDefault)
End Class

Public Class OutsideLayers_List
    Inherits EntityList(Of OutsideLayer)
End Class

Public Class IncLayer_List
    Inherits EntityList(Of IncLayer)
End Class

Public Class ExcLayer_List
    Inherits EntityList(Of ExcLayer)
End Class

Public Class FolderStructures_List
    Inherits EntityList(Of FolderStructure)
End Class

Public Class WizFormats_List
    Inherits EntityList(Of WizFormat)

    ''' <summary>The format of that name, or Nothing.</summary>
    Public Function Retrieve(ByVal psFormatName As String) As WizFormat
        Return Me.FirstOrDefault(Function(w) Not IsDBNull(w.FormatName) AndAlso CStr(w.FormatName).Trim = psFormatName.Trim)
    End Function
End Class

''' <summary>How a material of an imported package maps to a material of this database.</summary>
Public Class MaterialMapping
    Public ImportMaterialID As Object
    Public NewMaterialID As Object
    Public ImportMatDesc As Object
End Class
