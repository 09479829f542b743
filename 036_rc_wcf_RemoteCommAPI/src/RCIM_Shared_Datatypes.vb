''' <summary>
''' Types shared between the file generator and its hosts.
''' </summary>
Public Class RCIM_Shared_Datatypes

    ''' <summary>One part written to a job run and how it is cut.</summary>
    Public Class PartList
        Public PartGUID As String
        Public PartName As String
        Public Nested As Boolean
        Public CoditSingle As Boolean
        Public Backside As Boolean
    End Class

End Class
