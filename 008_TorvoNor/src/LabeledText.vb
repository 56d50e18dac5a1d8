' Combines a text box and a caption label in one control, and exposes the box's editing properties
' and the label's text, colors, font and gap as its own properties. Each setter forwards the value
' to the inner control and invalidates. The label setters also call setControlsPosition, which
' places the box to the right of the auto-sized label and resizes the whole control to fit both.
' Location changes, size changes and Resize events from either inner control all lead back into
' setControlsPosition, so the layout is rebuilt whenever the caption, font, gap or box size
' changes. Visible and Enabled are copied onto the label.
Imports System.ComponentModel

Public Class LabeledText

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        If container IsNot Nothing Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "TextBox Properties"

    ''' <summary>
    ''' Resizing the box raises its Resize event, which TB_Resize turns into a new layout, so the
    ''' control's width follows; Refresh then repaints at once rather than waiting for the next
    ''' paint message.
    ''' </summary>
    <Browsable(True), NotifyParentProperty(True), EditorBrowsable(EditorBrowsableState.Always)> _
    Public Property TextboxSize() As Size
        Get
            Return _TextBox.Size
        End Get
        Set(value As Size)
            _TextBox.Size = value
            Me.Invalidate()
            Me.Refresh()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property Lines() As String()
        Get
            Return _TextBox.Lines
        End Get
        Set(value As String())
            _TextBox.Lines = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property MaxLength() As Integer
        Get
            Return _TextBox.MaxLength
        End Get
        Set(value As Integer)
            _TextBox.MaxLength = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property Multiline() As Boolean
        Get
            Return _TextBox.Multiline
        End Get
        Set(value As Boolean)
            _TextBox.Multiline = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property Passwordchar() As Char
        Get
            Return _TextBox.PasswordChar
        End Get
        Set(value As Char)
            _TextBox.PasswordChar = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property [ReadOnly]() As Boolean
        Get
            Return _TextBox.ReadOnly
        End Get
        Set(value As Boolean)
            _TextBox.ReadOnly = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property Scrollbars() As Boolean
        Get
            ' Reports True for any ScrollBars value other than None, so a box set to only
            ' Horizontal or only Vertical elsewhere also reads True.
            Return CBool(_TextBox.ScrollBars)
        End Get
        Set(value As Boolean)
            ' Only Both or None is ever written, so one-direction scroll bars cannot be chosen
            ' through this property.
            _TextBox.ScrollBars = If(value, System.Windows.Forms.ScrollBars.Both, System.Windows.Forms.ScrollBars.None)
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property ShortcutsEnabled() As Boolean
        Get
            Return _TextBox.ShortcutsEnabled
        End Get
        Set(value As Boolean)
            _TextBox.ShortcutsEnabled = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Declared Overloads rather than Overrides, so it hides Control.Text: code that holds this
    ''' control through a Control reference reads and writes the control's own Text, not the box's.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> Overloads _
    Public Property Text() As String
        Get
            Return _TextBox.Text
        End Get
        Set(value As String)
            _TextBox.Text = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property WordWrap() As Boolean
        Get
            Return _TextBox.WordWrap
        End Get
        Set(value As Boolean)
            _TextBox.WordWrap = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property UseSystemPasswordChar() As Boolean
        Get
            Return _TextBox.UseSystemPasswordChar
        End Get
        Set(value As Boolean)
            _TextBox.UseSystemPasswordChar = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property TextAlign() As HorizontalAlignment
        Get
            Return _TextBox.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            _TextBox.TextAlign = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), NotifyParentProperty(True)> _
    Public Property HideSelection() As Boolean
        Get
            Return _TextBox.HideSelection
        End Get
        Set(value As Boolean)
            _TextBox.HideSelection = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Label Properties"

    ''' <summary>
    ''' Gap in pixels between the label's right edge and the box; changing it re-runs the layout, so
    ''' the box position and the control width both move.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), Category("Label"), NotifyParentProperty(True)> _
    Public Property offset() As Integer
        Get
            Return _offset
        End Get
        Set(value As Integer)
            _offset = value
            setControlsPosition()
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stored in _LabelText and copied onto the label only inside setControlsPosition, so the
    ''' caption and the layout update together.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), Category("Label"), NotifyParentProperty(True)> _
    Public Property LabelText() As String
        Get
            Return _LabelText
        End Get
        Set(value As String)
            _LabelText = value
            setControlsPosition()
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), Category("Label"), NotifyParentProperty(True)> _
    Public Property LabelForeColor() As Color
        Get
            Return IIf(_Label Is Nothing, Nothing, _Label.ForeColor)
        End Get
        Set(value As Color)
            ' Without a label the new color is dropped without an error; the same holds for the
            ' back color and font setters.
            If _Label IsNot Nothing Then _Label.ForeColor = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), Category("Label"), NotifyParentProperty(True)> _
    Public Property LabelBackColor() As Color
        Get
            Return IIf(_Label Is Nothing, Nothing, _Label.BackColor)
        End Get
        Set(value As Color)
            If _Label IsNot Nothing Then _Label.BackColor = value
            Me.Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Always), Browsable(True), Category("Label"), NotifyParentProperty(True)> _
    Public Property LabelFont() As Font
        Get
            Return IIf(_Label Is Nothing, Nothing, _Label.Font)
        End Get
        Set(value As Font)
            ' A new font can change the auto-sized label's width, which raises _Label.Resize and
            ' so re-runs the layout through TB_Resize.
            If _Label IsNot Nothing Then _Label.Font = value
            Me.Invalidate()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Backing fields for LabelText and offset; the defaults give an empty caption and a 5-pixel
    ''' gap.
    ''' </summary>
    Protected _LabelText As String = ""
    Protected _offset As Integer = 5

    ''' <summary>
    ''' Overridable so a subclass can change the layout; nothing happens until the label exists.
    ''' </summary>
    Protected Overridable Sub setControlsPosition()
        If _Label IsNot Nothing Then
            _Label.Text = _LabelText
            ' AutoSize is set before the label's Width is read below, so the width used fits the
            ' caption just assigned.
            _Label.AutoSize = True
            _Label.Top = Me.Top + 3
            ' With a 31-wide label, an offset of 5 and a 100-wide box this gives a width of 136.
            Me.Width = _TextBox.Width + If(_Label IsNot Nothing, _Label.Width, 0) + _offset
            ' With the same numbers, a 31-wide label and an offset of 5 put the box at x = 36,
            ' right after the label and the gap.
            _TextBox.Left = _Label.Width + _offset
            ' Height follows the box alone. Setting Width and Height raises OnResize, which calls
            ' this method again; that second pass computes the same size, so no further Resize
            ' follows.
            Me.Height = _TextBox.Height

        End If
    End Sub


    ''' <summary>
    ''' Moving the control re-runs the layout because the label's Top is derived from the control's
    ''' own Top.
    ''' </summary>
    Protected Overrides Sub OnLocationChanged(e As System.EventArgs)
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    ''' <summary>
    ''' Any resize, including the ones this layout causes itself, rebuilds the layout, so the width
    ''' set by setControlsPosition replaces any width set from outside.
    ''' </summary>
    Protected Overrides Sub OnResize(e As System.EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' Base handlers run first; the label's visibility then copies the control's, so hiding the
    ''' control hides the caption too.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            _Label.Visible = True
        Else
            _Label.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for Enabled: the label greys out and comes back with the control.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled Then
            _Label.Enabled = True
        Else
            _Label.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' One handler for both inner controls: a new box size, or a label whose auto-size width
    ''' changed after a caption or font change, both lead to a fresh layout.
    ''' </summary>
    Private Sub TB_Resize(sender As Object, e As EventArgs) Handles _TextBox.Resize, _Label.Resize
        setControlsPosition()

    End Sub
End Class
