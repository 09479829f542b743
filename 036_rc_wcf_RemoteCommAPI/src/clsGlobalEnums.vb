''' <summary>
''' Enums shared by the parts. The callers name the same kinds by several names, so each kind
''' carries every name they use: 1 text, 2 whole number, 3 date, 4 flag, 5 real number, 6 any.
''' </summary>
Public Class clsGlobalEnums

    Public Enum nVarType
        [String] = 1 : Str = 1 : nVString = 1 : nVarTypeStringNotVB6 = 1
        [Integer] = 2 : Int = 2 : nVInt = 2
        [Date] = 3
        nVBoolean = 4 : ctBoolean = 4 : eBoolType = 4 : vbBoolean = 4 : nvtBool = 4 : eBoolean = 4 : nBoolean = 4 : vt_Boolean = 4
        nVarTypeDouble = 5
        Obj = 6
    End Enum

    ''' <summary>Order of a material list: both names sort by description, A to Z.</summary>
    Public Enum enumMatSortOrder
        MatDesc_Ascending = 0 : ByMatDesc = 0
        MatDesc_Descending = 1
        MatCode_Ascending = 2
    End Enum

End Class
