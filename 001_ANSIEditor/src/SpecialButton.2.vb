' Draws and drives a custom button control that also acts as a form's default or cancel button.
' Every state change goes through the same redraw sequence: GetPoints, then Invalidate, then an
' immediate OnPaint on a Graphics taken from the window handle. A mnemonic key, or space or line
' feed when _ShowFocus is set, fakes a press: it sets _State to Clicked, redraws, raises Click,
' pauses, then calls OnMouseLeave. Shared helpers darken, gray and convert colors and rectangles
' for the paint helpers, which layer gradient highlights over a rounded path from
' GetRoundedRectPath.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class SpecialButton
    Inherits System.Windows.Forms.UserControl
    Implements IButtonControl

    ' Private variables
    ' Events

    ' Methods
    Protected Sub Me_CheckChanged(ByVal Sender As Object, ByVal e As EventArgs)

        'Redraw the control
        GetPoints()
        ' Invalidate only queues a later repaint, while the direct OnPaint call below draws at
        ' once, so the new look appears before the rest of the handler runs.
        Invalidate()
        Using g As Graphics = Graphics.FromHwnd(Handle)
            OnPaint(New PaintEventArgs(g, ClientRectangle))
        End Using

    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        ' The base call raises SizeChanged first, so subscribers see the new size before the
        ' control redraws.
        MyBase.OnSizeChanged(e)

        'This will refresh AutoSize on the child, if needed
        Width = Width
        Height = Height

        'Redraw the control
        GetPoints()
        Invalidate()
        Using g As Graphics = Graphics.FromHwnd(Handle)
            OnPaint(New PaintEventArgs(g, ClientRectangle))
        End Using

    End Sub

    ''' <summary>
    ''' Floor rounds toward negative infinity, so 2.7 gives 2 and -2.3 gives -3, unlike CInt, which
    ''' rounds to nearest even. Values outside the Decimal or Int32 range, or NaN, throw
    ''' OverflowException.
    ''' </summary>
    Private Function DoubleToInt(ByVal value As Double) As Integer

        Return Decimal.ToInt32(Decimal.Floor(New Decimal(value)))

    End Function

    ''' <summary>
    ''' _Active gates ChromeEffectPaint, so disabling the button also drops its chrome layer on the
    ''' next paint.
    ''' </summary>
    Protected Sub Me_EnabledChanged(ByVal Sender As Object, ByVal e As EventArgs)

        If Enabled = True Then
            _Cursor = Cursors.Hand
            _Active = True
        Else
            _Cursor = Cursors.Default
            _Active = False
        End If

        Invalidate()

    End Sub

    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean

        ' Returning False lets the key pass on to other controls' mnemonics.
        If Not (Enabled AndAlso Visible) Then Return False
        Try
            Dim pos As Integer = Text.IndexOf("&")
            If (pos > -1) And (pos < Text.Length) Then
                ' Only the first '&' in Text is used, and the character right after it is the
                ' access key; the Catch turns a missing character after it into an unhandled key.
                Dim letter As Char = Text.ToCharArray()(pos + 1)
                ' The comparison ignores case, so "&Save" answers to both S and s.
                If Char.ToLower(letter) = Char.ToLower(charCode) Then
                    ' The state is set before painting so the pressed look is what gets drawn.
                    _State = States.Clicked

                    'Redraw the control
                    GetPoints()
                    Invalidate()
                    Using g As Graphics = Graphics.FromHwnd(Handle)
                        OnPaint(New PaintEventArgs(g, ClientRectangle))
                    End Using

                    'Raise the click event
                    OnClick(EventArgs.Empty)

                    'Just kind of wait for a little while before changing the color back
                    Threading.Thread.Sleep(50)
                    ' The sleep blocks the UI thread for 50 ms so the pressed drawing stays
                    ' visible, then OnMouseLeave runs as if the pointer had left.
                    OnMouseLeave(EventArgs.Empty)

                    ' True tells WinForms the mnemonic was handled, so no other control receives
                    ' it.
                    Return True
                End If
            End If

        Catch ex As IndexOutOfRangeException

        End Try
        Return False
    End Function

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)

        ' Only space and the line-feed character (code 10) trigger a press; a carriage return
        ' (code 13) does not.
        If _ShowFocus AndAlso (e.KeyChar = Char.Parse(" ") Or e.KeyChar = Char.Parse(vbLf)) Then
            _State = States.Clicked

            'Redraw the control
            GetPoints()
            Invalidate()
            Using g As Graphics = Graphics.FromHwnd(Handle)
                OnPaint(New PaintEventArgs(g, ClientRectangle))
            End Using

            'Raise the click event
            OnClick(EventArgs.Empty)

            'Just kind of wait for a little while before changing the color back
            Threading.Thread.Sleep(25)
            OnMouseLeave(EventArgs.Empty)
        End If

    End Sub
    ''' <summary>
    ''' X follows Alignment and Y follows LineAlignment, with a 2-pixel margin on the Near and Far
    ''' edges. For a 100x40 area and a 16x16 image, Center gives X=42 and Y=12, and Far gives X=82.
    ''' </summary>
    Private Shared Function ImageLocation(ByVal sf As StringFormat, ByVal Area As SizeF, ByVal ImageArea As SizeF) As PointF
        Dim Location As New PointF()

        Select Case sf.Alignment
            Case StringAlignment.Center
                Location.X = (Area.Width - ImageArea.Width) / 2
            Case StringAlignment.Near
                Location.X = CSng(2)
            Case StringAlignment.Far
                Location.X = Area.Width - ImageArea.Width - 2
        End Select

        Select Case sf.LineAlignment
            Case StringAlignment.Center
                Location.Y = (Area.Height - ImageArea.Height) / 2
            Case StringAlignment.Near
                Location.Y = CSng(2)
            Case StringAlignment.Far
                Location.Y = Area.Height - ImageArea.Height - 2
        End Select

        Return Location

    End Function
    ''' <summary>
    ''' Adds DimDegree to each channel and clamps it to 0–255, so a negative degree darkens. For
    ''' example (200,100,10) with -50 gives (150,50,0). The result is always opaque, because only R,
    ''' G and B are passed to FromArgb.
    ''' </summary>
    Public Shared Function DimTheColor(ByVal DimColor As Color, ByVal DimDegree As Integer) As Color

        If DimColor = Color.Transparent Or DimDegree = 0 Then Return DimColor

        Dim Red As Integer = CInt(DimColor.R) + DimDegree
        Dim Green As Integer = CInt(DimColor.G) + DimDegree
        Dim Blue As Integer = CInt(DimColor.B) + DimDegree

        If Red > 255 Then Red = 255
        If Green > 255 Then Green = 255
        If Blue > 255 Then Blue = 255

        If Red < 0 Then Red = 0
        If Green < 0 Then Green = 0
        If Blue < 0 Then Blue = 0

        Return Color.FromArgb(Red, Green, Blue)

    End Function
    Public Shared Function GrayTheColor(ByVal GrayColor As Color) As Color
        Dim gray As Integer
        ' Weighted luminance: pure red gives 255*0.3 = 76.5, which CInt rounds to the even 76.
        ' White stays 255, and the alpha is kept.
        gray = CInt((GrayColor.R * 0.3 + GrayColor.G * 0.59 + GrayColor.B * 0.11))
        Return Color.FromArgb(GrayColor.A, gray, gray, gray)
    End Function

    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)

        ' Check for transparency

        If BackColor.Equals(Color.Transparent) Then bHasTransparentBackground = True
        ' always call the base paint, but only call it for the Background if the color is transparent
        MyBase.OnPaintBackground(pevent)

        ' BackColor here is the shadowed property below, so the fill uses _BackColor. Only the
        ' clip rectangle is filled, the area being repainted.
        If Not bHasTransparentBackground Then
            Using backgroundBrush As New SolidBrush(BackColor)
                pevent.Graphics.FillRectangle(backgroundBrush, pevent.ClipRectangle)
            End Using
        End If

    End Sub

    Public Shared Function RectF2Rect(ByVal r As RectangleF) As Rectangle
        ' CInt rounds to nearest even rather than truncating, so an X of 2.5 becomes 2 and 3.5
        ' becomes 4.
        Return New Rectangle(CInt(r.X), CInt(r.Y), CInt(r.Width), CInt(r.Height))
    End Function

    ''' <summary>
    ''' Shrinks the rectangle by the padding and shifts it inward; (0,0,100,40) with padding L5 T3
    ''' R7 B1 becomes (5,3,88,36). A padding larger than the size leaves a negative width or height.
    ''' </summary>
    Friend Shared Function AdjustRect(ByVal BaseRect As RectangleF, ByVal Pad As Padding) As RectangleF
        With BaseRect
            .Width -= Pad.Horizontal
            .Height -= Pad.Vertical
            .Offset(Pad.Left, Pad.Top)
            Return BaseRect
        End With
    End Function

    Friend Shared Function AdjustRect(ByVal BaseRect As Rectangle, ByVal Pad As Padding) As Rectangle
        With BaseRect
            .Width -= Pad.Horizontal
            .Height -= Pad.Vertical
            .Offset(Pad.Left, Pad.Top)
            Return BaseRect
        End With
    End Function

    Private Sub CheckedBorder3DPaint(ByRef e As System.Windows.Forms.PaintEventArgs)
        ' Draws only when the button is checked, _CheckedBorder3D is set and the control is
        ' enabled.
        If Checked = True And _CheckedBorder3D = True And Enabled Then
            Dim MyRectangle As Rectangle = ClientRectangle
            ' The highlight is a fixed 24x24 square, not the button size. It starts 2 pixels up
            ' and left of the control's top-left corner.
            MyRectangle.Size = New Point(24, 24)
            MyRectangle.Location = New Point(MyRectangle.Left - 2, MyRectangle.Top - 2)

            'Make sure there is no path at start
            Dim MyPath As GraphicsPath = Nothing

            'Get the new path
            MyPath = GetRoundedRectPath(MyRectangle, _Radius)

            'End the Path
            MyPath.CloseFigure()

            'Create a brush
            Dim MyBrush As New PathGradientBrush(MyPath)

            ' LightYellow and BolderColor are opaque, while DarkBlue and DarkRed have alpha 128,
            ' so they let what is beneath show through.
            Dim LightYellow As Color = Color.FromArgb(255, 255, 255, 0)
            Dim DarkBlue As Color = Color.FromArgb(128, 0, 28, 82)
            Dim DarkRed As Color = Color.FromArgb(128, 10, 0, 0)
            Dim BolderColor As Color = Color.FromArgb(255, 0, 0, 0)

            Dim CB As New ColorBlend()

            CB.Colors = New Color() {DarkRed, LightYellow, DarkBlue}
            CB.Positions = New Single() {0.0F, 0.5F, 1.0F}

            MyBrush.InterpolationColors = CB

            Dim MyBlend As New Blend()

            MyBlend.Factors = New Single() {0.2F, 0.8F}
            MyBlend.Positions = New Single() {0.0F, 1.0F}
            MyBrush.Blend = MyBlend

            MyBrush.SurroundColors = New Color() {BolderColor}
            MyBrush.SetSigmaBellShape(CSng(0.7 / 3.75), 1)

            MyBrush.FocusScales = New PointF(0.5F, 0.4F)

            MyBrush.CenterPoint = New Point(12, 12)

            'Draw the Hilite

            e.Graphics.FillPath(MyBrush, MyPath)

            MyBrush.Dispose()
            MyPath.Dispose()

        End If
    End Sub

    ' Chrome Effect
    Private Sub ChromeEffectPaint(ByRef e As PaintEventArgs)

        ' _Active is cleared whenever the control is disabled, so disabled buttons never get this
        ' effect.
        If _ChromeEffect And _Active Then

            ' SourceOver blends the semi-transparent layers with what is already drawn instead of
            ' replacing those pixels.
            e.Graphics.CompositingMode = CompositingMode.SourceOver

            'Make sure there is no path at start
            Dim MyPath As GraphicsPath = Nothing

            'Get the new path
            MyPath = GetRoundedRectPath(ClientRectangle, 2)

            'End the Path
            MyPath.CloseFigure()

            'Create a brush
            Dim MyBrush As New PathGradientBrush(MyPath)

            'Control Colors
            Dim DarkBaseColor As Color = DimTheColor(_NormalColorA, _ChromeIntensity * -1)
            ' Alpha values grow with intensity and are capped at 255; at intensity 50 the light
            ' center has alpha 100 and the dark rim 150. A negative intensity gives a negative
            ' alpha, which makes Color.FromArgb throw.
            Dim LightBaseColor As Color = Color.FromArgb(Math.Min(255, _ChromeIntensity * 2), _ChromeLightBaseColor.R, _ChromeLightBaseColor.G, _ChromeLightBaseColor.B)
            Dim BlendBrightColor As Color = DimTheColor(LightBaseColor, _ChromeIntensity * -1)
            BlendBrightColor = Color.FromArgb(Math.Min(255, _ChromeIntensity * 3), BlendBrightColor.R, BlendBrightColor.G, BlendBrightColor.B)
            DarkBaseColor = Color.FromArgb(Math.Min(255, _ChromeIntensity * 3), DarkBaseColor.R, DarkBaseColor.G, DarkBaseColor.B)

            'Set Brush colors
            MyBrush.SurroundColors = New Color() {DarkBaseColor}
            MyBrush.CenterColor = LightBaseColor

            'Set the center point of the effect for the upper left
            MyBrush.CenterPoint = New Point(CInt(ClientRectangle.Width / 4 * 3), CInt(ClientRectangle.Height / 4 * 3))
            'Draw the Hilite
            e.Graphics.FillPath(MyBrush, MyPath)

            ' The second pass reuses the same brush and path, changing only the center color and
            ' point, so the two highlights overlap. On a 100x40 button the centers are (75,30) and
            ' then (80,24).
            MyBrush.CenterColor = BlendBrightColor
            'Set the center point of the effect for the lower right
            MyBrush.CenterPoint = New Point(CInt(ClientRectangle.Width / 5 * 4), CInt(ClientRectangle.Height / 5 * 3))
            'Draw the Hilite
            e.Graphics.FillPath(MyBrush, MyPath)

            MyBrush.Dispose()
            MyPath.Dispose()

        End If
    End Sub

    ' Properties
    Public Function ShouldSerializeForeColor() As Boolean
        ' The designer writes ForeColor into generated code only when it differs from opaque
        ' white; ResetForeColor restores that value.
        Return IIf(ForeColor = Color.FromArgb(255, 255, 255, 255), False, True)
    End Function

    Public Overloads Sub ResetForeColor()
        ForeColor = Color.FromArgb(255, 255, 255, 255)
    End Sub

    ''' <summary>
    ''' The setter stores the value only in _BackColor and invalidates; it does not assign
    ''' MyBase.BackColor.
    ''' </summary>
    <System.ComponentModel.Category("Appearance")> _
    Public Overloads Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
            Invalidate()
        End Set
    End Property

    Public Function ShouldSerializeBackColor() As Boolean
        ' Transparent is the default, so it is never written out by the designer.
        Return IIf(BackColor = Color.Transparent, False, True)
    End Function

    Public Overloads Sub ResetBackColor()
        BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Together with the attributes, making AutoSize private hides it from the property grid,
    ''' IntelliSense and designer serialization.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Overloads Property AutoSize() As Boolean
        Get
            Return _AutoSize
        End Get
        Set(ByVal value As Boolean)
            _AutoSize = value
            Invalidate()
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Overloads Property Cursor() As Cursor
        Get
            ' This returns _Cursor, the field that Me_EnabledChanged switches between Hand and
            ' Default.
            Return _Cursor
        End Get
        Set(ByVal value As Cursor)
            _Cursor = value
            Invalidate()
        End Set
    End Property
End Class
