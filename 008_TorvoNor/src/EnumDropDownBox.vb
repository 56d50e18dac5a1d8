' Shows the member names of an enum, chosen by its simple type name, in a drop-down list and turns
' the chosen name back into its numeric value. Setting EnumType runs Fill, which asks GetEnumType
' to find that enum among the types of the executing assembly and loads its names as items.
' GetSelectedEnumValue repeats the same lookup to parse the selected name. In the designer,
' EnumSelectionStyleEditor supplies EnumType through a drop-down of enum names from the same
' assembly, and the chosen name string is what the property stores.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Security.Permissions

Imports RentaZa

Public Class EnumDropDownBox
    Inherits ComboBox

#Region "Public Interface"

    <NotifyParentPropertyAttribute(True), ParenthesizePropertyNameAttribute(True), BrowsableAttribute(True), DefaultValueAttribute(""), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), Editor(GetType(EnumSelectionStyleEditor), GetType(UITypeEditor))>
    Public Property EnumType() As String
        Get
            Return _EnumType
        End Get
        Set(ByVal value As String)
            ' The list is refilled only on a real change, and value must not be Nothing because
            ' Equals is called on it.
            If Not value.Equals(_EnumType) Then
                _EnumType = value
                Fill()
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer and the code editor so the generated enum names are not serialized
    ''' into the form; the list is rebuilt from EnumType instead.
    ''' </summary>
    <Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Overloads ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return MyBase.Items
        End Get
    End Property

#End Region

    ''' <summary>
    ''' GetEnumType returns this enum when no name matches, so an unset or unknown EnumType shows
    ''' the single item Undefined.
    ''' </summary>
    Public Enum eDummy
        Undefined
    End Enum

#Region "Member Variables"

    Private _EnumType As String = ""
    Private _ListOfEnums As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New(ByVal ListOfEnums As Boolean)
        SuspendLayout()

        _ListOfEnums = ListOfEnums

        DropDownStyle = ComboBoxStyle.DropDownList
        FormattingEnabled = True
        Size = New System.Drawing.Size(145, 21)
        Cursor = Cursors.Hand
        ResumeLayout(False)

        ' EnumType is still empty here, so no enum matches and a new box lists eDummy's Undefined.
        Fill()
        Invalidate()

    End Sub

    Public Sub New()
        Me.New(False)
    End Sub

#End Region

    Private Sub Fill()
        SuspendLayout()

        ' The handlers are detached before they are attached again below, so refilling a filled
        ' list does not stack duplicate MouseHover and MouseLeave subscriptions.
        If Items.Count > 0 Then
            Try
                RemoveHandler Me.MouseHover, AddressOf me_MouseHover
                RemoveHandler Me.MouseLeave, AddressOf Me_MouseLeave
            Catch ex As Exception
            End Try

            Items.Clear()
        End If

        Dim myType As Type = GetEnumType(_EnumType)
        Me.Items.AddRange(System.[Enum].GetNames(myType))

        AddHandler Me.MouseHover, New EventHandler(AddressOf me_MouseHover)
        AddHandler Me.MouseLeave, New EventHandler(AddressOf Me_MouseLeave)

        ResumeLayout(False)
    End Sub

    Private Sub me_MouseHover(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Me_MouseLeave(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    Private Function GetEnumType(name As String) As Type

        Dim found As Boolean = False

        Dim x As Assembly = Assembly.GetExecutingAssembly()

        Dim aType As Type = Nothing

        ' A type that cannot be loaded here (the WPF ColorSelector under Mono) makes GetTypes
        ' throw; the types that did load are searched.
        Dim allTypes() As Type
        Try
            allTypes = x.GetTypes
        Catch ex As ReflectionTypeLoadException
            allTypes = ex.Types
        End Try

        ' Matching uses Name without the namespace, so the first enum with that name in GetTypes
        ' order wins. aType is overwritten by every enum scanned, but it is returned only once
        ' found is True.
        For Each myType As Type In allTypes
            If myType IsNot Nothing AndAlso myType.IsEnum = True Then
                aType = myType

                If myType.Name = name Then
                    found = True
                    Exit For
                End If
            End If
        Next

        If found Then
            Return aType
        Else
            Return GetType(eDummy)
        End If

    End Function

    Public Function GetSelectedEnumValue() As Integer
        If Me.SelectedIndex > -1 Then
            Dim myType As Type = GetEnumType(_EnumType)

            ' Items hold enum names, so with an enum containing Green = 5, selecting "Green"
            ' parses to 5; the Object result is converted to Integer on return.
            Dim myValue As String = Items(SelectedIndex).ToString

            Return [Enum].Parse(myType, myValue)
        Else
            ' -1 signals that nothing is selected.
            Return -1
        End If
    End Function

End Class

<PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
Friend Class EnumSelectionStyleEditor
    Inherits System.Drawing.Design.UITypeEditor

    Private editor_service As IWindowsFormsEditorService

    Public Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    ''' <summary>
    ''' Gets the drop-down service; without it, the base editor's EditValue is returned instead.
    ''' </summary>
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        editor_service = _
            DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)),  _
            IWindowsFormsEditorService)

        If editor_service Is Nothing Then Return MyBase.EditValue(provider, value)

        'create the list box control
        Dim listbox_box As New ListBox
        listbox_box.BorderStyle = BorderStyle.None
        AddHandler listbox_box.SelectedIndexChanged, AddressOf Listbox_ItemSelected
        listbox_box.Sorted = True

        'cycle through your list and add all the stuff to it
        Dim x As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim aType As Type = Nothing
        For Each myType As Type In x.GetTypes
            If myType.IsEnum = True Then
                Dim NewId As Integer = listbox_box.Items.Add(myType.Name)
                If value.ToString = myType.Name Then
                    Dim tmpId = NewId
                End If
            End If
        Next

        ' Preselects the current EnumType name. IndexOf gives -1, meaning no selection, when that
        ' name is not among the listed enums.
        listbox_box.SelectedIndex = listbox_box.Items.IndexOf(value.ToString)

        'This does the work of showing the dropdown list;
        'It will not return until the dropDown GUI is closed
        editor_service.DropDownControl(listbox_box)

        Dim Val As String = ""

        ' If the drop-down closes without a choice, the previous name is kept.
        If listbox_box.SelectedItem Is Nothing Then
            Val = value.ToString
        Else
            Val = listbox_box.SelectedItem.ToString
        End If
        listbox_box.Dispose()

        Return Val
    End Function

    'This event will close the dropdown the instant someone clicks on an item
    Private Sub Listbox_ItemSelected(ByVal sender As Object, ByVal e As EventArgs)
        ' Closing the drop-down ends the blocking DropDownControl call in EditValue, which then
        ' reads SelectedItem.
        editor_service.CloseDropDown()
    End Sub

End Class
