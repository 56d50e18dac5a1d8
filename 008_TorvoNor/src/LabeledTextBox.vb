' Pairs a control with a caption label that sits outside it in the same parent, to the left of the
' control's own position. The label is created in the constructor but only joins a form when
' OnParentChanged adds it to the parent's Controls. setControlsPosition then recomputes its text,
' size and position after every move, resize, gap change or caption change. Visible and Enabled
' are mirrored onto the label so it appears and disables together with the control.
Imports System.ComponentModel

Public Class LabeledTextBox

#Region "Disegno Containter"

    Protected _label As Label = Nothing 'Label

    Protected _LabelText As String = "" 'Etichetta
    Protected _offset As Integer = 5 'Offset Etichetta

    Public Sub New()
        InitializeComponent()
        ' The label has no parent yet; it is not shown anywhere until OnParentChanged places it
        ' beside the control.
        _label = New Label()

    End Sub

    <Category("Label")> _
    Public Property offset() As Integer
        Get
            Return _offset
        End Get
        Set(value As Integer)
            _offset = value
            setControlsPosition()
        End Set
    End Property

    <Category("Label")> _
    Public Property LabelText() As String
        Get
            Return _LabelText
        End Get
        Set(value As String)
            _LabelText = value
            setControlsPosition()
        End Set
    End Property

    <Category("Label")> _
    Public Property LabelForeColor() As Color
        Get
            Return IIf(_label Is Nothing, Nothing, _label.ForeColor)
        End Get
        Set(value As Color)
            If _label IsNot Nothing Then _label.ForeColor = value
        End Set
    End Property

    <Category("Label")> _
    Public Property LabelBackColor() As Color
        Get
            Return IIf(_label Is Nothing, Nothing, _label.BackColor)
        End Get
        Set(value As Color)
            If _label IsNot Nothing Then _label.BackColor = value
        End Set
    End Property

    <Category("Label")> _
    Public Property LabelFont() As Font
        Get
            Return IIf(_label Is Nothing, Nothing, _label.Font)
        End Get
        Set(value As Font)
            If _label IsNot Nothing Then _label.Font = value
        End Set
    End Property

    Protected Overridable Sub setControlsPosition()
        If _label IsNot Nothing Then
            _label.Text = _LabelText
            _label.AutoSize = True
            ' Coordinates are the parent's: Left 120, a 40-wide label and offset 5 give a label
            ' Left of 75, leaving exactly the gap before the control.
            _label.Left = Me.Left - _label.Width - _offset
            _label.Top = Me.Top + 3
        End If
    End Sub


    ''' <summary>
    ''' Adding the label to a new parent's Controls also takes it out of any previous parent, so the
    ''' label moves with the control; when the control loses its parent, the label is removed from
    ''' wherever it sits.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(e As System.EventArgs)
        If Me.Parent IsNot Nothing Then
            Me.Parent.Controls.Add(_label)
            setControlsPosition()
        ElseIf _label IsNot Nothing AndAlso _label.Parent IsNot Nothing Then
            _label.Parent.Controls.Remove(_label)
        End If
        MyBase.OnParentChanged(e)
    End Sub

    ''' <summary>
    ''' Each move re-places the label, whose position is taken from Me.Left and Me.Top.
    ''' </summary>
    Protected Overrides Sub OnLocationChanged(e As System.EventArgs)
        setControlsPosition()
        MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnResize(e As System.EventArgs)
        setControlsPosition()
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' Base handlers run first; then the label's visibility follows the control's, and
    ''' OnEnabledChanged does the same for Enabled.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            _label.Visible = True
        Else
            _label.Visible = False
        End If
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled Then
            _label.Enabled = True
        Else
            _label.Enabled = False
        End If
    End Sub

#End Region

End Class
