''' <summary>
''' UI languages, numbered as NumLang and KeyIdLanguage (1 to 7).
''' </summary>
Public Enum EnumLanguages
    LANG_IT = 1
    LANG_ENG = 2
    LANG_GER = 3
    LANG_FRA = 4
    LANG_POR = 5
    LANG_SPA = 6
    LANG_CHI = 7
End Enum
