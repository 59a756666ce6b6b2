''' <summary>
''' Codes follow the COM HRESULT layout: values with the top bit clear are successes, such as
''' sdaSFalse = 1 or &amp;H4000D, and &amp;H8… or &amp;HC… values are failures. Hex literals above
''' &amp;H7FFFFFFF are Integer bit patterns in VB and come out negative, so &amp;H80004005 is
''' -2147467259.
''' </summary>
Public Enum OPCDAErrorsEnum
    sdaSOK = &H0
    sdaSFalse = &H1
    sdaSUnsupportedRate = &H4000D
    sdaSClamp = &H4000E
    sdaSInuse = &H4000F
    sdaSDataQueueOverflow = &H40404
    sdaENotImpl = &H80004001
    sdaEFail = &H80004005
    sdaEAccessDenied = &H80070005
    sdaEOutOfMemory = &H8007000E
    sdaEInvalidArg = &H80070057
    sdaEInvalidHandle = &HC0040001
    sdaEBadType = &HC0040004
    sdaEPublic = &HC0040005
    sdaEBadRights = &HC0040006
    sdaEUnknownItemID = &HC0040007
    sdaEInvalidItemID = &HC0040008
    sdaEInvalidFilter = &HC0040009
    sdaEUnknownPath = &HC004000A
    sdaERange = &HC004000B
    sdaEDuplicateName = &HC004000C
    sdaEInvalidConfig = &HC0040010
    sdaENotFound = &HC0040011
    sdaEInvalidPID = &HC0040203
    sdaEDeadbandNotSet = &HC0040400
    sdaEDeadbandNotSupported = &HC0040401
    sdaENoBuffering = &HC0040402
    sdaEInvalidContinuationPoint = &HC0040403
    sdaERateNotSet = &HC0040405
    sdaENotSupported = &HC0040406
End Enum
