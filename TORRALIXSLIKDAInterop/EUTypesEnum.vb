''' <summary>
''' Values for ISLIKTag.EUType (none, analog, enumerated), numbered from zero.
''' </summary>
Public Enum EUTypesEnum
    sdaEUTypeNone
    sdaEUTypeAnalog
    sdaEUTypeEnumerated
End Enum
