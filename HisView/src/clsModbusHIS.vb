''' <summary>
''' Lists conversion-type codes as integers; NONE is 0, the default for an unset value, and 9 has no
''' member.
''' </summary>
Public Enum EnumConvType
    NONE = 0
    US_00 = 1
    US_08 = 2
    US_03 = 3
    SS_00 = 4
    US_00_na = 5
    US_08_na = 6
    UL_08_na = 7
    SS_07_na = 8
    LOAD_TYPE = 10
    SS_08 = 11
    US_04_na = 12
    SS_04_na = 13
    US_02 = 14
    SS_04_na_temp = 15
    SS_08_na = 16

End Enum

''' <summary>
''' History-source codes run 1 to 20, with 98 and 99 apart; HT_NONE, 0, is what an unset
''' Struct_IdentiBoard.iHistory_Type holds.
''' </summary>
Public Enum EnumHistoryType
    HT_NONE = 0
    HT_DST4600A = 1
    HT_DST4400 = 2
    HT_DST4601 = 3
    HT_DST4601PX = 4
    HT_GC3xx = 5
    HT_DST4602 = 6
    HT_MC100 = 7
    HT_GC315 = 8
    HT_GC600 = 9
    HT_GC250 = 10
    HT_GC400 = 11
    HT_MC200 = 12
    HT_HS315 = 13
    HT_MC400 = 14
    HT_DPRO = 15
    HT_ATS115 = 16
    HT_MP250 = 17
    HT_DC250 = 18
    HT_GC800 = 19
    HT_BTB200 = 20

    HT_UNDEFINED = 98  ' --nuovo gen 
    HT_NO_ACHIEVES = 99 ' --nuovo gen 

End Enum

Public Enum EnAlarmDesFlagsFormat
    NotPresent = 0
    Format_1_DST4603 = 1
End Enum
