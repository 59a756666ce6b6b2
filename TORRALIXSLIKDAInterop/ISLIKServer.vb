' Declares COM interop contracts for a server object, its outgoing event calls and a tag browser,
' so managed code can drive the native component and handle its callbacks. ISLIKServer is a dual
' interface: its properties hold server identity, rate and trace settings, and its methods start,
' register, unregister or disconnect the server. _ISLIKServerEvents lists the callbacks that
' report client connects and ask for tag validation, reads, writes and updates. OnCreateBrowser
' hands back an ISLIKBrowser for navigating the tag namespace.
Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.Security
Imports System.ComponentModel


''' <summary>
''' ISLIKServer Interface
''' </summary>
<ComImport(), _
 Guid("7CD59E7E-06D5-11D6-A2A5-0001024220DD"), _
 InterfaceType(ComInterfaceType.InterfaceIsDual), _
 TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable), _
 Description("ISLIKServer Interface")> _
Public Interface ISLIKServer
    ''' <summary>
    ''' Because the interface is dual, members are reached both by DispId and by vtable slot in
    ''' declaration order, so reordering members or renumbering DispIds breaks existing callers.
    ''' </summary>
    <DispId(1)> _
    Property ProgID() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(2)> _
    Property CLSID() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(3)> _
    Property AppID() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(4)> _
    Property AppName() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(5)> _
    Property Description() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(6)> _
    Property VendorName() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(7)> _
    Property MaxUpdateRate() As Integer

    <DispId(8)> _
    Property ServerStatus() As ServerStatusEnum

    ''' <summary>
    ''' Browsable(False) hides this member from designer property grids; it stays callable from
    ''' code.
    ''' </summary>
    <DispId(9), Browsable(False)> _
    ReadOnly Property InUse() As Boolean

    <DispId(10)> _
    Property StatsSamplePeriod() As Integer

    <DispId(11)> _
    Property UseBuiltinBrowser() As Boolean

    <DispId(12)> _
    Property NamespaceDelimiter() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(13)> _
    Property COMCallTracingEnabled() As Boolean

    ''' <summary>
    ''' TraceLevel, TraceDest and TraceFileName have no setters here; SetTraceInfo takes the same
    ''' three values as parameters.
    ''' </summary>
    <DispId(14)> _
    ReadOnly Property TraceLevel() As TraceLevelEnum

    <DispId(15)> _
    ReadOnly Property TraceDest() As TraceDestEnum

    <DispId(16)> _
    ReadOnly Property TraceFileName() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(17), Browsable(False)> _
    ReadOnly Property SLIKTags() As <MarshalAs(UnmanagedType.Interface)> ISLIKTags

    <DispId(18), Browsable(False)> _
    ReadOnly Property SLIKStatistics() As <MarshalAs(UnmanagedType.Interface)> ISLIKStatistics

    <DispId(19), MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity()> _
    Sub StartServer()

    <DispId(20), MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity()> _
    Sub RegisterServer()

    <DispId(21), MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity()> _
    Sub UnregisterServer()

    ''' <summary>
    ''' Only traceLevel is required; an omitted destination defaults to sdaTraceToIgnore, file name
    ''' to an empty string and MaxFileSize to 10000000.
    ''' </summary>
    <DispId(22), MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity()> _
    Sub SetTraceInfo(<[In]()> ByVal traceLevel As TraceLevelEnum, <[In]()> Optional ByVal TraceDest As TraceDestEnum = TraceDestEnum.sdaTraceToIgnore, <[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal TraceFileName As String = "", <[In]()> Optional ByVal MaxFileSize As Integer = 10000000)

    <DispId(23), MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity()> _
    Sub RequestDisconnect(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal reason As String)

End Interface

''' <summary>
''' ISLIKServerEvents interface
''' </summary>
<ComImport(), Guid("7CD59E80-06D5-11D6-A2A5-0001024220DD"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)> _
Friend Interface _ISLIKServerEvents
    ''' <summary>
    ''' This interface is dispatch-only, so the native side invokes handlers purely by DispId, and
    ''' these numbers must match the ones it fires. AcceptConnection is ByRef, so the value the
    ''' handler leaves in it goes back to the caller.
    ''' </summary>
    <DispId(1), SuppressUnmanagedCodeSecurity()> _
    Sub OnClientConnect(ByVal NumClients As Integer, ByRef AcceptConnection As Boolean)

    <DispId(2), SuppressUnmanagedCodeSecurity()> _
    Sub OnClientDisconnect(ByVal NumClients As Integer)

    <DispId(3), SuppressUnmanagedCodeSecurity()> _
    Sub OnTrace(ByVal TraceMessage As String)

    ''' <summary>
    ''' The handler returns both the browser object and an Integer result through ByRef parameters.
    ''' </summary>
    <DispId(4), SuppressUnmanagedCodeSecurity()> _
    Sub OnCreateBrowser(ByRef Browser As ISLIKBrowser, ByRef Result As Integer)

    ''' <summary>
    ''' The Out attributes mean AccessPermissions and CanonicalDataType carry no value in; the
    ''' handler must assign both before returning.
    ''' </summary>
    <DispId(5), SuppressUnmanagedCodeSecurity()> _
    Sub OnValidateTag(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, <Out()> ByRef AccessPermissions As Integer, <Out()> ByRef CanonicalDataType As Short, ByRef Result As Integer)

    <DispId(6), SuppressUnmanagedCodeSecurity()> _
    Sub OnAddTag(ByVal Name As String, ByVal RequestedAccessPath As String, ByVal RequestedDataType As Short, ByRef Result As Integer)

    <DispId(7), SuppressUnmanagedCodeSecurity()> _
    Sub OnRemoveTag(ByVal Tag As ISLIKTag)

    <DispId(8), SuppressUnmanagedCodeSecurity()> _
    Sub OnTagActiveStateChange(ByVal Tag As ISLIKTag)

    ''' <summary>
    ''' Count comes with the parallel Tags, AccessPaths and Errors arrays. Errors and result are
    ''' ByRef, so per-item codes and the overall result flow back to the caller.
    ''' </summary>
    <DispId(9), SuppressUnmanagedCodeSecurity()> _
    Sub OnRead(ByVal Count As Integer, <MarshalAs(UnmanagedType.AsAny)> ByRef Tags As Array, <MarshalAs(UnmanagedType.AsAny)> ByRef AccessPaths As String(), <MarshalAs(UnmanagedType.AsAny)> ByRef Errors As Integer(), ByRef result As Integer)

    <DispId(10), SuppressUnmanagedCodeSecurity()> _
    Sub OnWrite(ByVal Count As Integer, <MarshalAs(UnmanagedType.AsAny)> ByRef Tags As Array, <MarshalAs(UnmanagedType.AsAny)> ByRef AccessPaths As String(), <MarshalAs(UnmanagedType.AsAny)> ByRef Values As Object(), <MarshalAs(UnmanagedType.AsAny)> ByRef Errors As Integer(), ByRef Result As Integer)

    ''' <summary>
    ''' Compared with OnWrite, this call also passes Qualities and Timestamps arrays alongside
    ''' Values.
    ''' </summary>
    <DispId(11), SuppressUnmanagedCodeSecurity()> _
    Sub OnWriteVQT(ByVal Count As Integer, <MarshalAs(UnmanagedType.AsAny)> ByRef Tags As Array, <MarshalAs(UnmanagedType.AsAny)> ByRef AccessPaths As String(), <MarshalAs(UnmanagedType.AsAny)> ByRef Values As Object(), <MarshalAs(UnmanagedType.AsAny)> ByRef Qualities As Short(), <MarshalAs(UnmanagedType.AsAny)> ByRef Timestamps As Date(), <MarshalAs(UnmanagedType.AsAny)> ByRef Errors As Integer(), ByRef result As Integer)

    ''' <summary>
    ''' OnUpdate takes no Errors or result parameters, so the handler has nothing to report back.
    ''' </summary>
    <DispId(12), SuppressUnmanagedCodeSecurity()> _
    Sub OnUpdate(ByVal Count As Integer, <MarshalAs(UnmanagedType.AsAny)> ByRef Tags As Array, <MarshalAs(UnmanagedType.AsAny)> ByRef AccessPaths As String(), ByVal GroupUpdateRate As Integer)

End Interface


''' <summary>
''' As an IUnknown-only interface, methods are bound strictly by vtable position, so their order
''' here must not change.
''' </summary>
<ComImport(), Guid("44A80AE0-08FF-11d6-A2A5-0001024220DD"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), TypeLibType(TypeLibTypeFlags.FOleAutomation)> _
Public Interface ISLIKBrowser
    <SuppressUnmanagedCodeSecurity()> _
    Sub QueryOrganization(ByRef NameSpaceType As NameSpaceTypesEnum)
    <SuppressUnmanagedCodeSecurity()> _
    Function ChangeBrowsePosition(ByVal BrowseDirection As BrowseDirsEnum, <MarshalAs(UnmanagedType.BStr)> ByVal Branch As String) As Integer
    ''' <summary>
    ''' Without PreserveSig, interop treats each Integer result as a trailing retval parameter and
    ''' raises an exception when the call returns a failing HRESULT. Items is ByRef so the browser
    ''' can supply a new string array.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    Function Browse(ByVal BrowseFilterType As BrowseFilterTypesEnum, <MarshalAs(UnmanagedType.BStr)> ByVal FilterString As String, ByVal DataTypeFilter As Integer, ByVal AccessRightsFilter As Integer, ByRef Items() As String) As Integer
    <SuppressUnmanagedCodeSecurity()> _
    Function GetFullyQualifiedTagName(<MarshalAs(UnmanagedType.BStr)> ByVal ItemName As String, <MarshalAs(UnmanagedType.BStr)> ByRef TagName As String) As Integer
    <SuppressUnmanagedCodeSecurity()> _
    Function GetAccessPaths(<MarshalAs(UnmanagedType.BStr)> ByVal TagName As String, ByRef AccessPaths() As String) As Integer
End Interface
