' Renders text into bitmaps using small hand-defined pixel fonts. A subclass fills dictbin in
' InitFont with one byte array per character, and ReInitializeFont then turns each array into a
' pre-coloured Bitmap, records its width, and fixes the line height from the first glyph
' converted. CalcRequiredSize measures a string with the same cursor advances TextToImage uses, so
' TextToImage sizes its canvas first and then draws each known glyph left to right. Colours are
' baked into the glyph bitmaps, so changing a colour property only affects output after
' ReInitializeFont runs again.
Imports System.Threading

Public MustInherit Class BitmapFont
    ''' <summary>
    ''' Per-character source data: byte 0 is the glyph width (pitch) and the remaining bytes are
    ''' row-major pixel codes 0, 1 or 2.
    ''' </summary>
    Friend dictbin As New Dictionary(Of String, Byte())
    Friend dictimg As New Dictionary(Of String, Bitmap)
    Friend dictwidth As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' -1 means not yet set; BinToImgs takes the value from the first glyph it converts and
    ''' ReInitializeFont resets it.
    ''' </summary>
    Friend FontHeight As Integer = -1

    Public Overridable Property BackgroundColor() As Color = Color.Black
    Public Overridable Property ForegroundColor() As Color = Color.White
    Public Overridable Property SmoothingColor() As Color = Color.FromArgb(255, 163, 163, 163)
    Public Overridable Property LetterSpacing() As Integer = 2
    Public Overridable Property LineSpacing() As Integer = 2

    Public Overridable Property Padding() As Integer = 2
    Public Overridable Property SpaceWidth() As Integer = 3

    ''' <summary>
    ''' Maps each pixel code after the width byte to a colour, so the result has b.Length - 1
    ''' entries; codes above 2 fall back to the background colour.
    ''' </summary>
    Private Function Bin2Colors(ByVal b As Byte()) As Color()
        Dim c((b.Length - 1) - 1) As Color

        For i As Integer = 1 To (b.Length - 1)
            Select Case b(i)
                Case 0
                    c(i - 1) = Me.BackgroundColor
                Case 1
                    c(i - 1) = Me.ForegroundColor
                Case 2
                    c(i - 1) = Me.SmoothingColor
                Case Else
                    c(i - 1) = Me.BackgroundColor
            End Select
        Next
        Return c
    End Function

    Friend Sub BinToImgs()
        Dim name As String = ""
        Dim pitch As Integer = 0
        Dim height As Integer = 0
        Dim i As Integer = 0

        For Each key As String In Me.dictbin.Keys
            name = key
            Dim b As Byte() = Me.dictbin(key)
            pitch = b(0)
            ' Every byte after the first is one pixel, so a 25-byte entry with pitch 4 gives (25 -
            ' 1) / 4 = 6 rows; the data is expected to fill whole rows.
            height = (b.Length - 1) / pitch

            ' Only the first glyph sets the font height, so all glyphs in a font are expected to
            ' share it.
            If Me.FontHeight = -1 Then Me.FontHeight = height

            Dim c() As Color = Bin2Colors(b)

            i = 0
            Dim img As New Bitmap(pitch, height, Imaging.PixelFormat.Format32bppArgb)
            Dim data As Imaging.BitmapData = img.LockBits(New Rectangle(0, 0, pitch, height), Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)
            Dim scan0 As IntPtr = data.Scan0
            Dim len As Integer = data.Stride * img.Height
            Dim pixel(len) As Byte
            ' Unused bytes at the end of each scanline when the stride is wider than pitch * 4;
            ' they are skipped below so each row starts on a stride boundary.
            Dim padding As Integer = data.Stride - (pitch * 4)

            Dim k As Integer = 0
            Dim x As Integer = 0
            Dim y As Integer = 0

            While y < height
                x = 0
                While x < pitch
                    ' Format32bppArgb stores each pixel in memory as blue, green, red, alpha,
                    ' hence this byte order.
                    pixel(k) = c(i).B
                    pixel(k + 1) = c(i).G
                    pixel(k + 2) = c(i).R
                    pixel(k + 3) = c(i).A
                    k += 4
                    i += 1
                    ' Advances x by one; the Math.Max result is discarded.
                    Math.Max(System.Threading.Interlocked.Increment(x), x - 1)
                End While
                k += padding
                Math.Max(System.Threading.Interlocked.Increment(y), y - 1)
            End While

            ' Writes the whole buffer into the locked bits in one call, which must happen before
            ' UnlockBits for the pixels to reach the bitmap.
            Runtime.InteropServices.Marshal.Copy(pixel, 0, scan0, len)
            img.UnlockBits(data)
            Me.dictimg.Add(key, img)
            Me.dictwidth.Add(key, pitch)
        Next
    End Sub

    Friend MustOverride Sub InitFont()

    Public Sub ReInitializeFont()
        ' Glyph bitmaps hold GDI+ resources, so they are disposed before the dictionaries are
        ' emptied and rebuilt.
        For Each glyph As Bitmap In Me.dictimg.Values
            glyph.Dispose()
        Next
        Me.dictbin.Clear()
        Me.dictimg.Clear()
        Me.dictwidth.Clear()
        Me.FontHeight = -1

        InitFont()

        ' When InitFont supplies nothing, no images are built and FontHeight stays at -1.
        If Me.dictbin.Count > 0 Then
            BinToImgs()
        End If
    End Sub

    Public Sub New()
        ' Runs from the base constructor, so the derived InitFont is called before the derived
        ' constructor body.
        ReInitializeFont()
    End Sub

    Public Function CalcRequiredSize(ByVal txt As String) As Size
        ' Normalises line breaks to LF and expands tabs to three spaces before measuring.
        txt = Replace(txt, vbCrLf, vbLf)
        txt = Replace(txt, vbTab, "   ")

        Dim myHeight As Integer = Me.FontHeight
        Dim myWidth As Integer = 0
        Dim widestWidth As Integer = 0

        ' Each glyph adds its width plus LetterSpacing, so a line of two 4-pixel glyphs measures 2
        ' * (2 + 4) = 12 with the defaults, trailing spacing included; characters with no glyph
        ' add nothing.
        For Each c As Char In txt
            Select Case c
                Case Chr(&HA)
                    ' Each LF adds another line, so two lines of height h take h + 2 + h before
                    ' padding.
                    myHeight += Me.LineSpacing + Me.FontHeight
                    If widestWidth < myWidth Then widestWidth = myWidth
                    myWidth = 0
                Case " "
                    myWidth += Me.SpaceWidth
                Case Else
                    If dictwidth.ContainsKey(c) Then
                        myWidth += Me.LetterSpacing + dictwidth(c)
                    End If
            End Select
        Next

        If myWidth > widestWidth Then widestWidth = myWidth

        ' Padding surrounds the text on all sides; with the default of 2, the 12-pixel line above
        ' becomes 16 wide.
        If Me.Padding > 0 Then
            widestWidth += Me.Padding * 2
            myHeight += Me.Padding * 2
        End If

        Return New Drawing.Size(New Point(widestWidth, myHeight))
    End Function

    Public Function TextToImage(ByVal txt As String) As Bitmap
        Dim mySize As Size = CalcRequiredSize(txt)
        Dim img As New Bitmap(mySize.Width, mySize.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(img)
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver
        g.SmoothingMode = Drawing2D.SmoothingMode.None
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.None
        g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed

        Dim posCursor As New Point
        g.Clear(Me.BackgroundColor)
        posCursor.X = Me.Padding
        ' The cursor starts inside the padding, matching the space CalcRequiredSize added.
        posCursor.Y = Me.Padding

        Dim glyph As Bitmap
        ' Iterates the text as passed, without the CRLF and tab replacement CalcRequiredSize
        ' applies; characters with no glyph, including CR and tab, draw nothing and do not move
        ' the cursor.
        For Each c As Char In txt
            Select Case c
                Case Chr(&HA)
                    posCursor.Y += Me.LineSpacing + Me.FontHeight
                    posCursor.X = Me.Padding
                Case " "
                    posCursor.X += SpaceWidth
                Case Else
                    If dictwidth.ContainsKey(c) Then
                        glyph = dictimg(c)
                        ' Draws the glyph at its native size with smoothing off, so pixels are
                        ' copied one-to-one.
                        g.DrawImage(glyph, New Rectangle(posCursor.X, posCursor.Y, glyph.Width, glyph.Height), glyph.GetBounds(GraphicsUnit.Pixel), GraphicsUnit.Pixel)
                        posCursor.X += Me.LetterSpacing + dictwidth(c)
                    End If
            End Select
        Next

        ' Only the Graphics is released here; the returned bitmap belongs to the caller, who must
        ' dispose it.
        g.Dispose()
        Return img
    End Function


End Class

''' <summary>
''' Pixel font covering the digits, a few punctuation marks and the letters X, Y, H and W, with its
''' own copies of the layout and colour properties.
''' </summary>
Public Class SelectionCoordsFont
    Inherits BitmapFont

    Public Overloads Overrides Property BackgroundColor() As Color = Color.Black
    Public Overloads Overrides Property ForegroundColor() As Color = Color.White
    Public Overloads Overrides Property SmoothingColor() As Color = Color.FromArgb(255, 163, 163, 163)

    Public Overloads Overrides Property LetterSpacing() As Integer = 2
    Public Overloads Overrides Property LineSpacing() As Integer = 2

    Public Overloads Overrides Property Padding() As Integer = 2
    Public Overloads Overrides Property SpaceWidth() As Integer = 3


    Friend Overrides Sub InitFont()
        ' Each entry follows the dictbin layout: the first byte is the glyph width and the
        ' remaining bytes are row-major pixel codes.
        Me.dictbin.Add("0", New Byte() {4, 2, 1, 1, 2, 1, 0, 0, 1, 1, 0, 0, 1, 1, 0, 0, 1, 1, 0, 0, 1, 2, 1, 1, 2})
        Me.dictbin.Add("1", New Byte() {2, 0, 1, 1, 1, 0, 1, 0, 1, 0, 1, 0, 1})
        Me.dictbin.Add("2", New Byte() {4, 1, 1, 1, 2, 0, 0, 0, 1, 1, 1, 1, 2, 1, 0, 0, 0, 1, 0, 0, 0, 1, 1, 1, 1})
        Me.dictbin.Add("3", New Byte() {4, 1, 1, 1, 2, 0, 0, 0, 1, 0, 1, 1, 1, 0, 0, 0, 1, 0, 0, 0, 1, 1, 1, 1, 2})

        Me.dictbin.Add("4", New Byte() {4, 0, 0, 2, 1, 0, 2, 1, 1, 2, 1, 0, 1, 1, 1, 1, 1, 0, 0, 0, 1, 0, 0, 0, 1})
        Me.dictbin.Add("5", New Byte() {4, 1, 1, 1, 1, 1, 0, 0, 0, 1, 1, 1, 2, 0, 0, 0, 1, 0, 0, 0, 1, 1, 1, 1, 2})
        Me.dictbin.Add("6", New Byte() {4, 2, 1, 1, 1, 1, 0, 0, 0, 1, 1, 1, 2, 1, 0, 0, 1, 1, 0, 0, 1, 2, 1, 1, 2})
        Me.dictbin.Add("7", New Byte() {4, 1, 1, 1, 2, 0, 0, 0, 1, 0, 1, 1, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1})
        Me.dictbin.Add("8", New Byte() {4, 2, 1, 1, 2, 1, 0, 0, 1, 2, 1, 1, 2, 1, 0, 0, 1, 1, 0, 0, 1, 2, 1, 1, 2})
        Me.dictbin.Add("9", New Byte() {4, 2, 1, 1, 2, 1, 0, 0, 1, 2, 1, 1, 1, 0, 0, 0, 1, 0, 0, 0, 1, 1, 1, 1, 2})

        Me.dictbin.Add("/", New Byte() {4, 0, 0, 0, 2, 0, 0, 0, 2, 0, 0, 2, 2, 0, 2, 2, 0, 2, 2, 0, 0, 2, 0, 0, 0})
        Me.dictbin.Add(".", New Byte() {2, 0, 0, 0, 0, 0, 0, 0, 0, 1, 1, 1, 1})
        Me.dictbin.Add(":", New Byte() {2, 0, 0, 2, 2, 0, 0, 0, 0, 2, 2, 0, 0})

        Me.dictbin.Add("(", New Byte() {3, 2, 1, 1, 1, 0, 0, 1, 0, 0, 1, 0, 0, 1, 0, 0, 2, 1, 1})
        Me.dictbin.Add(")", New Byte() {3, 1, 1, 2, 0, 0, 1, 0, 0, 1, 0, 0, 1, 0, 0, 1, 1, 1, 2})

        Me.dictbin.Add("X", New Byte() {4, 2, 0, 0, 2, 2, 0, 0, 2, 0, 2, 2, 0, 0, 2, 2, 0, 2, 0, 0, 2, 2, 0, 0, 2})
        Me.dictbin.Add("Y", New Byte() {4, 2, 0, 0, 2, 2, 0, 0, 2, 2, 0, 0, 2, 0, 2, 2, 2, 0, 0, 0, 2, 2, 2, 2, 0})
        Me.dictbin.Add("H", New Byte() {4, 2, 0, 0, 2, 2, 0, 0, 2, 2, 2, 2, 2, 2, 0, 0, 2, 2, 0, 0, 2, 2, 0, 0, 2})
        Me.dictbin.Add("W", New Byte() {5, 2, 0, 0, 0, 2, 2, 0, 0, 0, 2, 2, 0, 0, 0, 2, 2, 0, 2, 0, 2, 2, 0, 2, 0, 2, 0, 2, 0, 2, 0})


    End Sub

    Public Sub New()
        ' Runs again after this class's property initializers, which in VB execute after the base
        ' constructor, so the glyphs are coloured with these values rather than defaults; the
        ' clearing in ReInitializeFont keeps the second round of Add calls from hitting duplicate
        ' keys.
        ReInitializeFont()
    End Sub

End Class
