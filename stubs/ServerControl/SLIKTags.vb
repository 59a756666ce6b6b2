' Stand-in for the server control's tag collection (stubs/): the real control is a Windows ActiveX
' control that can't be had here. It keeps the tags that the program adds and their values.

''' <summary>
''' The tags in the order they were added; Item finds one by name or by 1-based index.
''' </summary>
Public Class SLIKTags
    Implements ISLIKTags

    Private ReadOnly tags As New List(Of SLIKTag)

    Public ReadOnly Property Count As Integer Implements ISLIKTags.Count
        Get
            Return tags.Count
        End Get
    End Property

    ''' <summary>Nothing where no tag has that name or index.</summary>
    Default Public ReadOnly Property Item(ItemSpecifier As Object) As ISLIKTag Implements ISLIKTags.Item
        Get
            If TypeOf ItemSpecifier Is String Then Return tags.Find(Function(tag) tag.Name = CStr(ItemSpecifier))
            Dim index = CInt(ItemSpecifier)
            Return If(index >= 1 AndAlso index <= tags.Count, tags(index - 1), Nothing)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements ISLIKTags.GetEnumerator, IEnumerable.GetEnumerator
        Return tags.GetEnumerator()
    End Function

    Public Function Add(Name As String, AccessPermissions As Integer, InitialValue As Object, Optional InitialQuality As Short = 192S, Optional InitialTimestamp As Date = Nothing, Optional AccessPaths As Object = Nothing) As ISLIKTag Implements ISLIKTags.Add
        Dim tag As New SLIKTag(Name) With {.AccessPermissions = AccessPermissions, .AccessPaths = AccessPaths}
        tag.SetVQT(InitialValue, InitialQuality, InitialTimestamp)
        tags.Add(tag)
        Return tag
    End Function

    Public Sub Remove(ItemSpecifier As Object) Implements ISLIKTags.Remove
        tags.Remove(CType(Item(ItemSpecifier), SLIKTag))
    End Sub

    Public Sub Clear() Implements ISLIKTags.Clear
        tags.Clear()
    End Sub
End Class

''' <summary>
''' One tag: its name, access, data type and its value, quality and timestamp.
''' </summary>
Public Class SLIKTag
    Implements ISLIKTag

    Public Sub New(name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property Name As String Implements ISLIKTag.Name
    Public ReadOnly Property Value As Object Implements ISLIKTag.Value
    Public ReadOnly Property Quality As Short Implements ISLIKTag.Quality
    Public ReadOnly Property Timestamp As Date Implements ISLIKTag.Timestamp
    Public Property AccessPermissions As Integer Implements ISLIKTag.AccessPermissions
    Public Property DataType As Short Implements ISLIKTag.DataType
    Public Property EUInfo As Object Implements ISLIKTag.EUInfo
    Public Property AccessPaths As Object Implements ISLIKTag.AccessPaths
    Public Property UserData As Object Implements ISLIKTag.UserData

    Public ReadOnly Property EUType As EUTypesEnum Implements ISLIKTag.EUType
    Public ReadOnly Property InUse As Boolean Implements ISLIKTag.InUse
    Public ReadOnly Property Active As Boolean Implements ISLIKTag.Active

    ''' <summary>Tag properties are not kept by the stand-in.</summary>
    Public ReadOnly Property SLIKTagProperties As ISLIKTagProperties Implements ISLIKTag.SLIKTagProperties

    Public Sub SetVQT(Optional Value As Object = Nothing, Optional Quality As Short = -1S, Optional Timestamp As Date = Nothing) Implements ISLIKTag.SetVQT
        _Value = Value
        _Quality = Quality
        _Timestamp = Timestamp
    End Sub

    Public Sub SetTagPropertyValue(Optional ID As Integer = 0, Optional PropertyValue As Object = Nothing) Implements ISLIKTag.SetTagPropertyValue
    End Sub
End Class
