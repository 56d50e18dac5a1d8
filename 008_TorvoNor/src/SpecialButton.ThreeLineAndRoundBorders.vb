' Paints the button's decorative borders and handles focus. DrawThreeLines3DBorder strokes a bevel
' of three nested lines per side. Those lines are shaded lighter or darker than a base colour,
' according to a light-source corner taken from an argument or from the _LightSourcePosition
' field. DrawRoundRect builds one closed path with sharp or rounded corners from the _BorderRadius
' field and fills it with a gradient brush; it then layers an inset border through
' DrawHoverBorder, the chrome effect and the outer outline, in that order. Both path builders read
' _BorderRadius and _Borderwidth, and OnGotFocus reuses the mouse-enter handling so that focus
' looks like hover.
Imports System.Drawing.Drawing2D

Imports RentaZa.Math

Partial Public Class SpecialButton
    Inherits UserControl

    Implements IButtonControl

#Region "For Drawing"
#End Region

#Region "Draw at edge"
    ''' <summary>
    ''' Draws a bevel on r: each side gets three parallel lines of width edge, stepping inward by
    ''' edge, in three light or three dark shades of c. Horizontal lines go first and vertical lines
    ''' second, so the vertical ones paint over the corners. g is passed ByRef but is only drawn on.
    ''' </summary>
    Private Sub DrawThreeLines3DBorder(ByRef g As Graphics, ByVal r As Rectangle, ByVal c As Color,
                                       Optional ByVal bFillRec As Boolean = False, Optional ByVal lc As Object = Nothing)

        ' The light source comes from lc only when it is an eLightSourcePosition. A non-null value
        ' of another type leaves TopLeft, and Nothing falls back to the control's
        ' _LightSourcePosition.
        Dim myLightSourcePosition As eLightSourcePosition = eLightSourcePosition.TopLeft
        If lc IsNot Nothing Then
            If TypeOf lc Is eLightSourcePosition Then
                myLightSourcePosition = CType(lc, eLightSourcePosition)
            End If
        Else
            myLightSourcePosition = _LightSourcePosition
        End If

        'Draw over
        If bFillRec Then
            ' When requested, the rectangle is filled with c before any line is drawn, so the
            ' bevel sits on top of the fill.
            Using mb As New SolidBrush(c)
                g.FillRectangle(mb, r)
                mb.Dispose()
            End Using
        End If

        ' Light shades move each channel toward 255 in thirds of the remaining headroom, capped at
        ' 254; dark shades remove quarters of the channel, floored at 1, and alpha is kept. For R
        ' = 90, r2c is 55, giving 254 (255 capped), 200 and 145 for the three lights. r4c is 22.5,
        ' giving 68, 45 and 22 for the darks after Math.Round's round-half-to-even.
        Dim r2c As Single = (255 - c.R) / 3
        Dim r4c As Single = c.R / 4
        Dim g2c As Single = (255 - c.G) / 3
        Dim g4c As Single = c.G / 4
        Dim b2c As Single = (255 - c.B) / 3
        Dim b4c As Single = c.B / 4

        ' The line width and inset step is a twentieth of the shorter side, rounded and clamped to
        ' 1..3 pixels. A 60x40 rect gives 2, a 100x100 rect gives 3 (5 clamped), and a 10x10 rect
        ' gives 1 because 0.5 rounds to 0 before the lower clamp.
        Dim edge As Integer = Math.Min(Math.Max(1, Math.Round(Math.Min(r.Width, r.Height) / 20, 0)), 3)
        '3 line pen
        Dim LghtX4 As Color = Color.FromArgb(c.A, Math.Min(254, c.R + Math.Round(3 * r2c, 0)), Math.Min(254, c.G + Math.Round(3 * g2c, 0)), Math.Min(254, c.B + Math.Round(3 * b2c, 0)))
        Dim LghtX3 As Color = Color.FromArgb(c.A, Math.Min(254, c.R + Math.Round(2 * r2c, 0)), Math.Min(254, c.G + Math.Round(2 * g2c, 0)), Math.Min(254, c.B + Math.Round(2 * b2c, 0)))
        Dim LghtX2 As Color = Color.FromArgb(c.A, Math.Min(254, c.R + Math.Round(r2c, 0)), Math.Min(254, c.G + Math.Round(g2c, 0)), Math.Min(254, c.B + Math.Round(b2c, 0)))
        Dim DkShdw2 As Color = Color.FromArgb(c.A, Math.Max(1, c.R - Math.Round(r4c, 0)), Math.Max(1, c.G - Math.Round(g4c, 0)), Math.Max(1, c.B - Math.Round(b4c, 0)))
        Dim DkShdw3 As Color = Color.FromArgb(c.A, Math.Max(1, c.R - Math.Round(2 * r4c, 0)), Math.Max(1, c.G - Math.Round(2 * g4c, 0)), Math.Max(1, c.B - Math.Round(2 * b4c, 0)))
        Dim DkShdw4 As Color = Color.FromArgb(c.A, Math.Max(1, c.R - Math.Round(3 * r4c, 0)), Math.Max(1, c.G - Math.Round(3 * g4c, 0)), Math.Max(1, c.B - Math.Round(3 * b4c, 0)))

        ' Top/bottom pass: a top light source puts the lightest line on the top edge and the
        ' darkest on the bottom edge. Each following line is moved inward by edge and shortened by
        ' edge at both ends. Whether the source is left or right does not matter here.
        Select Case myLightSourcePosition
            Case eLightSourcePosition.TopLeft, eLightSourcePosition.TopRight

                Using p4 As New Pen(LghtX4, edge)
                    'Top
                    p4.Alignment = PenAlignment.Center
                    g.DrawLine(p4, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    p4.Dispose()
                End Using
                Using p3 As New Pen(LghtX3, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X + edge, r.Y + edge), New Point(r.X + r.Width - edge, r.Y + edge))
                End Using
                Using p2 As New Pen(LghtX2, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + 2 * edge, r.Y + 2 * edge), New Point(r.X + r.Width - 2 * edge, r.Y + 2 * edge))
                End Using
                Using p1 As New Pen(DkShdw2, edge)
                    'Bottom
                    p1.Alignment = PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * edge, r.Y + r.Height - 2 * edge), New Point(r.X + r.Width - 2 * edge, r.Y + r.Height - 2 * edge))
                End Using
                Using p2 As New Pen(DkShdw3, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + edge, r.Y + r.Height - edge), New Point(r.X + r.Width - edge, r.Y + r.Height - edge))
                End Using
                Using p3 As New Pen(DkShdw4, edge)
                    p3.Alignment = PenAlignment.Center
                    ' The outer lines run along r.Y and r.Y + r.Height, which equals r.Bottom, one
                    ' row past the last pixel row inside r. With centered pen alignment, half of
                    ' each outer stroke falls outside r.
                    g.DrawLine(p3, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                End Using

            ' A bottom light source mirrors the pass: the light lines go on the bottom edge and
            ' the dark ones on the top, using the same offsets.
            Case eLightSourcePosition.BottomLeft, eLightSourcePosition.BottomRight
                '2nd type
                Using p4 As New Pen(LghtX4, edge)
                    p4.Alignment = PenAlignment.Center
                    g.DrawLine(p4, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                    p4.Dispose()
                End Using
                Using p3 As New Pen(LghtX3, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X + edge, r.Y + r.Height - edge), New Point(r.X + r.Width - edge, r.Y + r.Height - edge))
                End Using
                Using p2 As New Pen(LghtX2, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + 2 * edge, r.Y + r.Height - 2 * edge), New Point(r.X + r.Width - 2 * edge, r.Y + r.Height - 2 * edge))
                End Using
                Using p1 As New Pen(DkShdw2, edge)
                    p1.Alignment = PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * edge, r.Y + 2 * edge), New Point(r.X + r.Width - 2 * edge, r.Y + 2 * edge))
                End Using
                Using p2 As New Pen(DkShdw3, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + edge, r.Y + edge), New Point(r.X + r.Width - edge, r.Y + edge))
                End Using
                Using p3 As New Pen(DkShdw4, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                End Using
        End Select

        ' The left/right pass is chosen independently of the first: a left source lights the left
        ' edge and shades the right. Drawn after the horizontal lines, these strokes overwrite the
        ' pixels where both meet.
        Select Case myLightSourcePosition
            Case eLightSourcePosition.TopLeft, eLightSourcePosition.BottomLeft
                Using p1 As New Pen(LghtX4, edge)
                    p1.Alignment = PenAlignment.Center
                    'Left
                    g.DrawLine(p1, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))
                End Using
                Using p2 As New Pen(LghtX3, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + edge, r.Y + edge), New Point(r.X + edge, r.Y + r.Height - edge))
                End Using
                Using p3 As New Pen(LghtX2, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X + 2 * edge, r.Y + 2 * edge), New Point(r.X + 2 * edge, r.Y + r.Height - 2 * edge))
                End Using
                Using p1 As New Pen(DkShdw2, edge)
                    'RIGHT
                    p1.Alignment = PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width - 2 * edge, r.Y + 2 * edge), New Point(r.X + r.Width - 2 * edge, r.Y + r.Height - 2 * edge))
                End Using
                Using p2 As New Pen(DkShdw3, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + r.Width - edge, r.Y + edge), New Point(r.X + r.Width - edge, r.Y + r.Height - edge))
                End Using
                Using p3 As New Pen(DkShdw4, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height))
                End Using

            ' A right source swaps the roles, lighting the right edge and shading the left.
            Case eLightSourcePosition.TopRight, eLightSourcePosition.BottomRight

                Using p1 As New Pen(LghtX4, edge)
                    p1.Alignment = PenAlignment.Center
                    'RIGHT
                    g.DrawLine(p1, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height))
                End Using
                Using p2 As New Pen(LghtX3, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + r.Width - edge, r.Y + edge), New Point(r.X + r.Width - edge, r.Y + r.Height - edge))
                End Using
                Using p3 As New Pen(LghtX2, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X + r.Width - 2 * edge, r.Y + 2 * edge), New Point(r.X + r.Width - 2 * edge, r.Y + r.Height - 2 * edge))
                End Using
                Using p1 As New Pen(DkShdw2, edge)
                    'LEFT
                    p1.Alignment = PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * edge, r.Y + 2 * edge), New Point(r.X + 2 * edge, r.Y + r.Height - 2 * edge))
                End Using
                Using p2 As New Pen(DkShdw3, edge)
                    p2.Alignment = PenAlignment.Center
                    g.DrawLine(p2, New Point(r.X + edge, r.Y + edge), New Point(r.X + edge, r.Y + r.Height - edge))
                End Using
                Using p3 As New Pen(DkShdw4, edge)
                    p3.Alignment = PenAlignment.Center
                    g.DrawLine(p3, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))
                End Using
        End Select

    End Sub
#End Region

#Region "drawround rectangle "
    ''' <summary>
    ''' Builds the button outline as one path and fills it with b when fill is set. It then
    ''' optionally draws an inset border in colour ibc, applies the chrome effect and finally
    ''' strokes the outline with p. Later steps paint over earlier ones, so the outline stays on
    ''' top. Any exception is caught and discarded, leaving whatever had been painted up to that
    ''' point.
    ''' </summary>
    Private Sub DrawRoundRect(ByRef e As PaintEventArgs, ByVal b As Drawing2D.LinearGradientBrush, ByVal p As Pen,
                                  ByVal r As Rectangle, ByVal innerBorder As Boolean, ByVal ibc As Color, ByVal fill As Boolean)
        Try
            Dim gp As New System.Drawing.Drawing2D.GraphicsPath
            Dim brds As Integer = 0

            ' With no radius at all the path is the plain rectangle, and the corner code is
            ' skipped.
            If _BorderRadius.All = 0 Then
                gp.AddRectangle(r)
            Else
                If _BorderRadius.All <> 0 Then

                    ' One radius, brds, serves every rounded corner. It starts as the mean of the
                    ' two top radii, limited to half the width, and becomes half the height when
                    ' the mean of the two left radii exceeds half the height. Example: 100x40 with
                    ' TopLeft, TopRight and BottomLeft all 30 gives 30, then 20 because 30 > 20,
                    ' so each arc box is 40x40.
                    If ((_BorderRadius.TopLeft + _BorderRadius.TopRight) / 2) > (r.Width / 2) Then
                        brds = DoubleToInt(r.Width / 2)
                    Else : brds = (CInt((_BorderRadius.TopLeft + _BorderRadius.TopRight) / 2))
                    End If

                    If ((_BorderRadius.TopLeft + _BorderRadius.BottomLeft) / 2) > (r.Height / 2) Then
                        brds = DoubleToInt(r.Height / 2)
                    End If
                Else
                    gp.AddRectangle(r)
                    GoTo Label1
                End If


                ' br is the square bounding box of a corner arc, with side 2*brds. It moves from
                ' corner to corner by changing X and Y in turn, so the order top-left, top-right,
                ' bottom-right, bottom-left must be kept.
                Dim bs As Integer = (2 * brds)
                Dim bx As New Point(bs, bs)
                Dim br As New Rectangle(r.Location, bx)

                Dim x As New Point(r.Left, r.Top)


                'Top-Left
                If _BorderRadius.TopLeft <> 0 Then
                    ' A nonzero corner radius only chooses an arc over a sharp corner; the arc
                    ' size always comes from brds, not from that corner's own value. x records a
                    ' point just past this corner so that a following sharp corner draws its line
                    ' from there; GraphicsPath joins consecutive segments with straight edges.
                    x.X = r.Left + _BorderRadius.TopLeft
                    x.Y = r.Top
                    gp.AddArc(br, 180, 90)
                Else : gp.AddLine(x, New Point(r.Left, r.Top))
                End If


                'Top-Right
                br.X = r.Right - bs
                If _BorderRadius.TopRight <> 0 Then
                    x.X = br.Right
                    x.Y = br.Top + _BorderRadius.TopRight
                    gp.AddArc(br, 270, 90)
                Else
                    gp.AddLine(x, New Point(r.Right, r.Top))
                    x.X = r.Right
                    x.Y = r.Top
                End If

                'Bottom-Right
                br.Y = r.Bottom - bs
                If _BorderRadius.BottomRight <> 0 Then
                    x.X = r.Right - _BorderRadius.BottomRight
                    x.Y = r.Bottom
                    gp.AddArc(br, 0, 90)
                Else
                    gp.AddLine(x, New Point(r.Right, r.Bottom))
                    x.X = r.Right
                    x.Y = r.Bottom
                End If

                'Bottom-Left
                br.X = r.Left
                If _BorderRadius.BottomLeft <> 0 Then
                    x.X = r.Left
                    x.Y = r.Bottom - _BorderRadius.BottomLeft
                    gp.AddArc(br, 90, 90)
                Else
                    gp.AddLine(x, New Point(r.Left, r.Bottom))
                End If
            End If
Label1:
            ' Closing the figure adds the last edge back to the starting point, for the plain
            ' rectangle and the rounded shape alike.
            gp.CloseFigure()

            If _GradientStyle <> GradientStyles.None Then
                ' Gradient stops come from GetColorBlend only when a gradient style is set;
                ' otherwise the brush keeps its own colours.
                b.InterpolationColors = GetColorBlend()
            End If

            If fill Then e.Graphics.FillPath(b, gp)

            If innerBorder Then
                ' The inner border is traced on r shrunk by _Borderwidth on every side, so it sits
                ' just inside the outer outline. DrawHoverBorder recomputes its corner radius for
                ' this smaller rectangle.
                Dim rec As New Rectangle(r.Left + _Borderwidth, r.Top + _Borderwidth, r.Width - 2 * _Borderwidth, r.Height - 2 * _Borderwidth)
                DrawHoverBorder(e.Graphics, rec, ibc)
            End If

            ' The chrome effect runs after the fill and inner border but before the outline, so
            ' the outline is drawn over it.
            ChromeEffectPaint(e)


            If p IsNot Nothing Then
                ' Inset alignment keeps the whole pen width inside the path, so the outline does
                ' not spill past r. The alignment change stays on the caller's pen instance.
                p.Alignment = Drawing2D.PenAlignment.Inset
                e.Graphics.DrawPath(p, gp)
            End If
            gp.Dispose()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Strokes a closed sharp or rounded rectangle on r in colour bc, with _Borderwidth as the pen
    ''' width; a width of zero or less builds the path but draws nothing. Unlike DrawRoundRect, it
    ''' takes the shared radius from BorderRadius.All and tests corners with &gt; 0, so a negative
    ''' corner value gives a sharp corner.
    ''' </summary>
    Public Sub DrawHoverBorder(ByVal g As Graphics, ByVal r As Rectangle, ByVal bc As Color)

        Dim GPath As New Drawing2D.GraphicsPath
        Dim p As Pen = IIf(_Borderwidth <= 0, Nothing, New Pen(bc, _Borderwidth))
        Dim rd As Integer = 0

        If BorderRadius.All = 0 Then
            GPath.AddRectangle(r)
        Else
            If BorderRadius.All > 0 Then
                ' The radius is All limited to half the width, then to half the height. All = 30
                ' on a 100x40 rect gives 30, then 20.
                If _BorderRadius.All > (r.Width / 2) Then
                    rd = DoubleToInt(r.Width / 2)

                Else : rd = _BorderRadius.All
                End If
                If rd > (r.Height / 2) Then rd = DoubleToInt(r.Height / 2)

            Else
                GPath.AddRectangle(r)
                GoTo Label1
            End If


            Dim bs As Integer = (2 * rd)
            Dim bx As New Size(bs, bs)
            Dim br As New Rectangle(r.Location, bx)

            Dim x As New Point(r.Left, r.Top)


            'Top-Left
            If BorderRadius.TopLeft > 0 Then
                x.X = r.Left + BorderRadius.TopLeft
                x.Y = r.Top
                GPath.AddArc(br, 180, 90)
            Else : GPath.AddLine(x, New Point(r.Left, r.Top))
            End If


            'Top-Right
            br.X = r.Right - bs
            If BorderRadius.TopRight > 0 Then
                x.X = br.Right
                x.Y = br.Top + BorderRadius.TopRight
                GPath.AddArc(br, 270, 90)
            Else
                GPath.AddLine(x, New Point(r.Right, r.Top))
                x.X = r.Right
                x.Y = r.Top
            End If

            'Bottom-Right
            br.Y = r.Bottom - bs
            If BorderRadius.BottomRight > 0 Then
                x.X = r.Right - BorderRadius.BottomRight
                x.Y = r.Bottom
                GPath.AddArc(br, 0, 90)
            Else
                GPath.AddLine(x, New Point(r.Right, r.Bottom))
                x.X = r.Right
                x.Y = r.Bottom
            End If

            'Bottom-Left
            br.X = r.Left
            If BorderRadius.BottomLeft > 0 Then
                x.X = r.Left
                x.Y = r.Bottom - BorderRadius.BottomLeft
                GPath.AddArc(br, 90, 90)
            Else
                GPath.AddLine(x, New Point(r.Left, r.Bottom))
            End If
        End If
Label1:
        GPath.CloseFigure()

        ' The pen is disposed right after drawing, and the path after it.
        If p IsNot Nothing Then
            g.DrawPath(p, GPath)
            p.Dispose()
        End If
        GPath.Dispose()
    End Sub
#End Region

#Region "Events"

    Protected Overloads Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)

        ' Keyboard focus reuses the mouse-enter handling so that a focused button takes its hover
        ' look, and Invalidate queues a repaint to show it.
        OnMouseEnter(e)

        Invalidate()
    End Sub

#End Region
End Class
