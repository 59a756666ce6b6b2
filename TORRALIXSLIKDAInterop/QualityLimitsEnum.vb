''' <summary>
''' Limit status values 0 to 3, which all fit in two bits.
''' </summary>
Public Enum QualityLimitsEnum
sdaLimitNone = &H0
sdaLimitLow = &H1
sdaLimitHigh = &H2
sdaLimitConstant = &H3
End Enum
