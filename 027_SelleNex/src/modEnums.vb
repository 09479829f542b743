''' <summary>
''' The names under which the forms compare Data.Defaults.LanguageId and a few modes. Language ids
''' are those clsData.GetLanguageId and the settings dialog give: 1 English, 2 Simplified
''' Chinese, 3 Spanish. The program gives no id to German or Vietnamese; their values lie outside
''' that range, so those Case branches never match a stored id.
''' </summary>
Public Module modEnums

    Public Const English As Integer = 1
    Public Const Chinese As Integer = 2

    Public Enum LanguageIDs
        ENG = 1
        CHS = 2
    End Enum

    Public Enum lang
        eng = 1
        chs = 2
    End Enum

    Public Enum LanguageID
        English = 1
        SimplifiedChinese = 2
    End Enum

    Public Enum LanguageType
        ENGLISH = 1
        CHINESE = 2
    End Enum

    Public Enum LanguageCode
        English = 1
        Chinese = 2
    End Enum

    Public Enum LanguageIdEnum
        Spanish = 3
        German = 4
    End Enum

    ''' <summary>frmMaterialsProperties' mode for ShowMe(desc, id, copyScrap): copy a material.</summary>
    Public Enum RecordMode
        Copy = 3
    End Enum

End Module

Public NotInheritable Class GlobalData
    Public Enum Language
        English = 1
        ChineseSimp = 2
        Vietnamese = 5
    End Enum
End Class
