''' <summary>
''' Checks the control wrapper outside a form and the drop-down GUID editor of the CLSID property.
''' DesignerHost acts as the forms designer: asked for the editor service it returns itself, and its
''' DropDownControl selects the chosen item at once, so EditValue reads the pick as soon as the
''' drop-down call returns.
''' </summary>
Public Class InteropTests

    <Fact>
    Public Sub AServerWithoutItsControlRefusesCalls()
        Using server As New SLIKServer()
            ' A SLIKServer made with New and never shown has no control behind it, so property
            ' reads and calls alike throw.
            Assert.Throws(Of AxHost.InvalidActiveXStateException)(Function() server.SLIKTags)
            Assert.Throws(Of AxHost.InvalidActiveXStateException)(Sub() server.StartServer())
        End Using
    End Sub

    ''' <summary>Plays the forms designer's part: it shows the drop-down and picks an item, or none.</summary>
    Private Class DesignerHost
        Implements IServiceProvider, IWindowsFormsEditorService

        Private ReadOnly pick As String

        Public Sub New(pick As String)
            Me.pick = pick
        End Sub

        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
        End Function

        Public Sub DropDownControl(control As Control) Implements IWindowsFormsEditorService.DropDownControl
            ' Setting SelectedItem raises SelectedIndexChanged, which makes the editor call
            ' CloseDropDown, a no-op here; with no pick nothing is selected.
            If pick IsNot Nothing Then CType(control, ListBox).SelectedItem = pick
        End Sub

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Function ShowDialog(dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Return DialogResult.None
        End Function
    End Class

    <Fact>
    Public Sub TheGuidEditorGeneratesANewGuidOrKeepsTheValue()
        ' The editor is found the way the designer finds it, through the CLSID property's
        ' descriptor.
        Dim editor = CType(TypeDescriptor.GetProperties(GetType(SLIKServer))("CLSID").GetEditor(GetType(UITypeEditor)), UITypeEditor)
        Const old As String = "{00000000-0000-0000-0000-000000000001}", guid As String = "^\{[0-9A-F]{8}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{12}\}$"

        Dim generated = CStr(editor.EditValue(Nothing, New DesignerHost("Auto Generate"), old))
        Assert.Matches(guid, generated)
        Assert.NotEqual(old, generated)

        Assert.Equal(old, editor.EditValue(Nothing, New DesignerHost(Nothing), old))
        ' An unset property is offered auto generation too.
        Assert.Matches(guid, CStr(editor.EditValue(Nothing, New DesignerHost("Auto Generate"), Nothing)))
    End Sub

End Class
