''' <summary>
''' Bit flags for access granted to an item; both may be combined.
''' </summary>
Public Enum AccessGrantedEnum
    sdaAGItemRead = &H1
    sdaAGItemWrite = &H2
End Enum
