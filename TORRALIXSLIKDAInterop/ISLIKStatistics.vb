Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Security
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
''' <summary>
''' Dual COM collection returned by ISLIKServer3.SLIKStatistics. For Each works because
''' GetEnumerator, at the standard COM enumerator DispId -4, is marshaled into a .NET IEnumerator by
''' EnumeratorToEnumVariantMarshaler. Item is the default member (DispId 0), takes an Object
''' specifier and returns a plain Object.
''' </summary>
<ComImport(), _
 Guid("AAE489E4-08FC-11D6-A2A5-0001024220DD"), _
 InterfaceType(ComInterfaceType.InterfaceIsDual), _
 TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable)> _
Public Interface ISLIKStatistics
    Inherits IEnumerable
    <DispId(1)> _
    ReadOnly Property Count() As Integer
    <TypeLibFunc(TypeLibFuncFlags.FRestricted)> _
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(-4)> _
    Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator


    <System.Runtime.InteropServices.DispId(0)> Default ReadOnly Property Item(<[In]()> ByVal ItemSpecifier As Object) As Object
End Interface
