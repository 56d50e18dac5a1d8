' Paints two kinds of button frame onto a Graphics: a layered glass frame with a highlight strip,
' and a bevelled 3D frame with two bands of pen strokes. Both derive lighter and darker shades
' from one base colour channel by channel, keep that colour's alpha, and place the highlight
' according to a light-source position, taken from _LightSourcePosition or, for the 3D frame, from
' an optional argument. Both work by overpainting, so the order of fills and strokes inside each
' method decides which colour shows where shapes overlap. The only member state either reads is
' _LightSourcePosition, and neither writes any.
Imports System.Drawing.Drawing2D

Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region "Properties"

#End Region

#Region "(Not Publics"

    ''' <summary>
    ''' Builds the frame from the outside in: a dark outer band, a lighter band inset by one step, a
    ''' solid centre in c, then a highlight strip near the top or bottom edge; each later fill
    ''' covers the middle of the one before.
    ''' </summary>
    Private Sub DrawGlassBorder(ByRef g As Graphics, r As Rectangle, c As Color, Optional bFillRec As Boolean = False)
        If bFillRec Then
            Using br As New SolidBrush(c)
                g.FillRectangle(br, r)
                br.Dispose()
            End Using
        End If

        ' These settings stay on g after the method returns, so later drawing by the caller uses
        ' them too.
        g.InterpolationMode = InterpolationMode.Bicubic
        g.CompositingMode = CompositingMode.SourceOver

        ' Step size is about a twentieth of each side, clamped to 1..2 px; Math.Round rounds
        ' halves to even, so a height of 30 gives 1.5 -> 2, 50 gives 2.5 -> 2, and 10 gives 0.5 ->
        ' 0 -> 1.
        Dim iSizeH = Math.Min(Math.Max(1, CInt(Math.Round(r.Height / 20, 0))), 2)
        Dim iSizeW = Math.Min(Math.Max(1, CInt(Math.Round(r.Width / 20, 0))), 2)

        ' c1 takes a third off each channel and c2 two thirds; for c = (90,120,150), c1 =
        ' (60,80,100) and c2 = (30,40,50).
        Dim c1 = Color.FromArgb(c.A,
                                Math.Max(0, c.R - CInt(Math.Round(c.R / 3, 0))),
                                Math.Max(0, c.G - CInt(Math.Round(c.G / 3, 0))),
                                Math.Max(0, c.B - CInt(Math.Round(c.B / 3, 0))))
        Dim c2 = Color.FromArgb(c.A,
                                Math.Max(0, c.R - CInt(Math.Round(c.R / 3 * 2, 0))),
                                Math.Max(0, c.G - CInt(Math.Round(c.G / 3 * 2, 0))),
                                Math.Max(0, c.B - CInt(Math.Round(c.B / 3 * 2, 0))))

        ' Near-white highlight colour that keeps the alpha of c.
        Dim lc = Color.FromArgb(c.A, 254, 254, 254)

        ' lin moves c four fifths of the way to white: (90,120,150) gives 255-33, 255-27, 255-21 =
        ' (222,228,234).
        Dim lin = Color.FromArgb(c.A, 255 - CInt(Math.Round((255 - c.R) / 5, 0)),
                            255 - CInt(Math.Round((255 - c.G) / 5, 0)),
                            255 - CInt(Math.Round((255 - c.B) / 5, 0)))

        'mittlerer Dunkelverlauf
        Dim gp = New GraphicsPath
        gp.AddRectangle(r)
        gp.CloseFigure()
        ' With FocusScales 0.9 the inner 90% of r is solid c2 and only the outer rim blends toward
        ' the surround colours, giving a thin dark edge.
        Using pgb As New PathGradientBrush(gp)
            pgb.CenterPoint = New PointF(r.Width * 0.5F + r.X, r.Height * 0.5F + r.Y)
            pgb.SurroundColors = {Color.Black, c2}
            pgb.CenterColor = c2
            pgb.FocusScales = New PointF(0.9F, 0.9F)
            g.FillRectangle(pgb, r)
            pgb.Dispose()
        End Using
        gp.Dispose()

        'innerer Hellverlauf
        Dim gp2 = New GraphicsPath
        ' Second band, inset by one step on every side; its c1 centre covers the c2 middle of the
        ' outer fill, leaving one step of the outer gradient visible.
        Dim rgv = New Rectangle(r.X + iSizeW, r.Y + iSizeH, r.Width - iSizeW * 2, r.Height - iSizeH * 2)
        gp2.AddRectangle(rgv)
        gp2.CloseFigure()

        Using pgb As New PathGradientBrush(gp2)
            pgb.CenterPoint = New PointF(rgv.Width * 0.5F + rgv.X, rgv.Height * 0.5F + rgv.Y)
            pgb.SurroundColors = {c2, c1}
            pgb.CenterColor = c1
            pgb.FocusScales = New PointF(0.9F, 0.9F)
            g.FillRectangle(pgb, rgv)
            pgb.Dispose()
        End Using
        gp2.Dispose()

        ' Inset by a second step, so for r = 100x30 (steps 2,2) rgv is 96x26 at +2 and rInner is
        ' 92x22 at +4.
        Dim rInner = New Rectangle(rgv.X + iSizeW, rgv.Y + iSizeH, rgv.Width - iSizeW * 2, rgv.Height - iSizeH * 2)
        'Hintergrund-Block
        Using backBrush = New SolidBrush(c)
            g.FillRectangle(backBrush, rInner)
            backBrush.Dispose()
        End Using

        'Lichtblock
        Select Case _LightSourcePosition
            ' Left and right positions are drawn alike here; only top versus bottom changes where
            ' the highlight sits. A value matching neither case draws no highlight.
            Case eLightSourcePosition.TopLeft, eLightSourcePosition.TopRight
                '-- Blöcke
                Using brHl = New SolidBrush(lc)
                    ' A white line three steps below the top and three steps in from each side,
                    ' plus one-step ticks under both of its ends.
                    g.FillRectangle(brHl, New Rectangle(r.X + iSizeW * 3, r.Y + iSizeH * 3, r.Width - iSizeW * 6, iSizeH))
                    g.FillRectangle(brHl, New Rectangle(r.X + iSizeW * 3, r.Y + iSizeH * 4, iSizeW, iSizeH))
                    g.FillRectangle(brHl, New Rectangle(r.X + r.Width - iSizeW * 4, r.Y + iSizeH * 4, iSizeW, iSizeH))
                    brHl.Dispose()
                End Using
                '-- Verlauf - Blöcke
                Using lnb = New LinearGradientBrush(New Rectangle(0, 0, iSizeW, iSizeH), c, lin, 90.0F)
                    ' The brush rectangle is one step in size and anchored at the graphics origin,
                    ' so the vertical c-to-lin gradient repeats every iSizeH pixels measured from
                    ' that origin rather than from r.
                    g.FillRectangle(lnb, New Rectangle(r.X + iSizeW * 4, r.Y + iSizeH * 4, r.Width - iSizeW * 8, iSizeH))
                    g.FillRectangle(lnb, New Rectangle(r.X + iSizeW * 3, r.Y + iSizeH * 5, iSizeW, iSizeH))
                    g.FillRectangle(lnb, New Rectangle(r.X + r.Width - iSizeW * 4, r.Y + iSizeH * 5, iSizeW, iSizeH))
                    lnb.Dispose()
                End Using

            ' Mirrors the top case: the white line sits three steps above the bottom but only two
            ' steps in from the sides, with its ticks one row above it.
            Case eLightSourcePosition.BottomLeft, eLightSourcePosition.BottomRight
                '-- Blöcke
                Using brHl = New SolidBrush(lc)
                    g.FillRectangle(brHl, New Rectangle(r.X + iSizeW * 2, r.Y + r.Height - iSizeH * 3, r.Width - iSizeW * 4, iSizeH))
                    g.FillRectangle(brHl, New Rectangle(r.X + iSizeW * 2, r.Y + r.Height - iSizeH * 4, iSizeW, iSizeH))
                    g.FillRectangle(brHl, New Rectangle(r.X + r.Width - iSizeW * 3, r.Y + r.Height - iSizeH * 4, iSizeW, iSizeH))

                    brHl.Dispose()
                End Using
                '-- Verlauf - Blöcke
                Using lnb = New LinearGradientBrush(New Rectangle(0, 0, iSizeW, iSizeH), lin, c, 90.0F)
                    ' Gradient colours are swapped (lin to c), so the shading fades away from the
                    ' white line in the upward direction.
                    g.FillRectangle(lnb, New Rectangle(r.X + iSizeW * 3,
                                                           r.Y + r.Height - iSizeH * 4,
                                                           r.Width - iSizeW * 6, iSizeH))
                    g.FillRectangle(lnb, New Rectangle(r.X + iSizeW * 2,
                                                           r.Y + r.Height - iSizeH * 5,
                                                           iSizeW, iSizeH))
                    g.FillRectangle(lnb, New Rectangle(r.X + r.Width - iSizeW * 3,
                                                           r.Y + r.Height - iSizeH * 5,
                                                           iSizeW, iSizeH))
                    lnb.Dispose()
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' Draws an outer ring on the edges of r and an inner ring one pen width inside it; on each
    ''' ring two sides get the light pen and the other two the dark pen, chosen by the light
    ''' position.
    ''' </summary>
    Private Sub DrawTwoPixelSingle3DBorder(ByRef g As Graphics, r As Rectangle, c As Color, Optional bFillRec As Boolean = False,
                                  Optional lc As Object = Nothing)
        ' A non-null lc that is not an eLightSourcePosition leaves TopLeft in effect instead of
        ' falling back to _LightSourcePosition; only Nothing selects the member value.
        Dim _lsp = eLightSourcePosition.TopLeft
        If lc IsNot Nothing Then
            If TypeOf lc Is eLightSourcePosition Then _lsp = CType(lc, eLightSourcePosition)
        Else
            _lsp = _LightSourcePosition
        End If

        'Ausfüllen mit der Originalfarbe
        If bFillRec = True Then
            Using backBrush = New SolidBrush(c)
                g.FillRectangle(backBrush, r)
                backBrush.Dispose()
            End Using
        End If

        'zwei Randfarben Berechnen
        Dim lightR = CInt(Math.Round((255 - c.R) / 2, 0))
        Dim lightG = CInt(Math.Round((255 - c.G) / 2, 0))
        Dim lightB = CInt(Math.Round((255 - c.B) / 2, 0))
        Dim darkR = CInt(Math.Round(c.R / 2, 0))
        Dim darkG = CInt(Math.Round(c.G / 2, 0))
        Dim darkB = CInt(Math.Round(c.B / 2, 0))

        'Schwarz fällt etwas auf - werden wir ersetzen
        Dim iSize = Math.Min(Math.Max(1, CInt(Math.Round(Math.Min(r.Width, r.Height) / 20, 0))), 3)

        ' The light colour adds half the distance to white, capped at 254, and the dark colour
        ' subtracts half the channel, floored at 1. For c = (100,150,200) this gives (178,202,228)
        ' and (50,75,100); 77.5 rounds to 78 and 52.5 to 52 under round-half-to-even. The pen
        ' width is a twentieth of the shorter side, clamped to 1..3.
        Using lightPen As New Pen(Color.FromArgb(c.A,
                                                           Math.Min(254, c.R + lightR),
                                                           Math.Min(254, c.G + lightG),
                                                           Math.Min(254, c.B + lightB)), iSize)
            ' Centred strokes straddle the given coordinates, so the lines at r.X+r.Width and
            ' r.Y+r.Height extend half a pen width past those edges.
            lightPen.Alignment = Drawing2D.PenAlignment.Center
            ' Light sides: TopLeft lights top and left, TopRight lights top and right, BottomLeft
            ' lights left and bottom, and BottomRight lights right and bottom; the dark pen below
            ' covers the other two sides.
            Select Case _lsp
                Case eLightSourcePosition.TopLeft
                    '*** Linke Kante hell, untere Kante dunkel (Seite fehlt!)
                    g.DrawLine(lightPen, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    g.DrawLine(lightPen, New Point(r.X, r.Y + iSize), New Point(r.X, r.Y + r.Height))

                    g.DrawLine(lightPen, New Point(r.X + iSize, r.Y + iSize), New Point(r.X + r.Width - iSize, r.Y + iSize))
                    g.DrawLine(lightPen, New Point(r.X + iSize, r.Y + 2 * iSize), New Point(r.X + iSize, r.Y + r.Height - 2 * iSize))
                Case eLightSourcePosition.TopRight
                    '*** Obere Kante hell, rechte Kante dunkel (Ecke fehlt)
                    g.DrawLine(lightPen, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))

                    g.DrawLine(lightPen, New Point(r.X + r.Width, r.Y + iSize), New Point(r.X + r.Width, r.Y + r.Height - iSize))

                    g.DrawLine(lightPen, New Point(r.X + iSize, r.Y + iSize), New Point(r.X + r.Width - iSize, r.Y + iSize))
                    g.DrawLine(lightPen, New Point(r.X + r.Width - iSize, r.Y + 2 * iSize), New Point(r.X + r.Width - iSize, r.Y + r.Height - 2 * iSize))
                Case eLightSourcePosition.BottomLeft
                    '*** Untere Kante hell, untere linke Ecke fehlt
                    g.DrawLine(lightPen, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))

                    g.DrawLine(lightPen, New Point(r.X + iSize, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))

                    g.DrawLine(lightPen, New Point(r.X + iSize, r.Y + iSize), New Point(r.X + iSize, r.Y + r.Height - iSize))
                    g.DrawLine(lightPen, New Point(r.X + 2 * iSize, r.Y + r.Height - iSize), New Point(r.X + r.Width - iSize, r.Y + r.Height - iSize))
                Case eLightSourcePosition.BottomRight
                    '*** Untere und rechte Kante hell, untere linke Ecke fehlt
                    g.DrawLine(lightPen, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height))
                    g.DrawLine(lightPen, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width - iSize, r.Y + r.Height))

                    g.DrawLine(lightPen, New Point(r.X + r.Width - iSize, r.Y + iSize), New Point(r.X + r.Width - iSize, r.Y + r.Height - iSize))
                    g.DrawLine(lightPen, New Point(r.X + iSize, r.Y + r.Height - iSize), New Point(r.X + r.Width - 2 * iSize, r.Y + r.Height - iSize))
            End Select
            lightPen.Dispose()
        End Using

        ' Drawn after the light pen, so where light and dark strokes meet at corners the dark
        ' colour shows.
        Using darkPen As New Pen(Color.FromArgb(c.A,
                                                           Math.Max(1, c.R - darkR),
                                                           Math.Max(1, c.G - darkG),
                                                           Math.Max(1, c.B - darkB)), iSize)
            darkPen.Alignment = Drawing2D.PenAlignment.Center
            ' Inner-ring dark strokes are shortened by one or two pen widths at their ends so they
            ' meet the inner light strokes without crossing them.
            Select Case _lsp
                Case eLightSourcePosition.TopLeft
                    '*** Linke Kante hell, untere Kante dunkel (Seite fehlt!)
                    g.DrawLine(darkPen, New Point(r.X, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height))
                    g.DrawLine(darkPen, New Point(r.X + r.Width, r.Y + iSize), New Point(r.X + r.Width, r.Y + r.Height - iSize))

                    g.DrawLine(darkPen, New Point(r.X + 2 * iSize, r.Y + r.Height - iSize), New Point(r.X + r.Width - iSize, r.Y + r.Height - iSize))
                    g.DrawLine(darkPen, New Point(r.X + r.Width - iSize, r.Y + 2 * iSize), New Point(r.X + r.Width - iSize, r.Y + r.Height - 2 * iSize))
                Case eLightSourcePosition.TopRight
                    '*** Obere Kante hell, rechte Kante dunkel (Ecke fehlt)
                    g.DrawLine(darkPen, New Point(r.X, r.Y), New Point(r.X, r.Y + r.Height))

                    g.DrawLine(darkPen, New Point(r.X + iSize, r.Y + r.Height), New Point(r.X + r.Width - iSize, r.Y + r.Height))

                    g.DrawLine(darkPen, New Point(r.X + iSize, r.Y + 2 * iSize), New Point(r.X + iSize, r.Y + r.Height - iSize))
                    g.DrawLine(darkPen, New Point(r.X + 2 * iSize, r.Y + r.Height - iSize), New Point(r.X + r.Width - 2 * iSize, r.Y + r.Height - iSize))
                Case eLightSourcePosition.BottomLeft
                    '*** Untere Kante hell, untere linke Ecke fehlt
                    g.DrawLine(darkPen, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))

                    g.DrawLine(darkPen, New Point(r.X + r.Width, r.Y), New Point(r.X + r.Width, r.Y + r.Height - iSize))

                    g.DrawLine(darkPen, New Point(r.X + 2 * iSize, r.Y + iSize), New Point(r.X + r.Width - iSize, r.Y + iSize))
                    g.DrawLine(darkPen, New Point(r.X + r.Width - iSize, r.Y + 2 * iSize), New Point(r.X + r.Width - iSize, r.Y + r.Height - 2 * iSize))
                Case eLightSourcePosition.BottomRight
                    '*** Untere und rechte Kante hell, untere linke Ecke fehlt
                    g.DrawLine(darkPen, New Point(r.X, r.Y), New Point(r.X + r.Width, r.Y))
                    g.DrawLine(darkPen, New Point(r.X, r.Y + iSize), New Point(r.X, r.Y + r.Height))

                    g.DrawLine(darkPen, New Point(r.X + iSize, r.Y + iSize), New Point(r.X + r.Width - 2 * iSize, r.Y + iSize))
                    g.DrawLine(darkPen, New Point(r.X + iSize, r.Y + 2 * iSize), New Point(r.X + iSize, r.Y + r.Height - 2 * iSize))
            End Select
            darkPen.Dispose()
        End Using
    End Sub
#End Region

End Class
