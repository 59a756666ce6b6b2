''' <summary>
''' Shared read-only values that line up with optional arguments of the COM interfaces, covering
''' SetTraceInfo, tag and property Add, and SetVQT.
''' </summary>
Public Class DefaultValues
    Public Shared ReadOnly SetTraceInfo_TraceDest As TraceDestEnum = TraceDestEnum.sdaTraceToIgnore
    Public Shared ReadOnly SetTraceInfo_TraceFileName As String = ""
    Public Shared ReadOnly SetTraceInfo_MaxFileSize As Integer = 10000000
    Public Shared ReadOnly Add_AccessPaths As Object = Type.Missing
    ''' <summary>
    ''' &amp;HC0S is 192, the same default InitialQuality that ISLIKTags.Add declares.
    ''' </summary>
    Public Shared ReadOnly Add_InitialQuality As Short = &HC0S
    Public Shared ReadOnly Add_InitialTimestamp As Date = Date.FromOADate(0)
    Public Shared ReadOnly SetVQT_Value As Object = Type.Missing
    ''' <summary>
    ''' &amp;HFFFFS is the Short -1, the same value SetVQT uses for an omitted Quality.
    ''' </summary>
    Public Shared ReadOnly SetVQT_Quality As Short = &HFFFFS
    Public Shared ReadOnly SetVQT_Timestamp As Date = Date.FromOADate(0)
    Public Shared ReadOnly Add_AssociatedTagName As String = ""
End Class
