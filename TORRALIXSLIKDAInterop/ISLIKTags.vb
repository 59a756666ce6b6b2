Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Security
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
''' <summary>
''' Dual COM collection of the server's tags, returned by ISLIKServer3.SLIKTags. Add creates a tag
''' and returns its ISLIKTag, and Item looks one up through the default member (DispId 0). Remove
''' and Clear delete tags. GetEnumerator (DispId -4) is marshaled to a .NET IEnumerator so For Each
''' works over the collection.
''' </summary>
<ComImport(), _
     Guid("AAE489E1-08FC-11D6-A2A5-0001024220DD"), _
     InterfaceType(ComInterfaceType.InterfaceIsDual), _
     TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)> _
Public Interface ISLIKTags
    Inherits IEnumerable
    <DispId(1)> ReadOnly Property Count() As Integer
    <TypeLibFunc(TypeLibFuncFlags.FRestricted)> _
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(-4)> _
    Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator
    <DispId(0)> Default ReadOnly Property Item(<[In]()> ByVal ItemSpecifier As Object) As <MarshalAs(UnmanagedType.Interface)> ISLIKTag
    ''' <summary>
    ''' An omitted InitialQuality is 192 (&amp;HC0, as in DefaultValues.Add_InitialQuality), an
    ''' omitted InitialTimestamp is sent as Date's default value, and omitted AccessPaths as
    ''' Nothing. AccessPermissions is a plain Integer here.
    ''' </summary>
    <DispId(2), SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    Function Add(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal Name As String, _
                 <[In]()> ByVal AccessPermissions As Integer, _
                 <[In]()> ByVal InitialValue As Object, _
                 <[In]()> Optional ByVal InitialQuality As Short = 192S, _
                 <[In]()> Optional ByVal InitialTimestamp As Date = Nothing, _
                 <[In]()> Optional ByVal AccessPaths As Object = Nothing) As <MarshalAs(UnmanagedType.Interface)> ISLIKTag
    <DispId(3), SuppressUnmanagedCodeSecurity()> _
        <MethodImpl(MethodImplOptions.InternalCall)> _
        Sub Remove(<[In]()> ByVal ItemSpecifier As Object)
    <DispId(4), SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    Sub Clear()
End Interface
