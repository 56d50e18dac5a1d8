' Drawing helpers for a custom button control: a three-band bevelled border, a rounded or square
' outline that can be filled and outlined, and a plain border along the same corner shape. The
' shapes are driven by the control's own fields: _Radius, _CurveStyle, _Borderwidth,
' _GradientStyle and _LightSourcePosition. DrawRoundRect builds the shape and paints in a fixed
' order: gradient fill, optional inner border drawn through DrawHoverBorder, then
' ChromeEffectPaint, then the outline, so each layer sits over the one before. The focus overrides
' reuse the mouse enter and leave handling, so keyboard focus gives the same look as hovering.
Imports System.IO, Microsoft.Win32, System.Drawing.Drawing2D

Partial Public Class SpecialButton
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IButtonControl

#Region "Private Member Variables"

#End Region

#Region "Functions For Drawing"

    ''' <summary>
    ''' Draws three nested lines on each edge of r: highlight shades on the lit sides and shadow
    ''' shades on the opposite sides. Each inner line is moved inward and shortened by one pen width
    ''' at each end, so the bands stack. With bFillRec the rectangle is first filled with c, so the
    ''' bevel is drawn over the fill.
    ''' </summary>
    Private Sub DrawThreeLines3DBorder(ByRef g As Graphics, ByVal r As Rectangle, ByVal c As Color, _
                                       Optional ByVal bFillRec As Boolean = False, Optional ByVal lc As Object = Nothing)

        Dim LightSourcePosition As eLightSourcePosition = eLightSourcePosition.TopLeft

        ' An lc argument overrides the control's light source. If lc is not an
        ' eLightSourcePosition, the default TopLeft is kept rather than the field value.
        If lc IsNot Nothing Then

            If TypeOf (lc) Is eLightSourcePosition Then
                LightSourcePosition = CType(lc, eLightSourcePosition)
            End If

        Else
            LightSourcePosition = Me._LightSourcePosition
        End If

        'fill background
        If bFillRec Then
            Using sb As New SolidBrush(c)
                g.FillRectangle(sb, r)
                sb.Dispose()
            End Using
        End If

        ' FadeUp is a third of the gap between a channel and 255, so three steps reach near white.
        ' FadeDown is a quarter of the channel, so three steps leave about a quarter of it.
        ' Example for c.R = 90: FadeUp 55 gives highlights 145, 200 and 255 capped to 254.
        ' FadeDown 22.5 gives shadows 68, 45 and 22, because Math.Round rounds 22.5 to 22 and 67.5
        ' to 68.
        Dim FadeUp_R As Single = (255 - c.R) / 3
        Dim FadeDown_R As Single = (c.R / 4)
        Dim FadeUp_G As Single = (255 - c.G) / 3
        Dim FadeDown_G As Single = (c.G / 4)
        Dim FadeUp_B As Single = (255 - c.B) / 3
        Dim FadeDown_B As Single = (c.B / 4)

        ' The pen width is one twentieth of the shorter side, kept between 1 and 3. An 80x30
        ' rectangle gives 30/20 = 1.5, which Math.Round turns into 2.
        Dim PenW As Integer = Math.Min(Math.Max(1, Math.Round(Math.Min(r.Width, r.Height) / 20)), 3)

        ' The numeral is the number of fade steps, so Highlight1 is the brightest. Channels are
        ' capped at 254 and the alpha of c is kept.
        Dim cHighlight1 As Color = Color.FromArgb(c.A, _
                                                  Math.Min(254, c.R + Math.Round(3 * FadeUp_R)), _
                                                  Math.Min(254, c.G + Math.Round(3 * FadeUp_G)), _
                                                  Math.Min(254, c.B + Math.Round(3 * FadeUp_B)))

        Dim cHighlight2 As Color = Color.FromArgb(c.A, _
                                                  Math.Min(254, c.R + Math.Round(2 * FadeUp_R)), _
                                                  Math.Min(254, c.G + Math.Round(2 * FadeUp_G)), _
                                                  Math.Min(254, c.B + Math.Round(2 * FadeUp_B)))

        Dim cHighlight3 As Color = Color.FromArgb(c.A, _
                                                  Math.Min(254, c.R + Math.Round(1 * FadeUp_R)), _
                                                  Math.Min(254, c.G + Math.Round(1 * FadeUp_G)), _
                                                  Math.Min(254, c.B + Math.Round(1 * FadeUp_B)))

        ' Shadow1 is the lightest shadow and Shadow3 the darkest. Channels never go below 1.
        Dim cShadow1 As Color = Color.FromArgb(c.A, _
                                                  Math.Max(1, c.R - Math.Round(1 * FadeDown_R)), _
                                                  Math.Max(1, c.G - Math.Round(1 * FadeDown_G)), _
                                                  Math.Max(1, c.B - Math.Round(1 * FadeDown_B)))

        Dim cShadow2 As Color = Color.FromArgb(c.A, _
                                                   Math.Max(1, c.R - Math.Round(2 * FadeDown_R)), _
                                                   Math.Max(1, c.G - Math.Round(2 * FadeDown_G)), _
                                                   Math.Max(1, c.B - Math.Round(2 * FadeDown_B)))

        Dim cShadow3 As Color = Color.FromArgb(c.A, _
                                                  Math.Max(1, c.R - Math.Round(3 * FadeDown_R)), _
                                                  Math.Max(1, c.G - Math.Round(3 * FadeDown_G)), _
                                                  Math.Max(1, c.B - Math.Round(3 * FadeDown_B)))

        ' Horizontal edges come first. On the lit edge the outermost line is the mildest highlight
        ' (Highlight3) and the innermost the strongest, while on the shaded edge the innermost
        ' line is the darkest shadow. With PenW = 2 and r at 0,0 sized 80x30, the top lines sit at
        ' y = 0, 2 and 4 and the bottom lines at y = 30, 28 and 26.
        Select Case LightSourcePosition

            Case eLightSourcePosition.TopLeft, eLightSourcePosition.TopRight

                Using p1 As Pen = New Pen(cHighlight3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    ' Center alignment straddles the line, so the outermost lines at r.Y and r.Y +
                    ' r.Height spread half a pen width outside r.
                    g.DrawLine(p1, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    p1.Dispose()
                End Using

                Using p1 As New Pen(cHighlight2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + PenW, r.Y + PenW), New Point(r.X + r.Width - PenW, r.Y + PenW))
                End Using

                Using p1 As New Pen(cHighlight1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * PenW, r.Y + 2 * PenW), New Point(r.X + r.Width - 2 * PenW, r.Y + 2 * PenW))
                End Using

                Using p1 As New Pen(cShadow3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * PenW, r.Y + r.Height - 2 * PenW), New Point(r.X + r.Width - 2 * PenW, r.Y + r.Height - 2 * PenW))
                End Using


                Using p1 As New Pen(cShadow2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + PenW, r.Y + r.Height - PenW), New Point(r.X + r.Width - PenW, r.Y + r.Height - PenW))
                End Using
                Using p1 As New Pen(cShadow1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                End Using

            ' Light from below mirrors the top-light case: highlights go along the bottom edge and
            ' shadows along the top.
            Case eLightSourcePosition.BottomLeft, eLightSourcePosition.BottomRight

                Using p1 As Pen = New Pen(cHighlight3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                    p1.Dispose()
                End Using

                Using p1 As New Pen(cHighlight2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + PenW, r.Y + r.Height - PenW), New Point(r.X + r.Width - PenW, r.Y + r.Height - PenW))
                End Using

                Using p1 As New Pen(cHighlight1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * PenW, r.Y + r.Height - 2 * PenW), New Point(r.X + r.Width - 2 * PenW, r.Y + r.Height - 2 * PenW))
                End Using

                Using p1 As New Pen(cShadow3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * PenW, r.Y + 2 * PenW), New Point(r.X + r.Width - 2 * PenW, r.Y + 2 * PenW))
                End Using

                Using p1 As New Pen(cShadow2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + PenW, r.Y + PenW), New Point(r.X + r.Width - PenW, r.Y + PenW))
                End Using
                Using p1 As New Pen(cShadow1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                End Using

        End Select

        ' Vertical edges are chosen on their own, so together with the first Select each of the
        ' four light positions lights exactly one horizontal and one vertical edge.
        Select Case LightSourcePosition

            Case eLightSourcePosition.TopLeft, eLightSourcePosition.BottomLeft

                Using p1 As New Pen(cHighlight3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))
                End Using
                Using p1 As New Pen(cHighlight2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + PenW, r.Y + PenW), New Point(r.X + PenW, r.Y + r.Height - PenW))
                End Using
                Using p1 As New Pen(cHighlight1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * PenW, r.Y + 2 * PenW), New Point(r.X + 2 * PenW, r.Y + r.Height - 2 * PenW))
                End Using

                Using p1 As New Pen(cShadow3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width - 2 * PenW, r.Y + 2 * PenW), New Point(r.X + r.Width - 2 * PenW, r.Y + r.Height - PenW))
                End Using
                Using p1 As New Pen(cShadow2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width - PenW, r.Y + PenW), New Point(r.X + r.Width - PenW, r.Y + r.Height - PenW))
                End Using

                Using p1 As New Pen(cShadow1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height))
                End Using

            ' Light from the right puts the highlights on the right edge and the shadows on the
            ' left.
            Case eLightSourcePosition.TopRight, eLightSourcePosition.BottomRight

                Using p1 As Pen = New Pen(cHighlight3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height))
                    p1.Dispose()
                End Using

                Using p1 As New Pen(cHighlight2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width - PenW, r.Y + PenW), New Point(r.X + r.Width - PenW, r.Y + r.Height - PenW))
                End Using

                Using p1 As New Pen(cHighlight1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + r.Width - 2 * PenW, r.Y + 2 * PenW), New Point(r.X + r.Width - 2 * PenW, r.Y + r.Height - PenW))
                End Using
                Using p1 As New Pen(cShadow3, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + 2 * PenW, r.Y + 2 * PenW), New Point(r.X + 2 * PenW, r.Y + r.Height - 2 * PenW))
                End Using

                Using p1 As New Pen(cShadow2, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X + PenW, r.Y + PenW), New Point(r.X + PenW, r.Y + r.Height - PenW))
                End Using

                Using p1 As New Pen(cShadow1, PenW)
                    p1.Alignment = Drawing2D.PenAlignment.Center
                    g.DrawLine(p1, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))
                End Using
        End Select

    End Sub

    ''' <summary>
    ''' Used by the onpaint function to draw the border
    ''' of the button
    ''' </summary>
    ''' <param name="e">Paint Event Args or e from onpaint</param>
    ''' <param name="b">LinearGradientBrush object declared in onpaint used for state</param>
    ''' <param name="p">Pen used to draw the outline, or Nothing for no outline</param>
    ''' <param name="r">Rectangle of the button control derived from ClientRectangle</param>
    ''' <param name="radius">Border radius Property</param>
    ''' <param name="innerBorder">Border flag</param>
    ''' <param name="ibc">Border color used to draw the border</param>
    ''' <param name="fill">Whether the path is filled with the brush</param>
    Private Sub DrawRoundRect(ByRef e As PaintEventArgs, ByVal b As LinearGradientBrush, ByVal p As Pen, ByVal r As Rectangle, ByVal radius As Integer, ByVal innerBorder As Boolean, ByVal ibc As Color, ByVal fill As Boolean)

        ' Any exception while building or painting the path is caught and ignored, so painting
        ' goes on with whatever was already drawn.
        Try

            ' The shape is traced clockwise from the top-left corner with quarter arcs at 180,
            ' 270, 0 and 90 degrees. GraphicsPath joins each arc or line to the previous one with
            ' a straight segment, which forms the straight edges.
            Using path As New GraphicsPath
            Dim diam As Integer = 0
            Dim pt As Point
            Dim arcs As Rectangle

            ' A non-positive _Radius, or a curve style of None, gives a plain rectangle. The
            ' corner size comes from the _Radius field.
            If Me._Radius <= 0 Then
                path.AddRectangle(r)
            Else

                If Me._CurveStyle <> SpecialButton.CornerCurveStyle.None Then
                    ' diam is clamped to half the width and then to half the height, so opposite
                    ' arcs never overlap. Example: 80x30 with _Radius 20 keeps 20 against 40, then
                    ' drops to 15 against the height, which gives d = 30 and fully round ends.
                    If Me._Radius > r.Width / 2 Then
                        diam = DoubleToInt(r.Width / 2)
                    Else
                        diam = Me._Radius
                    End If

                    If diam > r.Height / 2 Then
                        diam = DoubleToInt(r.Height / 2)
                    End If
                Else
                    path.AddRectangle(r)
                    GoTo skip
                End If

                Dim d As Integer = diam * 2

                ' The d by d arc box starts at the top-left corner and is moved by changing one
                ' coordinate at a time: X to the right side, then Y to the bottom, then X back to
                ' the left. This order puts it at each corner in turn.
                arcs = New Rectangle(r.Location, New Size(d, d))
                pt = New Point(r.Left, r.Top)

                ' _CurveStyle is used as bit flags, and a nonzero And result counts as True. An
                ' uncurved corner adds a line to the square corner point; for the top-left this is
                ' a zero-length line that still places the corner in the path. pt tracks where the
                ' previous segment ended.
                If Me._CurveStyle And CornerCurveStyle.TopLeft Then
                    pt.X = r.Left + diam : pt.Y = r.Top
                    path.AddArc(arcs, 180.0, 90.0)
                Else
                    path.AddLine(pt, New Point(r.Left, r.Top))
                End If

                arcs.X = r.Right - d
                If Me._CurveStyle And CornerCurveStyle.TopRight Then
                    pt.X = arcs.Right : pt.Y = arcs.Top + diam
                    path.AddArc(arcs, 270.0, 90.0)
                Else
                    path.AddLine(pt, New Point(r.Right, r.Top))
                    pt.X = r.Right : pt.Y = r.Top
                End If

                arcs.Y = r.Bottom - d
                If Me._CurveStyle And CornerCurveStyle.BottomRight Then
                    pt.X = r.Right - diam : pt.Y = r.Bottom
                    path.AddArc(arcs, 0.0, 90.0)
                Else
                    path.AddLine(pt, New Point(r.Right, r.Bottom))
                    pt.X = r.Right : pt.Y = r.Bottom
                End If

                arcs.X = r.Left
                If Me._CurveStyle And CornerCurveStyle.BottomLeft Then
                    pt.X = r.Left : pt.Y = r.Bottom - diam
                    path.AddArc(arcs, 90.0, 90.0)
                Else
                    path.AddLine(pt, New Point(r.Left, r.Bottom))
                End If
            End If
skip:
            ' Closing the figure adds the final left edge back to the starting point.
            path.CloseFigure()

            ' With a gradient style set, the caller's brush has its InterpolationColors replaced
            ' by GetColorBlend before it is used to fill.
            If _GradientStyle <> SpecialButton.GradientStyles.None Then
                Dim cb As ColorBlend = GetColorBlend()
                b.InterpolationColors = cb
            End If

            ' The outline is drawn last so it stays above the fill, the inner border and the
            ' chrome effect.
            If fill Then
                e.Graphics.FillPath(b, path)
            End If

            If innerBorder Then
                ' The inner border is inset by _Borderwidth on every side. Example: r 80x30 with
                ' width 2 gives a rectangle at 2,2 sized 76x26, rounded with the same _Radius.
                Dim ir As New Rectangle(r.Left + _Borderwidth, r.Top + _Borderwidth, r.Width - 2 * _Borderwidth, r.Height - 2 * _Borderwidth)
                DrawHoverBorder(e.Graphics, ir, Me._Radius, ibc)
            End If

            ChromeEffectPaint(e)

            If Not p Is Nothing Then
                ' Inset alignment keeps the whole outline inside the path. The alignment is set on
                ' the caller's pen itself.
                p.Alignment = PenAlignment.Inset
                e.Graphics.DrawPath(p, path)
            End If

            End Using
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Draws a border along the given rectangle, with the corners set by the curve style.
    ''' </summary>
    ''' <param name="g">Graphics Object</param>
    ''' <param name="r">Rectangle to Draw in</param>
    ''' <param name="radius">Corner Radius</param>
    ''' <param name="bc">Border Color</param>
    Public Sub DrawHoverBorder(ByVal g As Graphics, ByVal r As Rectangle, ByVal radius As Integer, ByVal bc As Color)

        ' Builds the same corner shape as DrawRoundRect from _Radius and _CurveStyle, clamping
        ' diam to half the width and height of r.
        Using path As New GraphicsPath
        Dim diam As Integer = 0
        ' When _Borderwidth is zero or less the pen is Nothing. The path is still built but
        ' nothing is drawn, and Using accepts the Nothing value without disposing it.
        Using p As Pen = If(_Borderwidth <= 0, Nothing, New Pen(bc, _Borderwidth))

        If Me._Radius <= 0 Then
            path.AddRectangle(r)
        Else

            If Me._CurveStyle <> SpecialButton.CornerCurveStyle.None Then
                If Me._Radius > (r.Width / 2) Then
                    diam = DoubleToInt(r.Width / 2)
                Else
                    diam = Me._Radius
                End If
                If diam > r.Height / 2 Then
                    diam = DoubleToInt(r.Height / 2)
                End If
            Else
                path.AddRectangle(r)
                GoTo skip
            End If

            Dim d As Integer = (diam * 2)

            ' The arc box is moved clockwise around the corners in the same order as in
            ' DrawRoundRect, so the arcs join into one outline.
            Dim arcs As New Rectangle(r.Location, New Size(d, d))
            Dim pt As New Point(r.Left, r.Top)

            If Me._CurveStyle And CornerCurveStyle.TopLeft Then
                pt.X = r.Left + diam : pt.Y = r.Top
                path.AddArc(arcs, 180.0, 90.0)
            Else
                path.AddLine(pt, New Point(r.Left, r.Top))
            End If

            arcs.X = r.Right - d
            If Me._CurveStyle And CornerCurveStyle.TopRight Then
                pt.X = arcs.Right : pt.Y = arcs.Top + diam
                path.AddArc(arcs, 270.0, 90.0)
            Else
                path.AddLine(pt, New Point(r.Right, r.Top))
                pt.X = r.Right : pt.Y = r.Top
            End If

            arcs.Y = r.Bottom - d
            If Me._CurveStyle And CornerCurveStyle.BottomRight Then
                pt.X = r.Right - diam : pt.Y = r.Bottom
                path.AddArc(arcs, 0.0, 90.0)
            Else
                path.AddLine(pt, New Point(r.Right, r.Bottom))
                pt.X = r.Right : pt.Y = r.Bottom
            End If

            arcs.X = r.Left
            If Me._CurveStyle And CornerCurveStyle.BottomLeft Then
                pt.X = r.Left : pt.Y = r.Bottom - diam
                path.AddArc(arcs, 90.0, 90.0)
            Else
                path.AddLine(pt, New Point(r.Left, r.Bottom))
            End If
        End If

skip:

        path.CloseFigure()
        ' This pen keeps the default Center alignment, so half the border width falls outside r.
        If Not p Is Nothing Then
            g.DrawPath(p, path)
        End If
        End Using
        End Using

    End Sub

#End Region

#Region "Declarations"

    ''' <summary>
    ''' Gaining focus runs the mouse-enter handling, so keyboard focus shows the hover appearance,
    ''' then the control repaints.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        OnMouseEnter(e)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Losing focus runs the mouse-leave handling even if the pointer is still over the control,
    ''' then repaints.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        OnMouseLeave(e)
        Invalidate()
    End Sub

#End Region

End Class
