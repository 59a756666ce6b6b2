''' <summary>
''' Declares the callback contract a COM server uses to raise events into .NET handlers, and the
''' numeric enums that cross that boundary. Because the interface is marked IDispatch-only, each
''' callback is reached through its DispId (1 to 15) rather than by its position in the interface,
''' so a DispId must not be changed or reused. Handlers answer through their ByRef and Out
''' parameters, such as AcceptConnection, Result and the Errors arrays, which the caller reads back
''' after the call. The enum values are fixed integers, so they must match what the other side of
''' the interop boundary expects.
''' </summary>
<System.Runtime.InteropServices.ComImport(),  _
 System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch),  _
 System.Runtime.InteropServices.Guid("44A80AE2-08FF-11d6-A2A5-0001024220DD"),  _
 System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual Or System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)>  _
Friend Interface _ISLIKServerEvents3

#Region "ISLIKServerEvents3 Members"

    ''' <summary>
    ''' Because AcceptConnection is passed by reference, the handler can set it to False and the
    ''' server then reads that answer after the call returns.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnClientConnect(ByVal NumClients As Integer, ByRef AcceptConnection As Boolean)
    <System.Runtime.InteropServices.DispId(2), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnClientDisconnect(ByVal NumClients As Integer)
    <System.Runtime.InteropServices.DispId(3), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnTrace(ByVal TraceMessage As String)
    <System.Runtime.InteropServices.DispId(4), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnCreateBrowser(ByRef Browser As ISLIKBrowser2, ByRef Result As Integer)
    ''' <summary>
    ''' Name, RequestedAccessPath and RequestedDataType are inputs. AccessPermissions and
    ''' CanonicalDataType are Out-only, so the handler must assign them before returning; Result
    ''' carries the overall outcome.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(5), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnValidateTag(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, <System.Runtime.InteropServices.Out()> ByRef AccessPermissions As Integer, <System.Runtime.InteropServices.Out()> ByRef CanonicalDataType As Short, ByRef Result As Integer)
    <System.Runtime.InteropServices.DispId(6), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnAddTag(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, ByRef Result As Integer)
    <System.Runtime.InteropServices.DispId(7), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnRemoveTag(ByVal Tag As ISLIKTag)
    <System.Runtime.InteropServices.DispId(8), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnTagActiveStateChange(ByVal Tag As ISLIKTag)
    ''' <summary>
    ''' Count comes with the Tags, AccessPaths and Errors arrays. All three are ByRef, so a handler
    ''' can write a code for each tag into Errors, as well as the single code it writes into Result.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(9), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnRead(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths() As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Errors() As Integer, ByRef result As Integer)
    <System.Runtime.InteropServices.DispId(10), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnWrite(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths() As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Values() As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Errors() As Integer, ByRef Result As Integer)
    ''' <summary>
    ''' Works like OnWrite, but each written item also carries a Short quality and a Date timestamp,
    ''' in arrays handed over alongside the values.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(11), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnWriteVQT(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths() As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Values() As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Qualities() As Short, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Timestamps() As Date, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Errors() As Integer, ByRef Result As Integer)
    <System.Runtime.InteropServices.DispId(12), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnUpdate(ByVal Count As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef Tags As Array, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.AsAny)> ByRef AccessPaths() As String, ByVal GroupUpdateRate As Integer)
    ''' <summary>
    ''' The Integer UserSID that this handler sets by reference has the same type as the UserSID
    ''' that OnAccessCheck takes as input.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(13), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnAuthenticate(ByVal UserName As String, ByVal Password As String, ByRef UserSID As Integer, ByRef Result As Integer)
    <System.Runtime.InteropServices.DispId(14), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnAccessCheck(ByVal UserSID As Integer, ByVal TagName As String, ByRef AccessGranted As Integer, ByRef Result As Integer)
    <System.Runtime.InteropServices.DispId(15), System.Security.SuppressUnmanagedCodeSecurity()> Sub OnAccessCheckNT(ByVal Principal As String, ByVal TagName As String, ByRef AccessGranted As Integer, ByRef Result As Integer)

#End Region

End Interface

Public Enum UAConfigEnum

#Region "UAConfigEnum Members"

    sdaFilePath = 0
    sdaXMLString = 1

#End Region

End Enum

''' <summary>
''' Numbering starts at 1, so an uninitialized variable of this type holds 0, which matches no named
''' member. StatsIndexEnum below also starts at 1.
''' </summary>
Public Enum ServerStatusEnum

#Region "ServerStatusEnum Members"

    sdaStatusRunning = 1
    sdaStatusFailed = 2
    sdaStatusNoConfig = 3
    sdaStatusSuspended = 4
    sdaStatusTest = 5
    sdaStatusCommFault = 6

#End Region

End Enum

''' <summary>
''' Neither member has an explicit value, so sdaSecGranServer is 0 and sdaSecGranTag is 1. Inserting
''' a member would shift the numbers seen across the interop boundary.
''' </summary>
Public Enum SecurityGranularityEnum

#Region "SecurityGranularityEnum Members"

    sdaSecGranServer
    sdaSecGranTag

#End Region

End Enum

Public Enum StatsIndexEnum

#Region "StatsIndexEnum Members"

    sdaSamplePeriod = 1
    sdaNumClients = 2
    sdaNumGroups = 3
    sdaNumItems = 4
    sdaNumReadsPerPeriod = 5
    sdaNumWritesPerPeriod = 6
    sdaNumChgPerPeriod = 7
    sdaNumLogons = 8

#End Region

End Enum

''' <summary>
''' In every listed value, ANDing with 192 gives the major category: 0 for bad, 64 for uncertain and
''' 192 for good. The remaining bits step in multiples of 4 to give the detail.
''' </summary>
Public Enum QualityStatusEnum

#Region "QualityStatusEnum Members"

    sdaBad = 0
    sdaUncertain = 64
    sdaGood = 192
    sdaBadConfigError = 4
    sdaBadNotConnected = 8
    sdaBadDeviceFailure = 12
    sdaBadSensorFailure = 16
    sdaBadLastKnown = 20
    sdaBadCommFailure = 24
    sdaBadOutOfService = 28
    sdaBadWaitingForInitialData = 32
    sdaUncertainLastUsable = 68
    sdaUncertainSensorCal = 80
    ''' <summary>
    ''' Worked example: 84 And 192 = 64, which is uncertain, and 84 - 64 = 20 is the detail part.
    ''' </summary>
    sdaUncertainEUExceeded = 84
    sdaUncertainSubNormal = 88
    ''' <summary>
    ''' 216 And 192 = 192, so this value is in the good category, with a detail part of 24.
    ''' </summary>
    sdaGoodLocalOverride = 216

#End Region

End Enum

''' <summary>
''' The values are implicit, running from 0 for sdaTraceToIgnore to 3 for sdaTraceToEvent, so the
''' order of the members fixes their numbers.
''' </summary>
Public Enum TraceDestEnum

#Region "TraceDestEnum Members"

    sdaTraceToIgnore
    sdaTraceToFile
    sdaTraceToDB
    sdaTraceToEvent

#End Region

End Enum

''' <summary>
''' The levels are implicit, running from 0 to 4, so reordering the members would change which level
''' each number selects.
''' </summary>
Public Enum TraceLevelEnum

#Region "TraceLevelEnum Members"

    sdaTraceLevelNone
    sdaTraceLevelConnect
    sdaTraceLevelGroup
    sdaTraceLevelItem
    sdaTraceLevelAll

#End Region

End Enum

Public Enum UACertLocationEnum

#Region "UACertLocationEnum Members"

    sdaOpenSSLPath = 0
    sdaWindowsStore = 1

#End Region

End Enum
