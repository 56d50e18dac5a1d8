' A WinForms control that lets the user pick a colour from a hue/saturation field, a lightness
' bar, six sliders and six text boxes for R, G, B, H, S and L. InitSelectors paints the field and
' the grey bar once on load. Mouse picks in either one store a position, and RecalculateHSL turns
' it into an HSL value and a Color, writes the six boxes and sets the swatch, whose
' BackColorChanged raises ColorChanged. Slider drags copy their value into the matching box, and
' box edits push a clamped byte back into the matching slider, with the shared bUpdating flag
' stopping either side from re-entering the other. The Color setter takes the same output route
' for a colour given from outside.
Imports TorvoNor.CustomPanelControl
Imports RentaZa.Media
Public Class ColorPicker
    Public Event ColorChanged As EventHandler(Of Color)
#Region "Control and Event Declarations" '{ Control and Event Declarations

    ''' <summary>
    ''' Current colour, kept in step with _HSL by RecalculateHSL and the Color setter; Red, Green
    ''' and Blue read from it.
    ''' </summary>
    Private _Color As Color
    ''' <summary>
    ''' Current HSL value that Hue, Saturation and Lightness read from.
    ''' </summary>
    Private _HSL As HSL

    ''' <summary>
    ''' Turns box text into a byte, clamping to 0..255: "300" gives 255, "-5" gives 0, and "" or
    ''' "abc" gives 0.
    ''' </summary>
    Private Function ValueTest(ByVal val As String) As Byte
        If val = "" Or Not IsNumeric(val) Then
            Return 0
        Else
            Dim lval As Integer = CInt(val)
            If lval > 255 Then
                Return 255
            ElseIf lval < 0 Then
                Return 0
            Else
                Return lval
            End If
        End If
    End Function
    ''' <summary>
    ''' Same clamping as ValueTest, read straight from RValue; OrElse ensures CInt only runs on
    ''' numeric text.
    ''' </summary>
    Private ReadOnly Property RedVal() As Byte
        Get
            If RValue.Text = "" OrElse Not IsNumeric(RValue.Text) Then Return 0
            Dim lval As Integer = CInt(RValue.Text)
            If lval > 255 Then
                Return 255
            ElseIf lval < 0 Then
                Return 0
            Else
                Return lval
            End If
        End Get
    End Property
    Private ReadOnly Property GreenVal() As Byte
        Get
            If GValue.Text = "" OrElse Not IsNumeric(GValue.Text) Then Return 0
            Dim lval As Integer = CInt(GValue.Text)
            If lval > 255 Then
                Return 255
            ElseIf lval < 0 Then
                Return 0
            Else
                Return lval
            End If
        End Get
    End Property
    Private ReadOnly Property BlueVal() As Byte
        Get
            If BValue.Text = "" OrElse Not IsNumeric(BValue.Text) Then Return 0
            Dim lval As Integer = CInt(BValue.Text)
            If lval > 255 Then
                Return 255
            ElseIf lval < 0 Then
                Return 0
            Else
                Return lval
            End If
        End Get
    End Property

    ''' <summary>
    ''' The swatch is the single place ColorChanged is raised from, so any path that sets
    ''' CurrColor.BackColor to a new colour notifies listeners.
    ''' </summary>
    Private Sub CurrColorChange(ByVal Sender As Object, ByVal e As EventArgs) Handles CurrColor.BackColorChanged
        RaiseEvent ColorChanged(Me, CurrColor.BackColor)
    End Sub

    Private Sub ColorPicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitSelectors()
    End Sub

    ''' <summary>
    ''' Builds both selector images on load; the 256 by 256 size matches the 0..255 clamping that
    ''' the mouse handlers and RecalculateHSL rely on.
    ''' </summary>
    Private Sub InitSelectors()
        Dim h As Integer, s As Integer
        Dim bmp As New Bitmap(256, 256, Imaging.PixelFormat.Format32bppArgb)
        Dim iData As New MyImageData(bmp)
        Dim newCol As Color
        Dim newScreenCol As HSL
        For s = 0 To 255
            For h = 0 To 255
                ' Hue runs along the first index (x) and saturation falls from 255 at row 0 to 0
                ' at row 255, all at lightness 128. RecalculateHSL reads a picked row y back as
                ' saturation 255 - y, so it matches this drawing.
                newScreenCol = New HSL(CByte(h), CByte(255 - s), CByte(128))
                newCol = newScreenCol.Color
                iData.A(h, s) = 255
                iData.R(h, s) = newCol.R
                iData.G(h, s) = newCol.G
                iData.B(h, s) = newCol.B
            Next
        Next
        bmp = iData.ToBitmap
        Me.HueSatSel.BackgroundImage = bmp
        Me.HueSatSel.BackgroundImageLayout = ImageLayout.Center
        Me.HueSatSel.Invalidate()

        ' The lightness bar is 15 rows of the same grey ramp, with column h painted grey h, so
        ' column x corresponds to lightness x.
        bmp = New Bitmap(256, 15, Imaging.PixelFormat.Format32bppArgb)
        iData = New MyImageData(bmp)
        For s = 0 To 14
            For h = 0 To 255
                iData.A(h, s) = 255
                iData.R(h, s) = h
                iData.G(h, s) = h
                iData.B(h, s) = h
            Next
        Next
        Me.LightSel.Image = iData.ToBitmap.Clone
    End Sub
#End Region
#Region "Selector Control Properties and Mouse Events" '{ Selector Controls...

    ''' <summary>
    ''' Stored mirrored as (255 - x, 255 - y). RecalculateHSL undoes the X mirror but uses Y as is,
    ''' giving saturation 255 - y.
    ''' </summary>
    Private HueSatPos As New Point
    ''' <summary>
    ''' Starts the lightness bar at mid scale, which is also where the arrow is first drawn.
    ''' </summary>
    Private LightPos As Integer = 128
    ''' <summary>
    ''' Acts only while the left button is down, so dragging keeps updating the colour.
    ''' </summary>
    Private Sub HueSatSel_Action(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HueSatSel.MouseClick, HueSatSel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The 256 by 256 image is drawn centred in the field, so the point is taken relative to it.
            Dim x As Integer = e.X - (HueSatSel.ClientSize.Width - HueSatSel.BackgroundImage.Width) \ 2
            Dim y As Integer = e.Y - (HueSatSel.ClientSize.Height - HueSatSel.BackgroundImage.Height) \ 2
            ' Clamping lets a drag that leaves the image keep the nearest edge value.
            If x > 255 Then
                x = 255
            ElseIf x < 0 Then
                x = 0
            End If

            If y > 255 Then
                y = 255
            ElseIf y < 0 Then
                y = 0
            End If

            HueSatPos = New Point(255 - x, 255 - y)
            RecalculateHSL()
        End If
    End Sub

    Private Sub LightSel_Action(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LightSel.MouseClick, LightSel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The bar is not centred, so e.X is used directly as the lightness.
            Dim x As Integer = e.X
            If x > 255 Then
                x = 255
            ElseIf x < 0 Then
                x = 0
            End If
            LightPos = x
            RecalculateHSL()
        End If
    End Sub

    ''' <summary>
    ''' Makes the colour from the point picked in the hue/saturation field (stored mirrored) and
    ''' the lightness bar, on the same 0..255 scales InitSelectors drew them with, and shows it in
    ''' the HSL and RGB boxes and in the swatch, which raises ColorChanged.
    ''' </summary>
    Private Sub RecalculateHSL()
        ' Example: a pick at x = 8, y = 40 is stored as (247, 215), giving h = 8 and s = 215. This
        ' is the same hue and saturation InitSelectors painted at that pixel.
        Dim h As Byte = CByte(255 - HueSatPos.X)
        Dim s As Byte = CByte(HueSatPos.Y)
        Dim l As Byte = CByte(LightPos)
        _HSL = New HSL(h, s, l)
        _Color = _HSL.Color
        ' Each text write fires TextInputValueChange, which moves the matching slider to follow.
        HSL_HValue.Text = h
        HSL_SValue.Text = s
        HSL_LValue.Text = l
        RValue.Text = _Color.R
        GValue.Text = _Color.G
        BValue.Text = _Color.B
        CurrColor.BackColor = _Color
        ' Repaints the panel so the arrow moves under the new LightPos.
        pLightSel.Invalidate()
    End Sub

#End Region
#Region "Text Box Properties and Events" '{ Test Box propertied and Events...

#Region "RGB Integer Text Box Events" '{ RGB Integer Text Box Events...

    ''' <summary>
    ''' Shared re-entry guard for SelValue and TextInputValueChange, so a slider-driven text write
    ''' does not push its value back into the slider.
    ''' </summary>
    Private bUpdating As Boolean = False
    ''' <summary>
    ''' Copies a dragged slider's value into its text box. It only updates the box; no colour is
    ''' recalculated here.
    ''' </summary>
    Private Sub SelValue(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RGB_RSlider.MouseClick, RGB_RSlider.MouseMove, RGB_GSlider.MouseClick, RGB_GSlider.MouseMove, RGB_BSlider.MouseClick, RGB_BSlider.MouseMove, HSL_HSlider.MouseClick, HSL_HSlider.MouseMove, HSL_LSlider.MouseClick, HSL_LSlider.MouseMove, HSL_SSlider.MouseClick, HSL_SSlider.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bUpdating Then Exit Sub
            bUpdating = True
            ' Dispatch is by control Name, so every slider must carry a distinct name.
            Select Case CType(sender, CustomPanelControl).Name
                Case HSL_HSlider.Name
                    Me.HSL_HValue.Text = HSL_HSlider.Value
                Case HSL_SSlider.Name
                    Me.HSL_SValue.Text = HSL_SSlider.Value
                Case HSL_LSlider.Name
                    Me.HSL_LValue.Text = HSL_LSlider.Value
                Case RGB_RSlider.Name
                    Me.RValue.Text = RGB_RSlider.Value
                Case RGB_GSlider.Name
                    Me.GValue.Text = RGB_GSlider.Value
                Case RGB_BSlider.Name
                    Me.BValue.Text = RGB_BSlider.Value
            End Select
            Me.bUpdating = False
        End If
    End Sub
#End Region
#Region "HSL/RGB Text Box Events" '{ HSL / RGB Text Box Events...

    Private bSetControls As Boolean

    ''' <summary>
    ''' Pushes an edited box value into its slider. Empty or non-numeric text moves the slider to 0.
    ''' </summary>
    Private Sub TextInputValueChange(ByVal sender As Object, ByVal e As EventArgs) Handles RValue.TextChanged, BValue.TextChanged, GValue.TextChanged, HSL_SValue.TextChanged, HSL_LValue.TextChanged, HSL_HValue.TextChanged
        If bUpdating Then Exit Sub
        bUpdating = True
        Dim val As Byte = ValueTest(CType(sender, TextBox).Text)

        Select Case CType(sender, Control).Name
            Case HSL_HValue.Name
                Me.HSL_HSlider.Value = val
            Case HSL_SValue.Name
                Me.HSL_SSlider.Value = val
            Case HSL_LValue.Name
                Me.HSL_LSlider.Value = val
            Case RValue.Name
                Me.RGB_RSlider.Value = val
            Case GValue.Name
                Me.RGB_GSlider.Value = val
            Case BValue.Name
                Me.RGB_BSlider.Value = val
        End Select

        bUpdating = False
    End Sub
#End Region

#End Region
#Region "Enable/Disable Selection/Cancel Buttons" '{ Dialog box type properties...

    Private _ShowSelectButton As Boolean
    Public Property ShowSelectButton As Boolean
        Get
            Return _ShowSelectButton
        End Get
        Set(value As Boolean)
            ' Changes visibility and repaints only when the value actually differs.
            If Not _ShowSelectButton.Equals(value) Then
                _ShowSelectButton = value
                If _ShowSelectButton Then
                    btnSelect.Visible = True
                Else
                    btnSelect.Visible = False
                End If
                Me.Invalidate()
            End If
        End Set
    End Property

    Private _ShowCancelButton As Boolean
    Public Property ShowCancelButton As Boolean
        Get
            Return _ShowCancelButton
        End Get
        Set(value As Boolean)
            If Not _ShowCancelButton.Equals(value) Then
                _ShowCancelButton = value
                If _ShowCancelButton Then
                    btnCancel.Visible = True
                Else
                    btnCancel.Visible = False
                End If
                Me.Invalidate()
            End If
        End Set
    End Property

#End Region
#Region "Color/RGB/HSL Property declarations" '{ Color / RGB / HSL Property Declarations...

    ''' <summary>
    ''' Setting fills the boxes from the given colour. It does not move HueSatPos or LightPos, so
    ''' the lightness arrow stays where it was.
    ''' </summary>
    Public Property Color As Color
        Get
            Return _Color
        End Get
        Set(value As Color)
            ' Shows the colour in the boxes and the swatch, as a pick in the field does.
            _Color = value
            _HSL = New HSL(value)
            ' Hue is scaled from 0..360 to 0..255, and saturation and lightness from 0..1.
            ' Example: hue 180 gives 127.5, which CByte rounds to 128.
            HSL_HValue.Text = CByte(_HSL.Hue * 255 / 360)
            HSL_SValue.Text = CByte(_HSL.Saturation * 255)
            HSL_LValue.Text = CByte(_HSL.Lightness * 255)
            RValue.Text = value.R
            GValue.Text = value.G
            BValue.Text = value.B
            CurrColor.BackColor = value
        End Set
    End Property

    Public ReadOnly Property Red As Integer
        Get
            Return _Color.R
        End Get
    End Property

    Public ReadOnly Property Green As Integer
        Get
            Return _Color.G
        End Get
    End Property

    Public ReadOnly Property Blue As Integer
        Get
            Return _Color.B
        End Get
    End Property

    ''' <summary>
    ''' Hue, Saturation and Lightness return the stored HSL's own values, not the 0..255 box scale.
    ''' </summary>
    Public ReadOnly Property Hue As Double
        Get
            Return _HSL.Hue
        End Get
    End Property

    Public ReadOnly Property Saturation As Double
        Get
            Return _HSL.Saturation
        End Get
    End Property

    Public ReadOnly Property Lightness As Double
        Get
            Return _HSL.Lightness
        End Get
    End Property

#End Region
#Region "Color Text Change Events" '{ Color/Text Change Events...

    Private lstControls As List(Of Control)
    ''' <summary>
    ''' Picks one text colour for the current back colour and applies it to each control in
    ''' lstControls. LabeledTextBox controls get it on their label only.
    ''' </summary>
    Private Sub BackColChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim txtCol As Color = DetermineTextColor(Me.BackColor)
        For Each c As Control In lstControls
            If TypeOf c Is LabeledTextBox Then
                CType(c, LabeledTextBox).LabelForeColor = txtCol
            Else
                c.ForeColor = txtCol
            End If
        Next
    End Sub

    ''' <summary>
    ''' Decides from the green channel alone: G = 103 gives black and G = 102 gives white.
    ''' </summary>
    Public Function DetermineTextColor(ByVal c As Color) As Color
        If c.G > 102 Then
            Return Color.Black
        Else
            Return Color.White
        End If
    End Function

#End Region
#Region "Code for drawing arrows on the Slider Controls" '{ Code to Draw Arrows for Slider Controls...

    ''' <summary>
    ''' Draws the outline of a triangle whose tip is at (X, Y) and whose base is Length away.
    ''' Directions 1 to 4 point up, right, down and left. Any other value leaves all three points at
    ''' (0, 0).
    ''' </summary>
    Private Sub DrawArrow(ByVal Canvas As Control, ByVal X As Double, ByVal Y As Double, ByVal Direction As Integer, ByVal Length As Double, ByVal Col As Color)
        ' The canvas has no border, so its client area is the whole window and points are
        ' relative to its top-left corner (user32's GetWindowDC is not to be had here).

        Dim pts(2) As Point
        Select Case Direction
            ' Example: X = 50, Y = 20 and Length = 10 give the points (50,20), (55,30) and
            ' (45,30), an upward arrow.
            Case 1
                pts(0).X = X
                pts(0).Y = Y
                pts(1).X = X + Length / 2
                pts(1).Y = Y + Length
                pts(2).X = X - Length / 2
                pts(2).Y = Y + Length
            Case 2
                pts(0).X = X
                pts(0).Y = Y
                pts(1).X = X - Length
                pts(1).Y = Y + Length / 2
                pts(2).X = X - Length
                pts(2).Y = Y - Length / 2
            Case 3
                pts(0).X = X
                pts(0).Y = Y
                pts(1).X = X - Length / 2
                pts(1).Y = Y - Length
                pts(2).X = X + Length / 2
                pts(2).Y = Y - Length
            Case 4
                pts(0).X = X
                pts(0).Y = Y
                pts(1).X = X + Length
                pts(1).Y = Y - Length / 2
                pts(2).X = X + Length
                pts(2).Y = Y + Length / 2
        End Select


        ' Draws on a Graphics obtained from the control rather than the paint arguments, and
        ' disposes it together with the brush and pen.
        Using g As Graphics = Canvas.CreateGraphics()
            Using br As Brush = New SolidBrush(Col), p As New Pen(br, 1)
                g.DrawPolygon(p, pts)
            End Using
        End Using
    End Sub

    Private Sub pLightSel_Paint(sender As Object, e As PaintEventArgs) Handles pLightSel.Paint
        ' Puts the tip at the bar's bottom edge, LightPos pixels in from its left, so the arrow
        ' points up at the chosen lightness.
        Dim pt As New Point(LightSel.Left + LightPos, LightSel.Top + LightSel.Height)
        DrawArrow(pLightSel, pt.X, pt.Y, 1, 10, DetermineTextColor(Me.BackColor))
    End Sub

    ''' <summary>
    ''' Declares user32's GetWindowDC, which returns a device context for the whole window; such a
    ''' context is handed back with ReleaseDC, declared below.
    ''' </summary>
    <Runtime.InteropServices.DllImport("User32.dll")> _
    Private Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Boolean
    End Function

#End Region
End Class
