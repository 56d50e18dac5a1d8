Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property grid editor of SpecialButton.StringFormatFlag: a drop-down list in which each
''' StringFormats flag is ticked on or off.
''' </summary>
Public Class StringFormatsEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim svc As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        If svc Is Nothing Then Return value
        Dim current As Integer = CInt(value)
        Dim lst As New CheckedListBox With {.CheckOnClick = True, .BorderStyle = BorderStyle.None}
        For Each flag As SpecialButton.StringFormats In [Enum].GetValues(GetType(SpecialButton.StringFormats))
            If flag <> SpecialButton.StringFormats.None Then lst.Items.Add(flag, (current And flag) = flag)
        Next
        svc.DropDownControl(lst)
        Dim result As Integer = 0
        For Each flag As SpecialButton.StringFormats In lst.CheckedItems
            result = result Or flag
        Next
        Return CType(result, SpecialButton.StringFormats)
    End Function
End Class

''' <summary>
''' Shows SpecialButton.StringFormatFlag as its comma-separated flag names and reads them back.
''' </summary>
Public Class StringFormatsConverter
    Inherits EnumConverter

    Public Sub New()
        MyBase.New(GetType(SpecialButton.StringFormats))
    End Sub
End Class
