' Turns raw bitmap font data into colored glyph sheets and uses them to render ANSI-style screens,
' documents, strings and single characters. FontImgSet reads a font's bit data into 16 indexed
' bitmaps, one per foreground color index, each with a transparent background, plus one bounds
' rectangle per character code. The renderers fill a cell with the background color, then copy the
' glyph rectangle from the sheet of the foreground color. FntMgr keeps shared state: the list of
' known fonts, the current FontImgSet, the color-set choice, and the current font's HardSpace and
' EndMarker values. The constructor must run first, because it fills lstFonts and builds CurrFont;
' changing the font or the color set rebuilds CurrFont, and the optional tool menu routes user
' choices into those same rebuilds.
Imports System.Drawing.Imaging
Imports Bin = ANSI_Viewer.Bin
Imports System.Drawing.Drawing2D

Public Class FntMgr
    ''' <summary>
    ''' Holds the sixteen glyph sheets of one font, indexed by foreground color index 0–15, so
    ''' CurrFont(fc) is the sheet to copy glyphs from; Bounds gives the same cell rectangle for a
    ''' character code in every sheet.
    ''' </summary>
    Public Class FontImgSet
        Inherits List(Of Image)
        Public Property Font As FntMgr_FontCharSet = Nothing
        Public ReadOnly Property FontName() As String
            Get
                If _Font Is Nothing = False Then Return _Font.FontName
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Falls back to 16 here, and to 8 for Width, when no font is attached, so cell-size
        ''' arithmetic still gets nonzero values.
        ''' </summary>
        Public ReadOnly Property Height() As Byte
            Get
                If _Font Is Nothing = False Then Return _Font.FontHeight
                Return 16
            End Get
        End Property
        Public ReadOnly Property Width() As Byte
            Get
                If _Font Is Nothing = False Then Return _Font.FontWidth
                Return 8
            End Get
        End Property
        ''' <summary>
        ''' One rectangle per character code 0–255, in sheet pixel coordinates; every renderer
        ''' indexes it with a Byte, so any code in that range is valid.
        ''' </summary>
        Public Property Bounds As New List(Of RectangleF)
        ''' <summary>
        ''' The sheets are built before the bounds; bUseAlt chooses which 16-color set the sheet
        ''' palettes come from.
        ''' </summary>
        Public Sub New(ByVal f As FntMgr_FontCharSet, bUseAlt As Boolean)
            Dim i As Integer
            _Font = f
            i = 0

            Me.AddRange(ProcessFntFileSet(_Font.FontBits, bUseAlt))

            ' Cells are laid out from the font's declared FontWidth and FontHeight at x = i *
            ' FontWidth; with an 8-wide font, code 65 maps to the rectangle (520, 0, 8, height).
            For i = 0 To 255
                ' then create the bounds for the character
                Me.Bounds.Add(New RectangleF(i * f.FontWidth, 0, f.FontWidth, f.FontHeight))
            Next


        End Sub

        ''' <summary>
        ''' Returns 16 bitmaps, each charW * charN pixels wide and charH tall, with glyph g3
        ''' starting at x = g3 * charW. It first parses every glyph into lstCharData and then paints
        ''' each sheet from that parsed data, so the file bytes are read only once.
        ''' </summary>
        Private Function ProcessFntFileSet(ByVal fntBytes() As Byte, Optional ByVal usealtcol As Boolean = False) As List(Of Bitmap)
            ' Next, convert font file raw bytes into 16 sheets of 256 characters based on 
            ' each color of the MSDOS ANSI color palette.  Each sheet is stored in a bitmap
            Dim bmps As New List(Of Bitmap)
            Dim bc As Byte
            Dim fc As Byte
            Dim lngPos As Long
            Dim lstCharData As New List(Of Byte(,))
            Dim pal, grays As ColorPalette
            Dim nubby() As Byte
            ' pal makes index 0 transparent, so the 0 background of sheets 1–15 disappears. grays
            ' copies that palette but makes index 0 opaque and index 7 transparent, because sheet
            ' 0 must draw its foreground with index 0 and use index 7 as its see-through
            ' background.
            If usealtcol = False Then
                pal = BuildMSDOSAnsiColorsPalette()
                grays = BuildMSDOSAnsiColorsPalette()
                grays.Entries(0) = Color.FromArgb(255, FntMgr.aDefaultColors(0))
                grays.Entries(7) = Color.FromArgb(0, FntMgr.aDefaultColors(7))
            Else
                pal = BuildAltMSDOSAnsiColorsPalette()
                grays = BuildAltMSDOSAnsiColorsPalette()
                grays.Entries(0) = Color.FromArgb(255, FntMgr.aAlternateColors(0))
                grays.Entries(7) = Color.FromArgb(0, FntMgr.aAlternateColors(7))
            End If

            fc = 7
            bc = 0
            lngPos = 0

            Dim charW As Integer = 0
            Dim charH As Integer = 0
            Dim charN As Integer = 0
            ' The header is three little-endian 16-bit words read in order as lngPos advances:
            ' width, height and glyph count; for example, the bytes 08 00 10 00 00 01 give 8, 16
            ' and 256.
            charW = GetWordLE(fntBytes, lngPos)
            charH = GetWordLE(fntBytes, lngPos)

            charN = GetWordLE(fntBytes, lngPos)
            ' Each glyph is charH rows of charW/8 bytes, so widths are expected in multiples of 8.
            ' Despite their names, px counts rows and py counts bytes within a row. An 8x16 font
            ' with 256 glyphs needs 6 + 256*16 = 4102 bytes; bytes past the end read as 0 and give
            ' blank rows instead of an error.
            For a4 As Integer = 0 To charN - 1
                Dim tChar As Byte(,) = New Byte(charH - 1, (charW / 8) - 1) {}

                For px As Integer = 0 To charH - 1
                    For py As Integer = 0 To (charW / 8) - 1

                        tChar(px, py) = GetByte(fntBytes, lngPos)

                    Next py
                Next px
                lstCharData.Add(tChar)
            Next a4
            For g1 As Byte = 0 To 15 '              each palette

                Dim tempBMP As Bitmap = New Bitmap(charW * lstCharData.Count, charH, PixelFormat.Format4bppIndexed)
                ' Sheet 0 swaps the roles: set bits get index 0 and clear bits get index 7, drawn
                ' through grays, so black glyphs stay visible and their background stays
                ' transparent. Sheets 1–15 put index g1 on set bits and index 0 on clear bits.
                If g1 = 0 Then
                    fc = g1
                    bc = 7 '            color (BackColor and ForeColor)
                    tempBMP.Palette = grays
                Else
                    fc = g1
                    bc = 0 '            color (BackColor and ForeColor)
                    tempBMP.Palette = pal
                End If
                ' In this case, I am transferring bitmap byte data right into the bitmaps 
                ' My method will be to lock the bmp, copy the data into a byte array, modify the array
                ' and then copy the data back into the bmp and unlock the bmp.
                ' the ability to manipulate array data directly and sequentially is SO much 
                ' faster than using GetPixel then SetPixel

                Dim tdata As BitmapData = tempBMP.LockBits(New Rectangle(0, 0, tempBMP.Width, tempBMP.Height), ImageLockMode.ReadWrite, tempBMP.PixelFormat)
                ' The whole sheet is locked, so every glyph can be written through one byte array
                ' copied in and back out.
                Dim p0 As IntPtr = tdata.Scan0

                ' For example, 256 glyphs that are 8 wide give 2048 pixels per row at 4 bits each,
                ' a stride of 1024 bytes, and 1024 * 16 = 16384 bytes for a 16-tall sheet.
                Dim lngLen As Integer = tdata.Stride * tempBMP.Height

                ' ReDim gives lngLen + 1 elements; only the first lngLen are copied in and out.
                ReDim nubby(lngLen) ' specifies the upper bound of an array to be lngLen

                System.Runtime.InteropServices.Marshal.Copy(p0, nubby, 0, lngLen)

                ' Now, nubby contains the raw byte data of the new font file set bmp

                For g3 As Integer = 0 To lstCharData.Count - 1
                    ' for each character
                    Dim lineNum As Long = 0
                    ' charSt is the sheet column where glyph g3 begins; because charW is a
                    ' multiple of 8, the parity of Px matches the parity of the sheet column.
                    Dim charSt As Integer = g3 * charW
                    Dim pxlNum As Integer = 0
                    For Py As Integer = 0 To charH - 1
                        For Px As Integer = 0 To charW - 1 ' for each pixel
                            ' Two pixels share one byte, so sheet column x sits in byte x/2 of row
                            ' Py. For glyph 3 with Px 5, the column is 29, so the byte is at
                            ' Py*Stride + 14 after Floor drops the .5, and the pixel uses the low
                            ' nibble because 29 is odd.
                            Dim idx As Integer = (Math.Floor(Py * tdata.Stride + (charSt + Px) / 2))  ' newBMP index into bytedata
                            ' idx2 picks the source byte within the glyph row. bit runs from 8
                            ' down to 1 across each group of 8 pixels, and ExamineBit on that byte
                            ' chooses fc or bc.
                            Dim idx2 As Integer = (Math.Floor(Px / 8))  ' newBMP index into bytedata

                            Dim bit As Byte = 8 - (Px - (idx2 * 8)) ' number (1 - 8 for bit index into byte at idx2)
                            Dim pxt As Byte = nubby(idx)
                            Dim NewValue As Byte
                            ' In the 4bpp format, even columns use the high nibble and odd columns
                            ' the low nibble. Each branch keeps the other nibble and replaces its
                            ' own; for example, with pxt = &H70, an odd Px and fc = 12, the high
                            ' part &H70 is kept and 12 is added, giving &H7C.
                            If Px Mod 2 <> 0 Then
                                ' ODD, need to bump into the least significant nibble
                                NewValue = CByte(CByte(pxt - CByte(CByte((pxt << 4)) >> 4)) + IIf(Bin.BinFunctions.ExamineBit(lstCharData(g3)(Py, idx2), bit), fc, bc))
                            Else
                                ' EVEN, need to bump into the most significant nibble
                                NewValue = (pxt - CByte(pxt >> 4) * 16) + (IIf(Bin.BinFunctions.ExamineBit(lstCharData(g3)(Py, idx2), bit), fc, bc)) * 16 '            color (BackColor and ForeColor)
                            End If

                            nubby(idx) = NewValue
                        Next Px
                    Next Py
                Next g3
                ' Copy back the nubby array
                System.Runtime.InteropServices.Marshal.Copy(nubby, 0, p0, lngLen)
                ' Unlock bitmap

                ' Add bmp to output list
                tempBMP.UnlockBits(tdata)
                tdata = Nothing
                nubby = Nothing
                ' The clone is taken after UnlockBits, so the list holds its own bitmap and the
                ' working sheet can be disposed at once.
                bmps.Add(DirectCast(tempBMP.Clone, Bitmap))
                tempBMP.Dispose()
                tempBMP = Nothing
            Next g1

            ' Finally, write out the sheets to disk:
            If IO.Directory.Exists("C:\DOCUMENTS") Then
                For i = 0 To bmps.Count - 1
                    bmps(i).Save("C:\DOCUMENTS\FontCharsTest_" & CStr(i) & ".PNG", ImageFormat.Png)
                Next
            End If

            Return bmps

        End Function


        ''' <summary>
        ''' Returns the byte at lngPos and advances by one; at or past the end it returns 0 without
        ''' advancing.
        ''' </summary>
        Private Shared Function GetByte(ByVal arr As Byte(), ByRef lngPos As Long) As Byte
            If lngPos < arr.Length Then
                lngPos = lngPos + 1L
                Return arr(lngPos - 1L)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Needs two bytes remaining, or it returns 0 without advancing; the first byte read is the
        ''' low byte and the second is multiplied by 256, so 10 00 gives 16.
        ''' </summary>
        Private Shared Function GetWordLE(ByVal arr As Byte(), ByRef lngPos As Long) As UShort
            If lngPos + 1L >= arr.Length Then Return 0
            Return CUShort(GetByte(arr, lngPos) + CUInt(CUShort(GetByte(arr, lngPos)) * 256US))
        End Function


        ''' <summary>
        ''' ColorPalette has no public constructor, so a throwaway 1x1 4bpp bitmap supplies a
        ''' 16-entry palette. Entry 0 gets alpha 0, which makes index 0 transparent on every sheet
        ''' using it; entries 1–15 are opaque.
        ''' </summary>
        Public Shared Function BuildMSDOSAnsiColorsPalette() As ColorPalette
            ' using a 4bbp indexed format to contain the 16 MSDOS ANSI colors
            Dim bmp As New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
            Dim pal As ColorPalette = bmp.Palette
            Dim i As Byte
            For i = 0 To 15
                pal.Entries(i) = Color.FromArgb(IIf(i = 0, 0, 255), FntMgr.aDefaultColors(i))
            Next i
            bmp.Dispose()
            bmp = Nothing
            Return pal

        End Function
        ''' <summary>
        ''' Same as the default builder but reads aAlternateColors, so both color arrays must keep
        ''' exactly 16 entries.
        ''' </summary>
        Public Shared Function BuildAltMSDOSAnsiColorsPalette() As ColorPalette
            ' using a 4bbp indexed format to contain the 16 alternate colors
            Dim bmp As New Bitmap(1, 1, PixelFormat.Format4bppIndexed)
            Dim pal As ColorPalette = bmp.Palette
            Dim i As Byte
            For i = 0 To 15
                pal.Entries(i) = Color.FromArgb(IIf(i = 0, 0, 255), FntMgr.aAlternateColors(i))
            Next i
            bmp.Dispose()
            bmp = Nothing
            Return pal

        End Function
    End Class

    ''' <summary>
    ''' Filled only by the constructor. A ConcurrentBag does not keep insertion order, so lookups
    ''' search by ID or FontID and the menu sorts its own copy.
    ''' </summary>
    Public Shared Property lstFonts As Concurrent.ConcurrentBag(Of FntMgr_FontCharSet)

    ''' <summary>
    ''' Indexed by ANSI color number 0–15 and chosen through aColors or Colors when the alternate
    ''' set is off.
    ''' </summary>
    Public Shared aDefaultColors() As Color = {Color.FromArgb(255, 0, 0, 0), Color.FromArgb(255, 0, 0, 170), Color.FromArgb(255, 0, 170, 0), Color.FromArgb(255, 0, 170, 170), Color.FromArgb(255, 170, 0, 0), Color.FromArgb(255, 170, 0, 170), Color.FromArgb(255, 170, 85, 0), Color.FromArgb(255, 170, 170, 170), Color.FromArgb(255, 85, 85, 85), Color.FromArgb(255, 85, 85, 255), Color.FromArgb(255, 85, 255, 85), Color.FromArgb(255, 85, 255, 255), Color.FromArgb(255, 255, 85, 85), Color.FromArgb(255, 255, 85, 255), Color.FromArgb(255, 255, 255, 85), Color.FromArgb(255, 255, 255, 255)}
    ''' <summary>
    ''' The alternate set, selected when _useAltColors is True; it is also the source of the
    ''' alternate sheet palettes.
    ''' </summary>
    Public Shared aAlternateColors() As Color = {Color.FromArgb(255, 0, 0, 0), Color.FromArgb(255, 0, 0, 128), Color.FromArgb(255, 0, 128, 0), Color.FromArgb(255, 0, 128, 128), Color.FromArgb(255, 128, 0, 0), Color.FromArgb(255, 128, 0, 128), Color.FromArgb(255, 128, 128, 0), Color.FromArgb(255, 192, 192, 192), Color.FromArgb(255, 128, 128, 128), Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 0, 255, 0), Color.FromArgb(255, 0, 255, 255), Color.FromArgb(255, 255, 0, 0), Color.FromArgb(255, 255, 0, 255), Color.FromArgb(255, 255, 255, 0), Color.FromArgb(255, 255, 255, 255)}

    ''' <summary>
    ''' Every renderer reads only this object; it is replaced whenever the font or the color set
    ''' changes.
    ''' </summary>
    Public Shared Property CurrFont() As FontImgSet = Nothing
    Private Shared _useAltColors As Boolean = False
    ''' <summary>
    ''' HardSpace and EndMarker are copied from the current font whenever a new font is applied, so
    ''' renderers need no per-cell lookup.
    ''' </summary>
    Private Shared _Hardspace As Byte = 0
    Private Shared _EndMarker As Byte = 255
    Private Shared _selFont As eFonts = eFonts.CP437_8x16
    ''' <summary>
    ''' The setter acts only when the value changes: it finds the font by FontID, rebuilds CurrFont
    ''' and re-caches the markers, but raises no event. It needs lstFonts filled by the constructor;
    ''' if no font has that FontID, Find returns Nothing and building the FontImgSet then fails.
    ''' </summary>
    Public Shared Property selFont() As eFonts
        Get
            Return CType(_selFont, eFonts)
        End Get
        Set(value As eFonts)
            If value.Equals(_selFont) = False Then
                _selFont = value
                FntMgr.CurrFont = New FontImgSet(lstFonts.ToList.Find(Function(x As FntMgr_FontCharSet) x.FontID = _selFont), _useAltColors)
                _Hardspace = FntMgr.CurrFont.Font.HardSpace
                _EndMarker = FntMgr.CurrFont.Font.EndMarker
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raised only from CodePageSelectClick after a menu choice has been applied.
    ''' </summary>
    Public Event SelectedFontChanged(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised only from UseAltColorClick, after CurrFont has been rebuilt with the new colors.
    ''' </summary>
    Public Shared Event UseAltColorChanged(Sender As Object, e As EventArgs)
    Private WithEvents toolMnu As ToolStripDropDownButton = Nothing
    ''' <summary>
    ''' Tracks the currently checked code-page item, so the next selection can uncheck it.
    ''' </summary>
    Private WithEvents selmnuItem As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' Shared, so the shared color methods can read and toggle its check state.
    ''' </summary>
    Private Shared WithEvents selmnuAltCol As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' Returns the first registered font with the given FontID, or Nothing when none matches.
    ''' </summary>
    Public Function FindFontCharSet(ByVal ef As eFonts) As FntMgr_FontCharSet
        Dim fcs As FntMgr_FontCharSet = Nothing
        For i As Integer = 0 To lstFonts.Count - 1
            If lstFonts(i).FontID = ef Then
                fcs = lstFonts(i)
                Exit For
            End If
        Next i
        Return fcs
    End Function


    ''' <summary>
    ''' Because the font list, CurrFont and the markers are shared, each construction replaces them
    ''' for all instances. An f of -1 keeps the current _selFont; otherwise f is cast to eFonts.
    ''' </summary>
    Public Sub New(Optional mnu As System.Windows.Forms.ToolStripDropDownButton = Nothing, Optional f As Integer = -1)
        If f <> -1 Then Me._selFont = CType(f, eFonts)
        Me.toolMnu = mnu

        lstFonts = New Concurrent.ConcurrentBag(Of FntMgr_FontCharSet)
        ' Each entry pairs a resource's raw font bytes with a display name, a cell width and
        ' height, a system and a font ID; the remaining numbers are passed unchanged to
        ' FntMgr_FontCharSet.
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.ATARI8BIT_8x8, "Atari 400/800xx 8x8", 8, 8, eSystems.Atari_8Bit, eFonts.Atari_400__800_8x8, -1, 32, 32))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.C64_ZS1, "Commodore 64 Set 1 8x8", 8, 8, eSystems.Commodore_C64, eFonts.Commodore_64_Set1_8x8, -1, 254, 32))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.C64_ZS2, "Commodore 64 Set 2 8x8", 8, 8, eSystems.Commodore_C64, eFonts.Commodore_64_Set2_8x8, -1, 254, 32))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_MicroKnight, "MicroKnight 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.MicroKnight_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_MicroKnight_, "MicroKnight+ 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.MicroKnight_Plus_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_Mo_sOwl, "Mo's Owl 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.Mo_s_Owl_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_PodNoodle, "Podnoodle 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.Podnoodle_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_Topaz_1200, "Topaz 1200+ 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.Topaz_1200_Plus_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_topaz_500, "Topaz 500+ 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.Topaz_500_Plus_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_Topaz1200, "Topaz 1200 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.Topaz_1200_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.Amiga_Topaz500, "Topaz 500 8x16", 8, 16, eSystems.Commodore_Amiga, eFonts.Topaz_500_8x16, -1, 0, 160))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC437_8x8, "PC CP437 Latin US/United States/Canada 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP437_8x8, 0, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC437_8x14, "PC CP437 Latin US/United States/Canada 8x14", 8, 14, eSystems.PC_DOS, eFonts.CP437_8x14, 0, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC437_8x16, "PC CP437 Latin US/United States/Canada 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP437_8x16, 0, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC437_8x19, "PC CP437 Latin US/United States/Canada 8x19", 8, 19, eSystems.PC_DOS, eFonts.CP437_8x19, 0, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC737_8x8, "PC CP737 Greek 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP737_8x8, 1, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC737_8x16, "PC CP737 Greek 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP737_8x16, 1, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC850_8x8, "PC CP850 Latin 1 (Western Europe: DE, FR, ES) 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP850_8x8, 2, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC850_8x14, "PC CP850 Latin 1 (Western Europe: DE, FR, ES) 8x14", 8, 14, eSystems.PC_DOS, eFonts.CP850_8x14, 2, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC850_8x16, "PC CP850 Latin 1 (Western Europe: DE, FR, ES) 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP850_8x16, 2, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC850_8x19, "PC CP850 Latin 1 (Western Europe: DE, FR, ES) 8x19", 8, 19, eSystems.PC_DOS, eFonts.CP850_8x19, 2, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC851_8x8, "PC 851 Greek 1 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP851_8x8, 3, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC851_8x16, "PC 851 Greek 1 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP851_8x16, 3, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC855_8x8, "PC CP855 Cyrillic (RU, BG, UA) 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP855_8x8, 6, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC855_8x16, "PC CP855 Cyrillic (RU, BG, UA) 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP855_8x16, 6, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC857_8x8, "PC CP857 Turkish, TR 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP857_8x8, 7, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC857_8x16, "PC CP857 Turkish, TR 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP857_8x16, 7, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC862_8x8, "PC CP862 Hebrew, IL 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP862_8x8, 10, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC862_8x14, "PC CP862 Hebrew, IL 8x14", 8, 14, eSystems.PC_DOS, eFonts.CP862_8x14, 10, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC862_8x16, "PC CP862 Hebrew, IL 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP862_8x16, 10, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC864_8x8, "PC CP864 Arabic 8x8", 8, 8, eSystems.PC_DOS, eFonts.CP864_8x8, 12, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC864_8x14, "PC CP864 Arabic 8x14", 8, 14, eSystems.PC_DOS, eFonts.CP864_8x14, 12, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC864_8x16, "PC CP864 Arabic 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP864_8x16, 12, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC866_8x8, "PC CP866 Cyrillic Russian (based on GOST 19768-87) 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP866_8x8, 14, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC866_8x16, "PC CP866 Cyrillic Russian (based on GOST 19768-87) 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP866_8x16, 14, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC869_8x8, "PC CP869 Greek 2 (IBM Modern GR) 8x08", 8, 8, eSystems.PC_DOS, eFonts.CP869_8x8, 15, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC869_8x16, "PC CP869 Greek 2 (IBM Modern GR) 8x16", 8, 16, eSystems.PC_DOS, eFonts.CP869_8x16, 15, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.PC_8x24, "PC 8x24", 8, 24, eSystems.PC_DOS, eFonts.PC_8x24, 22, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.MAC_8x08, "Mac 8x08", 8, 8, eSystems.PC_DOS, eFonts.Mac_8x08, 22, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.MACNTOSH_8x14, "Macintosh 8x14", 8, 14, eSystems.PC_DOS, eFonts.Macintosh_8x14, 22, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.MACNTOSH_8x16, "Macintosh 8x16", 8, 16, eSystems.PC_DOS, eFonts.Macintosh_8x16, 22, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.INVERTED_8x14, "Inverted 8x14", 8, 14, eSystems.PC_DOS, eFonts.Inverted_8x14, 22, 0, 255))
        lstFonts.Add(New FntMgr_FontCharSet(My.Resources.CBM_8x8, "CBM 8x08", 8, 8, eSystems.PC_DOS, eFonts.CBM_8x8, 22, 32, 224))

        ' Builds the initial sheets for the selected font with the current color choice; the menu
        ' is built afterwards, so it can check the item of this font.
        FntMgr.CurrFont = New FontImgSet(Me.FindFontCharSet(_selFont), _useAltColors)
        _Hardspace = FntMgr.CurrFont.Font.HardSpace
        _EndMarker = FntMgr.CurrFont.Font.EndMarker

        ' Build tool menu items here
        If Me.toolMnu Is Nothing = False Then BuildToolMenu()
    End Sub

    ''' <summary>
    ''' The current font's hard-space code; DrawChar hatches cells holding this code when asked.
    ''' </summary>
    Public Shared ReadOnly Property HardSpace As Byte
        Get
            Return _Hardspace
        End Get
    End Property

    Public Shared ReadOnly Property EndMarker As Byte
        Get
            Return _EndMarker
        End Get
    End Property

    ''' <summary>
    ''' Returns the same array as Colors: the alternate set when _useAltColors is True, the default
    ''' set otherwise.
    ''' </summary>
    Public Shared ReadOnly Property aColors() As Color()
        Get
            If _useAltColors Then
                Return FntMgr.aAlternateColors
            Else
                Return FntMgr.aDefaultColors
            End If
        End Get
    End Property
    ''' <summary>
    ''' Does nothing when the value is unchanged. Otherwise it syncs the menu check if the menu
    ''' exists and rebuilds CurrFont with the same font, but raises no event.
    ''' </summary>
    Public Shared Property UseAltColors() As Boolean
        Get
            Return FntMgr._useAltColors
        End Get
        Set(value As Boolean)
            If value.Equals(FntMgr._useAltColors) = False Then
                FntMgr._useAltColors = value
                If FntMgr.selmnuAltCol Is Nothing = False Then FntMgr.selmnuAltCol.Checked = value
                FntMgr.CurrFont = New FontImgSet(FntMgr.CurrFont.Font, _useAltColors)
            End If
        End Set
    End Property
    Public Shared ReadOnly Property Colors() As Color()
        Get
            If _useAltColors Then
                Return aAlternateColors
            Else
                Return aDefaultColors
            End If
        End Get
    End Property
    ''' <summary>
    ''' Toggles the menu item and derives _useAltColors from its new check state, so it requires
    ''' BuildToolMenu to have created selmnuAltCol. AltColorSelecting blocks re-entry while the
    ''' sheets are rebuilt and the event is raised.
    ''' </summary>
    Public Shared Sub UseAltColorClick(sender As Object, e As EventArgs)
        If AltColorSelecting = 0 Then
            AltColorSelecting = 1
            selmnuAltCol.Checked = Not selmnuAltCol.Checked
            _useAltColors = selmnuAltCol.Checked
            FntMgr.CurrFont = New FontImgSet(FntMgr.CurrFont.Font, _useAltColors)
            RaiseEvent UseAltColorChanged(Nothing, EventArgs.Empty)
            AltColorSelecting = 0
        End If

    End Sub
    ''' <summary>
    ''' Tag holds the font ID stored by BuildToolMenu, and clicking the already current font does
    ''' nothing. Otherwise the checkmark moves, the menu text shows the FontID with underscores
    ''' turned to spaces (CP437_8x16 becomes "Code Page (CP437 8x16)"), CurrFont is rebuilt and the
    ''' markers are re-cached.
    ''' </summary>
    Private Sub CodePageSelectClick(sender As Object, e As EventArgs)


        If sender.Tag <> FntMgr.CurrFont.Font.ID Then
            ' uncheck old item
            selmnuItem.Checked = False
            ' check new item
            CType(sender, ToolStripMenuItem).Checked = True

            selmnuItem = CType(sender, ToolStripMenuItem)
            ' Change Mnu Text
            Dim font As FntMgr_FontCharSet = lstFonts.ToList.Find(Function(x As FntMgr_FontCharSet) x.ID.Equals(sender.Tag.ToString()))
            Me.mnuFont.Text = "Code Page (" & Replace(font.FontID.ToString, "_", " ", 1, -1, CompareMethod.Text) & ")"

            ' Redraw screen
            FntMgr.CurrFont = New FontImgSet(font, _useAltColors)
            _Hardspace = font.HardSpace
            _EndMarker = font.EndMarker

            RaiseEvent SelectedFontChanged(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' 0 when idle and 1 while UseAltColorClick is running.
    ''' </summary>
    Private Shared AltColorSelecting As Integer = 0
    ''' <summary>
    ''' Acts only when the requested state differs, and goes through the click handler, so the menu
    ''' check, the sheets and the UseAltColorChanged event all follow.
    ''' </summary>
    Public Shared Sub UseAltColorSelect(ByVal bOn As Boolean)
        If bOn <> FntMgr.UseAltColors Then UseAltColorClick(selmnuAltCol, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' The "Code Page" item, whose text always names the current font.
    ''' </summary>
    Private WithEvents mnuFont As ToolStripMenuItem = Nothing
    ''' <summary>
    ''' Builds a three-level menu of system, optional sub-font group and font under toolMnu, which
    ''' must not be Nothing, then adds the alternate-color toggle.
    ''' </summary>
    Private Sub BuildToolMenu()

        Dim lst As IEnumerable(Of FntMgr_FontCharSet) = Nothing
        ' The sort keys are the text of System and SubFontID, so sub-font IDs order as strings:
        ' 10, 12, 14 and 15 come before 2, and 22 comes before 3. Grouping only works because
        ' equal keys end up adjacent.
        lst = From s In lstFonts Where s.System <> -1 Select s Order By s.System.ToString, s.SubFontID.ToString, s.FontName, s.FontWidth, s.FontHeight

        ' "-1" is none, else is enumerated. 
        Dim itmSys As ToolStripMenuItem
        Dim itmSubFnt As ToolStripMenuItem
        Dim currSys As Integer = -1
        Dim currSubFntID As Integer = -1
        mnuFont = toolMnu.DropDownItems.Add("Code Page")
        mnuFont.Image = My.Resources.icoCPSel
        itmSys = Nothing
        itmSubFnt = Nothing
        ' A change of System starts a new system item and resets the sub-font tracking. The second
        ' check below then catches sub-font changes within the same system.
        For Each fnt As FntMgr_FontCharSet In lst
            ' font.system has changed, add a new system item
            If fnt.System <> currSys Then
                itmSys = mnuFont.DropDownItems.Add(Replace(fnt.System.ToString, "_", " ", 1, -1, CompareMethod.Text))
                Select Case fnt.System
                    Case eSystems.Atari_8Bit
                        itmSys.Image = My.Resources.icoSystemAtari
                    Case eSystems.Commodore_Amiga
                        itmSys.Image = My.Resources.icoSystemAmiga
                    Case eSystems.Commodore_C64
                        itmSys.Image = My.Resources.icoSystemC64
                    Case eSystems.PC_DOS
                        itmSys.Image = My.Resources.icoSystemMSDOS
                    Case eSystems.ZX_Spectrum
                        itmSys.Image = My.Resources.icoSystemZ80
                    Case eSystems.Apple2
                        itmSys.Image = My.Resources.icoSystemApple2
                End Select
                currSys = fnt.System
                currSubFntID = fnt.SubFontID
                If currSubFntID <> -1 Then
                    ' The label of a sub-font group comes from MainModule.oSubFonts; a SubFontID
                    ' of -1 means the fonts hang directly under the system item.
                    itmSubFnt = CType(itmSys.DropDownItems.Add(MainModule.oSubFonts(CType(fnt.SubFontID, eSubFonts))), ToolStripMenuItem)
                Else
                    itmSubFnt = Nothing
                End If
            End If
            ' If the subfontid has changed, add a new subfont item
            If currSubFntID <> fnt.SubFontID Then
                currSubFntID = fnt.SubFontID
                If currSubFntID <> -1 Then
                    itmSubFnt = CType(itmSys.DropDownItems.Add(MainModule.oSubFonts(CType(fnt.SubFontID, eSubFonts))), ToolStripMenuItem)
                Else
                    itmSubFnt = Nothing
                End If
            End If
            Dim itmCP As ToolStripMenuItem = Nothing
            ' add the fontname item for the current font width * font height to the current subfont item
            If fnt.SubFontID = -1 Then
                itmCP = CType(itmSys.DropDownItems.Add(fnt.FontName), ToolStripMenuItem)
            ElseIf fnt.SubFontID = 22 Then
                itmCP = CType(itmSubFnt.DropDownItems.Add(fnt.FontName), ToolStripMenuItem)
            Else
                itmCP = CType(itmSubFnt.DropDownItems.Add(fnt.FontWidth.ToString & "x" & fnt.FontHeight.ToString), ToolStripMenuItem)
            End If
            ' CheckOnClick is off because CodePageSelectClick moves the checkmark itself and keeps
            ' selmnuItem in step.
            itmCP.Tag = fnt.ID
            itmCP.CheckOnClick = False
            ' The item of the current font is checked, recorded in selmnuItem, and its name is put
            ' into the menu text.
            If fnt.ID = FntMgr.CurrFont.Font.ID Then
                mnuFont.Text = "Code Page (" & Replace(fnt.FontID.ToString, "_", " ", 1, -1, CompareMethod.Text) & ")"
                itmCP.Checked = True
                selmnuItem = itmCP
            Else
                itmCP.Checked = False
            End If
            AddHandler itmCP.Click, AddressOf CodePageSelectClick
        Next fnt
        selmnuAltCol = toolMnu.DropDownItems.Add("Use Alternate Colors")
        ' Ctrl+1 triggers the same click handler as the menu item.
        selmnuAltCol.ShortcutKeys = CType(Keys.Control Or Keys.D1, Keys)
        selmnuAltCol.Image = My.Resources.icoPalette
        AddHandler selmnuAltCol.Click, AddressOf UseAltColorClick
    End Sub

    ''' <summary>
    ''' scr is a list of rows, each an indexable array of ScreenChar. Rows yoff through numlines - 1
    ''' are drawn (with -1 meaning all rows), and any exception gives Nothing. For example, 80
    ''' columns by 25 rows with an 8x16 font gives a 640x400 image.
    ''' </summary>
    Public Function ScreenToImage(ByVal scr As ArrayList, Optional ByVal yoff As Integer = 0, Optional ByVal numlines As Long = -1, Optional ShowHardSpaces As Boolean = False, Optional ByVal bRenderBlinkingMode As Boolean = False) As Image

        ' Converts a 2 dimensional arraylist ansi screen array into an image
        Dim img As Bitmap = Nothing
        Try
            Dim BlinkCount As Integer = 0
            Dim numcols As Integer = 0
            Dim numlns As Integer = 0
            If numlines = -1 Then
                numlines = scr.Count
            End If
            If numlines > 0 Then
                ' The image width comes from row 0 only.
                numcols = scr(0).length
            End If
            numlns = numlines - yoff
            img = New Bitmap((numcols) * Me.CurrFont.Width, (numlns) * Me.CurrFont.Height, PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(img)
            ' Hard-space cells get the cell fill of color 0 with a wave hatch of color 7 at alpha
            ' 192 on top.
            Using h As HatchBrush = New HatchBrush(HatchStyle.Wave, Color.FromArgb(192, Me.aColors(7)), Color.Transparent)
                For ly As Long = yoff To numlines - 1
                    For lx As Integer = 0 To UBound(scr(ly))
                        Dim scrRect As Rectangle = New Rectangle(lx * Me.CurrFont.Width, ((ly - yoff) * Me.CurrFont.Height), Me.CurrFont.Width, Me.CurrFont.Height)
                        ' Here a hard space is DosChar 0, not the font's HardSpace value.
                        If CType(scr(ly)(lx), ScreenChar).DosChar = 0 And ShowHardSpaces Then
                            ' It's a hardspace
                            Using solB As New SolidBrush(Me.aColors(0))
                                g.FillRectangle(solB, scrRect)
                            End Using
                            g.FillRectangle(h, scrRect)

                        Else
                            Dim b As Byte = CType(scr(ly)(lx), ScreenChar).BackColor
                            ' When MainModule.SelIceColors is set, a blinking cell gets the bright
                            ' background instead, so background 4 becomes 12.
                            If MainModule.SelIceColors And CType(scr(ly)(lx), ScreenChar).Blink Then
                                b = CByte(b + 8)
                            End If
                            Using solB As New SolidBrush(Me.aColors(b))
                                g.FillRectangle(solB, scrRect)
                            End Using
                            ' In blink mode, blinking cells show only their background; each one
                            ' is counted and logged to the console.
                            If CType(scr(ly)(lx), ScreenChar).Blink AndAlso bRenderBlinkingMode <> False Then
                                BlinkCount += 1
                                Console.WriteLine(BlinkCount.ToString & " blink char")
                            Else
                                ' Copies the glyph's cell from the sheet of the cell's foreground
                                ' color into the screen rectangle.
                                g.DrawImage(Me.CurrFont(CInt(CType(scr(ly)(lx), ScreenChar).ForeColor)), scrRect, Me.CurrFont.Bounds(CInt(CType(scr(ly)(lx), ScreenChar).DosChar)), GraphicsUnit.Pixel)
                            End If
                        End If
                    Next
                Next
                h.Dispose()
            End Using
            g.Dispose()
            g = Nothing
        Catch ex As Exception
            img = Nothing
        End Try
        Return img
    End Function

    ''' <summary>
    ''' Each foreground, background and character combination is rendered once through CharToImage
    ''' with padding 0, so cells tile exactly, and is then reused from charSets, which has 16*16*256
    ''' slots. Foreground and background must therefore be 0–15. The board is ColumnsUsed by
    ''' LinesUsed cells in pixels.
    ''' </summary>
    Public Function DocumentToBitmap(ByVal scr As Document, Optional nocolors As Boolean = False) As Bitmap

        Dim c As Byte = 0
        Dim fc As Byte = 0
        Dim Rpt As Integer = 0
        Dim Col As Integer = 0
        Dim fg As Integer = 7
        Dim bg As Integer = 0
        Dim Width As Long = scr.ColumnsUsed
        Dim BoardHeight As Long = scr.LinesUsed
        Dim pw As Integer = Width * Me.CurrFont.Width
        Dim ph As Integer = BoardHeight * Me.CurrFont.Height
        Dim charSets(15, 15, 255) As Bitmap
        Dim currCharSet As Bitmap = Nothing
        Dim board As New Bitmap(pw, ph, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(board)
            ' The board is cleared to opaque black before any cell is drawn.
            g.Clear(Color.Black)
            For Rpt = 0 To scr.Height - 1
                For Col = 0 To scr.Width - 1
                    c = scr(Rpt)(Col).DosChar
                    fg = scr(Rpt)(Col).ForeColor
                    bg = scr(Rpt)(Col).BackColor
                    currCharSet = charSets(fg, bg, CInt(c))
                    If currCharSet Is Nothing Then
                        currCharSet = CharToImage(c, CByte(fg), CByte(bg), 0)
                        charSets(fg, bg, CInt(c)) = currCharSet
                    End If
                    g.DrawImageUnscaled(currCharSet, New Point(Col * Me.CurrFont.Width, Rpt * Me.CurrFont.Height))
                    ' draw charset(c) to col/line
                    ' col += 1 is done in for construct
                Next Col
                ' line += 1 is done in for construct
            Next Rpt
        End Using
        ' The cached cell bitmaps are disposed, but the board is returned and becomes the caller's
        ' to dispose.
        For Each cachedBmp As Bitmap In charSets
            If cachedBmp Is Nothing = False Then cachedBmp.Dispose()
        Next
        charSets = Nothing
        Return board
    End Function
    ''' <summary>
    ''' For example, "AB" + CRLF + "C" with padding 3 and an 8x16 font gives (2*8 + 6) by (2*16 +
    ''' 6), which is 22x38 pixels.
    ''' </summary>
    Public Function StringToImage(ByVal sText As String, Optional ByVal fc As Byte = 7, Optional ByVal bc As Byte = 0, Optional ByVal padding As Byte = 3) As Bitmap
        ' Take string with (\r\n or cr) text that is < 255 characters wide and turn into image.
        Dim gr As Graphics
        Dim imgOut As Bitmap
        ' CRLF and lone CR are both turned into LF first, so one Split handles every line-ending
        ' style.
        sText = sText.Replace(vbCrLf, Chr(10)).Replace(vbCr, Chr(10))
        Dim sa() As String = Split(sText, Chr(10))
        Dim maxlen As Integer = 0
        For i As Integer = 0 To sa.Length - 1
            If sa(i).Length > maxlen Then maxlen = sa(i).Length
        Next i

        imgOut = New Bitmap((Me.CurrFont.Width * maxlen) + (padding * 2), (sa.Length * Me.CurrFont.Height) + (padding * 2), PixelFormat.Format32bppArgb)
        gr = Graphics.FromImage(imgOut)
        ' A bc of 8 or more leaves the new ARGB bitmap transparent instead of filled.
        If bc < 8 Then
            gr.Clear(Me.aColors(bc))
        End If
        Dim outx As Long = padding
        Dim outy As Long = padding
        ' All text uses the one sheet for fc, so a string has a single foreground color.
        Dim tImg As Image = Me.CurrFont(fc)
        For i As Integer = 0 To sa.Length - 1
            sText = sa(i)
            For j As Long = 1 To sText.Length
                ' Asc gives each character's code, which is stored as a Byte and then used to
                ' index the 256 bounds.
                Dim b As Byte = Asc(Mid(sText, j, 1))
                gr.DrawImage(tImg, New RectangleF(outx, outy, Me.CurrFont.Bounds(b).Width, Me.CurrFont.Bounds(b).Height), Me.CurrFont.Bounds(b), GraphicsUnit.Pixel)
                outx += Me.CurrFont.Width
            Next
            outx = padding
            outy += Me.CurrFont.Height
        Next
        gr.Dispose()
        gr = Nothing
        Return imgOut
    End Function
    ''' <summary>
    ''' bc 0–15 fills with a palette color, 255 with translucent white and 250 with translucent
    ''' black; any other value leaves the padded bitmap transparent. The glyph is drawn at (padding,
    ''' padding).
    ''' </summary>
    Public Function CharToImage(ByVal cr As Byte, Optional ByVal fc As Byte = 7, Optional ByVal bc As Byte = 0, Optional ByVal padding As Byte = 3) As Bitmap

        Dim imgOut As New Bitmap(Me.CurrFont.Width + (padding * 2), Me.CurrFont.Height + (padding * 2), PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(imgOut)
            If bc < 16 Then
                ' normal color
                g.Clear(Me.aColors(bc))
            ElseIf bc = 255 Then
                ' Halfbright
                g.Clear(Color.FromArgb(192, 255, 255, 255))
            ElseIf bc = 250 Then
                ' Halfbright Black
                g.Clear(Color.FromArgb(192, 0, 0, 0))
            End If
            g.DrawImage(Me.CurrFont(fc), New RectangleF(padding, padding, Me.CurrFont.Bounds(cr).Width, Me.CurrFont.Bounds(cr).Height), Me.CurrFont.Bounds(cr), GraphicsUnit.Pixel)
        End Using
        Return imgOut

    End Function

    ''' <summary>
    ''' Draws one cell into the caller's Graphics at (x, y), sized by the glyph bounds. When cr
    ''' equals HardSpace and DrawHardSpaces is set, it draws a grey wave hatch and no glyph.
    ''' Otherwise it uses the same background rules as CharToImage and then copies the glyph from
    ''' sheet fc.
    ''' </summary>
    Public Sub DrawChar(ByRef g As Graphics, ByVal cr As Byte, ByVal fc As Byte, ByVal bc As Byte, ByVal x As Long, ByVal y As Long, Optional ByVal DrawHardSpaces As Boolean = False, Optional ByVal blink As Boolean = False)

        Dim r As New Rectangle(CInt(x), CInt(y), CInt(Me.CurrFont.Bounds(cr).Width), CInt(Me.CurrFont.Bounds(cr).Height))

        If cr = HardSpace And DrawHardSpaces Then
            Using sh As New HatchBrush(Drawing.Drawing2D.HatchStyle.Wave, Color.FromArgb(192, 128, 128, 128), Color.Transparent)
                g.FillRectangle(sh, r)
                sh.Dispose()
            End Using
        Else
            If bc < 16 Then
                ' normal color
                Using d As New Drawing.SolidBrush(Me.aColors(bc))
                    g.FillRectangle(d, r)
                End Using
            ElseIf bc = 255 Then
                ' Halfbright
                Using d As New Drawing.SolidBrush(Color.FromArgb(192, 255, 255, 255))
                    g.FillRectangle(d, r)
                End Using
            ElseIf bc = 250 Then
                ' Halfbright Black
                Using d As New Drawing.SolidBrush(Color.FromArgb(192, 0, 0, 0))
                    g.FillRectangle(d, r)
                End Using
            End If

            g.DrawImage(Me.CurrFont(fc), CType(r, Drawing.RectangleF), Me.CurrFont.Bounds(cr), GraphicsUnit.Pixel)
        End If
    End Sub
End Class
