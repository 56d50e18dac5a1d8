Imports System.Drawing.Imaging

''' <summary>
''' Maps a picture onto any four-cornered shape: FourCorners are the new places of the picture's
''' top-left, top-right, bottom-right and bottom-left corners. Bitmap takes the picture and gives
''' back the transformed one, sized to the shape's bounds.
''' </summary>
Public Class FreeTransform
    Private m_Src As Bitmap
    Private m_Corners As PointF() = Nothing
    Public Property IsBilinearInterpolation As Boolean

    Public Property FourCorners As PointF()
        Get
            Return m_Corners
        End Get
        Set(value As PointF())
            m_Corners = value
        End Set
    End Property

    Public Property Bitmap As Bitmap
        Get
            If m_Src Is Nothing Then Return Nothing
            If m_Corners Is Nothing Then Return CType(m_Src.Clone, Bitmap)
            Return Transform()
        End Get
        Set(value As Bitmap)
            m_Src = value
        End Set
    End Property

    ''' <summary>
    ''' Every pixel of the shape's bounds is traced back into the picture: the point's (u, v) inside
    ''' the bilinear patch of the four corners is found by Newton steps, then read from the picture.
    ''' </summary>
    Private Function Transform() As Bitmap
        Dim c As PointF() = m_Corners
        Dim minX As Single = c.Min(Function(p) p.X), minY As Single = c.Min(Function(p) p.Y)
        Dim w As Integer = CInt(Math.Ceiling(c.Max(Function(p) p.X) - minX)), h As Integer = CInt(Math.Ceiling(c.Max(Function(p) p.Y) - minY))
        Dim dst As New Bitmap(Math.Max(1, w), Math.Max(1, h), PixelFormat.Format32bppArgb)
        Dim sw As Integer = m_Src.Width, sh As Integer = m_Src.Height
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim px As Double = x + minX, py As Double = y + minY
                Dim u As Double = 0.5, v As Double = 0.5
                For it As Integer = 1 To 10
                    ' P(u,v) = (1-v)((1-u)c0 + u c1) + v((1-u)c3 + u c2)
                    Dim fx As Double = (1 - v) * ((1 - u) * c(0).X + u * c(1).X) + v * ((1 - u) * c(3).X + u * c(2).X) - px
                    Dim fy As Double = (1 - v) * ((1 - u) * c(0).Y + u * c(1).Y) + v * ((1 - u) * c(3).Y + u * c(2).Y) - py
                    Dim dxu As Double = (1 - v) * (c(1).X - c(0).X) + v * (c(2).X - c(3).X)
                    Dim dyu As Double = (1 - v) * (c(1).Y - c(0).Y) + v * (c(2).Y - c(3).Y)
                    Dim dxv As Double = (1 - u) * (c(3).X - c(0).X) + u * (c(2).X - c(1).X)
                    Dim dyv As Double = (1 - u) * (c(3).Y - c(0).Y) + u * (c(2).Y - c(1).Y)
                    Dim det As Double = dxu * dyv - dxv * dyu
                    If Math.Abs(det) < 0.000000001 Then Exit For
                    u -= (fx * dyv - fy * dxv) / det
                    v -= (fy * dxu - fx * dyu) / det
                Next
                If u < 0 OrElse u > 1 OrElse v < 0 OrElse v > 1 Then Continue For
                Dim sx As Double = u * (sw - 1), sy As Double = v * (sh - 1)
                If IsBilinearInterpolation Then
                    Dim x0 As Integer = CInt(Math.Floor(sx)), y0 As Integer = CInt(Math.Floor(sy))
                    Dim x1 As Integer = Math.Min(x0 + 1, sw - 1), y1 As Integer = Math.Min(y0 + 1, sh - 1)
                    Dim fx As Double = sx - x0, fy As Double = sy - y0
                    Dim mix = Function(a As Color, b As Color, t As Double) Color.FromArgb(CInt(a.A + (CInt(b.A) - a.A) * t), CInt(a.R + (CInt(b.R) - a.R) * t), CInt(a.G + (CInt(b.G) - a.G) * t), CInt(a.B + (CInt(b.B) - a.B) * t))
                    dst.SetPixel(x, y, mix(mix(m_Src.GetPixel(x0, y0), m_Src.GetPixel(x1, y0), fx), mix(m_Src.GetPixel(x0, y1), m_Src.GetPixel(x1, y1), fx), fy))
                Else
                    dst.SetPixel(x, y, m_Src.GetPixel(CInt(Math.Round(sx)), CInt(Math.Round(sy))))
                End If
            Next
        Next
        Return dst
    End Function
End Class
