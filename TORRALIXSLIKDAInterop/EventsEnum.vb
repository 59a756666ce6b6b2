''' <summary>
''' Event identifiers numbered implicitly from 0 (sdaOnClientConnect) to 13 (sdaOnAccessCheck), so
''' reordering members changes their values.
''' </summary>
Public Enum EventsEnum
    sdaOnClientConnect
    sdaOnClientDisconnect
    sdaOnTrace
    sdaOnCreateBrowser
    sdaOnValidateTag
    sdaOnAddTag
    sdaOnRemoveTag
    sdaOnTagActiveStateChange
    sdaOnRead
    sdaOnWrite
    sdaOnWriteVQT
    sdaOnUpdate
    sdaOnAuthenticate
    sdaOnAccessCheck
End Enum
