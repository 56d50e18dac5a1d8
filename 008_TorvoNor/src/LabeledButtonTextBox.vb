' Provides a labeled text box with an optional general-purpose button beside it, whose only job is
' to relay its click as LabeledButtonClick. The button is a sibling in the parent's Controls,
' placed by setControlsPosition; the parent, location and size overrides call it, and so do the
' drawButton and buttonText setters on every change. The button shows only while this control is
' visible and drawButton is true, and its Enabled follows this control's. With ButtonAutoSize off,
' as the constructor sets it, layout moves the button but leaves its size to ButtonSize.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System

Public Class LabeledButtonTextBox
    Inherits LabeledTextBox
    '*********************************************************
    '*                   Events                              *
    '*********************************************************
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    Public Shadows Event LabeledButtonClick As ButtonClickDelegate

    '*********************************************************
    '*               class data members                      *
    '*********************************************************
    Protected Shadows _button As Button
    ''' <summary>
    ''' Starts False, so the button stays hidden until drawButton is set.
    ''' </summary>
    Protected _drawButton As Boolean = False
    Protected _buttonText As String = ""

    '*********************************************************
    '*               class constructor
    '*********************************************************
    Public Sub New()
        InitializeComponent()
        _button = New Button
        ' With AutoSize False, width and height come from ButtonSize; setControlsPosition resizes
        ' the button only when ButtonAutoSize is true.
        _button.Cursor = Cursors.Hand
        _button.AutoSize = False
    End Sub
    '*********************************************************
    '*               class properties                        *
    '*********************************************************
    Public Property drawButton As Boolean
        Get
            Return _drawButton
        End Get
        Set(ByVal value As Boolean)
            _drawButton = value
            ' Applies the new visibility immediately rather than waiting for the next move or
            ' resize.
            setControlsPosition()
        End Set
    End Property
    Public Property buttonText As String
        Get
            Return _buttonText
        End Get
        Set(ByVal value As String)
            _buttonText = value
            ' Re-runs layout so the caption, and with autosize the width, update immediately.
            setControlsPosition()
        End Set
    End Property
    '**********************************************************
    '*               Button exposed properties                *
    '**********************************************************
    <Category("Button")> _
    Public Property ButtonAutoSize As Boolean
        Get
            Return IIf(_button Is Nothing, Nothing, _button.AutoSize)
        End Get
        Set(ByVal value As Boolean)
            ' Takes effect on the next setControlsPosition call, for example after a move, a
            ' resize or a buttonText change.
            If Not _button Is Nothing Then _button.AutoSize = value
        End Set
    End Property
    <Category("Button")> _
    Public Property ButtonSize As Size
        Get
            Return IIf(_button Is Nothing, Nothing, _button.Size)
        End Get
        Set(ByVal value As Size)
            If Not _button Is Nothing Then _button.Size = value
        End Set
    End Property
    <Category("Button")> _
    Public Property ButtonForeColor As Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.ForeColor)
        End Get
        Set(ByVal value As Color)
            If Not _button Is Nothing Then _button.ForeColor = value
        End Set
    End Property

    <Category("Button")> _
    Public Property ButtonBackColor As Color
        Get
            Return IIf(_button Is Nothing, Nothing, _button.BackColor)
        End Get
        Set(ByVal value As Color)
            If Not _button Is Nothing Then _button.BackColor = value
        End Set
    End Property
    <Category("Button")> _
    Public Property ButtonFont As Font
        Get
            Return IIf(_button Is Nothing, Nothing, _button.Font)
        End Get
        Set(ByVal value As Font)
            If Not _button Is Nothing Then _button.Font = value
        End Set
    End Property

    <Category("Button")> _
    Public Property ButtonFlatAppearance As FlatStyle
        Get
            Return IIf(_button Is Nothing, Nothing, _button.FlatStyle)
        End Get
        Set(ByVal value As FlatStyle)
            If Not _button Is Nothing Then _button.FlatStyle = value
        End Set
    End Property

    <Category("Button")> _
    Public Property ButtonTextAlign As ContentAlignment
        Get
            Return IIf(_button Is Nothing, Nothing, _button.TextAlign)
        End Get
        Set(ByVal value As ContentAlignment)
            If Not _button Is Nothing Then _button.TextAlign = value
        End Set
    End Property
    '****************************************************************************
    '*                 Controls functionality                                   *
    '****************************************************************************
    Protected Overrides Sub OnParentChanged(e As EventArgs)
        If Not Parent Is Nothing Then
            Me.Parent.Controls.Add(_button)
            ' Removing before adding keeps exactly one Click subscription across repeated parent
            ' changes.
            RemoveHandler _button.Click, AddressOf Me.OnButtonClick
            AddHandler _button.Click, AddressOf Me.OnButtonClick
            setControlsPosition()
        ElseIf Not _button.Parent Is Nothing Then
            ' When this control leaves its parent, the button is taken off its old parent too, so
            ' it is not left there alone.
            _button.Parent.Controls.Remove(_button)
        End If
        MyBase.OnParentChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(e As System.EventArgs)
        ' The button does not move with this control, so each location or size change repositions
        ' it.
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        ' The button is visible only when this control is shown and drawButton is true; every
        ' other combination hides it.
        If Me.Visible Then
            If _drawButton Then
                _button.Visible = True
            Else
                _button.Visible = False
            End If
        Else
            _button.Visible = False
        End If
    End Sub
    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' A sibling does not inherit Enabled from this control, so the state is mirrored by hand.
        If Me.Enabled Then
            _button.Enabled = True
        Else
            _button.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Places the button _offset pixels right of this control and top-aligned. Only with autosize
    ''' does it match this control's height and take the caption width plus 15 px: a caption
    ''' measuring 40.3 px gives a 55 px button.
    ''' </summary>
    Protected Overrides Sub setControlsPosition()
        MyBase.setControlsPosition()
        If Not _button Is Nothing Then
            _button.Text = _buttonText
            _button.Left = Me.Left + Me.Width + _offset
            _button.Top = Me.Top
            If _button.AutoSize Then
                _button.Height = Me.Height
                Dim graphic As Graphics = Me.CreateGraphics()
                _button.Width = CInt(graphic.MeasureString(_buttonText, _button.Font).Width) + 15
                graphic.Dispose()
            End If

            ' Reapplies the same visibility rule as OnVisibleChanged, because layout also runs
            ' after drawButton changes.
            If Not _drawButton Then
                _button.Visible = False
            Else
                If Me.Visible Then
                    _button.Visible = True
                Else
                    _button.Visible = False
                End If
            End If
        End If
    End Sub
    '****************************************************************************
    '*                         Events
    '****************************************************************************
    Protected Overridable Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Forwards the button as sender unchanged; no dialog opens and Text does not change here.
        RaiseEvent LabeledButtonClick(sender, e)
    End Sub
End Class
