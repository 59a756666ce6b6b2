''' <summary>
''' Type of ISLIKServer3.ServerStatus; values are explicit, 0 to 4.
''' </summary>
Public Enum ServerStatusEnum
    sdaServerNone = &H0
    sdaServerRunning = &H1
    sdaServerFailed = &H2
    sdaServerNoConfig = &H3
    sdaServerSuspended = &H4
End Enum
