Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
''' <summary>
''' Drop-down property-grid editor for a GUID string. EditValue shows a list holding "Auto Generate"
''' and the current value, and CloseDropDown shuts the drop-down as soon as the selection changes.
''' Choosing Auto Generate replaces the value with a fresh GUID. edSvc is captured in EditValue and
''' reused by CloseDropDown, so the handler only acts while an edit is under way.
''' </summary>
Friend Class GUIDEditor
    Inherits UITypeEditor
    Private edSvc As IWindowsFormsEditorService
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If Not (provider Is Nothing) Then
            edSvc = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        End If
        If Not (edSvc Is Nothing) Then
            Dim lb As New ListBox
            AddHandler lb.SelectedIndexChanged, AddressOf Me.CloseDropDown
            lb.Items.Add("Auto Generate")
            ' An unset value has no item of its own; Auto Generate is still offered.
            If Not (value Is Nothing) Then lb.Items.Add(CType(value, String))
            ' Room for exactly two rows; IntegralHeight keeps partial rows from showing.
            lb.Height = lb.ItemHeight * 2
            lb.IntegralHeight = True
            lb.BorderStyle = BorderStyle.None
            edSvc.DropDownControl(lb)
            Dim SelectedValue As String
            SelectedValue = CType(lb.SelectedItem(), String)
            ' If the drop-down closes with nothing picked, SelectedItem is Nothing, the comparison
            ' fails and the original value is returned unchanged.
            If SelectedValue = "Auto Generate" Then
                ' Produces the braced, upper-case form, 38 characters long including the braces.
                value = "{" & System.Guid.NewGuid.ToString.ToUpper() & "}"
            End If
        End If
        Return value
    End Function
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Sub CloseDropDown(ByVal Sender As Object, ByVal eventArgs As EventArgs)
        If Not (edSvc Is Nothing) Then
            edSvc.CloseDropDown()
        End If
    End Sub

End Class
