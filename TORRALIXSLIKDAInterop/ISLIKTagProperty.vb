Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Runtime.CompilerServices
''' <summary>
''' Dual COM view of one tag property returned by ISLIKTagProperties.Item and Add: Name and ID are
''' read-only, while Value, DataType and AssociatedTagName can be set.
''' </summary>
<ComImport(),
TypeLibType(TypeLibTypeFlags.FDual Or TypeLibTypeFlags.FDispatchable), _
InterfaceType(ComInterfaceType.InterfaceIsDual), _
Guid("2C4D11F6-09D5-11D6-A2A6-0001024220DD")> _
Public Interface ISLIKTagProperty
    <DispId(0)> Property Value() As Object
    <DispId(1)> ReadOnly Property Name() As String
    <DispId(2)> ReadOnly Property ID() As Integer
    <DispId(3)> Property DataType() As System.Int16
    <DispId(4)> Property AssociatedTagName() As <MarshalAs(UnmanagedType.BStr)> String
End Interface
