Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Runtime.CompilerServices
''' <summary>
''' COM import of an IUnknown-based interface for walking a tag namespace. QueryOrganization reports
''' whether the namespace is hierarchical or flat, ChangeBrowsePosition moves the current position,
''' and Browse fills Items with the names found there after the type, string, data-type and access
''' filters are applied. GetFullyQualifiedTagName and GetAccessPaths then resolve a browsed name.
''' Because there is no dispatch support, calls bind by vtable slot, so member order must stay as
''' declared.
''' </summary>
<ComImport(), _
 System.Runtime.InteropServices.Guid("A754481E-F92D-4d54-BC84-2ED8F3AE344F"), _
 InterfaceType(ComInterfaceType.InterfaceIsIUnknown), _
 TypeLibType(TypeLibTypeFlags.FOleAutomation)> _
Public Interface ISLIKBrowser2
    <SuppressUnmanagedCodeSecurity()> _
    Sub QueryOrganization(ByRef NameSpaceType As NameSpaceTypesEnum)
    <SuppressUnmanagedCodeSecurity()> _
    Function ChangeBrowsePosition(ByVal BrowseDirection As BrowseDirsEnum, <MarshalAs(UnmanagedType.BStr)> ByVal Branch As String) As Integer
    <SuppressUnmanagedCodeSecurity()> _
    Function Browse(ByVal BrowseFilterType As BrowseFilterTypesEnum, <MarshalAs(UnmanagedType.BStr)> ByVal FilterString As String, ByVal DataTypeFilter As Integer, ByVal AccessRightsFilter As Integer, ByRef Items() As String) As Integer
    <SuppressUnmanagedCodeSecurity()> _
    Function GetFullyQualifiedTagName(<MarshalAs(UnmanagedType.BStr)> ByVal ItemName As String, <MarshalAs(UnmanagedType.BStr)> ByRef TagName As String, ByRef Flags As Integer) As Integer
    <SuppressUnmanagedCodeSecurity()> _
    Function GetAccessPaths(<MarshalAs(UnmanagedType.BStr)> ByVal TagName As String, ByRef AccessPaths() As String) As Integer
End Interface
