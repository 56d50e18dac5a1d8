' Bitmap helpers and font-layout routines: they load and save bitmaps as PNG bytes, draw with
' transparency, fade, resize and recolor images, reduce them to a 16-entry color palette, warp
' pixels and build cursors. The charlist version of ScreenFromFont sizes its grid with
' DetermineImageSize and PixelSizeToCharSize and places characters in one band. The full-font
' ScreenFromFont and DocumentFromFont instead take their row count from DetermineImageHeight and
' wrap characters across 80 columns. Palette reduction chains BitmapToIndexed to
' FindPalettenEntry, GetClosestExistingRGBColor and TestColorCloser, and TransformImage calls
' MapPixel once per destination pixel. Sizes, colors and the end marker come from shared state
' defined elsewhere: FntMgr, SelCharWidth, SelCharHeight, SelForeColor and SelBackColor.
Option Explicit On

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Microsoft.VisualBasic
Imports ANSI_Viewer.Fonts
Imports System.Runtime.InteropServices
Imports System.Windows.Media.Imaging
Imports System.Drawing

Module MediaFiles

    ''' <summary>
    ''' Returns Nothing when the path does not exist; otherwise the whole file is read into memory
    ''' and decoded by ByteArrayToBitmap, so any format GDI+ can decode is accepted.
    ''' </summary>
    Public Function ReadBitMap(sfile As String) As Bitmap
        If File.Exists(sfile) Then
            Return ByteArrayToBitmap(File.ReadAllBytes(sfile))
        End If
        Return Nothing
    End Function

    Public Sub WriteBitmap(sFile As String, img As Bitmap)

        ' Any existing file is removed first, and the new content is always PNG data from
        ' BitmapToByteArray, whatever extension sFile carries.
        If File.Exists(sFile) Then
            File.Delete(sFile)
        End If

        File.WriteAllBytes(sFile, BitmapToByteArray(img))

    End Sub

    Public Function ByteArrayToBitmap(bte() As Byte) As Bitmap

        ' The MemoryStream is not disposed because GDI+ needs the stream an image was loaded from
        ' to stay open while the image is used. The DirectCast throws if the decoded image is not
        ' a Bitmap, for example a metafile.
        Return DirectCast(System.Drawing.Image.FromStream(New MemoryStream(bte)), Bitmap)

    End Function

    Public Function BitmapToByteArray(Img As Bitmap) As Byte()
        Dim bAr() As Byte
        Dim ms As New System.IO.MemoryStream()
        ' Encodes as PNG into memory. ReDim with upper bound Length - 1 makes the array exactly
        ' ms.Length bytes long, and the Seek back to 0 is needed because Save leaves the position
        ' at the end.
        Img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ' Set the size for the array.
        ReDim bAr(CInt((ms.Length - 1)))
        ' Copy the stream to the array.
        ms.Seek(0, SeekOrigin.Begin)
        ' For a MemoryStream a single Read fills the whole array, since all bytes are already in
        ' memory.
        ms.Read(bAr, 0, CInt(ms.Length))
        ms.Close()
        ms.Dispose()
        Return bAr
    End Function

    Public Sub DrawTransparentImage(ByRef g As Graphics, ByVal img As Image, _
    ByVal srcrect As Rectangle, ByVal dstrect As Rectangle, _
    ByVal transpcollow As Color, Optional ByVal transpcolhigh As Object = Nothing)
        ' This subroutine draws the 'srcrect' portion of 'img' into 'dstrect' on the given graphics.
        ' The transparent color may be a single color ('transpcollow'), or all colors between 'transpcollow'
        ' and 'transpcolhigh'.

        Dim imgatt As New Imaging.ImageAttributes
        ' transpcolhigh is an Object so that omitting it (Nothing) can be told apart from any
        ' Color; in that case the key range collapses to the single color transpcollow.
        Dim ctHi As Color
        If transpcolhigh Is Nothing Then ctHi = transpcollow Else ctHi = CType(transpcolhigh, Color)
        ' SetColorKey makes every pixel whose channels fall between the low and high colors
        ' transparent when drawn. srcrect is passed as separate pixel coordinates so only that
        ' part of img is scaled into dstrect.
        imgatt.SetColorKey(transpcollow, ctHi)
        g.DrawImage(img, dstrect, srcrect.Left, srcrect.Top, _
            srcrect.Width, srcrect.Height, GraphicsUnit.Pixel, imgatt)
    End Sub

    Public Function FadeBitmap(bmp As Bitmap, OpacityPercent As Single) As Bitmap
        Dim result As New Bitmap(bmp.Width, bmp.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' Only the upper bound is clamped. The percentage becomes the alpha scale, so 40 gives 0.4
        ' and a fully opaque pixel is drawn with alpha 102.
        OpacityPercent = Min(OpacityPercent, 100)

        Using ia As New ImageAttributes()
            Dim cm As New ColorMatrix()
            ' Matrix33 is the alpha-to-alpha entry of the 5x5 color matrix; the identity diagonal
            ' of a new ColorMatrix leaves RGB unchanged.
            cm.Matrix33 = OpacityPercent / 100
            ia.SetColorMatrix(cm)

            ' The three points are the destination's upper-left, upper-right and lower-left
            ' corners, so the image is drawn unscaled at the origin of result.
            Dim points As PointF() = {New Point(0, 0),
                                      New Point(bmp.Width, 0),
                                      New Point(0, bmp.Height)}
            Using g As Graphics = System.Drawing.Graphics.FromImage(result)
                ' Clearing to transparent first means faded pixels blend over nothing, so result
                ' keeps the reduced alpha instead of mixing it with a background.
                g.Clear(Color.Transparent)
                g.DrawImage(bmp, points, New RectangleF(PointF.Empty, bmp.Size), GraphicsUnit.Pixel, ia)
            End Using
        End Using

        Return result
    End Function

    Public Function DistortImage(srcimage As Bitmap) As Bitmap

        Dim bmp As Bitmap = CType(srcimage.Clone, Bitmap)

        ' The clone is disposed by this Using block when the function returns. The transform is
        ' set up on srcimage, and the result is whatever FreeTransform returns from its Bitmap
        ' property after the corners and interpolation flag are set.
        Using bmp
            With New FreeTransform()
                .Bitmap = srcimage

                ' Corners run (0,0), (300,50), (300,411), (0,461), so the right edge spans 361
                ' units against 461 on the left.
                .FourCorners = {New PointF(0, 0), New PointF(300, 50), New PointF(300, 411), New PointF(0, 461)}
                .IsBilinearInterpolation = True

                Return .Bitmap
            End With
        End Using

    End Function

    ' Resize a Bitmap.
    Public Function ResizeImage(ByVal image As System.Drawing.Image, _
    ByVal size As Size, _
    Optional ByVal preserveAspectRatio As Boolean = True) _
    As System.Drawing.Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        ' Return nothing if image is nothing.

        Dim newImage As System.Drawing.Image = Nothing

        ' A Nothing image skips everything and Nothing is returned.
        If Not image Is Nothing Then

            ' Preserve the aspect ratio if desired.
            If preserveAspectRatio Then
                Dim originalWidth As Integer = image.Width
                Dim originalHeight As Integer = image.Height
                Dim percentWidth As Single = CType(size.Width, Single) / CType(originalWidth, Single)
                Dim percentHeight As Single = CType(size.Height, Single) / CType(originalHeight, Single)
                Dim percent As Single
                ' The smaller scale factor is taken so both sides fit. A 200x100 image into
                ' 100x100 gives percentWidth 0.5 and percentHeight 1.0, so percent is 0.5 and the
                ' result is 100x50.
                If percentHeight < percentWidth Then
                    percent = percentHeight
                Else
                    percent = percentWidth
                End If
                newWidth = CInt(originalWidth * percent)
                newHeight = CInt(originalHeight * percent)
            Else
                ' Without aspect preservation the image is stretched to exactly the requested
                ' size.
                newWidth = size.Width
                newHeight = size.Height
            End If

            ' Create a new bitmap.
            newImage = New Bitmap(newWidth, newHeight)

            ' Draw the image.
            Using g As Graphics = Graphics.FromImage(newImage)
                ' The new Bitmap uses the default 32bpp ARGB format; bicubic interpolation is
                ' applied while scaling image into it.
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(image, 0, 0, newWidth, newHeight)
            End Using
        End If

        Return newImage
    End Function

    ''' <summary>
    ''' GDI+ row data is padded to a multiple of 4 bytes. Width 10 at 24 bpp gives 3 bytes per pixel
    ''' and 30 bytes, and (30 + 3) \ 4 * 4 = 32. Bits round up to whole bytes, so a 1 bpp format
    ''' counts as one byte per pixel here.
    ''' </summary>
    Public Function GetStride(width As Integer, format As PixelFormat) As Integer
        Dim bitsPerPixel As Integer = System.Drawing.Image.GetPixelFormatSize(format)
        Dim bytesPerPixel As Integer = (bitsPerPixel + 7) \ 8
        Return 4 * ((width * bytesPerPixel + 3) \ 4)
    End Function

    ''' <summary>
    ''' Same rounding as the GDI+ overload, but it takes BitsPerPixel from a WPF pixel format.
    ''' </summary>
    Public Function GetStride(width As Integer, format As System.Windows.Media.PixelFormat) As Integer
        Dim bitsPerPixel As Integer = format.BitsPerPixel
        Dim bytesPerPixel As Integer = (bitsPerPixel + 7) \ 8
        Return 4 * ((width * bytesPerPixel + 3) \ 4)
    End Function

    ''' <summary>
    ''' Recolors in place. Every pixel whose R, G and B equal oldCOlor's is replaced by NewColor,
    ''' including NewColor's alpha, while the pixel's own alpha is ignored in the match. SetPixel
    ''' throws for indexed pixel formats, so Img must be a non-indexed bitmap.
    ''' </summary>
    Public Sub ChangeImageColor(ByRef Img As Bitmap, oldCOlor As Color, NewColor As Color)
        Dim x As Integer
        Dim y As Integer

        If Img Is Nothing Then Exit Sub
        Dim clrDefault As Color = Color.Black
        Dim clrCurr As Color
        For x = 0 To Img.Width - 1
            For y = 0 To Img.Height - 1
                clrCurr = Img.GetPixel(x, y)
                If Not (clrCurr.R = 0) And Not (clrCurr.G = 0) And Not (clrCurr.B = 0) Then
                    If Not clrCurr.Equals(clrDefault) Then
                        Console.WriteLine(clrCurr.ToString())
                        clrDefault = clrCurr
                    End If
                End If

                If clrCurr.R = oldCOlor.R And clrCurr.G = oldCOlor.G And clrCurr.B = oldCOlor.B Then
                    clrCurr = Color.FromArgb(NewColor.ToArgb())
                    Img.SetPixel(x, y, clrCurr)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns a height in character rows for laying out the 94 font slots within width iw,
    ''' measured in SelCharWidth units. Each defined character takes (1 + MaxWidth + LetterSpacing)
    ''' * SelCharWidth. Each finished line adds its tallest character + 1, the last line adds
    ''' tallest + 8, and 5 more rows are added. Two lines with tallest 3 and 4 give 4 + 12 + 5 = 21.
    ''' </summary>
    Public Function DetermineImageHeight(Fnt As AnsiFont, iw As Integer) As Integer
        Dim icw As Integer = 0
        Dim icurrElem As Integer
        Dim icntElem As Integer
        Dim ich As Integer = 0
        Dim CurrHeight As Integer = 0
        Dim ich2 As Integer = 0
        Dim bValid As Boolean = True
        Dim iCurrX As Integer = 0
        Dim w As Integer

        Dim CurrChar As AnsiFontCharacter = Nothing
        ' Initialize.
        icurrElem = 0
        icntElem = 0

        ' Check each character.
        ' If it will fit on this line, add it.
        ' Otherwise start a new line.

        icw = 0
        icurrElem = 0
        ' Indices 0 to 93 are every slot of fnt.Characters that this module reads; undefined slots
        ' add nothing.
        icntElem = 93
        For w = icurrElem To icntElem
            bValid = Fnt.Characters(w).Defined
            If bValid Then
                CurrChar = Fnt.Characters(w)

                ' The first defined character of a line seeds its height, and taller ones raise it
                ' after the wrap test.
                If ich = 0 Then ich = CurrChar.MaxHeight


                ' A line wraps when the next character would pass iw - SelCharWidth; the current
                ' line's height is committed and the x position restarts at 0.
                If (iCurrX + SelCharWidth + (CurrChar.MaxWidth * SelCharWidth) + (Fnt.LetterSpacing * SelCharWidth) > iw - SelCharWidth) Then

                    ich2 = ich2 + ((ich + 1) * SelCharHeight)
                    icw = icw + (ich + 1)
                    iCurrX = 0
                    ich = 0
                End If
                If ich < CurrChar.MaxHeight Then ich = CurrChar.MaxHeight
                iCurrX = iCurrX + (SelCharWidth + (CurrChar.MaxWidth * SelCharWidth) + (Fnt.LetterSpacing * SelCharWidth))
            End If
        Next

        ich2 = ich2 + (ich * SelCharHeight)
        ' The last line is committed here with its larger margin.
        icw = icw + (ich + 8)
        Return icw + 5
    End Function

    ''' <summary>
    ''' Sums pixel width and takes the maximum pixel height of charlist's defined characters. Code c
    ''' is looked up at index c - 33, so code 65 reads slot 32 and codes below 33 give a negative
    ''' index. LetterSpacing is added only between characters. Cells scale by FntMgr.CurrFont's
    ''' Width and Height, so widths 3 and 4 with spacing 1 and cell width 8 give (3 + 1 + 4) * 8 =
    ''' 64.
    ''' </summary>
    Public Function DetermineImageSize(fnt As AnsiFont, charlist() As Byte) As Size
        Dim ImageWidth As Integer = 0
        Dim ImageHeight As Integer = 0
        Dim i As Integer

        For i = 0 To charlist.Length - 1
            Dim CurrChar As AnsiFontCharacter = fnt.Characters(charlist(i) - (32 + 1))
            If CurrChar.Defined Then
                If ImageWidth > 0 Then
                    ImageWidth += (fnt.LetterSpacing * FntMgr.CurrFont.Width)
                End If
                ImageWidth += (CurrChar.MaxWidth * FntMgr.CurrFont.Width)
                If (CurrChar.MaxHeight * FntMgr.CurrFont.Height) > ImageHeight Then
                    ImageHeight = CurrChar.MaxHeight * FntMgr.CurrFont.Height
                End If
            End If
        Next
        Return New Size(New Point(ImageWidth, ImageHeight))
    End Function

    ''' <summary>
    ''' CInt on the Double quotients rounds to nearest with ties to even. A 64-pixel width with
    ''' 8-pixel cells gives 8, and a size from DetermineImageSize converts back to exactly its cell
    ''' counts.
    ''' </summary>
    Public Function PixelSizeToCharSize(pixSize As Size) As Size
        Return New Size(New Point(CInt(pixSize.Width / FntMgr.CurrFont.Width), _
                                      CInt(pixSize.Height / FntMgr.CurrFont.Height)))

    End Function

    ''' <summary>
    ''' This function creates a screen from list of characters to be used
    ''' in the screen list editor.
    ''' </summary>
    ''' <param name="fnt">Font to be used</param>
    ''' <param name="charlist">List of characters to be put into screen</param>
    ''' <returns>Screen of characters using the given font</returns>
    ''' <remarks></remarks>
    Public Function ScreenFromFont(fnt As AnsiFont, charlist() As Byte) As ArrayList
        ' The grid is an ArrayList of rows, each a ScreenChar array, indexed late-bound as
        ' screen(row)(column). Any exception, including an out-of-range code in charlist, makes
        ' the result Nothing.
        Try

            Dim imgSize As Size = DetermineImageSize(fnt, charlist)
            Dim charSize As Size = PixelSizeToCharSize(imgSize)
            Dim inFC As Byte = 7
            Dim inBC As Byte = 0

            ' A width of zero, as when no character in charlist is defined, also returns Nothing.
            If charSize.Width > 0 Then

                Dim myScreen2 As New ArrayList(charSize.Height)
                Dim sc() As ScreenChar
                Dim i As Integer
                For i = 0 To charSize.Height - 1
                    sc = New ScreenChar(charSize.Width - 1) {}
                    myScreen2.Add(sc)
                    Dim j As Integer
                    For j = 0 To charSize.Width - 1
                        myScreen2(i)(j) = New ScreenChar()
                    Next
                Next

                Dim xpos As Integer = 0
                Dim ypos As Integer = 0
                Dim xposc As Integer = 0
                Dim yposc As Integer = 0

                Dim CurrChar As AnsiFontCharacter = Nothing
                Dim CurrDosChar As Byte = 0

                Dim j1, j2 As Integer

                ' Characters go left to right in one band starting at row 0, each advancing xpos
                ' by MaxWidth + LetterSpacing. That matches the width DetermineImageSize reserved,
                ' so the last character ends at the grid's right edge.
                For j1 = 0 To charlist.Length - 1
                    CurrChar = fnt.Characters(CInt(charlist(j1)) - (32 + 1))
                    If CurrChar.Defined Then
                        For j2 = 0 To CurrChar.MaxHeight - 1
                            For i = 0 To CurrChar.MaxWidth - 1
                                ' ANSI fonts carry colors per cell; other font types are drawn in
                                ' foreground 7 on background 0.
                                If fnt.FontType = eAnsiFontTypes.AnsiFont Then
                                    inFC = CurrChar.CharData(j2)(i).ForeColor
                                    inBC = CurrChar.CharData(j2)(i).BackColor
                                Else
                                    inFC = 7
                                    inBC = 0
                                End If
                                xposc = xpos + i
                                yposc = ypos + j2
                                CurrDosChar = CurrChar.CharData(j2)(i).DosChar
                                myScreen2(yposc)(xposc) = New ScreenChar(CurrDosChar, inFC, inBC, False, False)
                            Next i
                        Next j2
                        xpos = xpos + (CurrChar.MaxWidth + fnt.LetterSpacing)
                    End If
                Next j1
                Return myScreen2
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Composes a 640-pixel-wide image: a 140-pixel text header with the font's metadata above
    ''' pview, which is copied unscaled at y = 140 and cropped if wider than 640. Nothing is
    ''' returned if either argument is Nothing.
    ''' </summary>
    Public Function PrepareATEFontPreview(fnt As Fonts.ATEFont, pview As Bitmap) As Bitmap
        If pview Is Nothing Or fnt Is Nothing Then Return Nothing
        ' A new 32bpp ARGB bitmap starts fully transparent, and no background is filled, so only
        ' the drawn text and preview are opaque.
        Dim FntInfo As New Bitmap(640, pview.Height + 140, Imaging.PixelFormat.Format32bppArgb)
        Dim g = Graphics.FromImage(FntInfo)

        Dim FntInfoKey As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim FntInfoFnt As New Font("Consolas", 11, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim FntInfoFntTitle As New Font("Consolas", 11, FontStyle.Regular, GraphicsUnit.Pixel)


        Dim FntInfoTitle As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Pixel)


        Using TextBrush As New SolidBrush(Color.White)
            g.DrawString("Ansi Text Editor Font (ATEF)", FntInfoTitle, TextBrush, New PointF(5, 5))
        End Using
        ' Yline starts under the title and each metadata row moves it down 15 pixels. Labels sit
        ' at x = 5 and about x = 305, and some rows use three columns at 5, 180 and 320.
        Dim Yline As Integer = 25

        Using KeyClr As New SolidBrush(Color.YellowGreen)
            Using FntClr As New SolidBrush(Color.Yellow)
                g.DrawString("      Name:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.NAME.Trim, FntInfoKey, FntClr, New PointF(100, Yline))

                If fnt.ChunkData.AFNT.MAIN.CREATEDBY.Trim <> "" Then
                    g.DrawString("     Created By:", FntInfoFnt, KeyClr, New PointF(305, Yline))
                    g.DrawString(fnt.ChunkData.AFNT.MAIN.CREATEDBY.Trim, FntInfoKey, FntClr, New PointF(420, Yline))
                End If
                Yline += +15

                g.DrawString("      Type:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                g.DrawString(CStr(IIf(fnt.ChunkData.AFNT.MAIN.FONTTYPE = eAnsiFontTypes.AnsiFont, "ANSI", "ASCII")), _
                              FntInfoKey, FntClr, New PointF(100, Yline))
                g.DrawString("             ID:", FntInfoFnt, KeyClr, New PointF(305, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.ID, FntInfoKey, FntClr, New PointF(420, Yline))

                Yline += +15
                g.DrawString("Created On:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                ' StrDateToDate is the font's own conversion. The "u" format prints the universal
                ' sortable pattern yyyy-MM-dd HH:mm:ssZ without converting time zones.
                g.DrawString(fnt.StrDateToDate(fnt.ChunkData.AFNT.MAIN.DATECREATED).ToString("u"), _
                             FntInfoKey, FntClr, New PointF(100, Yline))
                g.DrawString("Last Changed On:", FntInfoFnt, KeyClr, New PointF(305, Yline))
                g.DrawString(fnt.StrDateToDate(fnt.ChunkData.AFNT.MAIN.LASTCHANGED).ToString("u"), _
                FntInfoKey, FntClr, New PointF(420, Yline))

                Yline += +15
                g.DrawString("    Letter Spacing:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.LETTERSPACING.ToString(), FntInfoKey, FntClr, New PointF(140, Yline))
                g.DrawString("Line Spacing:", FntInfoFnt, KeyClr, New PointF(180, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.LINESPACING.ToString(), FntInfoKey, FntClr, New PointF(280, Yline))
                g.DrawString("  Space Width:", FntInfoFnt, KeyClr, New PointF(320, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.SPACEWIDTH.ToString(), FntInfoKey, FntClr, New PointF(425, Yline))

                Yline += +15
                g.DrawString(" Empty Line Height:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT.ToString(), FntInfoKey, FntClr, New PointF(140, Yline))
                g.DrawString("   Base Line:", FntInfoFnt, KeyClr, New PointF(180, Yline))
                g.DrawString(fnt.ChunkData.AFNT.MAIN.BASELINEHEIGHT.ToString(), _
                             FntInfoKey, FntClr, New PointF(280, Yline))
                g.DrawString("Allow Overlap:", FntInfoFnt, KeyClr, New PointF(320, Yline))
                g.DrawString(CStr(IIf(fnt.ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, "YES", "NO")), _
                             FntInfoKey, FntClr, New PointF(425, Yline))
                Yline += +15
                g.DrawString("Upper = Lower Case:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                g.DrawString(CStr(IIf(fnt.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, "YES", "NO")), _
                             FntInfoKey, FntClr, New PointF(140, Yline))
                ' The case row is drawn only for this value; ALLCASE then selects Upper-Case,
                ' Lower-Case or an empty label.
                If fnt.ChunkData.AFNT.MAIN.UPPEREQLOWER = eLetterCase.UpperCase Then
                    g.DrawString("        Case:", FntInfoFnt, KeyClr, New PointF(180, Yline))
                    g.DrawString(CStr(IIf(fnt.ChunkData.AFNT.MAIN.ALLCASE = eLetterCase.UpperCase, "Upper-Case", _
                                              IIf(fnt.ChunkData.AFNT.MAIN.ALLCASE = eLetterCase.LowerCase, "Lower-Case", ""))), _
                                 FntInfoKey, FntClr, New PointF(280, Yline))
                End If
                Yline += +15
                g.DrawString("    Character List:", FntInfoFnt, KeyClr, New PointF(5, Yline))
                g.DrawString(fnt.CharList(), FntInfoFntTitle, FntClr, New PointF(140, Yline))
                Yline += +15
            End Using
        End Using
        ' Seven 15-pixel rows starting at y = 25 end by y = 130, so the preview at y = 140 does
        ' not overlap the header.
        g.DrawImageUnscaled(pview, New Point(0, 140))
        ' The Graphics and the four fonts are disposed explicitly after drawing; the returned
        ' bitmap belongs to the caller.
        g.Dispose()

        FntInfoKey.Dispose()
        FntInfoFnt.Dispose()
        FntInfoFntTitle.Dispose()
        FntInfoTitle.Dispose()
        Return FntInfo
    End Function

    ''' <summary>
    ''' This function creates a screen with the entire font (all the defined chars)
    ''' to be used in the font view tool based on the heigth in pixels included in the
    ''' defined character sizes.
    ''' </summary>
    ''' <param name="fnt">Font to be transferred to the screen format.</param>
    ''' <returns>Screen list created from the font set.</returns>
    ''' <remarks></remarks>
    Public Function ScreenFromFont(fnt As AnsiFont, _
                                   Optional UseSelectedColors As Boolean = True) As ArrayList

        ' Lays out every defined character of fnt, with case duplicates removed, in a grid of
        ' fixed 80 columns. The row count comes from DetermineImageHeight(fnt, 640). Characters
        ' wrap into line bands separated by LineSpacing.
        Dim dosc As Byte
        Dim bValid As Boolean
        Dim inFC As Byte = 7
        Dim inBC As Byte = 0
        Dim CurrDosChar As Byte = 0

        ' Selected colors set here are the defaults; for ANSI fonts they are overwritten per cell
        ' below.
        If UseSelectedColors Then
            inFC = SelForeColor
            inBC = SelBackColor
        End If
        Dim j As Integer

        Dim imgHeight As Integer = DetermineImageHeight(fnt, 640)
        Dim xpos As Integer, ypos As Integer
        Dim CurrDefChar As AnsiFontCharacter
        Dim myScreen As New ArrayList(imgHeight)
        Dim sc() As ScreenChar
        Dim i As Integer
        Dim iw As Integer = 80
        For i = 0 To imgHeight - 1
            sc = New ScreenChar(iw - 1) {}
            myScreen.Add(sc)
            For j = 0 To iw - 1
                myScreen(i)(j) = New ScreenChar()

            Next

        Next

        ' DistinctCharLines is the height of the current line band: it starts at EmptyLineHeight
        ' and grows to the tallest character placed in the band.
        Dim DistinctCharLines As Integer = fnt.EmptyLineHeight
        xpos = 0
        ypos = 0
        CurrDefChar = Nothing
        Dim wLetter As Integer = 0 ' Count which character on the screen.

        ' User wants to display a specific set of characters
        ' make sure unselected characters are removed
        Dim CurrX As Integer, currY As Integer
        Dim jj As Long
        Dim CI, CX, CY As Integer

        bValid = True
        For CI = wLetter To 93
            bValid = fnt.Characters(CI).Defined
            ' When upper and lower case share glyphs, one letter range is hidden so each letter
            ' shows once. With the code-minus-33 indexing of DetermineImageSize, indices 32–57 are
            ' codes 65–90 and 64–89 are codes 97–122. LowerCase mode hides the first range and
            ' UpperCase mode the second.
            If fnt.UpperEqLower Then
                Select Case fnt.AllCase
                    Case eLetterCase.LowerCase
                        If CI >= 32 And CI <= 57 Then
                            bValid = False
                        End If
                    Case eLetterCase.UpperCase
                        If CI >= 64 And CI <= 89 Then
                            bValid = False
                        End If
                End Select
            End If

            If bValid Then
                CurrDefChar = fnt.Characters(CI)
                ' A character wraps when it plus its spacing would pass column 79. For example,
                ' xpos 74, width 5 and spacing 1 give 80 > 79.
                If xpos + CurrDefChar.MaxWidth + fnt.LetterSpacing > iw - 1 Then
                    ' If a column is free, FntMgr.EndMarker is written one column to the right in
                    ' rows ypos through ypos + DistinctCharLines, and the loop leaves ypos on the
                    ' last of those rows. Otherwise ypos skips the band directly, so both paths
                    ' advance by DistinctCharLines before LineSpacing is added.
                    If xpos < (iw - 1) Then
                        xpos += 1
                        dosc = FntMgr.EndMarker
                        For jj = ypos To ypos + DistinctCharLines
                            ypos = CInt(jj)
                            myScreen(ypos)(xpos) = New ScreenChar()

                            CType(myScreen(ypos)(xpos), ScreenChar).Update(dosc)

                        Next
                    Else
                        ypos += DistinctCharLines
                    End If
                    ypos += fnt.LineSpacing
                    xpos = 0
                    DistinctCharLines = fnt.EmptyLineHeight
                End If
                ' The band height is raised after the wrap test, so the new character counts
                ' toward the band it actually lands in.
                If DistinctCharLines < CurrDefChar.MaxHeight Then DistinctCharLines = CurrDefChar.MaxHeight
                'Write next Char.
                For CY = 0 To CurrDefChar.MaxHeight - 1

                    For CX = 0 To CurrDefChar.MaxWidth - 1

                        If CurrDefChar.Defined Then

                            If fnt.FontType = eAnsiFontTypes.AnsiFont Then
                                inFC = CurrDefChar.CharData(CY)(CX).ForeColor
                                inBC = CurrDefChar.CharData(CY)(CX).BackColor
                            ElseIf UseSelectedColors Then
                                inFC = SelForeColor
                                inBC = SelBackColor
                            Else
                                inFC = 7
                                inBC = 0
                            End If
                            CurrX = xpos + CX
                            currY = ypos + CY
                            CurrDosChar = CurrDefChar.CharData(CY)(CX).DosChar
                            ' Rows ypos through ypos + MaxHeight - 1 are written; the row count
                            ' from DetermineImageHeight is what bounds them.
                            myScreen(currY)(CurrX) = New ScreenChar(CurrDosChar, _
                                    inFC, inBC, False, False)
                        Else
                            CX = CurrDefChar.MaxWidth + 1
                        End If
                    Next

                Next
                ' The step is glyph width plus LetterSpacing, the same amount the wrap test
                ' checks.
                xpos += (CurrDefChar.MaxWidth + fnt.LetterSpacing)

            End If
        Next CI
        Return myScreen
    End Function
    ''' <summary>
    ''' Same layout, case filtering and color rules as the 80-column ScreenFromFont, written into a
    ''' Document of 80 columns by DetermineImageHeight rows, built with the further arguments 8 and
    ''' 16.
    ''' </summary>
    Public Function DocumentFromFont(fnt As AnsiFont, _
                                     Optional UseSelectedColors As Boolean = True) As Document

        Dim dosc As Byte
        Dim bValid As Boolean
        Dim inFC As Byte = 7
        Dim inBC As Byte = 0
        Dim CurrDosChar As Byte = 0

        If UseSelectedColors Then
            inFC = SelForeColor
            inBC = SelBackColor
        End If

        Dim imgHeight As Integer = DetermineImageHeight(fnt, 640)
        Dim xpos As Integer, ypos As Integer
        Dim CurrDefChar As AnsiFontCharacter
        Dim myScreen As Document

        Dim iw As Integer = 80

        myScreen = New Document(iw, imgHeight, 8, 16)

        Dim DistinctCharLines As Integer = fnt.EmptyLineHeight
        xpos = 0
        ypos = 0
        CurrDefChar = Nothing
        Dim wLetter As Integer = 0 ' Count which character on the screen.

        ' User wants to display a specific set of characters
        ' make sure unselected characters are removed
        Dim CurrX As Integer, currY As Integer
        Dim jj As Long
        Dim CI, CX, CY As Integer

        bValid = True
        For CI = wLetter To 93
            bValid = fnt.Characters(CI).Defined
            If fnt.UpperEqLower Then
                Select Case fnt.AllCase
                    Case eLetterCase.LowerCase
                        If CI >= 32 And CI <= 57 Then
                            bValid = False
                        End If
                    Case eLetterCase.UpperCase
                        If CI >= 64 And CI <= 89 Then
                            bValid = False
                        End If
                End Select
            End If

            If bValid Then
                CurrDefChar = fnt.Characters(CI)
                If xpos + CurrDefChar.MaxWidth + fnt.LetterSpacing > iw - 1 Then
                    If xpos < (iw - 1) Then
                        xpos += 1
                        dosc = FntMgr.EndMarker
                        For jj = ypos To ypos + DistinctCharLines
                            ypos = CInt(jj)

                            ' Here the existing cell object is updated in place with the end
                            ' marker, rather than being replaced by a new ScreenChar first.
                            myScreen(ypos)(xpos).Update(dosc)

                        Next
                    Else
                        ypos += DistinctCharLines
                    End If
                    ypos += fnt.LineSpacing
                    xpos = 0
                    DistinctCharLines = fnt.EmptyLineHeight
                End If
                If DistinctCharLines < CurrDefChar.MaxHeight Then DistinctCharLines = CurrDefChar.MaxHeight
                'Write next Char.
                For CY = 0 To CurrDefChar.MaxHeight - 1

                    For CX = 0 To CurrDefChar.MaxWidth - 1

                        If CurrDefChar.Defined Then

                            ' ANSI fonts take per-cell colors; others use the selected colors or 7
                            ' on 0.
                            If fnt.FontType = eAnsiFontTypes.AnsiFont Then
                                inFC = CurrDefChar.CharData(CY)(CX).ForeColor
                                inBC = CurrDefChar.CharData(CY)(CX).BackColor
                            ElseIf UseSelectedColors Then
                                inFC = SelForeColor
                                inBC = SelBackColor
                            Else
                                inFC = 7
                                inBC = 0
                            End If
                            CurrX = xpos + CX
                            currY = ypos + CY
                            CurrDosChar = CurrDefChar.CharData(CY)(CX).DosChar
                            myScreen(currY)(CurrX) = New ScreenChar(CurrDosChar, _
                                    inFC, inBC, False, False)
                        Else
                            CX = CurrDefChar.MaxWidth + 1
                        End If
                    Next

                Next
                xpos += (CurrDefChar.MaxWidth + fnt.LetterSpacing)

            End If
        Next CI
        Return myScreen
    End Function
    ''' <summary>
    ''' ColorPalette has no public constructor, so a throwaway 1x1 8bpp indexed bitmap supplies one;
    ''' its Palette property returns a copy. Only entries 0–15 are set, from FntMgr's default or
    ''' alternate table. Entry 0 gets alpha 0 and the rest 255, and later entries keep the bitmap's
    ''' default values.
    ''' </summary>
    Public Function ANSIColorsTo8bitPalette(Optional useDefaultColors As Boolean = True) As ColorPalette
        ' IIf evaluates both arrays before choosing, and the result is cast back to Color().
        Dim aClrs() As Color = CType(IIf(useDefaultColors, FntMgr.aDefaultColors, FntMgr.aAlternateColors), Color())
        Dim x As Byte
        Dim pal As Imaging.ColorPalette
        Dim bm As New Bitmap(1, 1, Imaging.PixelFormat.Format8bppIndexed)
        pal = bm.Palette

        For x = 0 To 15
            pal.Entries(x) = Color.FromArgb(CInt(IIf(x = 0, 0, 255)), aClrs(x))
        Next
        bm.Dispose()
        bm = Nothing
        Return pal
    End Function

    ' Convert Bitmap to bitmap with indexrd 8bit color palette
    Public Function BitmapToIndexed(bm As Bitmap, _
                                    pal As ColorPalette) As Bitmap
        ' Converts a bitmap to 8-bit indexed through WPF. Each pixel is mapped to a palette index,
        ' the bytes become a BitmapSource with a matching BitmapPalette, and that is encoded to
        ' BMP in memory and decoded back into a GDI+ Bitmap. Any exception leaves the result
        ' Nothing, as does a Nothing input.
        Dim bmNew As Bitmap = Nothing
        Dim ClrCurrPixColor As Color
        Try

            If bm IsNot Nothing Then
                Dim pixFrmt As System.Windows.Media.PixelFormat = System.Windows.Media.PixelFormats.Indexed8
                Dim b8BitsPerPixWidth As Integer = bm.Width
                Dim b8BitsPerPixHeigth As Integer = bm.Height
                ' At 8 bits per pixel this computes one byte per pixel, so 10 pixels give 10.
                Dim stride As Integer = CInt(b8BitsPerPixWidth * pixFrmt.BitsPerPixel / 8)
                ' Map all the pixels into a colormap
                Dim bRaw(b8BitsPerPixWidth * b8BitsPerPixHeigth) As Byte
                Dim x, y, p As Integer
                Dim colormap As New List(Of System.Windows.Media.Color)()

                ' This block converts the Drawing.Color palette into a Media.Color List
                For x = 0 To pal.Entries.Count - 1
                    ' Entries are copied in order, so an index in bRaw means the same color in
                    ' both palettes.
                    colormap.Add(System.Windows.Media.Color.FromArgb(pal.Entries(x).A, _
                                             pal.Entries(x).R, pal.Entries(x).G, _
                                             pal.Entries(x).B))

                Next

                Dim cm As New System.Windows.Media.Imaging.BitmapPalette(colormap)
                p = 0
                For y = 0 To b8BitsPerPixHeigth - 1 Step 1
                    For x = 0 To b8BitsPerPixWidth - 1 Step 1
                        ClrCurrPixColor = bm.GetPixel(x, y)

                        ' Pixels are stored row-major, one byte each; alpha is ignored when
                        ' matching.
                        bRaw(p) = FindPalettenEntry(ClrCurrPixColor, pal, True)
                        p += 1

                    Next
                Next

                Dim bms As System.Windows.Media.Imaging.BitmapSource = System.Windows.Media.Imaging.BitmapSource.Create(b8BitsPerPixWidth, _
                                                                                                  b8BitsPerPixHeigth, 96.0, 96.0, pixFrmt, cm, _
                                                                                                  bRaw, stride)
                Dim encoder As New Windows.Media.Imaging.BmpBitmapEncoder()
                encoder.Frames.Add(Windows.Media.Imaging.BitmapFrame.Create(bms))
                ' ms is left open because a GDI+ bitmap loaded from a stream reads from it for the
                ' bitmap's lifetime.
                Dim ms As New MemoryStream()
                encoder.Save(ms)
                bmNew = CType(Bitmap.FromStream(ms), Bitmap)
            End If
        Catch ex As Exception


        End Try
        Return bmNew

    End Function

    ' Find a Palette entry in a ColorPalette
    Public Function FindPalettenEntry(col As Color, cp As ColorPalette, _
                Optional bIgnoreAlpha As Boolean = True) As Byte
        ' Returns the index of the first entry equal in R, G and B, and also in A when
        ' bIgnoreAlpha is False; otherwise the nearest entry by RGB distance. Index 0 is returned
        ' when Entries is Nothing or no index is found.
        Dim b As Byte = 0
        Dim bFound As Boolean = False

        If cp.Entries IsNot Nothing Then
            Dim searchKey As Color
            Dim i As Integer

            For i = 0 To cp.Entries.Count - 1
                If (cp.Entries(i).R = col.R And cp.Entries(i).G = col.G And cp.Entries(i).B = col.B) And _
                    (bIgnoreAlpha Or (Not bIgnoreAlpha And cp.Entries(i).A = col.A)) Then
                    bFound = True
                    b = CByte(i)
                    Exit For
                End If
            Next

            If Not bFound Then

                searchKey = GetClosestExistingRGBColor(col, cp)
                ' FindIndex maps the nearest color back to the first entry equal to it in full
                ' ARGB.
                Dim findIndex As Integer = Array.FindIndex(cp.Entries, Function(x) x.Equals(searchKey))
                If Not findIndex = -1 Then b = CByte(findIndex)
            End If

        End If
        Return b

    End Function

    ''' <summary>
    ''' Compares squared Euclidean RGB distances to CompColor, ignoring alpha. The result is True
    ''' when Color1 is no farther than CurrNearCol, so ties favor Color1. For target (10,10,10),
    ''' (12,10,10) scores 4 and (10,13,10) scores 9.
    ''' </summary>
    Public Function TestColorCloser(Color1 As Color, CurrNearCol As Color, CompColor As Color) As Boolean
        Dim CurrCol As Double = Pow(CInt(CurrNearCol.R) - CompColor.R, 2) + _
            Pow(CInt(CurrNearCol.G) - CompColor.G, 2) + _
            Pow(CInt(CurrNearCol.B) - CompColor.B, 2)
        Dim iTstColor As Double
        iTstColor = (Pow(CInt(Color1.R) - CompColor.R, 2)) + _
            (Pow(CInt(Color1.G) - CompColor.G, 2)) + _
            (Pow(CInt(Color1.B) - CompColor.B, 2))
        Return CBool(IIf(iTstColor <= CurrCol, True, False))

    End Function

    ''' <summary>
    ''' Scans in order, keeping the best so far. Because ties pass TestColorCloser, the last of
    ''' equally near entries wins, and an empty palette returns Black.
    ''' </summary>
    Public Function GetClosestExistingRGBColor(ColorI As Color, pal As ColorPalette) As Color
        Dim FoundCol As Color = Color.Black
        Dim ic As Integer
        For ic = 0 To pal.Entries.Count - 1
            If ic = 0 Then
                FoundCol = pal.Entries(ic)
            Else
                If TestColorCloser(pal.Entries(ic), FoundCol, ColorI) Then FoundCol = pal.Entries(ic)
            End If
        Next

        Return FoundCol
    End Function

    ''' <summary>
    ''' Radial bulge: each pixel at distance d from the centre is copied outward to distance d * (1
    ''' + 0.0001 * d^rfact1 + 1e-8 * d^rfact2). With the defaults, d = 100 gives 1 + 1 + 1 = 3, so
    ''' it lands at distance 300. The centre is at half the width and row m_Centerheight, and srcBmp
    ''' is left unchanged.
    ''' </summary>
    Public Function DistordBmp(ByVal srcBmp As Bitmap, ByVal m_Centerheight As Integer, _
                               Optional ByVal rfact1 As Single = 2, Optional rfact2 As Single = 4) As Bitmap

        Dim destBmp As Bitmap = CType(srcBmp.Clone(), Bitmap)
        Dim bmapData As Imaging.BitmapData
        Dim asBytes() As Byte
        Dim asBytesDest() As Byte
        With destBmp
            ' Height * (m_Centerheight / Height) reduces to m_Centerheight, rounded.
            Dim m_Center As New Point(CInt(.Width * 0.5), CInt(.Height * (m_Centerheight / .Height)))

            ' Locking in the bitmap's own format makes bpp and Stride describe the real layout.
            ' Bytes are copied out, edited, and copied back before UnlockBits.
            bmapData = .LockBits(New Rectangle(0, 0, .Width, .Height), _
                Imaging.ImageLockMode.ReadWrite, .PixelFormat)
            Dim ptrFirstPix As IntPtr = bmapData.Scan0

            ' iStride is the byte count of all rows together, not of one row.
            Dim iStride As Integer = bmapData.Stride * destBmp.Height

            Dim Percent As Double, dist As Point = Nothing

            ReDim asBytesDest(iStride - 1)
            ReDim asBytes(iStride - 1)
            Marshal.Copy(ptrFirstPix, asBytes, 0, iStride)
            Dim ix As Integer
            ' asBytesDest starts as a copy, so pixels that no source lands on keep their original
            ' values.
            For ix = 0 To iStride - 1
                asBytesDest(ix) = asBytes(ix)
            Next
            Dim x As Integer, y As Integer, px As Point
            Dim index As Integer, i As Integer
            Dim bpp As Integer = System.Drawing.Image.GetPixelFormatSize(.PixelFormat) \ 8
            Dim dRadiusResult As Double, dBaseRadius As Double
            For x = 0 To .Width - 1
                For y = 0 To .Height - 1

                    dist.X = x - m_Center.X
                    dist.Y = y - m_Center.Y


                    dBaseRadius = Pow((Pow(dist.X, 2) + _
                                  Pow(dist.Y, 2)), 0.5)

                    ' The centre pixel has no direction and is left as it is.
                    If dBaseRadius = 0 Then
                        Continue For
                    End If

                    dRadiusResult = dBaseRadius * (1 + 0.0001 * Pow(dBaseRadius, rfact1) + _
                                                0.00000001 * Pow(dBaseRadius, rfact2))
                    Percent = dRadiusResult / dBaseRadius


                    px.X = CInt(dist.X * Percent + m_Center.X)
                    px.Y = CInt(dist.Y * Percent + m_Center.Y)
                    ' Pixels pushed outside the bitmap are dropped.
                    If (px.X < 0 OrElse px.X >= .Width OrElse _
                        px.Y < 0 OrElse px.Y >= .Height) Then

                    Else
                        ' Byte offsets use the bytes per pixel of the bitmap's format, and the
                        ' first three bytes of each pixel are moved.
                        index = (bmapData.Stride * y) + (x * bpp)
                        i = (px.Y * bmapData.Stride) + (px.X * bpp)
                        asBytesDest(i) = asBytes(index)
                        asBytesDest(i + 1) = asBytes(index + 1)
                        asBytesDest(i + 2) = asBytes(index + 2)

                    End If
                Next
            Next

            ' The upper bound keeps ix + Stride + bpp inside the array: (Length - Stride - bpp -
            ' 1) + Stride + bpp = Length - 1. Starting at bpp keeps ix - bpp at 0 or above. The
            ' pass runs in place, so the left neighbour has already been smoothed.
            For ix = bpp To asBytesDest.Length - bmapData.Stride - bpp - 1
                asBytesDest(ix) = BilinearInterpolation(New Integer() {asBytesDest(ix - bpp), _
                                                                        asBytesDest(ix + bpp), _
                                                                        asBytesDest(ix + bmapData.Stride - bpp), _
                                                                        asBytesDest(ix + bmapData.Stride + bpp)})

            Next

            ' The edited bytes go back into the clone's pixel buffer, and the clone is returned.
            Marshal.Copy(asBytesDest, 0, ptrFirstPix, iStride)

            destBmp.UnlockBits(bmapData)

            Return destBmp
        End With
    End Function
    ''' <summary>
    ''' Averages four values: the two pairs are averaged, then the two results are averaged. {10,
    ''' 20, 30, 40} gives 15 and 35, then 25. Any other count yields 0.
    ''' </summary>
    Public Function BilinearInterpolation(ByRef RGBValues() As Integer) As Byte
        If RGBValues.Count = 4 Then
            ' Interpolate Horizontal
            Dim d1 As Double = (RGBValues(0) + RGBValues(1)) * 0.5
            Dim d2 As Double = (RGBValues(2) + RGBValues(3)) * 0.5
            Dim et As Double = ((d1 * 0.5) + (d2 * 0.5))
            ' CByte rounds halves to the nearest even value, so 12.5 becomes 12.
            Return CByte(et)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Inverse warp: for every destination pixel, MapPixel gives the source position, which is
    ''' sampled with bilinear interpolation. bm_dest's size sets the centre and rmax, three quarters
    ''' of its width, so a 400-wide destination gives rmax 300.
    ''' </summary>
    Public Sub TransformImage(ByVal bm_src As Bitmap, ByVal bm_dest As Bitmap, ByVal warp_op As WarpOperations, _
                        Optional ByVal rfact1 As Single = 10, Optional ByVal rfact2 As Single = 50, _
                        Optional ByVal rfact3 As Single = 0, Optional ByVal rfact4 As Single = 5, _
                        Optional ByVal rfact5 As Single = 5)

        ' Find the mapped position for each point
        ' in the destination image.
        Dim xmid As Double = bm_dest.Width / 2
        Dim ymid As Double = bm_dest.Height / 2
        Dim rmax As Double = bm_dest.Width * (3 / 4)
        Dim x0 As Double
        Dim y0 As Double
        Dim y1i As Integer
        Dim n As Integer
        Dim x0i As Integer
        Dim y0i As Integer
        Dim xdiff As Double
        Dim ydiff As Double
        Dim xdiff1 As Double
        Dim ydiff1 As Double
        Dim C00 As Color
        Dim C01 As Color
        Dim C10 As Color
        Dim C11 As Color
        Dim red, green, blue As Integer
        ' The limits are width - 2 and height - 2, so the right and lower neighbours read below
        ' stay inside the source.
        Dim iMaxX As Integer = bm_src.Width - 2
        Dim iMaxY As Integer = bm_src.Height - 2

        For y1i = 0 To bm_dest.Height - 1

            For n = 0 To bm_dest.Width - 1
                MapPixel(warp_op, xmid, ymid, rmax, n, y1i, x0, y0, rfact1, rfact2, rfact3, rfact4, rfact5)
                ' Int floors, so -0.5 becomes -1 and is rejected rather than truncated to 0.
                x0i = CInt(Int(x0))
                y0i = CInt(Int(y0))

                ' If the pixel is not inside the image,
                ' make it transparent.
                If x0i < 0 Or x0i > iMaxX Or y0i < 0 Or y0i > iMaxY Then
                    ' Positions outside the source become transparent pixels.
                    bm_dest.SetPixel(n, y1i, Color.Transparent)
                Else
                    ' Get the src image pixel color with interpolation.
                    xdiff = x0 - x0i
                    ' For x0 = 3.25 and y0 = 7.5, xdiff is 0.25 and ydiff 0.5, giving weights
                    ' 0.375 for C00 and C01 and 0.125 for C10 and C11; the alpha written is always
                    ' 255.
                    ydiff = y0 - y0i
                    xdiff1 = 1 - xdiff
                    ydiff1 = 1 - ydiff

                    C00 = bm_src.GetPixel(x0i, y0i)
                    C01 = bm_src.GetPixel(x0i, y0i + 1)
                    C10 = bm_src.GetPixel(x0i + 1, y0i)
                    C11 = bm_src.GetPixel(x0i + 1, y0i + 1)

                    red = CInt(C00.R * xdiff1 * ydiff1 + C01.R * xdiff1 * ydiff + _
                                       C10.R * xdiff * ydiff1 + C11.R * xdiff * ydiff)

                    green = CInt(C00.G * xdiff1 * ydiff1 + C01.G * xdiff1 * ydiff + _
                                         C10.G * xdiff * ydiff1 + C11.G * xdiff * ydiff)

                    blue = CInt(C00.B * xdiff1 * ydiff1 + C01.B * xdiff1 * ydiff + _
                                       C10.B * xdiff * ydiff1 + C11.B * xdiff * ydiff)

                    bm_dest.SetPixel(n, y1i, Color.FromArgb(255, red, green, blue))


                End If
            Next n

        Next y1i

    End Sub
    ''' <summary>
    ''' Writes into the ByRef x0 and y0 the source position to sample for destination pixel (x1,
    ''' y1), using the chosen warp. The caller supplies the centre and rmax.
    ''' </summary>
    Public Sub MapPixel(ByVal warp_op As WarpOperations, ByVal xmid As Double, _
        ByVal ymid As Double, ByVal rmax As Double, ByVal x1 As Integer, _
        ByVal y1 As Integer, ByRef x0 As Double, ByRef y0 As Double, _
        Optional ByVal rfact1 As Single = 10, Optional ByVal rfact2 As Single = 50, _
                        Optional ByVal rfact3 As Single = 0, Optional ByVal rfact4 As Single = 5, _
                        Optional ByVal rfact5 As Single = 1)
        Dim xx As Double
        Dim yy As Double
        Dim rr As Double
        Dim theta As Double
        Dim r As Double

        Select Case warp_op
            Case WarpOperations.opIdentity
                ' Do nothing.
                x0 = x1
                y0 = y1

            Case WarpOperations.opFishEye
                xx = x1 - xmid
                yy = y1 - ymid

                ' Find the polar coordinate of the pixel's location.
                rr = Sqrt(xx * xx + yy * yy)

                ' If rr is 0, the point is in the center of the image.
                ' Set x0 to xmid and y0 to ymid and exit the routine.
                If rr = 0 Then
                    x0 = xmid
                    y0 = ymid
                    Exit Sub
                End If

                ' We have to map the pixel.
                ' Compute the magnitude of the mapping.
                r = (rmax / rfact1) * ((rfact2 / (1 - rr / rmax)) - 1)

                ' Translate that into a shift in the source image.
                x0 = (xx * r / rr) + xmid
                y0 = (yy * r / rr) + ymid

            Case WarpOperations.opTwist
                xx = x1 - xmid
                yy = y1 - ymid

                ' Find the polar coordinate of the pixel's location.
                rr = Sqrt(xx * xx + yy * yy)

                ' If rr is 0, the point is in the center of the image.
                ' Set x0 and y0 to 0; the center offset is added below.
                If rr = 0 Then
                    x0 = 0
                    y0 = 0
                Else
                    ' We have to map the pixel.
                    ' Find the point's theta value.
                    theta = Atan2(xx, yy) - (rr / 50) - (-PI / 2)

                    ' Get the corresponding source Cartesian coordinates.
                    x0 = rr * Cos(theta)
                    y0 = rr * Sin(theta)
                End If

                ' Translate to put (x0, y0) in the output image.
                x0 = x0 + xmid
                y0 = y0 + ymid

            Case WarpOperations.opWave
                x0 = x1 + 0
                ' y shifts by a sine with a 100-pixel period in x. 10 * (Sin + 1) runs from 0 to
                ' 20, so y0 ranges from y1 - 15 to y1 + 5.
                y0 = y1 - 10 * (Sin((x1 / 50) * PI) + 1) + 5

            Case WarpOperations.opSmallTop
                xx = xmid - x1
                ' The horizontal offset is scaled by 2 * ymid / (y1 + 1). That is about the full
                ' height at row 0 and 1 at the last row, so the top samples widely and appears
                ' narrow.
                xx = (xx * ymid * 2) / (y1 + 1)
                x0 = xmid - xx
                y0 = y1

            Case WarpOperations.opWiggles
                xx = xmid - x1
                ' The scale Sin / 2 + 1.5 ranges from 1 to 2, with a 100-pixel period in y.
                xx = xx * ((Sin((y1 / 50) * PI) / 2) + 1.5)
                x0 = xmid - xx
                y0 = y1

            Case WarpOperations.opDoubleWave
                ' Applies both waves: x shifts with y and y shifts with x.
                x0 = x1 - 10 * (Sin((y1 / 50) * PI) + 1) + 5
                y0 = y1 - 10 * (Sin((x1 / 50) * PI) + 1) + 5

            Case Else
                ' Any other operation mirrors through the centre, giving a 180-degree rotation.
                x0 = 2 * xmid - x1
                y0 = 2 * ymid - y1
        End Select

    End Sub

    ''' <summary>
    ''' GetHicon makes a new icon handle, and GetIconInfo returns its mask and color bitmaps as GDI
    ''' bitmaps owned by the caller. The icon is destroyed at once, the hotspot is set, and fIcon
    ''' False turns the info into a cursor. CreateIconIndirect copies the bitmaps, so both can be
    ''' deleted afterwards, and the returned Cursor wraps the new handle.
    ''' </summary>
    Public Function CreateCursor(ByVal bmp As Bitmap, ByVal xHotSpot As Integer, ByVal yHotSpot As Integer) As Windows.Forms.Cursor

        Dim hIcon As IntPtr = bmp.GetHicon()
        Dim tmp As New Win32Imports.ICONINFO()

        Win32Imports.GetIconInfo(hIcon, tmp)
        DestroyIcon(hIcon)
        tmp.xHotspot = CUInt(xHotSpot)
        tmp.yHotspot = CUInt(yHotSpot)
        tmp.fIcon = False

        hIcon = Win32Imports.CreateIconIndirect(tmp)
        DeleteObject(tmp.hbmMask)
        DeleteObject(tmp.hbmColor)

        Return New Windows.Forms.Cursor(hIcon)

    End Function

    ''' <summary>
    ''' Releases icon handles such as the one from Bitmap.GetHicon, which GDI+ does not free itself.
    ''' </summary>
    <DllImport("user32.dll")> Private Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Frees GDI objects, here the bitmaps handed out by GetIconInfo.
    ''' </summary>
    <DllImport("gdi32.dll")> Private Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function
End Module
