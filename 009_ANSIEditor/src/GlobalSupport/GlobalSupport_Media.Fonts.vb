Imports System.Drawing.Drawing2D
Imports ANSI_Editor.Fonts

Namespace GlobalSupport
Partial Public Module GlobalSupport_Media

    ''' <summary>
    ''' Resizes an image; with preserveAspectRatio the smaller of the two ratios is used so both
    ''' sides fit.
    ''' </summary>
    Public Function ResizeImage(ByVal image As System.Drawing.Image, ByVal size As Size,
                                Optional ByVal preserveAspectRatio As Boolean = True,
                                Optional ByVal smoothing As SmoothingMode = SmoothingMode.Default,
                                Optional ByVal interpolation As InterpolationMode = InterpolationMode.HighQualityBicubic) As System.Drawing.Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        Dim newImage As System.Drawing.Image = Nothing

        ' A null image gives Nothing, and no bitmap is made.
        If Not image Is Nothing Then
            If preserveAspectRatio Then
                Dim percentWidth As Single = CSng(size.Width) / CSng(image.Width)
                Dim percentHeight As Single = CSng(size.Height) / CSng(image.Height)
                ' The smaller ratio makes both sides fit: a 200 x 100 image into 100 x 100 gives
                ' 0.5 and 1.0, so 0.5 wins and the result is 100 x 50.
                Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
                newWidth = CInt(image.Width * percent)
                newHeight = CInt(image.Height * percent)
            Else
                newWidth = size.Width
                newHeight = size.Height
            End If

            ' The result is exactly newWidth x newHeight, with no padding out to the requested
            ' size.
            newImage = New Bitmap(newWidth, newHeight)
            Using g As Graphics = Graphics.FromImage(newImage)
                g.SmoothingMode = smoothing
                g.InterpolationMode = interpolation
                g.DrawImage(image, 0, 0, newWidth, newHeight)
            End Using
        End If

        Return newImage
    End Function

    ''' <summary>
    ''' Rows a sheet of all defined characters of the font takes when laid out in iw pixels of the
    ''' current code-page font.
    ''' </summary>
    Public Function DetermineImageHeight(Fnt As AnsiFont, iw As Integer) As Integer
        ' icw sums line heights in character rows, ich is the tallest glyph of the current line in
        ' rows, and iCurrX is the line's width so far in pixels.
        Dim icw As Integer = 0
        Dim ich As Integer = 0
        Dim iCurrX As Integer = 0
        Dim cw As Integer = FntMgr.CurrFont.Width
        Dim chh As Integer = FntMgr.CurrFont.Height
        Dim Chr As AnsiFontCharacter

        ' Slots 0 to 93 cover codes 33 to 126.
        For w As Integer = 0 To 93
            If Fnt.Characters(w).Defined Then
                Chr = Fnt.Characters(w)
                If ich = 0 Then ich = Chr.MaxHeight
                ' Each glyph takes one gap cell, its width and LetterSpacing, all in pixels, and
                ' the line wraps one cell short of iw: with 8-pixel cells and iw 640, a glyph 5
                ' wide with spacing 1 takes 56 of the 632 pixels.
                If (iCurrX + cw + (Chr.MaxWidth * cw) + (Fnt.LetterSpacing * cw) > iw - cw) Then
                    ' The closed line adds its tallest glyph plus one blank row.
                    icw = icw + (ich + 1)
                    iCurrX = 0
                    ich = 0
                End If
                If ich < Chr.MaxHeight Then ich = Chr.MaxHeight
                iCurrX = iCurrX + (cw + (Chr.MaxWidth * cw) + (Fnt.LetterSpacing * cw))
            End If
        Next

        ' The last line adds its height plus eight rows and the total five more, so a font with no
        ' defined character still gives 13.
        icw = icw + (ich + 8)
        Return icw + 5
    End Function

    ''' <summary>
    ''' Pixel size of the characters of charlist set side by side in the current code-page font.
    ''' </summary>
    Public Function DetermineImageSize(fnt As AnsiFont, charlist() As Byte) As Size
        Dim ImageWidth As Integer = 0
        Dim ImageHeight As Integer = 0

        For i As Integer = 0 To charlist.Length - 1
            ' Characters is indexed from code 33: '!' (33) is index 0 and '~' (126) is index 93.
            Dim chr As AnsiFontCharacter = fnt.Characters(charlist(i) - (32 + 1))
            ' Undefined codes add neither width nor spacing.
            If chr.Defined Then
                ' Spacing goes only between defined glyphs: widths 3 and 4 with spacing 1 in
                ' 8-pixel cells give 24 + 8 + 32 = 64 pixels.
                If ImageWidth > 0 Then ImageWidth += (fnt.LetterSpacing * FntMgr.CurrFont.Width)
                ImageWidth += (chr.MaxWidth * FntMgr.CurrFont.Width)
                ' The height is that of the tallest glyph.
                If (chr.MaxHeight * FntMgr.CurrFont.Height) > ImageHeight Then
                    ImageHeight = chr.MaxHeight * FntMgr.CurrFont.Height
                End If
            End If
        Next
        Return New Size(ImageWidth, ImageHeight)
    End Function

    Public Function PixelSizeToCharSize(pixSize As Size) As Size
        ' Sizes from DetermineImageSize are whole multiples of the cell, so the division is exact
        ' there; CInt rounds anything else to the nearest cell.
        Return New Size(CInt(pixSize.Width / FntMgr.CurrFont.Width), CInt(pixSize.Height / FntMgr.CurrFont.Height))
    End Function

    ''' <summary>
    ''' A page holding the characters of charlist side by side (the font's preview line). Returns
    ''' Nothing when none of them is defined or a code has no slot.
    ''' </summary>
    Public Function ScreenFromFont(fnt As AnsiFont, charlist() As Byte) As IScreenCharPage
        ' Any exception, such as a code with no slot, ends in Nothing.
        Try
            Dim dim2 As Size = PixelSizeToCharSize(DetermineImageSize(fnt, charlist))
            ' Fonts other than the AnsiFont type draw every cell in these colours.
            Dim inFC As Byte = 7
            Dim inBC As Byte = 0

            ' Width 0 means no character of charlist is defined.
            If dim2.Width > 0 Then
                ' Each row is an array filled with blank ScreenChar cells, so the spacing between
                ' glyphs and the rows below shorter glyphs stay blank rather than Nothing.
                Dim myScreen2 As New ArrayList(dim2.Height)
                For i As Integer = 0 To dim2.Height - 1
                    Dim sc(dim2.Width - 1) As ScreenChar
                    For j As Integer = 0 To dim2.Width - 1
                        sc(j) = New ScreenChar()
                    Next
                    myScreen2.Add(sc)
                Next

                Dim xpos As Integer = 0
                For j1 As Integer = 0 To charlist.Length - 1
                    Dim CurrChar As AnsiFontCharacter = fnt.Characters(CInt(charlist(j1)) - (32 + 1))
                    If CurrChar.Defined Then
                        For j2 As Integer = 0 To CurrChar.MaxHeight - 1
                            For i As Integer = 0 To CurrChar.MaxWidth - 1
                                If fnt.FontType = eAnsiFontTypes.AnsiFont Then
                                    inFC = CurrChar.CharData(j2)(i).ForeColor
                                    inBC = CurrChar.CharData(j2)(i).BackColor
                                End If
                                ' Glyph rows fill from the top row down, starting at column xpos.
                                myScreen2(j2)(xpos + i) = New ScreenChar(CurrChar.CharData(j2)(i).DosChar, inFC, inBC, False, False)
                            Next i
                        Next j2
                        ' The step matches DetermineImageSize, so the last glyph ends exactly at
                        ' the right edge of the page.
                        xpos = xpos + (CurrChar.MaxWidth + fnt.LetterSpacing)
                    End If
                Next j1
                Return New ScreenCharPage(myScreen2)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A page 80 columns wide with every defined character of the font, wrapped into lines (the
    ''' font's preview sheet). Fonts without colours are drawn in fc on bc.
    ''' </summary>
    Public Function ScreenFromFont(fnt As AnsiFont, fc As Byte, bc As Byte) As IScreenCharPage
        Dim inFC As Byte = fc
        Dim inBC As Byte = bc
        ' With a cell 8 pixels wide, 640 pixels matches the 80 columns below; the row count comes
        ' from DetermineImageHeight's own wrapping.
        Dim imgHeight As Integer = DetermineImageHeight(fnt, 640)
        Dim iw As Integer = 80
        Dim myScreen As New ArrayList(imgHeight)
        For i As Integer = 0 To imgHeight - 1
            Dim sc(iw - 1) As ScreenChar
            For j As Integer = 0 To iw - 1
                sc(j) = New ScreenChar()
            Next
            myScreen.Add(sc)
        Next

        ' A line is always at least EmptyLineHeight rows tall.
        Dim DistinctCharLines As Integer = fnt.EmptyLineHeight
        Dim xpos As Integer = 0
        Dim ypos As Integer = 0
        Dim CurrDefChar As AnsiFontCharacter
        Dim bValid As Boolean

        For CI As Integer = 0 To 93
            bValid = fnt.Characters(CI).Defined
            ' A font with one set of letters for both cases shows only the set AllCase names and
            ' skips the other.
            If fnt.UpperEqLower Then
                Select Case fnt.AllCase
                    Case eLetterCase.LowerCase
                        ' Indices 32 to 57 are 'A' to 'Z'.
                        If CI >= 32 And CI <= 57 Then bValid = False
                    Case eLetterCase.UpperCase
                        ' Indices 64 to 89 are 'a' to 'z'.
                        If CI >= 64 And CI <= 89 Then bValid = False
                End Select
            End If

            If bValid Then
                CurrDefChar = fnt.Characters(CI)
                ' Wraps when the glyph plus spacing would pass column 79.
                If xpos + CurrDefChar.MaxWidth + fnt.LetterSpacing > iw - 1 Then
                    ' With room left, an EndMarker goes one column right on every row from ypos to
                    ' ypos + DistinctCharLines; either branch leaves ypos that many rows lower, so
                    ' a line of height 4 at row 0 with LineSpacing 1 starts the next at row 5.
                    If xpos < (iw - 1) Then
                        xpos += 1
                        For jj As Integer = ypos To ypos + DistinctCharLines
                            ypos = jj
                            myScreen(ypos)(xpos) = New ScreenChar()
                            CType(myScreen(ypos)(xpos), ScreenChar).Update(FntMgr.EndMarker)
                        Next
                    Else
                        ypos += DistinctCharLines
                    End If
                    ypos += fnt.LineSpacing
                    xpos = 0
                    ' Each new line starts its height from EmptyLineHeight again.
                    DistinctCharLines = fnt.EmptyLineHeight
                End If
                ' The line grows to its tallest glyph, which sets how far the next wrap moves
                ' down.
                If DistinctCharLines < CurrDefChar.MaxHeight Then DistinctCharLines = CurrDefChar.MaxHeight
                For CY As Integer = 0 To CurrDefChar.MaxHeight - 1
                    For CX As Integer = 0 To CurrDefChar.MaxWidth - 1
                        ' Only AnsiFont type glyphs bring their own colours; others keep fc on bc.
                        If fnt.FontType = eAnsiFontTypes.AnsiFont Then
                            inFC = CurrDefChar.CharData(CY)(CX).ForeColor
                            inBC = CurrDefChar.CharData(CY)(CX).BackColor
                        End If
                        myScreen(ypos + CY)(xpos + CX) = New ScreenChar(CurrDefChar.CharData(CY)(CX).DosChar, inFC, inBC, False, False)
                    Next
                Next
                xpos += (CurrDefChar.MaxWidth + fnt.LetterSpacing)
            End If
        Next CI
        Return New ScreenCharPage(myScreen)
    End Function

End Module
End Namespace
