''' <summary>
''' Permission bits where ReadandWrite is the two others combined (1 Or 2 = 3).
''' </summary>
Public Enum AccessPermissionsEnum
    sdaReadAccess = &H1
    sdaWriteAccess = &H2
    ReadandWrite = &H3
End Enum
