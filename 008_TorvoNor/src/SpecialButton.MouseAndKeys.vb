' Drives the button's look from input. Each mouse handler sets _State to Normal, MouseOver or
' Clicked, then calls GetPoints and Invalidate, and most handlers do nothing while _Active is
' false. The Enter key stands in for the mouse: key down sets Clicked and calls OnClick, and key
' up calls OnMouseUp(Nothing). OnClick acts only in the Clicked state. It passes the DialogResult
' to the form and updates Checked. The reflection helpers let CheckChecking clear Checked on the
' controls of a radio group.
Imports System
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl


    Protected Overrides Sub OnMouseHover(e As System.EventArgs)
        MyBase.OnMouseHover(e)
        ' A hover while the control lacks focus but still shows MouseOver is handled as a leave,
        ' which resets state, cursor and drawing.
        If (Me.Focused = False And _State = SpecialButton.States.MouseOver) Then
            OnMouseLeave(e)
        End If
    End Sub


    Protected Overrides Sub OnMouseMove(mevent As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(mevent)

    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        ' While inactive, even the base call is skipped, so MouseLeave subscribers are not raised.
        If Not _Active Then Exit Sub
        MyBase.OnMouseLeave(e)
        _Cursor = Cursors.Default
        _State = SpecialButton.States.Normal
        GetPoints()
        Invalidate()
        ' FindForm returns Nothing when the control is on no form; the empty Catch then leaves the
        ' form cursor unchanged.
        Try
            FindForm.Cursor = Cursors.Default
        Catch ex As Exception

        End Try

    End Sub

    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        If Not _Active Then Exit Sub
        MyBase.OnMouseEnter(e)
        _Cursor = Cursors.Hand
        _State = SpecialButton.States.MouseOver
        GetPoints()
        ' Entering takes focus, so Enter and Tab reach this control, and OnLeave or OnLostFocus
        ' reset it later.
        If (Me.Focused = False) Then Me.Focus()
        Invalidate()
        Try
            FindForm.Cursor = Cursors.Hand
        Catch ex As Exception

        End Try

    End Sub


    Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
        If Not _Active Then Exit Sub
        ' e is Nothing when called from OnKeyUp, so a keyboard release raises no MouseUp event.
        If e IsNot Nothing Then MyBase.OnMouseUp(e)
        _State = SpecialButton.States.MouseOver
        GetPoints()
        Invalidate()
    End Sub

    Protected Overrides Sub OnKeyDown(kevent As System.Windows.Forms.KeyEventArgs)

        MyBase.OnKeyDown(kevent)
        If kevent.KeyCode = Keys.Enter Then

            ' OnClick acts only when _State is Clicked, so it is set first.
            _State = SpecialButton.States.Clicked
            OnClick(EventArgs.Empty)
            Invalidate()
        ElseIf kevent.KeyCode = Keys.Tab Then
            Me.OnMouseLeave(EventArgs.Empty)
            Invalidate()
        End If
    End Sub


    Protected Overrides Sub OnKeyUp(kevent As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(kevent)
        If kevent.KeyCode = Keys.Enter Then
            OnMouseUp(Nothing)
            Invalidate()
        End If

    End Sub

    Protected Overrides Sub OnLeave(e As System.EventArgs)
        MyBase.OnLeave(e)
        OnMouseLeave(e)
        Invalidate()

    End Sub

    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        If Not _Active Then Exit Sub
        MyBase.OnMouseDown(e)
        ' OnClick only acts while _State is Clicked, so this press is what lets a mouse click
        ' through.
        _State = SpecialButton.States.Clicked
        GetPoints()
        Invalidate()
    End Sub

    ''' <summary>
    ''' For a checked RadioButton, this sets Checked to False on every control in _RadioButtonGroup
    ''' that has a RadioButtonGroup property.
    ''' </summary>
    Private Sub CheckChecking()
        Dim c As Object
        If _ControlStyle = SpecialButton.eControlStyle.RadioButton Then
            If _Checked = True Then
                If _RadioButtonGroup IsNot Nothing Then
                    If _RadioButtonGroup.Controls.Count > 0 Then
                        For Each c In _RadioButtonGroup.Controls
                            If hasProperty("RadioButtonGroup", c) Then
                                SetPropertyFromPropertyName("Checked", False, c)
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnClick(e As System.EventArgs)


        If (Not _Active) OrElse (_State <> SpecialButton.States.Clicked) Then Exit Sub

        ' Like a Button, a DialogResult other than None is handed to the form, which closes a modal
        ' form.
        Dim frm As Form = FindForm()
        If frm IsNot Nothing AndAlso myDialogResult <> System.Windows.Forms.DialogResult.None Then frm.DialogResult = myDialogResult
        MyBase.OnClick(e)
        ' A click only ever checks a radio button; CheckBox style toggles through the Checked
        ' property, so its setter runs.
        If _ControlStyle = SpecialButton.eControlStyle.RadioButton AndAlso _Checked = False Then
            Checked = True
        End If

        If _ControlStyle = SpecialButton.eControlStyle.CheckBox Then
            Checked = Not Checked
        End If


    End Sub

    Public Function hasProperty(ByVal PropertyName As String, ByVal obj As Control, Optional FullTypeName As String = "") As Boolean

        Dim Ret As Boolean = False
        If obj Is Nothing Then Return Ret


        Dim Info As System.Reflection.PropertyInfo = Nothing
        Info = obj.GetType.GetProperty(PropertyName)
        If (Info IsNot Nothing) Then

            ' A property counts only when it is both readable and writable.
            If (Info.CanRead And Info.CanWrite) Then
                Return True
            End If
            Return False
        End If
        Return False


    End Function

    Public Function hasProperty(ByVal PropertyName As String, ByRef Obj As Object, Optional FullTypeName As String = "") As Boolean
        Dim Ret As Boolean = False

        If Obj Is Nothing Then Return Ret

        Dim Members() As System.Reflection.MemberInfo

        'gets the descriptor based on the Propertyname
        Dim PD As ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(Obj).Find(PropertyName, True)

        ' The runtime type is looked up by name in the executing assembly, so types from other
        ' assemblies give False. Any member with the name counts, not only properties.
        Dim ObjType As Type = System.Reflection.Assembly.GetExecutingAssembly.GetType(Obj.GetType.ToString)
        If ObjType Is Nothing Then Return False
        Members = ObjType.GetMember(PropertyName)
        If Members.Length > 0 Then Return True
        Return False

    End Function

    Public Sub SetPropertyFromPropertyName(ByVal PropertyName As String, ByVal PropertyValue As Object, ByRef Obj As Object, Optional FullTypeName As String = "")

        If Obj Is Nothing Then Exit Sub
        Dim IsCntrl As Boolean = False
        Try
            ' A non-control throws InvalidCastException here, which is caught and leaves IsCntrl
            ' False.
            If CType(Obj, Control) IsNot Nothing Then IsCntrl = True
        Catch ex As Exception

        End Try

        If Not IsCntrl Then
            Obj.GetType.InvokeMember(PropertyName, Reflection.BindingFlags.SetProperty, Nothing, Obj, New Object() {PropertyValue})
        Else

            'gets the descriptor based on the Propertyname
            Dim PD As ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(Obj).Find(PropertyName, True)
            ' Find ignores case, and a name with no descriptor leaves PD as Nothing, which makes
            ' SetValue throw.
            PD.SetValue(Obj, PropertyValue)
        End If

    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        OnMouseLeave(e)
        Invalidate()
    End Sub

End Class
