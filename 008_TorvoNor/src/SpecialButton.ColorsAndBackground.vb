' Provides the click, keyboard and background painting logic of a custom button control. Clicks
' from PerformClick, a matching mnemonic, or a space or line-feed key press set the state to
' Clicked and repaint before Click is raised. Several handlers call GetPoints and then paint at
' once through a Graphics taken from the window handle, instead of waiting for the repaint that
' Invalidate queues. The background is the parent's own drawing shifted under the control,
' optionally covered with BackColor, so changes to the parent's color or image trigger a repaint.
' Shared helpers shift or gray colors, place an image by StringFormat alignment, and shrink
' rectangles by padding; two gradient painters draw a chrome highlight and a ring on checked
' buttons.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Control
Imports System.Security.Permissions
Imports RentaZa

Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region "Members"

#End Region

#Region "Methods and procedures"

    ''' <summary>
    ''' Sets the Clicked state and queues a repaint before Click is raised, so handlers see the
    ''' pressed state; does nothing when the control cannot take focus.
    ''' </summary>
    Protected Sub PerformClick()
        If Not CanSelect Then Exit Sub
        _State = States.Clicked
        Invalidate()
        OnClick(EventArgs.Empty)

    End Sub
    Private Sub IButtonControl_PerformClick() Implements IButtonControl.PerformClick
        PerformClick()
    End Sub

#End Region

#Region "Attributes"
    <System.ComponentModel.Category("Appearance"),
    DefaultValue(eControlStyle.Flat)>
    Public Property ControlStyle As eControlStyle
        Get
            Return _ControlStyle
        End Get
        Set(value As eControlStyle)
            _ControlStyle = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "Properties"

    <System.ComponentModel.Category("Appearance")>
    Public Overloads Property ForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(value As Color)
            _ForeColor = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The designer writes ForeColor only when it differs from opaque white, which is the value
    ''' ResetForeColor restores.
    ''' </summary>
    Public Overloads Function ShouldSerializeForeColor() As Boolean
        Return IIf(Object.Equals(ForeColor, Color.FromArgb(255, 255, 255, 255)), False, True)
    End Function
    Public Overloads Sub ResetForeColor()
        ForeColor = Color.FromArgb(255, 255, 255, 255)
    End Sub

    <System.ComponentModel.Category("Appearance")>
    Public Overloads Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(value As Color)
            _BackColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Transparent is the default, so it is neither serialized nor changed by ResetBackColor.
    ''' </summary>
    Public Overloads Function ShouldSerializeBackColor() As Boolean
        Return IIf(Object.Equals(BackColor, Color.Transparent),
                   False, True)
    End Function
    Public Overloads Sub ResetBackColor()
        BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' Hidden from the designer and the editor; the setter only stores the value in the backing
    ''' field and repaints.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never),
        Browsable(False),
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private Overloads Property AutoSize As Boolean
        Get
            Return _AutoSize
        End Get
        Set(value As Boolean)
            _AutoSize = value
            Invalidate()
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never),
        Browsable(False),
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Private Overloads Property Cursor As Cursor
        Get
            Return _Cursor
        End Get
        Set(value As Cursor)
            _Cursor = value
            Invalidate()
        End Set
    End Property


#End Region

#Region "Events"
    Protected Sub Me_CheckChanged(Sender As Object, e As EventArgs) Handles Me.CheckChanged
        ' Recomputes the points for the new checked state, then paints synchronously so the change
        ' shows without waiting for the queued repaint.
        GetPoints()
        Invalidate()

        Using g As Graphics = Graphics.FromHwnd(Handle)
            OnPaint(New PaintEventArgs(g, ClientRectangle))
        End Using

    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' Before the handle exists the first paint computes the points.
        If Not IsHandleCreated Then Exit Sub
        Width = Width
        Height = Height
        GetPoints()
        Invalidate()
        Using g As Graphics = Graphics.FromHwnd(Handle)
            OnPaint(New PaintEventArgs(g, ClientRectangle))
        End Using

    End Sub
    Private Function DoubleToInt(value As Double) As Integer
        ' Floors through a string-to-Decimal round trip, for example 3.7 gives 3 and -1.5 gives
        ' -2.
        Return Decimal.ToInt32(Decimal.Floor(Decimal.Parse(value.ToString)))
    End Function
    Protected Sub Me_EnabledChanged(Sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Enabled buttons show a hand cursor and are marked active, and ChromeEffectPaint draws
        ' only while the button is active.
        If Enabled = True Then
            _Cursor = Cursors.Hand
            _Active = True
        Else
            _Cursor = Cursors.Default
            _Active = False

        End If
        Invalidate()

    End Sub

    ''' <summary>
    ''' Returns True only when the button is enabled and visible and the letter after the first
    ''' "&amp;" in Text matches charCode, ignoring case. If "&amp;" is the last character, reading the next character throws, and the Catch
    ''' returns False.
    ''' </summary>
    Protected Overrides Function ProcessMnemonic(charCode As Char) As Boolean
        If Not (Enabled AndAlso Visible) Then Return False
        Try
            Dim sMnemonic As Integer = Text.IndexOf("&")
            If sMnemonic > -1 And sMnemonic < Text.Length Then
                Dim ch As Char = Text.ToCharArray()(sMnemonic + 1)
                If Char.ToLower(ch) = Char.ToLower(charCode) Then
                    ' The pressed look is drawn immediately, Click is raised, and the 50 ms pause
                    ' keeps that look visible before OnMouseLeave runs.
                    _State = States.Clicked
                    GetPoints()
                    Invalidate()
                    Using g As Graphics = Graphics.FromHwnd(Handle)
                        OnPaint(New PaintEventArgs(g, ClientRectangle))
                    End Using
                    OnClick(EventArgs.Empty)
                    Threading.Thread.Sleep(50)
                    OnMouseLeave(EventArgs.Empty)

                    ' True tells the framework the mnemonic was handled, so no other control
                    ' processes it.
                    Return True
                End If

            End If
        Catch ex As IndexOutOfRangeException

        End Try
        Return False
    End Function

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)

        MyBase.OnKeyPress(e)
        ' Runs only when _ShowFocus is set and the character is a space or a line feed; it uses
        ' the same press, click and pause sequence as a mnemonic, with a 25 ms pause.
        If _ShowFocus = True AndAlso (e.KeyChar = Char.Parse(" ") Or e.KeyChar = Char.Parse(vbLf)) Then
            _State = States.Clicked
            GetPoints()
            Invalidate()
            Using g As Graphics = Graphics.FromHwnd(Handle)
                OnPaint(New PaintEventArgs(g, ClientRectangle))
            End Using
            OnClick(EventArgs.Empty)
            Threading.Thread.Sleep(25)
            OnMouseLeave(EventArgs.Empty)

        End If

    End Sub

    ''' <summary>
    ''' X comes from Alignment and Y from LineAlignment, with a 2-pixel margin for Near and Far; for
    ''' a 100x40 area and a 16x16 image, centred gives (42,12) and Far gives X = 82.
    ''' </summary>
    Private Shared Function ImageLocation(sf As StringFormat, Area As SizeF, ImageArea As SizeF) As PointF
        Dim ImageLoc As PointF
        Select Case sf.Alignment
            Case StringAlignment.Center
                ImageLoc.X = (Area.Width - ImageArea.Width) / 2.0!
            Case StringAlignment.Near
                ImageLoc.X = 2.0!
            Case StringAlignment.Far
                ImageLoc.X = Area.Width - ImageArea.Width - 2.0!
        End Select
        Select Case sf.LineAlignment
            Case StringAlignment.Center
                ImageLoc.Y = (Area.Height - ImageArea.Height) / 2.0!
            Case StringAlignment.Near
                ImageLoc.Y = 2.0!
            Case StringAlignment.Far
                ImageLoc.Y = Area.Height - ImageArea.Height - 2.0!
        End Select

        Return ImageLoc

    End Function

    ''' <summary>
    ''' Adds DimDegree to each channel and clamps to 0..255, so (200,100,50) with 80 gives
    ''' (255,180,130) and with -60 gives (140,40,0). The result is opaque, so callers that need
    ''' transparency set alpha again.
    ''' </summary>
    Public Overloads Shared Function DimTheColor(DimColor As Color, DimDegree As Integer) As Color
        If DimColor = Color.Transparent Or DimDegree = 0 Then
            Return DimColor
        End If
        Dim r As Integer = DimColor.R + DimDegree
        Dim b As Integer = DimColor.B + DimDegree
        Dim g As Integer = DimColor.G + DimDegree
        If r > 255 Then r = 255
        If b > 255 Then b = 255
        If g > 255 Then g = 255

        If r < 0 Then r = 0
        If b < 0 Then b = 0
        If g < 0 Then g = 0

        Return Color.FromArgb(r, g, b)
    End Function

    Public Overloads Shared Function GrayTheColor(GrayColor As Color) As Color
        ' Weighted luminance with weights 0.3, 0.59 and 0.11, keeping alpha; for example
        ' (200,100,0) gives gray 119.
        Dim GrayDegree As Integer = CInt(GrayColor.R * 0.3 + GrayColor.G * 0.59 + GrayColor.B * 0.11)
        Return Color.FromArgb(GrayColor.A, GrayDegree, GrayDegree, GrayDegree)

    End Function

    Protected Overrides Sub OnPaintBackground(pevent As PaintEventArgs)


        Dim gcont As GraphicsContainer
        Try
            ' The container keeps the translation from leaking into later drawing; Bounds is in
            ' parent coordinates, so shifting by -Left,-Top lines up the parent's pixels behind
            ' the control.
            gcont = pevent.Graphics.BeginContainer()
            Dim r As New Rectangle

            r = Me.Bounds
            pevent.Graphics.TranslateTransform(-Me.Left, -Me.Top)
            Dim pea As New PaintEventArgs(pevent.Graphics, r)

            Me.InvokePaintBackground(Me.Parent, pea)
            Me.InvokePaint(Me.Parent, pea)
            pevent.Graphics.ResetTransform()


            pevent.Graphics.EndContainer(gcont)
            ' Set after EndContainer so anti-aliasing stays in effect for the rest of this paint
            ' pass.
            pevent.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        Catch ex As Exception
            ' If drawing the parent fails, for example because there is no parent, the control
            ' falls back to the standard background.
            MyBase.OnPaintBackground(pevent)
        End Try

        If BackColor.Equals(Color.Transparent) Then bHasTransparentBackground = True

        ' With a non-transparent BackColor the clip area is filled over the copied parent image,
        ' hiding it.
        If bHasTransparentBackground = False Then
            Using b As New SolidBrush(BackColor)
                pevent.Graphics.FillRectangle(b, pevent.ClipRectangle)
            End Using
        End If


    End Sub

    Public Shared Function RectF2Rect(r As RectangleF) As Rectangle
        ' CInt rounds each value to the nearest integer and breaks ties toward even, so 2.5 gives
        ' 2, 3.5 gives 4 and 1.6 gives 2.
        Return New Rectangle(CInt(r.X), CInt(r.Y), CInt(r.Width), CInt(r.Height))
    End Function

    ''' <summary>
    ''' Shrinks by the padding totals and moves by the left and top padding, so (0,0,100,40) with
    ''' Padding(5,3,5,3) gives (5,3,90,34); the structure is passed by value, so the caller's
    ''' rectangle is unchanged.
    ''' </summary>
    Friend Shared Function AdjustRect(BaseRect As RectangleF, Pad As Padding) As RectangleF
        BaseRect.Width -= Pad.Horizontal
        BaseRect.Height -= Pad.Vertical
        BaseRect.Offset(Pad.Left, Pad.Top)
        Return BaseRect

    End Function
    Friend Shared Function AdjustRect(BaseRect As Rectangle, Pad As Padding) As Rectangle
        BaseRect.Width -= Pad.Horizontal
        BaseRect.Height -= Pad.Vertical
        BaseRect.Offset(Pad.Left, Pad.Top)
        Return BaseRect

    End Function

    Private Sub CheckedBorder3DPaint(ByRef e As PaintEventArgs)
        ' Draws only when Checked, _CheckedBorder3D and Enabled are all True.
        If Not (Checked And _CheckedBorder3D And Enabled) Then Exit Sub
        Dim rect As Rectangle = ClientRectangle
        ' The ring is a fixed 24x24, moved 2 pixels up and left of the control's corner. CenterPoint
        ' (12,12) is absolute, not relative to rect.
        rect.Size = New Point(24, 24)
        rect.Location = New Point(rect.Left - 2, rect.Top - 2)

        Dim p As GraphicsPath = Nothing
        p = GetRoundedRectPath(rect, 1)
        p.CloseFigure()
        Dim pthGrBrush As New PathGradientBrush(p)
        Dim cG, cL, cD, cB As Color
        cG = Color.FromArgb(255, 0, 0, 0)
        cL = Color.FromArgb(255, 255, 255, 0)
        cD = Color.FromArgb(128, 0, 28, 82)
        cB = Color.FromArgb(128, 10, 0, 0)
        Dim cbn As New ColorBlend()
        ' For a path gradient, position 0 is the path edge and 1 the centre, so the colors run
        ' from cB at the edge through cL to cD at the centre.
        cbn.Colors = {cB, cL, cD}
        cbn.Positions = {0, 0.5F, 1}
        pthGrBrush.InterpolationColors = cbn
        Dim bD As New Blend()
        bD.Factors() = {0.2F, 0.8F}
        bD.Positions() = {0.0F, 1.0F}
        pthGrBrush.Blend = bD
        pthGrBrush.SurroundColors = {cG}
        pthGrBrush.SetSigmaBellShape(0.1866666, 1)
        ' Shrinks the solid centre area to 50% of the width and 40% of the height around
        ' CenterPoint.
        pthGrBrush.FocusScales = New PointF(0.5, 0.4)
        pthGrBrush.CenterPoint = New Point(12, 12)
        e.Graphics.FillPath(pthGrBrush, p)
        pthGrBrush.Dispose()
        p.Dispose()

    End Sub

    Private Sub ChromeEffectPaint(ByRef e As PaintEventArgs)

        ' Draws only when the chrome effect is on and the button is active, which follows Enabled.
        If Not (_ChromeEffect And _Active) Then Exit Sub
        e.Graphics.CompositingMode = CompositingMode.SourceOver

        Dim p As GraphicsPath = Nothing
        p = GetRoundedRectPath(ClientRectangle, 2)
        p.CloseFigure()
        Dim pthGrBrush As New PathGradientBrush(p)
        Dim cG, cL, cD As Color
        ' Alpha values are scaled from _ChromeIntensity and capped at 255: with 40, cL gets 80 and
        ' cG and cD get 120; with 100, cL gets 200 and the others 255. DimTheColor returns opaque
        ' colors, so the alpha is set again afterwards.
        cD = DimTheColor(_NormalColorA, -_ChromeIntensity)
        cL = Color.FromArgb(System.Math.Min(255, _ChromeIntensity * 2), _ChromeLightBaseColor.R, _ChromeLightBaseColor.G, _ChromeLightBaseColor.B)
        cG = DimTheColor(cL, -_ChromeIntensity)
        cG = Color.FromArgb(System.Math.Min(255, _ChromeIntensity * 3), cG.R, cG.G, cG.B)
        cD = Color.FromArgb(System.Math.Min(255, _ChromeIntensity * 3), cD.R, cD.G, cD.B)

        pthGrBrush.SurroundColors = {cD}
        pthGrBrush.CenterColor = cL
        ' The first pass centres the light at three quarters of the width and height (75,30 for a
        ' 100x40 control). The second pass reuses the same brush with a darker centre at (80,24),
        ' layered with SourceOver.
        pthGrBrush.CenterPoint = New Point(CInt((ClientRectangle.Width / 4) * 3), CInt((ClientRectangle.Height / 4) * 3))
        e.Graphics.FillPath(pthGrBrush, p)
        pthGrBrush.CenterColor = cG
        pthGrBrush.CenterPoint = New Point(CInt((ClientRectangle.Width / 5) * 4), CInt((ClientRectangle.Height / 5) * 3))
        e.Graphics.FillPath(pthGrBrush, p)
        pthGrBrush.Dispose()
        p.Dispose()

    End Sub

    ''' <summary>
    ''' The background is copied from the parent, so changes to the parent's color or image require
    ''' a repaint.
    ''' </summary>
    Protected Overrides Sub OnParentBackColorChanged(e As EventArgs)
        MyBase.OnParentBackColorChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnParentBackgroundImageChanged(e As EventArgs)
        MyBase.OnParentBackgroundImageChanged(e)
        Invalidate()

    End Sub

#End Region

    End Class
