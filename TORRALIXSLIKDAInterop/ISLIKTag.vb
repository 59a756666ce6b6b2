Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Security
Imports System.Runtime.CompilerServices

''' <summary>
''' Dual COM interface for one tag, as handed out by ISLIKTags.Item and Add. Value, Quality and
''' Timestamp are read-only here and change together through SetVQT, while AccessPermissions,
''' DataType, EUInfo, AccessPaths and UserData can be assigned directly. SLIKTagProperties exposes
''' the tag's property collection, and SetTagPropertyValue sets one property by its ID.
''' </summary>
<ComImport(), _
Guid("AAE489E8-08FC-11D6-A2A5-0001024220DD"), _
InterfaceType(ComInterfaceType.InterfaceIsDual), _
TypeLibType(TypeLibTypeFlags.FDispatchable Or TypeLibTypeFlags.FDual)> _
Public Interface ISLIKTag
    Overloads ReadOnly Property Value() As Object
    Overloads ReadOnly Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    Overloads Property AccessPermissions() As Integer
    Overloads Property DataType() As Short
    Overloads ReadOnly Property Quality() As Short
    Overloads ReadOnly Property Timestamp() As Date
    Overloads ReadOnly Property EUType() As EUTypesEnum
    Overloads Property EUInfo() As Object
    Overloads ReadOnly Property InUse() As Boolean
    Overloads ReadOnly Property Active() As Boolean
    Overloads Property AccessPaths() As Object
    ReadOnly Property SLIKTagProperties() As <MarshalAs(UnmanagedType.Interface)> ISLIKTagProperties
    Overloads Property UserData() As Object
    ''' <summary>
    ''' An omitted Quality is sent as -1, matching DefaultValues.SetVQT_Quality, and an omitted
    ''' Value as Nothing.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    Overloads Sub SetVQT(<[In]()> Optional ByVal Value As Object = Nothing, _
                         <[In]()> Optional ByVal Quality As Short = -1S, _
                         <[In]()> Optional ByVal Timestamp As DateTime = Nothing)
    ''' <summary>
    ''' A failure HRESULT from the server reaches the caller as an exception.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(14)> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    Sub SetTagPropertyValue(<[In](), [Optional]()> ByVal ID As Integer, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal PropertyValue As Object)
End Interface
