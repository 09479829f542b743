''' <summary>
''' The names under which the forms taken from SelleNex (frmMaterialsProperties) compare
''' Data.Defaults.LanguageId (1 English, 2 Simplified Chinese) and their modes.
''' </summary>
Public Module modEnums

    Public Enum LanguageCode
        English = 1
        Chinese = 2
    End Enum

    ''' <summary>frmMaterialsProperties' mode for ShowMe(desc, id, copyScrap): copy a material.</summary>
    Public Enum RecordMode
        Copy = 3
    End Enum

End Module
