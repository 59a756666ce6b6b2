' Declares the managed view of a dual COM interface implemented elsewhere, which callers use
' through a runtime-created wrapper. Its properties carry the server's identity strings, update
' rate, status, security switches and trace settings, and two read-only members hand out the tags
' and statistics objects. Its methods start, register and unregister the server, change tracing
' and request a disconnect. Trace settings can be read here but only written through SetTraceInfo.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security

''' <summary>
''' Members are dispatched through the vtable in declaration order, so reordering or inserting
''' members breaks calls even though the DispIds keep late-bound callers working.
''' </summary>
<ComImport(), Guid("44A80AE1-08FF-11d6-A2A5-0001024220DD"), Description("ISLIKServer2 Interface"), TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsDual)> _
Public Interface ISLIKServer2
    <DispId(1)> Property ProgID() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(2)> Property CLSID() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(3)> Property AppID() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(4)> Property AppName() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(5)> Property Description() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(6)> Property VendorName() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(7)> Property MaxUpdateRate() As Integer
    <DispId(8)> Property ServerStatus() As ServerStatusEnum
    <Browsable(False), DispId(9)> ReadOnly Property InUse() As Boolean
    <DispId(10)> Property StatsSamplePeriod() As Integer
    <DispId(11)> Property UseBuiltinBrowser() As Boolean
    <DispId(12)> Property NamespaceDelimiter() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(13)> Property COMCallTracingEnabled() As Boolean
    <DispId(14)> Property SecurityGranularity() As SecurityGranularityEnum
    <DispId(15)> Property SecurityPrivateEnabled() As Boolean
    <DispId(16)> Property SecurityNTEnabled() As Boolean
    ''' <summary>
    ''' These three trace properties have no setter here, so SetTraceInfo is the only way to change
    ''' them.
    ''' </summary>
    <DispId(17)> ReadOnly Property TraceLevel() As TraceLevelEnum
    <DispId(18)> ReadOnly Property TraceDest() As TraceDestEnum
    <DispId(19)> ReadOnly Property TraceFileName() As <MarshalAs(UnmanagedType.BStr)> String
    ''' <summary>
    ''' Browsable(False) hides these from property grids, and each returns another COM interface
    ''' rather than a copied value.
    ''' </summary>
    <Browsable(False), DispId(20)> ReadOnly Property SLIKTags() As <MarshalAs(UnmanagedType.Interface)> ISLIKTags
    <DispId(21), Browsable(False)> ReadOnly Property SLIKStatistics() As <MarshalAs(UnmanagedType.Interface)> ISLIKStatistics
    ''' <summary>
    ''' SuppressUnmanagedCodeSecurity skips the unmanaged-code permission stack walk on each call
    ''' into the COM object.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall), DispId(22), SuppressUnmanagedCodeSecurity()> Sub StartServer()
    <MethodImpl(MethodImplOptions.InternalCall), DispId(23), SuppressUnmanagedCodeSecurity()> Sub RegisterServer()
    <MethodImpl(MethodImplOptions.InternalCall), DispId(24), SuppressUnmanagedCodeSecurity()> Sub UnregisterServer()
    ''' <summary>
    ''' VB compiles omitted optional arguments into the caller, so leaving them out sends
    ''' sdaTraceToIgnore, an empty file name and 10000000.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity(), DispId(25)> Sub SetTraceInfo(<[In]()> ByVal traceLevel As TraceLevelEnum, <[In]()> Optional ByVal TraceDest As TraceDestEnum = TraceDestEnum.sdaTraceToIgnore, <[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal TraceFileName As String = "", <[In]()> Optional ByVal MaxFileSize As Integer = 10000000)
    <MethodImpl(MethodImplOptions.InternalCall), SuppressUnmanagedCodeSecurity(), DispId(26)> Sub RequestDisconnect(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal reason As String)
End Interface
