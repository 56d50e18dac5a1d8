Imports System.Drawing.Imaging
Imports ANSI_Editor.Fonts

''' <summary>
''' Turns pictures into ANSI cells of a screen page (File > Import, opening a .PNG).
''' </summary>
Public Module Bitmap2AnsModule

    ''' <summary>Largest difference per channel at which two colours count as the same.</summary>
    Public colortolerance As Byte = 8

    ''' <summary>The shading characters, from empty to full: space, light, medium, dark shade, block.</summary>
    Private ReadOnly aShades As Byte() = {32, 176, 177, 178, 219}

    ''' <summary>
    ''' Reads a picture drawn in cells of the current code-page font, such as a picture export of a
    ''' page, back into cells: per cell the two most used palette colours and the glyph whose pixels
    ''' fit them best. The page gets one cell per font cell of the picture.
    ''' </summary>
    Public Sub ConvertBitmapToAnsi(scr As IScreenCharPage, bmp As Bitmap)
        Dim fnt As ISystemFont = FntMgr.CurrFont
        Dim fw As Integer = fnt.Width, fh As Integer = fnt.Height
        Dim bpr As Integer = Math.Max(1, fw \ 8)
        Dim bits As Byte() = fnt.FontBits
        Dim nChars As Integer = Math.Min(256, (bits.Length - 6) \ (fh * bpr))
        Dim pal As Color() = FntMgr.Colors
        Dim px As Integer() = GetPixels(bmp)
        Dim cols As Integer = Math.Max(1, bmp.Width \ fw), rows As Integer = Math.Max(1, bmp.Height \ fh)
        Dim known As New Dictionary(Of Integer, Byte)
        scr.Size = New MySize(cols, rows)

        For y As Integer = 0 To rows - 1
            For x As Integer = 0 To cols - 1
                ' Palette index of every pixel of the cell and how often each index occurs.
                Dim idx(fh - 1, fw - 1) As Byte
                Dim count(pal.Length - 1) As Integer
                For cy As Integer = 0 To fh - 1
                    For cx As Integer = 0 To fw - 1
                        Dim ix As Integer = x * fw + cx, iy As Integer = y * fh + cy
                        Dim argb As Integer = If(ix < bmp.Width And iy < bmp.Height, px(iy * bmp.Width + ix), &HFF000000)
                        If Not known.ContainsKey(argb) Then known(argb) = NearestColor(pal, Color.FromArgb(argb), pal.Length)
                        idx(cy, cx) = known(argb)
                        count(idx(cy, cx)) += 1
                    Next
                Next
                Dim a As Integer = 0, b As Integer = -1
                For i As Integer = 1 To pal.Length - 1
                    If count(i) > count(a) Then a = i
                Next
                For i As Integer = 0 To pal.Length - 1
                    If i <> a AndAlso count(i) > 0 AndAlso (b = -1 OrElse count(i) > count(b)) Then b = i
                Next
                If b = -1 Then
                    ' One colour: a space on it, or a full block when it is a bright colour.
                    If a < 8 Then scr(x, y).Update(32, 7, CByte(a)) Else scr(x, y).Update(219, CByte(a), 0)
                Else
                    Dim bestC As Integer = 32, bestF As Integer = a, bestB As Integer = b, bestCost As Integer = Integer.MaxValue
                    For Each pair As Integer() In New Integer()() {New Integer() {a, b}, New Integer() {b, a}}
                        ' Backgrounds are 0 to 7 unless both colours are bright.
                        If pair(1) > 7 AndAlso (a < 8 Or b < 8) Then Continue For
                        For c As Integer = 0 To nChars - 1
                            Dim cost As Integer = 0
                            For cy As Integer = 0 To fh - 1
                                For cx As Integer = 0 To fw - 1
                                    Dim bOn As Boolean = (bits(6 + (c * fh + cy) * bpr + cx \ 8) And (&H80 >> (cx Mod 8))) <> 0
                                    If idx(cy, cx) <> If(bOn, pair(0), pair(1)) Then cost += 1
                                Next
                                If cost >= bestCost Then Exit For
                            Next
                            If cost < bestCost Then bestCost = cost : bestC = c : bestF = pair(0) : bestB = pair(1)
                        Next
                    Next
                    scr(x, y).Update(CByte(bestC), CByte(bestF), CByte(bestB))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns a photo into an 80-column page of shading characters: each cell gets the foreground,
    ''' background (0 to 7) and shade whose mix comes nearest to the cell's average colour. iShades
    ''' is the number of shades above the empty cell (1 to 4).
    ''' </summary>
    Public Sub TransformPhotoToAnsi(scr As IScreenCharPage, photo As Bitmap, iShades As Integer)
        Dim fnt As ISystemFont = FntMgr.CurrFont
        Dim pal As Color() = FntMgr.Colors
        Dim cols As Integer = 80
        Dim rows As Integer = Math.Max(1, CInt(photo.Height * cols * fnt.Width / (photo.Width * fnt.Height)))
        iShades = Math.Max(1, Math.Min(4, iShades))
        Dim small As New Bitmap(cols, rows, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(small)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(photo, New Rectangle(0, 0, cols, rows))
        End Using
        Dim px As Integer() = GetPixels(small)
        small.Dispose()
        scr.Size = New MySize(cols, rows)

        For y As Integer = 0 To rows - 1
            For x As Integer = 0 To cols - 1
                Dim c As Color = Color.FromArgb(px(y * cols + x))
                Dim bestCost As Double = Double.MaxValue, bestF As Integer = 7, bestB As Integer = 0, bestS As Integer = 0
                For bg As Integer = 0 To Math.Min(7, pal.Length - 1)
                    For fg As Integer = 0 To pal.Length - 1
                        For s As Integer = 0 To iShades
                            Dim p As Double = s / iShades
                            Dim dr As Double = pal(bg).R * (1 - p) + pal(fg).R * p - c.R
                            Dim dg As Double = pal(bg).G * (1 - p) + pal(fg).G * p - c.G
                            Dim db As Double = pal(bg).B * (1 - p) + pal(fg).B * p - c.B
                            Dim cost As Double = dr * dr + dg * dg + db * db
                            If cost < bestCost Then bestCost = cost : bestF = fg : bestB = bg : bestS = s
                        Next
                    Next
                Next
                scr(x, y).Update(aShades(If(bestS = iShades, 4, bestS)), CByte(bestF), CByte(bestB))
            Next
        Next
    End Sub

    Private Function NearestColor(pal As Color(), c As Color, n As Integer) As Byte
        Dim best As Integer = 0, bestD As Integer = Integer.MaxValue
        For i As Integer = 0 To n - 1
            If Math.Abs(CInt(pal(i).R) - c.R) <= colortolerance AndAlso Math.Abs(CInt(pal(i).G) - c.G) <= colortolerance AndAlso Math.Abs(CInt(pal(i).B) - c.B) <= colortolerance Then Return CByte(i)
            Dim d As Integer = (CInt(pal(i).R) - c.R) ^ 2 + (CInt(pal(i).G) - c.G) ^ 2 + (CInt(pal(i).B) - c.B) ^ 2
            If d < bestD Then bestD = d : best = i
        Next
        Return CByte(best)
    End Function

    Private Function GetPixels(bmp As Bitmap) As Integer()
        Dim px(bmp.Width * bmp.Height - 1) As Integer
        Using b32 As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(b32)
                g.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Dim bd As BitmapData = b32.LockBits(New Rectangle(0, 0, b32.Width, b32.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Runtime.InteropServices.Marshal.Copy(bd.Scan0, px, 0, px.Length)
            b32.UnlockBits(bd)
        End Using
        Return px
    End Function

End Module
