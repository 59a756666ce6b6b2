''' <summary>
''' VARIANT type codes that ISLIKTag.DataType takes.
''' </summary>
Public Enum VartypeEnum
    VT_I4 = 3
    VT_BSTR = 8
    VT_BOOL = 11
End Enum
