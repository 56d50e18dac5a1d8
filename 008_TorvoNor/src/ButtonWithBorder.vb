' A WinForms Button that paints an extra border over the standard button face. Three
' designer-visible appearance properties, backed by private fields, pick the border kind, its line
' style and its colour. Each setter repaints only when the value actually changes, so the next
' paint uses the new settings. OnPaint lets the base class draw first, then adds the border on
' top.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Public Class ButtonWithBorder
    Inherits Button
    ''' <summary>
    ''' Starts as None, so the control looks like a plain Button until a border kind is chosen.
    ''' </summary>
    Private _BorderStyle As BorderStyle = BorderStyle.None
    ''' <summary>
    ''' This line style and the colour below are read only in the FixedSingle branch of OnPaint.
    ''' </summary>
    Private _ButtonBorderStyle As ButtonBorderStyle = ButtonBorderStyle.None
    Private _BorderColor As Color = Color.Black
    <Description("Specify Border Style")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <RefreshProperties(RefreshProperties.All)>
    <Category("Appearance")>
    Property BorderStyle As BorderStyle
        Get
            Return _BorderStyle
        End Get
        Set(value As BorderStyle)
            ' Skipping equal values avoids a needless repaint.
            If Not _BorderStyle.Equals(value) Then
                _BorderStyle = value
                Invalidate()
            End If
        End Set
    End Property
    <Description("Specify Border Line Style.Only valud for Border Style 'Fixed Single'")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <RefreshProperties(RefreshProperties.All)>
    <DefaultValue(GetType(ButtonBorderStyle), "0")>
    <Category("Appearance")>
    Property ButtonBorderStyle As ButtonBorderStyle
        Get
            Return _ButtonBorderStyle
        End Get
        Set(value As ButtonBorderStyle)
            If Not _ButtonBorderStyle.Equals(value) Then
                _ButtonBorderStyle = value
                Invalidate()
            End If
        End Set
    End Property
    <Description("Specify Border Color. Only valud for Border Style 'Fixed Single'")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <RefreshProperties(RefreshProperties.All)>
    <Category("Appearance")>
    Property BorderColor As Color
        Get
            Return _BorderColor
        End Get
        Set(value As Color)
            If Not _BorderColor.Equals(value) Then
                _BorderColor = value
                Invalidate()
            End If
        End Set
    End Property

    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        ' The base face is drawn first so the border painted afterwards stays on top.
        MyBase.OnPaint(pevent)
        Select Case _BorderStyle
            Case Windows.Forms.BorderStyle.None

            Case Windows.Forms.BorderStyle.FixedSingle
                ' With ButtonBorderStyle left at None, DrawBorder draws nothing, so FixedSingle
                ' also needs a line style.
                ControlPaint.DrawBorder(pevent.Graphics, ClientRectangle, _BorderColor, _ButtonBorderStyle)
            Case Windows.Forms.BorderStyle.Fixed3D
                ' The 3D border uses neither the colour nor the line style.
                ControlPaint.DrawBorder3D(pevent.Graphics, ClientRectangle)
        End Select
    End Sub
End Class
