''' <summary>
''' Type of an analog column (GridAnaValues.iType): the number is the column type of IdentiBoard.txt.
''' </summary>
Public Enum EnumDeviceParType
    DT_NONE = 0
    DT_SHORT = 1
    DT_SHORT_1 = 2
    DT_SHORT_3 = 3
    DT_SHORT_S = 4
    DT_SHORT_U = 5
    DT_SHORT_U_1 = 6
    DT_LONG_SI = 7
    DT_SPECIAL_CVALUE_1 = 8
    DT_SPECIAL_LOADTYPE = 9
    DT_SPECIAL_VARPOWER = 10
    DT_SHORT_4 = 11
    DT_SHORT_4_S = 12
    DT_SHORT_S_2 = 13
    DT_SHORT_S_4 = 14
    DT_SHORT_S_1 = 15
End Enum
