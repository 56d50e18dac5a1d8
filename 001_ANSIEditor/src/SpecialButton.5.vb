' Two private routines paint borders for SpecialButton onto a caller-supplied Graphics, each
' inside a given rectangle and with every shade derived from one base color. DrawGlassBorder
' stacks a dark gradient frame, a second inner gradient frame, a solid face and then a pale
' highlight band at the top or bottom, chosen by the shared _LightSourcePosition field.
' DrawTwoPixelSingle3DBorder draws lighter lines on the lit sides and darker lines on the opposite
' sides to give a raised look. Its light side comes from the lc argument or, when lc is Nothing,
' from the same field. Both can flood the rectangle with the base color first, and DrawGlassBorder
' leaves its interpolation and compositing settings on g afterwards.
#Region " Imports "

Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

#End Region
Partial Public Class SpecialButton
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IButtonControl

#Region " Glass Border (Vista Explorer SearchBox like) "

    ''' <summary>
    ''' Paints a glass-like frame from the outside in, so each later fill covers the middle of the
    ''' earlier one and only a thin band of it stays visible.
    ''' </summary>
    Private Sub DrawGlassBorder(ByRef g As Graphics, ByVal r As Rectangle, ByVal c As Color, Optional ByVal bFillRec As Boolean = False)
        If bFillRec Then
            Using sb As New SolidBrush(c)
                g.FillRectangle(sb, r)
                sb.Dispose()
            End Using
        End If

        g.InterpolationMode = InterpolationMode.Bicubic
        g.CompositingMode = CompositingMode.SourceOver

        ' The inset steps are one twentieth of the height (t) and width (l), clamped to 1 or 2.
        ' Math.Round rounds halves to even, so a width of 10 gives 0.5, which rounds to 0 and is
        ' raised to 1, while a height of 30 gives 1.5, which rounds to 2.
        Dim t As Integer = Math.Min(Math.Max(1, Math.Round(r.Height / 20, 0)), 2)
        Dim l As Integer = Math.Min(Math.Max(1, Math.Round(r.Width / 20, 0)), 2)
        ' cHard drops a third of each channel and cMid drops two thirds. For c = (150, 90, 60),
        ' cHard is (100, 60, 40) and cMid is (50, 30, 20).
        Dim cHard As Color = Color.FromArgb(c.A, Math.Max(0, c.R - Math.Round(c.R / 3, 0)), Math.Max(0, c.G - Math.Round(c.G / 3, 0)), Math.Max(0, c.B - Math.Round(c.B / 3, 0)))
        Dim cMid As Color = Color.FromArgb(c.A, Math.Max(0, c.R - Math.Round(c.R / 3 * 2, 0)), Math.Max(0, c.G - Math.Round(c.G / 3 * 2, 0)), Math.Max(0, c.B - Math.Round(c.B / 3 * 2, 0)))
        Dim cSoftStart As Color = Color.FromArgb(c.A, 254, 254, 254)
        ' cSoftEnd moves each channel four fifths of the way to white, so a red of 150 becomes 255
        ' - 21 = 234.
        Dim cSoftEnd As Color = Color.FromArgb(c.A,
                                               255 - Math.Round((255 - c.R) / 5, 0),
                                               255 - Math.Round((255 - c.G) / 5, 0),
                                               255 - Math.Round((255 - c.B) / 5, 0))

        Dim gp As New GraphicsPath
        gp.AddRectangle(r)
        gp.CloseFigure()

        ' The rectangle path has four points but only two surround colors. GDI+ gives the
        ' remaining points the last color, so only the first corner fades toward black.
        ' FocusScales of 0.9 keeps the center color over the inner 90%, which confines the
        ' gradient to a narrow outer band.
        Using pb As New PathGradientBrush(gp)
            pb.CenterPoint = New PointF(r.Width * 0.5F + r.X, r.Height * 0.5F + r.Y)
            pb.SurroundColors = New Color() {Color.Black, cMid}
            pb.CenterColor = cMid
            pb.FocusScales = New PointF(0.9F, 0.9F)
            g.FillRectangle(pb, r)
            pb.Dispose()
        End Using

        gp.Dispose()

        Dim u As New GraphicsPath
        ' The inner frame is inset by l on the left and right and by t on the top and bottom. The
        ' solid face below is inset by the same amount again, so it starts 2l and 2t inside r.
        Dim rI As Rectangle = New Rectangle(r.X + l, r.Y + t, r.Width - (l * 2), r.Height - (t * 2))
        u.AddRectangle(rI)
        u.CloseFigure()

        Using pInbetween As New PathGradientBrush(u)
            pInbetween.CenterPoint = New PointF(rI.Width * 0.5F + rI.X, rI.Height * 0.5F + rI.Y)
            pInbetween.SurroundColors = New Color() {cMid, cHard}
            pInbetween.CenterColor = cHard
            pInbetween.FocusScales = New PointF(0.9F, 0.9F)
            g.FillRectangle(pInbetween, rI)
            pInbetween.Dispose()
        End Using

        u.Dispose()

        Dim rS As Rectangle = New Rectangle(rI.X + l, rI.Y + t, rI.Width - (l * 2), rI.Height - (t * 2))

        Using sb As New SolidBrush(c)
            g.FillRectangle(sb, rS)
            sb.Dispose()
        End Using

        Select _LightSourcePosition
            ' For a light source at the top, a near-white bar is drawn 3t below the top, with
            ' one-step stubs under its ends. For r = (0, 0, 100, 30), t and l are both 2, so the
            ' bar sits at y = 6, runs from x = 6, is 88 wide and 2 high, and the stubs sit at x =
            ' 6 and x = 92.
            Case eLightSourcePosition.TopLeft, eLightSourcePosition.TopRight
                Using sbSoftStart As New SolidBrush(cSoftStart)
                    g.FillRectangle(sbSoftStart, New Rectangle(r.X + (l * 3), r.Y + (t * 3), r.Width - (l * 6), t))
                    g.FillRectangle(sbSoftStart, New Rectangle(r.X + (l * 3), r.Y + (t * 4), l, t))
                    g.FillRectangle(sbSoftStart, New Rectangle(r.X + r.Width - (l * 4), r.Y + (t * 4), l, t))
                    sbSoftStart.Dispose()
                End Using

                ' Corner to Soft
                Using lgb As New LinearGradientBrush(New Rectangle(0, 0, l, t), c, cSoftEnd, 90)
                    ' The brush is defined on a t-high rectangle at the origin and tiles. Each
                    ' t-high bar therefore gets one sweep from c to cSoftEnd only when its top
                    ' lies on a multiple of t in the graphics' coordinates.
                    g.FillRectangle(lgb, New Rectangle(r.X + (l * 4), r.Y + (t * 4), r.Width - (l * 8), t))
                    g.FillRectangle(lgb, New Rectangle(r.X + (l * 3), r.Y + (t * 5), l, t))
                    g.FillRectangle(lgb, New Rectangle(r.X + r.Width - (l * 4), r.Y + (t * 5), l, t))
                    lgb.Dispose()
                End Using
            ' The bottom variant mirrors the rows upward from the bottom edge. It uses a 2l side
            ' inset instead of 3l and runs its gradient from cSoftEnd to c, so the pale side faces
            ' the face.
            Case eLightSourcePosition.BottomLeft, eLightSourcePosition.BottomRight
                Using sbSoftStart As New SolidBrush(cSoftStart)
                    g.FillRectangle(sbSoftStart, New Rectangle(r.X + (l * 2), r.Y + r.Height - (t * 3), r.Width - (l * 4), t))
                    g.FillRectangle(sbSoftStart, New Rectangle(r.X + (l * 2), r.Y + r.Height - (t * 4), l, t))
                    g.FillRectangle(sbSoftStart, New Rectangle(r.X + r.Width - (l * 3), r.Y + r.Height - (t * 4), l, t))
                    sbSoftStart.Dispose()
                End Using

                ' Corner to Soft
                Using lgb = New LinearGradientBrush(New Rectangle(0, 0, l, t), cSoftEnd, c, 90)
                    g.FillRectangle(lgb, New Rectangle(r.X + (l * 3), r.Y + r.Height - (t * 4), r.Width - (l * 6), t))
                    g.FillRectangle(lgb, New Rectangle(r.X + (l * 2), r.Y + r.Height - (t * 5), l, t))
                    g.FillRectangle(lgb, New Rectangle(r.X + r.Width - (l * 3), r.Y + r.Height - (t * 5), l, t))
                    lgb.Dispose()
                End Using
        End Select
    End Sub

#End Region

#Region " 2Pixel Single 3D-Border (Shadow + Enlightment + 3D-Border-Effect) - Enriched to Composition of Twain "

    ''' <summary>
    ''' Draws a 3D frame as line pairs of width s: an outer line on the rectangle edge and an inner
    ''' line one s further in. Lighter lines go on the sides facing the light and darker lines on
    ''' the other two sides.
    ''' </summary>
    Private Sub DrawTwoPixelSingle3DBorder(ByRef g As Graphics,
                                           ByVal r As Rectangle,
                                           ByVal c As Color,
                                           Optional ByVal bFillRec As Boolean = False,
                                           Optional ByVal lc As Object = Nothing)

        ' TopLeft stays in effect only when lc is not Nothing and is not an eLightSourcePosition.
        ' A Nothing lc falls back to the control's field.
        Dim lightSource As eLightSourcePosition = eLightSourcePosition.TopLeft
        If (lc Is Nothing) = False Then
            If TypeOf lc Is eLightSourcePosition Then
                lightSource = CType(lc, eLightSourcePosition)
            End If
        Else
            lightSource = _LightSourcePosition
        End If

        If bFillRec Then
            Using sb As New SolidBrush(c)
                g.FillRectangle(sb, r)
                sb.Dispose()
            End Using
        End If

        ' rD is half the distance of each channel to white, and rL is half the channel itself.
        ' Assigning the / result to Integer rounds halves to even. For a red of 151, rD is 52 and
        ' rL rounds 75.5 to 76, so the highlight red is 203 and the shadow red is 75.
        Dim rD As Integer = (255 - c.R) / 2
        Dim gD As Integer = (255 - c.G) / 2
        Dim bD As Integer = (255 - c.B) / 2
        Dim rL As Integer = c.R / 2
        Dim gL As Integer = c.G / 2
        Dim bL As Integer = c.B / 2
        ' The line width is one twentieth of the shorter side, clamped to 1..3. For a 100×30
        ' rectangle, 1.5 rounds to 2.
        Dim s As Integer = Math.Min(Math.Max(1, Math.Round(Math.Min(r.Width, r.Height) / 20, 0)), 3)

        ' Highlight channels are capped at 254 and shadow channels are floored at 1. With center
        ' alignment, each line straddles its coordinate, so half of its width falls outside the
        ' edge it traces.
        Using sbE As New SolidBrush(Color.FromArgb(c.A, Math.Min(254, c.R + rD), Math.Min(254, c.G + gD), Math.Min(254, c.B + bD))), pE As New Pen(sbE, s)
            pE.Alignment = PenAlignment.Center
            Select Case lightSource
                Case eLightSourcePosition.TopLeft
                    g.DrawLine(pE, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    g.DrawLine(pE, New Point(r.X, r.Y + s), New Point(r.X, r.Y + r.Height))
                    g.DrawLine(pE, New Point(r.X + s, r.Y + s), New Point(r.X + r.Width - s, r.Y + s))
                    g.DrawLine(pE, New Point(r.X + s, r.Y + s * 2), New Point(r.X + s, r.Y + r.Height - s * 2))
                Case eLightSourcePosition.TopRight
                    g.DrawLine(pE, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    g.DrawLine(pE, New Point(r.X + r.Width, r.Y + s), New Point(r.X + r.Width, r.Y + r.Height - s))
                    g.DrawLine(pE, New Point(r.X + s, r.Y + s), New Point(r.X + r.Width - s, r.Y + s))
                    g.DrawLine(pE, New Point(r.X + r.Width - s, r.Y + s * 2), New Point(r.X + r.Width - s, r.Y + r.Height - s * 2))
                Case eLightSourcePosition.BottomLeft
                    g.DrawLine(pE, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))
                    g.DrawLine(pE, New Point(r.X + s, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                    g.DrawLine(pE, New Point(r.X + s, r.Y + s), New Point(r.X + s, r.Y + r.Height - s))
                    g.DrawLine(pE, New Point(r.X + s * 2, r.Y + r.Height - s), New Point(r.X + r.Width - s, r.Y + r.Height - s))
                Case eLightSourcePosition.BottomRight
                    g.DrawLine(pE, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height))
                    g.DrawLine(pE, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width - s, r.Y + r.Height))
                    g.DrawLine(pE, New Point(r.X + r.Width - s, r.Y + s), New Point(r.X + r.Width - s, r.Y + r.Height - s))
                    g.DrawLine(pE, New Point(r.X + s, r.Y + r.Height - s), New Point(r.X + r.Width - s * 2, r.Y + r.Height - s))
            End Select
            pE.Dispose()
        End Using

        ' The shadow lines are drawn after the highlights, so where the two meet at a corner the
        ' darker color ends up on top.
        Using sbD As New SolidBrush(Color.FromArgb(c.A, Math.Max(1, c.R - rL), Math.Max(1, c.G - gL), Math.Max(1, c.B - bL))), pD As New Pen(sbD, s)
            pD.Alignment = PenAlignment.Center
            Select Case lightSource
                Case eLightSourcePosition.TopLeft
                    g.DrawLine(pD, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                    g.DrawLine(pD, New Point(r.X + r.Width, r.Y + s), New Point(r.X + r.Width, r.Y + r.Height - s))
                    g.DrawLine(pD, New Point(r.X + s * 2, r.Y + r.Height - s), New Point(r.X + r.Width - s, r.Y + r.Height - s))
                    g.DrawLine(pD, New Point(r.X + r.Width - s, r.Y + s * 2), New Point(r.X + r.Width - s, r.Y + r.Height - s * 2))
                Case eLightSourcePosition.TopRight
                    g.DrawLine(pD, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))
                    g.DrawLine(pD, New Point(r.X + s, r.Y + r.Height), New Point(r.X + r.Width - s, r.Y + r.Height))
                    g.DrawLine(pD, New Point(r.X + s, r.Y + s * 2), New Point(r.X + s, r.Y + r.Height - s))
                    g.DrawLine(pD, New Point(r.X + s * 2, r.Y + r.Height - s), New Point(r.X + r.Width - s * 2, r.Y + r.Height - s))
                Case eLightSourcePosition.BottomLeft
                    g.DrawLine(pD, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    g.DrawLine(pD, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height - s))
                    g.DrawLine(pD, New Point(r.X + s * 2, r.Y + s), New Point(r.X + r.Width - s, r.Y + s))
                    g.DrawLine(pD, New Point(r.X + r.Width - s, r.Y + s * 2), New Point(r.X + r.Width - s, r.Y + r.Height - s * 2))
                Case eLightSourcePosition.BottomRight
                    g.DrawLine(pD, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    g.DrawLine(pD, New Point(r.X, r.Y + s), New Point(r.X, r.Y + r.Height))
                    g.DrawLine(pD, New Point(r.X + s, r.Y + s), New Point(r.X + r.Width - s * 2, r.Y + s))
                    g.DrawLine(pD, New Point(r.X + s, r.Y + s * 2), New Point(r.X + s, r.Y + r.Height - s * 2))
            End Select
            pD.Dispose()
        End Using
    End Sub

#End Region

End Class
