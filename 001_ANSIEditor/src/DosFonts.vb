' Renders text-mode character cells as GDI+ images from glyph sheet resources, and packs the same
' glyphs into hex bit strings for raw indexed output. The constructor fills the palettes and
' brushes, loads one FontImgs per font (sixteen sheets, one per foreground color), then runs
' BuildFntBits for both fonts. DrawChar, CharToImage, StringToImage and ScreenToImage copy glyph
' rectangles out of the sheet chosen by foreground color. AnsiCanvasToBitmap does not use the
' sheets; it reads FntBits and writes one palette index per pixel.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Media.Imaging

Public Class DosFont
  ''' <summary>
  ''' Sixteen opaque GDI+ colors indexed by color number. Only entries 0 to 7 get brushes, and entry
  ''' 7 is also the pixel color that BuildFntBits treats as a set glyph bit.
  ''' </summary>
  Public aColors() As Color = {Color.FromArgb(255, 0, 0, 0), _
                               Color.FromArgb(255, 0, 0, 170), _
                               Color.FromArgb(255, 0, 170, 0), _
                               Color.FromArgb(255, 0, 170, 170), _
                               Color.FromArgb(255, 170, 0, 0), _
                               Color.FromArgb(255, 170, 0, 170), _
                               Color.FromArgb(255, 170, 85, 0), _
                               Color.FromArgb(255, 170, 170, 170), _
                               Color.FromArgb(255, 85, 85, 85), _
                               Color.FromArgb(255, 85, 85, 255), _
                               Color.FromArgb(255, 85, 255, 85), _
                               Color.FromArgb(255, 85, 255, 255), _
                               Color.FromArgb(255, 255, 85, 85), _
                               Color.FromArgb(255, 255, 85, 255), _
                               Color.FromArgb(255, 255, 255, 85), _
                               Color.FromArgb(255, 255, 255, 255)}
  ''' <summary>
  ''' WPF copy of the same sixteen colors. The constructor pads it with black to 256 entries so it
  ''' can serve as a full Indexed8 palette in AnsiCanvasToBitmap.
  ''' </summary>
  Public AnsiColorsARGBM As New List(Of System.Windows.Media.Color)
  ''' <summary>
  ''' Background brushes for color numbers 0 to 7. ScreenToImage indexes this with each cell's
  ''' BackColor, so those values must stay in 0 to 7.
  ''' </summary>
  Public aPens(7) As SolidBrush

  Public Fonts As New List(Of FontImgs)

  ''' <summary>
  ''' Row 0 holds the 80x25 glyphs and row 1 the 80x50 glyphs. Each entry has one two-digit hex pair
  ''' per glyph pixel row, filled by BuildFntBits.
  ''' </summary>
  Private _FntBits(1, 255) As String
  Default Public ReadOnly Property FntBits(ByVal FontSize As eDosFont, ByVal c As Byte) As String
    Get
      ' Any font other than DOS80x25 maps to row 1.
      If FontSize = eDosFont.DOS80x25 Then
        Return _FntBits(0, c)
      Else
        Return _FntBits(1, c)
      End If
    End Get
  End Property

  Public Palette As BitmapPalette

  Public Sub New()
    Dim a, b As Integer

    ' The list is a new instance field, so it is empty here. Sixteen colors are added, then the
    ' loop tops it up with black for indices 16 through 255, giving exactly 256.
    If AnsiColorsARGBM.Count < 256 Then
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 0, 0, 0))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 0, 0, 170))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 0, 170, 0))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 0, 170, 170))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 170, 0, 0))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 170, 0, 170))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 170, 85, 0))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 170, 170, 170))

      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 85, 85, 85))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 85, 85, 255))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 85, 255, 85))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 85, 255, 255))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 255, 85, 85))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 255, 85, 255))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 255, 255, 85))
      AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 255, 255, 255))
      For a = AnsiColorsARGBM.Count To 255
        AnsiColorsARGBM.Add(System.Windows.Media.Color.FromArgb(255, 0, 0, 0))
      Next
    End If
    For b = 0 To 7
      aPens(b) = New SolidBrush(aColors(b))
    Next

    ' Fonts(f) indexes this list by the eDosFont value, so the add order has to line up with those
    ' values. The sixteen images are indexed by foreground color.
    Fonts.Add(New FontImgs("80x25", 8, 16, {My.Resources.fnt80x25_0, _
                                            My.Resources.fnt80x25_1, _
                                            My.Resources.fnt80x25_2, _
                                            My.Resources.fnt80x25_3, _
                                            My.Resources.fnt80x25_4, _
                                            My.Resources.fnt80x25_5, _
                                            My.Resources.fnt80x25_6, _
                                            My.Resources.fnt80x25_7, _
                                            My.Resources.fnt80x25_8, _
                                            My.Resources.fnt80x25_9, _
                                            My.Resources.fnt80x25_A, _
                                            My.Resources.fnt80x25_B, _
                                            My.Resources.fnt80x25_C, _
                                            My.Resources.fnt80x25_D, _
                                            My.Resources.fnt80x25_E, _
                                            My.Resources.fnt80x25_F}))
    Fonts.Add(New FontImgs("80x50", 8, 8, {My.Resources.fnt80x50_0, _
                                            My.Resources.fnt80x50_1, _
                                            My.Resources.fnt80x50_2, _
                                            My.Resources.fnt80x50_3, _
                                            My.Resources.fnt80x50_4, _
                                            My.Resources.fnt80x50_5, _
                                            My.Resources.fnt80x50_6, _
                                            My.Resources.fnt80x50_7, _
                                            My.Resources.fnt80x50_8, _
                                            My.Resources.fnt80x50_9, _
                                            My.Resources.fnt80x50_A, _
                                            My.Resources.fnt80x50_B, _
                                            My.Resources.fnt80x50_C, _
                                            My.Resources.fnt80x50_D, _
                                            My.Resources.fnt80x50_E, _
                                            My.Resources.fnt80x50_F}))

    ' Both tables are built once here. BuildFntBits reads the color 7 resources directly rather
    ' than going through the Fonts list.
    BuildFntBits(eDosFont.DOS80x25)
    BuildFntBits(eDosFont.DOS80x50)

  End Sub
  ''' <summary>
  ''' Draws a char in the selected font
  ''' </summary>
  Sub DrawChar(ByRef g As Graphics, f As eDosFont, cr As Byte, fc As Byte, bc As Byte, x As Long, y As Long, Optional DrawHardSpaces As Boolean = False, Optional blink As Boolean = False)
    Dim hb As Drawing2D.HatchBrush
    ' A hard space (code 0) with DrawHardSpaces set gets only a translucent grey wave hatch over
    ' whatever is already there, with no background fill and no glyph.
    If cr = 0 And DrawHardSpaces Then
      hb = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128), Color.Transparent)
      g.FillRectangle(hb, New RectangleF(x, y, Fonts(f).Bounds(cr).Width, Fonts(f).Bounds(cr).Height))
      hb.Dispose()
    Else
      ' Background 0 to 7 uses the shared brushes, 255 a translucent white and 250 a translucent
      ' black. Any other value paints no background, so the glyph lands on the existing pixels.
      If bc < 8 Then
        g.FillRectangle(aPens(bc), New RectangleF(x, y, Fonts(f).Bounds(cr).Width, Fonts(f).Bounds(cr).Height))
      ElseIf bc = 255 Then
        Using sb As New SolidBrush(Color.FromArgb(192, 255, 255, 255))
          g.FillRectangle(sb, New RectangleF(x, y, Fonts(f).Bounds(cr).Width, Fonts(f).Bounds(cr).Height))
        End Using
      ElseIf bc = 250 Then
        Using sb As New SolidBrush(Color.FromArgb(192, 0, 0, 0))
          g.FillRectangle(sb, New RectangleF(x, y, Fonts(f).Bounds(cr).Width, Fonts(f).Bounds(cr).Height))
        End Using
      End If
      ' Copies the glyph cell from the sheet for foreground color fc. For cr = 65 in an 8-wide
      ' font, the source rectangle starts at x = 520.
      g.DrawImage(Fonts(f).Sets(fc), New RectangleF(x, y, Fonts(f).Bounds(cr).Width, Fonts(f).Bounds(cr).Height), Fonts(f).Bounds(cr), GraphicsUnit.Pixel)
    End If
  End Sub
  ''' <summary>
  ''' Returns a single char as an Image
  ''' </summary>
  Function CharToImage(f As eDosFont, cr As Byte, Optional fc As Byte = 7, Optional bc As Byte = 0, Optional padding As Byte = 3) As Bitmap
    Dim img As Bitmap, gr As Graphics
    ' The bitmap is the cell plus padding on every side, so an 8x16 cell with padding 3 gives
    ' 14x22. The caller receives the bitmap and must dispose it.
    img = New Bitmap(Fonts(f).Width + (padding * 2), Fonts(f).Height + (padding * 2))
    gr = Graphics.FromImage(img)
    ' Uses the same background mapping as DrawChar, and the fill covers the padding too.
    If bc < 8 Then
      gr.FillRectangle(aPens(bc), New RectangleF(0, 0, img.Width, img.Height))
    ElseIf bc = 255 Then
      gr.FillRectangle(New SolidBrush(Color.FromArgb(192, 255, 255, 255)), New RectangleF(0, 0, img.Width, img.Height))
    ElseIf bc = 250 Then
      gr.FillRectangle(New SolidBrush(Color.FromArgb(192, 0, 0, 0)), New RectangleF(0, 0, img.Width, img.Height))
    End If
    gr.DrawImage(Fonts(f).Sets(fc), New RectangleF(padding, padding, Fonts(f).Bounds(cr).Width, Fonts(f).Bounds(cr).Height), Fonts(f).Bounds(cr), GraphicsUnit.Pixel)
    gr.Dispose()
    Return img
  End Function
  ''' <summary>
  ''' Returns a string as an Image
  ''' </summary>
  Function StringToImage(f As eDosFont, sText As String, Optional fc As Byte = 7, Optional bc As Byte = 0, Optional padding As Byte = 3) As Bitmap
    Dim fontImages As FontImgs
    Dim img As Bitmap, gr As Graphics
    Dim SrcImg As Image, tx As Long, ti As Long, tc As Byte
    ' Width is one cell per character, so "AB" in the 8x8 font with padding 3 gives 22x14.
    img = New Bitmap(Fonts(f).Width * sText.Length + (padding * 2), Fonts(f).Height + (padding * 2))
    gr = Graphics.FromImage(img)
    ' Only backgrounds 0 to 7 are painted here; unlike CharToImage, 250 and 255 get no fill.
    If bc < 8 Then gr.FillRectangle(aPens(bc), New RectangleF(0, 0, img.Width, img.Height))
    tx = padding
    SrcImg = Fonts(f).Sets(fc)
    fontImages = Fonts(f)
    For ti = 1 To sText.Length
      ' Asc gives the character code under the current ANSI code page, and that code selects the
      ' glyph rectangle. Every character advances by the fixed cell width.
      tc = Asc(Mid(sText, ti, 1))
      gr.DrawImage(SrcImg, New RectangleF(tx, padding, fontImages.Bounds(tc).Width, fontImages.Bounds(tc).Height), Fonts(f).Bounds(tc), GraphicsUnit.Pixel)
      tx += fontImages.Width
    Next
    gr.Dispose()
    Return img
  End Function
  ''' <summary>
  ''' Returns a screen capture as an image
  ''' </summary>
  Function ScreenToImage(f As eDosFont, scr As ArrayList, Optional yoff As Integer = 0, Optional numlines As Long = -1, Optional ShowHardSpaces As Boolean = False) As Image
    Dim fontImages As FontImgs = Fonts(f)
    Dim mx, l As Integer, img As Bitmap, g As Graphics, y As Long, x As Integer
    Dim b As Drawing2D.HatchBrush

    mx = 0
    ' A value of -1 means all rows. The image covers rows yoff to numlines - 1, so with 25 rows
    ' and yoff 5 it is 20 cells tall and row 5 is drawn at the top.
    If numlines = -1 Then numlines = scr.Count
    ' Image width comes from row 0 alone, so all rows are expected to be that length.
    If numlines > 0 Then mx = scr(0).length
    l = numlines - yoff
    img = New Bitmap(mx * fontImages.Width, l * fontImages.Height)
    g = Graphics.FromImage(img)
    b = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128), Color.Transparent)
    Try
    For y = yoff To numlines - 1
      For x = 0 To UBound(scr(y), 1)
        ' Hard spaces get a black fill under the hatch so the wave shows against a fixed
        ' background.
        If scr(y)(x).DosChar = 0 And ShowHardSpaces Then
          g.FillRectangle(aPens(0), New RectangleF(x * fontImages.Width, (y - yoff) * fontImages.Height, fontImages.Width, fontImages.Height))
          g.FillRectangle(b, New RectangleF(x * fontImages.Width, (y - yoff) * fontImages.Height, fontImages.Width, fontImages.Height))
        Else
          ' Cells are drawn at full cell size, and the background brush is taken directly from
          ' BackColor.
          g.FillRectangle(aPens(scr(y)(x).BackColor), New RectangleF(x * fontImages.Width, (y - yoff) * fontImages.Height, fontImages.Width, fontImages.Height))
          g.DrawImage(fontImages.Sets(scr(y)(x).ForeColor), New RectangleF(x * fontImages.Width, (y - yoff) * fontImages.Height, fontImages.Width, fontImages.Height), Fonts(f).Bounds(scr(y)(x).DosChar), GraphicsUnit.Pixel)
        End If
      Next
    Next

    Finally
      ' The brush and Graphics are released even if a cell throws; the bitmap itself goes to the
      ' caller.
      b.Dispose()
      g.Dispose()
    End Try
    Return img
  End Function
  Function AnsiCanvasToBitmap(scr As Page, Optional nocolors As Boolean = False) As Bitmap
    ' The output covers only the columns and lines the page reports as used, each cell being
    ' FontSize pixels.
    Dim cols As Long = scr.ColumnsUsed(True)
    Dim rows As Long = scr.LinesUsed(False)
    Dim x As Integer
    Dim rc As Byte = 0
    Dim cc As Integer = 7, bg As Integer = 0
    Dim NewImageSize, ImageHeight, ImageWidth As Integer
    Dim CrntPixelFormat As System.Windows.Media.PixelFormat
    Dim Palette As BitmapPalette
    Dim ImageData() As Byte, ImageStride, CrntImgPosition As Integer
    Dim x2, y1 As Integer
    Dim CrntByte, c2 As Byte

    ImageWidth = CInt(cols * scr.FontSize.Width)
    ImageHeight = CInt(rows * scr.FontSize.Height)
    ' Indexed8 stores one byte per pixel, so the stride equals the image width in bytes.
    CrntPixelFormat = System.Windows.Media.PixelFormats.Indexed8
    NewImageSize = ImageWidth
    ImageStride = NewImageSize

    ReDim ImageData((ImageHeight * ImageStride))

    ' Palette index n is AnsiColorsARGBM(n), so cell colors 0 to 15 come out as the sixteen colors
    ' and any higher index as black.
    Palette = New BitmapPalette(AnsiColorsARGBM)

    CrntImgPosition = 0
    CrntByte = 0

    ' The loops run text row, then glyph pixel line, then cell across, then pixel within the cell.
    ' This writes ImageData in plain scanline order without computing offsets.
    For y2 = 0 To rows - 1
      For y1 = 0 To (scr.FontSize.Height - 1)
        For x2 = 0 To cols - 1

          rc = scr.Scr(x2, y2).DosChar

          'Get the byte that represents the character and line
          CrntByte = BinFunctions.ConvertHexToDec(Mid(FntBits(If(scr.FontSize.Height = 8, eDosFont.DOS80x50, eDosFont.DOS80x25), rc), (y1 * 2) + 1, 2))
          cc = scr.Scr(x2, y2).ForeColor
          bg = scr.Scr(x2, y2).BackColor
          ' Each glyph row supplies only the eight bits BuildFntBits packed, so FontSize.Width is expected
          ' to be 8.
          For x = 0 To (scr.FontSize.Width - 1)
            ' Bit x + 1 matches the 1-based position that BuildFntBits passed to SetBit for the
            ' same pixel. Set bits take the foreground and clear bits the background; nocolors
            ' forces these to 7 and 0.
            If BinFunctions.ExamineBit(CrntByte, x + 1) Then
              If nocolors Then
                c2 = 7
              Else
                c2 = cc
              End If
            Else
              If nocolors Then
                c2 = 0
              Else
                c2 = bg
              End If
            End If
            ImageData(CrntImgPosition) = c2
            CrntImgPosition += 1
          Next
        Next
      Next
    Next

    Try
      ' The indexed buffer is encoded to BMP in memory and loaded back as a GDI+ Bitmap. The
      ' stream is left open because a GDI+ image read from a stream needs it for the image's
      ' lifetime.
      Dim Image8 As System.Windows.Media.Imaging.BitmapSource = System.Windows.Media.Imaging.BitmapSource.Create(NewImageSize, ImageHeight, 96, 96, CrntPixelFormat, Palette, ImageData, ImageStride)
      Dim encoder As BmpBitmapEncoder = New BmpBitmapEncoder()

      encoder.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(Image8))
      Dim ms As New MemoryStream()
      encoder.Save(ms)
      AnsiCanvasToBitmap = Bitmap.FromStream(ms)
    Catch ex As Exception
      ' Any failure during creation or encoding returns a 100x100 8-bit indexed bitmap instead of
      ' throwing.
      AnsiCanvasToBitmap = New Bitmap(100, 100, 100, System.Drawing.Imaging.PixelFormat.Format8bppIndexed, IntPtr.Zero)
    End Try
  End Function
  ''' <summary>
  ''' Converts the internal font bitmaps to a string representation
  ''' </summary>
  Private Sub BuildFntBits(FontSize As eDosFont)
    Dim ct As Integer
    Dim x, y, ci, cy As Integer, c As System.Drawing.Color, Bits As Byte
    Dim fnt_y As Integer = 0
    Dim fnt As Bitmap
    Dim transparent As Color

    If FontSize = eDosFont.DOS80x50 Then fnt_y = 1

    ' Only the color 7 sheet is scanned. A pixel counts as set when its RGB equals aColors(7);
    ' alpha is ignored.
    fnt = My.Resources.fnt80x25_7
    If FontSize = eDosFont.DOS80x50 Then fnt = My.Resources.fnt80x50_7
    transparent = aColors(7)

    x = 0
    y = 0
    Bits = 0
    ' Clearing first matters because each glyph string is built by appending.
    For ct = 0 To 255
      _FntBits(fnt_y, ct) = ""
    Next
    ' Each pixel row of the sheet adds one hex pair to every glyph. Every 8 pixels close one
    ' glyph, and y, the glyph index, restarts at 0 on each row, so a 16-pixel-tall sheet gives 32
    ' hex characters per glyph. The sheet must be 2048 pixels wide for y to cover 0 to 255 without
    ' running past the array.
    For cy = 0 To fnt.Height - 1
      x = 0
      y = 0
      Bits = 0
      For ci = 0 To fnt.Width - 1
        c = fnt.GetPixel(ci, cy)
        x = x + 1
        If c.R = transparent.R And c.G = transparent.G And c.B = transparent.B Then BinFunctions.SetBit(Bits, x)
        If x = 8 Then
          ' Pads to two digits, so a byte of 5 is stored as 05 and the fixed offsets in
          ' AnsiCanvasToBitmap line up.
          _FntBits(fnt_y, y) &= Right("00" & Hex(Bits).ToString, 2)
          Bits = 0
          x = 0
          y = y + 1
        End If
      Next
    Next
  End Sub

End Class
''' <summary>
''' Holds the state for a font's graphical components
''' </summary>
Public Class FontImgs
  ''' <summary>
  ''' Name and cell size of the font; Width is also the horizontal step between glyphs in each
  ''' sheet.
  ''' </summary>
  Public Property FontName As String
  Public Property Height As Integer
  Public Property Width As Integer
  ''' <summary>
  ''' One sheet per foreground color, in the order passed in.
  ''' </summary>
  Public Property Sets As New List(Of Image)
  Public Property Bounds As New List(Of RectangleF)

  Public Sub New(name As String, w As Integer, h As Integer, s() As Image)
    Dim c As Integer = 0

    FontName = name
    Height = h
    Width = w

    For c = 0 To s.Length - 1
      Sets.Add(s(c))
    Next
    ' Every sheet is one strip of 256 glyphs laid out left to right, so code c sits at x = c * w;
    ' with w = 8, code 255 starts at 2040.
    For c = 0 To 255
      Bounds.Add(New RectangleF(c * w, 0, w, h))
    Next
  End Sub
End Class
