Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Security
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

''' <summary>
''' Dual COM collection of a tag's properties, reached through ISLIKTag.SLIKTagProperties. Item, the
''' default member at DispId 0, looks up an ISLIKTagProperty by an Object specifier. Add creates a
''' property from a name, numeric ID and initial value, and Remove and Clear delete properties.
''' GetEnumerator is marshaled to a .NET IEnumerator so For Each works.
''' </summary>
<ComImport(), _
TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable), _
InterfaceType(ComInterfaceType.InterfaceIsDual), _
Guid("2C4D11F4-09D5-11D6-A2A6-0001024220DD")> _
 Public Interface ISLIKTagProperties
    Inherits IEnumerable
    <DispId(1)> ReadOnly Property Count() As Integer
    <TypeLibFunc(TypeLibFuncFlags.FRestricted)> _
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(-4)> _
    Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator
    <DispId(0)> Default ReadOnly Property Item(ByVal ItemSpecifier As Object) As <MarshalAs(UnmanagedType.Interface)> ISLIKTagProperty
    ''' <summary>
    ''' An omitted AssociatedTagName is sent as an empty string, the same as
    ''' DefaultValues.Add_AssociatedTagName.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(2)> _
    Function Add(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal Name As String, <[In]()> ByVal ID As Integer, <[In]()> ByVal InitialValue As Object, <[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal AssociatedTagName As String = "") As <MarshalAs(UnmanagedType.Interface)> ISLIKTagProperty
    ''' <summary>
    ''' Takes an Object specifier, just as Item does.
    ''' </summary>
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(3)> _
    Sub Remove(<[In]()> ByVal ItemSpecifier As Object)
    <SuppressUnmanagedCodeSecurity()> _
    <MethodImpl(MethodImplOptions.InternalCall)> _
    <DispId(4)> _
    Sub Clear()
End Interface
