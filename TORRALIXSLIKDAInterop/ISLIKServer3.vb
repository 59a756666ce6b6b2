Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Security
Imports System.Runtime.CompilerServices
''' <summary>
''' Dual COM interface of the server object, grouping identity and registration strings, runtime
''' settings, tracing and OPC UA configuration with entry points that start, register and unregister
''' the server. SLIKTags and SLIKStatistics hand out the tag and statistics collections. DispIds 1
''' to 33 fix each member for late-bound callers. Because the interface is dual, declaration order
''' also defines the vtable, so members must not be reordered or inserted.
''' </summary>
<ComImport(), _
System.Runtime.InteropServices.Guid("44A80AE6-08FF-11d6-A2A5-0001024220DD"), _
 InterfaceType(ComInterfaceType.InterfaceIsDual), _
 TypeLibType(TypeLibTypeFlags.FDispatchable Or TypeLibTypeFlags.FDual), _
 Description("ISLIKServer3 Interface")> _
Public Interface ISLIKServer3
    ''' <summary>
    ''' ProgID, CLSID and AppID are plain BSTR strings rather than Guid values.
    ''' </summary>
    <DispId(1)> _
    Property ProgID As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(2)> _
    Property CLSID As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(3)> _
    Property AppID As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(4)> _
    Property AppName As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(5)> _
    Property Description As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(6)> _
    Property VendorName As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(7)> _
    Property MaxUpdateRate As Integer
    <DispId(8)> _
    Property ServerStatus As ServerStatusEnum
    ''' <summary>
    ''' Browsable(False) hides InUse from property grids; SLIKTags and SLIKStatistics are hidden the
    ''' same way.
    ''' </summary>
    <DispId(9)> _
    <Browsable(False)> _
    ReadOnly Property InUse As Boolean
    <DispId(10)> _
    Property StatsSamplePeriod As Integer
    <DispId(11)> _
    Property UseBuiltinBrowser As Boolean
    <DispId(12)> _
    Property NamespaceDelimiter As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(13)> _
    Property COMCallTracingEnabled As Boolean
    <DispId(14)> _
    Property SecurityGranularity As SecurityGranularityEnum
    <DispId(15)> _
    Property SecurityPrivateEnabled As Boolean
    <DispId(16)> _
    Property SecurityNTEnabled As Boolean
    ''' <summary>
    ''' TraceLevel, TraceDest and TraceFileName are read-only here, so through this interface they
    ''' change only by calling SetTraceInfo.
    ''' </summary>
    <DispId(17)> _
    ReadOnly Property TraceLevel As TraceLevelEnum
    <DispId(18)> _
    ReadOnly Property TraceDest As TraceDestEnum
    <DispId(19)> _
    ReadOnly Property TraceFileName As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(20)> _
    <Browsable(False)> _
    ReadOnly Property SLIKTags As <MarshalAs(UnmanagedType.Interface)> ISLIKTags
    <DispId(21)> _
    <Browsable(False)> _
    ReadOnly Property SLIKStatistics() As <MarshalAs(UnmanagedType.Interface)> ISLIKStatistics
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <System.Runtime.InteropServices.DispId(22)> _
    Sub StartServer()
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(23)> _
    Sub RegisterServer()
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(24)> _
    Sub UnregisterServer()
    ''' <summary>
    ''' Omitted arguments are sent as sdaTraceToIgnore, an empty file name and 10000000, the same
    ''' values held in the SetTraceInfo_ fields of DefaultValues.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(25)> _
    Sub SetTraceInfo(<[In]()> ByVal traceLevel As TraceLevelEnum, _
                     <[In]()> Optional ByVal TraceDest As TraceDestEnum = TraceDestEnum.sdaTraceToIgnore, _
                     <[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal TraceFileName As String = "", _
                     <[In]()> Optional ByVal MaxFileSize As Integer = 10000000)
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(26)> _
    Sub RequestDisconnect(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal reason As String)
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(27)> _
    Sub SetOpcUAEnable(<[In]()> ByVal EnableOpcUA As Boolean)

    ''' <summary>
    ''' SetOpcUAConfigFile pairs with ReadOpcUAConfigFile and SetOpcUAApplicationDirectory with
    ''' GetOPCUAApplicationDirectory; the getters return their string through an Out ByRef parameter
    ''' rather than a return value.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(28)> _
    Sub SetOpcUAConfigFile(<[In]()> ByVal ConfigType As UAConfigEnum, <[In](), MarshalAs(UnmanagedType.BStr)> ByVal OPCUAConfig As String)
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(29)> _
    Sub ReadOpcUAConfigFile(<Out()> ByRef OPCUAConfig As String)

    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(30)> _
    Sub SetOpcUAApplicationDirectory(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal ApplicationDirectory As String)

    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(31)> _
    Sub GetOPCUAApplicationDirectory(<Out()> ByRef ApplicationDirectory As String)

    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(32)> _
    Sub RestartOpcUAServer()
    ''' <summary>
    ''' Ten string inputs follow the CertLocation enum, and CertLocation1 and CertLocation2 are
    ''' strings separate from that enum; the result comes back in the Thumbprint Out parameter.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(33)> _
    Sub CreateOpcUACertificate(<[In]()> CertLocation As UACertLocationEnum, <[In], MarshalAs(UnmanagedType.BStr)> NodeName As String, <[In], MarshalAs(UnmanagedType.BStr)> URI As String, <[In], MarshalAs(UnmanagedType.BStr)> CommonName As String, <[In], MarshalAs(UnmanagedType.BStr)> Organization As String, <[In], MarshalAs(UnmanagedType.BStr)> OrganizationUnit As String, <[In], MarshalAs(UnmanagedType.BStr)> Location As String, <[In], MarshalAs(UnmanagedType.BStr)> State As String, <[In], MarshalAs(UnmanagedType.BStr)> Country As String, <[In], MarshalAs(UnmanagedType.BStr)> CertLocation1 As String, <[In], MarshalAs(UnmanagedType.BStr)> CertLocation2 As String, <Out()> ByRef Thumbprint As String)

End Interface
