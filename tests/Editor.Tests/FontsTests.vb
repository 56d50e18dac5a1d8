Imports System.IO
Imports System.IO.Compression
Imports ANSI_Editor
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' The editor's font jobs through its own classes: the shipped code-page font index and font, the
''' ATE font index, TheDraw, FIGlet and ATEF fonts, font lists, and typing with an ANSI font.
''' </summary>
Public Class FontsTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder under the temp path per test class instance; the "N" format gives the GUID as
    ''' 32 hex digits with no hyphens, so the folder name has no separators. xUnit builds a new
    ''' instance for each test, so no test sees another's files.
    ''' </summary>
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath, "EditorFontsTests_" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' Runs before every test. It copies the shipped empty index into the folder and points the
    ''' global FontsCollectionPath at it, so each test's index starts empty. That is why the index
    ''' tests can expect a count of exactly 1 after one add.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(sDir)
        FormatsHome.Init()
        ' The fonts collection starts as the empty index that ships beside the program.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ANSIFonts", "ATE-FontIndex.sdf"), Path.Combine(sDir, "ATE-FontIndex.sdf"))
        oSettings.FontsCollectionPath = sDir
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. It removes the whole folder, with every font, list and zip
    ''' the test wrote.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Any failure of the recursive delete, such as a file still held open, is swallowed,
            ' so cleanup can never fail a test that passed.
            Directory.Delete(sDir, True)
        Catch ex As Exception
        End Try
    End Sub

#Region "TheDraw files made here"
    ''' <summary>
    ''' One TheDraw font block: name, type 2 (colour), spacing 1 and the glyphs given as rows of
    ''' (character, attribute) pairs for the codes in glyphs.
    ''' </summary>
    Private Shared Function TdfFont(name As String, glyphs As Dictionary(Of Char, Byte()())) As Byte()
        ' Bytes of all glyphs in the block, and a table of 94 start offsets, one per code 33 to
        ' 126 (index = code - 33).
        Dim data As New List(Of Byte)
        Dim offsets(93) As Integer
        ' A code with no glyph keeps &HFFFF in its slot. The test reading 'B' expects such a code
        ' to come back undefined.
        For i As Integer = 0 To 93 : offsets(i) = &HFFFF : Next
        ' Glyph data in code order: the reader expects the last glyph to end the block.
        For Each kv In glyphs.OrderBy(Function(g) g.Key)
            ' The offset is where the glyph starts in data. With Glyphs, '!' (33) sorts first and
            ' gets slot 0 and offset 0, and its 5 bytes put 'A' (65) in slot 32 at offset 5.
            offsets(AscW(kv.Key) - 33) = data.Count
            Dim rows As Byte()() = kv.Value
            ' Each glyph starts with its width and its height. Width is the pair count of the
            ' first row, so "AB" with two attributes (4 bytes) gives width 2, and two rows give
            ' height 2.
            data.Add(CByte(rows(0).Length \ 2)) : data.Add(CByte(rows.Length))
            For r As Integer = 0 To rows.Length - 1
                ' Rows are split by 13 and the glyph ends with 0. So 'A' takes 2, 2, then 4 bytes,
                ' 13, 4 bytes, 0: 12 bytes. Block data for Glyphs is 5 + 12 = 17 bytes.
                If r > 0 Then data.Add(13)
                data.AddRange(rows(r))
            Next
            data.Add(0)
        Next
        ' Block head: fixed lead bytes, then the name length, then the name padded with zero bytes
        ' to 12.
        Dim b As New List(Of Byte)({&H55, &HAA, 0, &HFF, CByte(name.Length)})
        b.AddRange(Text.Encoding.ASCII.GetBytes(name.PadRight(12, ChrW(0))))
        ' The glyph data length is stored in two bytes, low byte first: 17 becomes 17, 0.
        b.AddRange({0, 0, 0, 0, 2, 2, CByte(data.Count And 255), CByte(data.Count >> 8)})
        For Each o As Integer In offsets
            ' Each offset takes two bytes, low byte first, so &HFFFF is written as 255, 255 and
            ' offset 5 as 5, 0.
            b.Add(CByte(o And 255)) : b.Add(CByte(o >> 8))
        Next
        ' The glyph data follows the 188 offset bytes directly, so each offset counts from the
        ' start of data.
        b.AddRange(data)
        Return b.ToArray
    End Function

    ''' <summary>A .TDF file: the TheDraw header, then the font blocks.</summary>
    Private Function TdfFile(name As String, ParamArray fonts As Byte()()) As String
        ' File head: a lead byte, the signature text and &H1A. Then the font blocks come back to
        ' back, each already complete from TdfFont.
        Dim b As New List(Of Byte)({19})
        b.AddRange(Text.Encoding.ASCII.GetBytes("TheDraw FONTS file"))
        b.Add(&H1A)
        For Each f As Byte() In fonts : b.AddRange(f) : Next
        ' The file goes into this test's folder, and the full path is returned for the reader.
        Dim sFile As String = Path.Combine(sDir, name)
        File.WriteAllBytes(sFile, b.ToArray)
        Return sFile
    End Function

    ''' <summary>'A' is 2x2: "AB" yellow on blue over "CD" red on black; '!' is one cell.</summary>
    Private Shared Function Glyphs() As Dictionary(Of Char, Byte()())
        ' Each row holds (character, attribute) byte pairs. 'A' gives width 2 and height 2, '!'
        ' width 1 and height 1, and every other code is left undefined.
        Return New Dictionary(Of Char, Byte()()) From {
            {"A"c, {New Byte() {65, &H1E, 66, &H1E}, New Byte() {67, &H4, 68, &H4}}},
            {"!"c, {New Byte() {33, &H7}}}}
    End Function

    ''' <summary>
    ''' Shared by most tests: writes nothing, reads the file and returns the reader, whose AFNTList
    ''' holds the fonts found.
    ''' </summary>
    Private Function ImportTdf(sFile As String) As TDFFontFile
        Dim tdf As New TDFFontFile(sFile)
        ' The message flags are set before ImportTDF so that reading runs without any user answer.
        ' A read failure still raises ReadError.
        tdf.ShowErrorMessages = False
        tdf.ShoWDialogMessages = False
        tdf.DefaultExists = "r"
        tdf.ImportTDF()
        Return tdf
    End Function
#End Region

    <Fact>
    Public Sub CodePageFonts_TheShippedIndexGivesTheDefaultFontAndTextRendersFromIt()
        ' Id 1 in the shipped index must be the CP437 8x16 set. The filter by system 0, subtype 1
        ' and 8x16 must match exactly one row.
        Dim fcs As FntMgr_FontCharSet = FntMgr.FindFontCharSet(1)
        Assert.NotNull(fcs)
        Assert.Equal("PC CP437 8x16", fcs.FontName)
        Assert.Equal("PC DOS", fcs.SystemName)
        Assert.Equal(1, MainModule.oFntMgr.FinFontCharSets(System:=0, SubType:=1, width:=8, Height:=16).Count)
        Assert.True(oSystems.ContainsKey("0"))
        Assert.Equal(16, FntMgr.CurrFont.Height)

        ' "A" in light grey on black: the VGA glyph's top row (row 2) has its one dot in column 3.
        Dim scr As New ScreenCharPage(1, 1)
        ' Character 65 with attribute colours 7 and 0, which the pixel checks read as foreground
        ' and background.
        scr.ScreenChar(0, 0).Update(65, 7, 0)
        ' One 1x1 page cell gives one 8x16 glyph picture.
        Dim bmp As Bitmap = CType(FntMgr.ScreenToImage(scr), Bitmap)
        Assert.Equal(New Size(8, 16), bmp.Size)
        Assert.Equal(FntMgr.Colors(7).ToArgb, bmp.GetPixel(3, 2).ToArgb)
        Assert.Equal(FntMgr.Colors(0).ToArgb, bmp.GetPixel(0, 2).ToArgb)
        ' The glyph's left column is lit on pixel row 7, so the foreground is checked on a second
        ' row besides row 2.
        Assert.Equal(FntMgr.Colors(7).ToArgb, bmp.GetPixel(0, 7).ToArgb)
    End Sub

    <Fact>
    Public Sub CodePageFonts_APictureFromALaterRowHasThatRowOnTop()
        ' Rows 1 and 2 of three: row 1 (red back) is the top of the picture, row 2 (blue) under it.
        Dim scr As New ScreenCharPage(1, 3)
        ' Spaces draw only background, so each row's pixels show its back colour alone (4 on row
        ' 1, 1 on row 2).
        scr.ScreenChar(0, 1).Update(32, 7, 4)
        scr.ScreenChar(0, 2).Update(32, 7, 1)
        ' The arguments 1 and 3 give a two-row picture, 16 pixels per row: 8x32. Row 0 of the page
        ' is not in it.
        Dim bmp As Bitmap = CType(FntMgr.ScreenToImage(scr, 1, 3), Bitmap)
        Assert.Equal(New Size(8, 32), bmp.Size)
        Assert.Equal(FntMgr.Colors(4).ToArgb, bmp.GetPixel(0, 0).ToArgb)
        Assert.Equal(FntMgr.Colors(1).ToArgb, bmp.GetPixel(0, 16).ToArgb)
    End Sub

    <Fact>
    Public Sub CodePageFonts_ACellDrawnWithItsOwnPaletteTakesThatPalette()
        ' Array.Clone gives a new array of Color structures, so changing pal(0) leaves
        ' FntMgr.Colors unchanged. Color is a value type, so each element is a real copy.
        Dim pal As Color() = CType(FntMgr.Colors.Clone, Color())
        pal(0) = Color.FromArgb(255, 1, 2, 3)
        Dim bmp As New Bitmap(8, 16)
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' A space in grey on black: the editor's cell first, then the same cell in pal.
        MainModule.oFntMgr.DrawChar(g, 32, 7, 0, 0, 0)
        Assert.Equal(FntMgr.Colors(0).ToArgb, bmp.GetPixel(0, 0).ToArgb)
        MainModule.oFntMgr.DrawChar(g, 32, 7, 0, 0, 0, CustomPal:=pal)
        Assert.Equal(pal(0).ToArgb, bmp.GetPixel(0, 0).ToArgb)
        ' Drawing again without CustomPal must give the editor colour back, so the custom palette
        ' does not stay in force after one call.
        MainModule.oFntMgr.DrawChar(g, 32, 7, 0, 0, 0)
        Assert.Equal(FntMgr.Colors(0).ToArgb, bmp.GetPixel(0, 0).ToArgb)
        g.Dispose()
        bmp.Dispose()
    End Sub

    <Fact>
    Public Sub CodePageFonts_AnUnknownCodePageIsNotFound()
        ' Code page 999, system 7 and a subtype name pattern anchored at the start with "^CP866"
        ' are not in the shipped index. The lookup gives Nothing, and the filters give empty
        ' lists.
        Assert.Null(FntMgr.FindFontCharSet(999))
        Assert.Empty(MainModule.oFntMgr.FinFontCharSets(System:=7))
        Assert.Empty(MainModule.oFntMgr.FinFontCharSets(SubTypeNamePatt:="^CP866"))
    End Sub

    <Theory>
    <InlineData("A.png")>
    <InlineData("A.ico")>
    Public Sub SystemFontManager_TheExportedGlyphPictureHoldsTheGlyph(sName As String)
        ' Edit Glyphs loads the shipped 8x16 font, and a click on 'A' opens it in the glyph editor.
        Dim cse As New CharSetEditor
        ' The glyph editor reads the font loaded here, and EditFontChar picks 'A' (65) before the
        ' EditChar form is shown.
        cse.LoadFont(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CodePageFonts", "PC437_8x16.FNT"))
        SystemFontsManager.SystemFontsMgr.EditFontChar = 65
        Using ec As New SystemFontsManager.EditChar
            ec.Show()
            Dim ed As SystemFontsManager.FntCharEditor = CType(ec.Controls.Find("FntCharEditor1", True)(0), SystemFontsManager.FntCharEditor)
            Dim glyph As Byte() = ed.CharacterData
            ' At least one lit pixel must be in the glyph, so the picture check below compares
            ' both the on and the off colour.
            Assert.Contains(CByte(1), glyph)
            ' The export button saves the current character: Yes to its question, the file named in
            ' the Save As dialog, then OK to the message, answered from a timer in the modal loops.
            Dim sFile As String = Path.Combine(sDir, sName)
            ' The first handler answers each modal form. The Save As box is found by its ComboBox
            ' whose text ends in ".png", even for .ico, and that text is replaced by the full
            ' target path. Button captions lose "&" before the match, since it marks a mnemonic.
            EditorHome.AnswerDialogs(Sub(f)
                                         If f.Text = "Save As" Then
                                             Dim ctls = f.Controls.Cast(Of Control)
                                             ctls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".png")).Text = sFile
                                             ctls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                                         Else
                                             ' "Export Screen Shot" is the question answered Yes;
                                             ' any other form is closed with OK.
                                             f.DialogResult = If(f.Text = "Export Screen Shot", DialogResult.Yes, DialogResult.OK)
                                         End If
                                     End Sub,
                                     Sub() CType(ec.Controls.Find("btnExportBmp", True)(0), Button).PerformClick())
            Dim bs As Byte() = File.ReadAllBytes(sFile)
            ' An icon: the icon header with one entry, whose image (size at 14, offset at 18) is the picture.
            If sName.EndsWith(".ico") Then
                ' The icon header is reserved 0, type 1 (icon) and one entry. Its only entry
                ' starts at byte 6, so its byte count sits at 6 + 8 = 14 and its image offset at 6
                ' + 12 = 18.
                Assert.Equal({0, 0, 1, 0, 1, 0}, bs.Take(6).Select(Function(x) CInt(x)).ToArray())
                bs = bs.Skip(BitConverter.ToInt32(bs, 18)).Take(BitConverter.ToInt32(bs, 14)).ToArray()
            End If
            ' What is left, the whole file or the icon's image, must decode as a bitmap the size
            ' of the editor control.
            Using bmp As New Bitmap(New MemoryStream(bs))
                Assert.Equal(ed.Size, bmp.Size)
                ' Each glyph pixel is a cell in the picture, as in the editor, from the top left: the
                ' first and the last pixel of cell i, so the last column and row are whole too.
                For i As Integer = 0 To glyph.Length - 1
                    ' Cell i sits at column i Mod CharacterWidth and row i \ CharacterWidth. Each
                    ' cell is PixelWidth by PixelHeight with a one-pixel line before it. If
                    ' CharacterWidth were 8 and PixelWidth 10, cell 9 would start at x = 1 + 1 *
                    ' 11 = 12.
                    Dim p As New Point(1 + (i Mod ed.CharacterWidth) * (ed.PixelWidth + 1), 1 + (i \ ed.CharacterWidth) * (ed.PixelHeight + 1))
                    Assert.Equal(If(glyph(i) = 1, ed.ColorOn, ed.ColorOff).ToArgb, bmp.GetPixel(p.X, p.Y).ToArgb)
                    ' The cell's bottom-right pixel is checked too, so a picture that cuts off the
                    ' last column or row fails.
                    Assert.Equal(If(glyph(i) = 1, ed.ColorOn, ed.ColorOff).ToArgb, bmp.GetPixel(p.X + ed.PixelWidth - 1, p.Y + ed.PixelHeight - 1).ToArgb)
                Next
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SystemFontManager_AGlyphResetToAnotherSizeHasOnePixelCellPerPixel()
        ' Built 8x16 (128 pixel cells), then reset to 8x8. The panel "fp" must then hold 64 cells,
        ' so none of the old ones remain.
        Using ed As New SystemFontsManager.FntCharEditor(8, 16)
            ed.Reset(8, 8)
            Assert.Equal(64, ed.Controls.Find("fp", True)(0).Controls.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SystemFontManager_RedoAfterANewEditKeepsTheNewEdit()
        ' 128 bytes for 8x16 with only the top-left pixel on, so a horizontal flip changes the
        ' data.
        Dim glyph(127) As Byte
        glyph(0) = 1
        Using ed As New SystemFontsManager.FntCharEditor(8, 16, glyph)
            ed.FlipHorizontal()
            ed.Undo()
            ' A new edit after Undo; Redo must not bring back the undone flip, so the data after
            ' InsertRow must stay as it is.
            ed.InsertRow()
            Dim edited As Byte() = CType(ed.CharacterData.Clone, Byte())
            ed.Redo()
            Assert.Equal(edited, ed.CharacterData)
        End Using
    End Sub

    <Fact>
    Public Sub TheDraw_ReadsEveryFontOfAFileAndRenamesADuplicate()
        ' Two blocks with the same name: the second comes back as "BLOCKY2", and both are read.
        Dim tdf As TDFFontFile = ImportTdf(TdfFile("two.tdf", TdfFont("BLOCKY", Glyphs), TdfFont("BLOCKY", Glyphs)))
        Assert.Equal(2, tdf.AFNTList.Count)
        Assert.Equal("BLOCKY", tdf.AFNTList(0).Name)
        Assert.Equal("BLOCKY2", tdf.AFNTList(1).Name)

        ' Characters is indexed by code - 33, so 'A' is 32. The glyph is read back as
        ' CharData(row)(column).
        Dim a As AnsiFontCharacter = tdf.AFNTList(1).Characters(AscW("A"c) - 33)
        Assert.True(a.Defined)
        Assert.Equal(2, a.MaxWidth)
        Assert.Equal(2, a.MaxHeight)
        Dim d As ScreenChar = a.CharData(1)(1)
        Assert.Equal(68, CInt(d.DosChar))
        ' Attribute &H4 of 'D' gives foreground 4. &H1E of 'A' gives foreground 14 from the low
        ' nibble and background 1 from the high nibble, as the next two lines check.
        Assert.Equal(4, d.ForeColor(False))
        Assert.Equal(14, CType(a.CharData(0)(0), ScreenChar).ForeColor(False))
        Assert.Equal(1, CType(a.CharData(0)(0), ScreenChar).BackColor)
        Assert.False(tdf.AFNTList(0).Characters(AscW("B"c) - 33).Defined)
    End Sub

    <Fact>
    Public Sub TheDraw_AFileThatIsNotAFontFileIsRefused()
        Dim sFile As String = Path.Combine(sDir, "bad.tdf")
        ' Plain text with no font header. The reader must raise ReadError with code 2 and return
        ' an empty list, not throw.
        File.WriteAllBytes(sFile, Text.Encoding.ASCII.GetBytes("This is no TheDraw font file at all, only text."))
        Dim tdf As New TDFFontFile(sFile)
        tdf.ShowErrorMessages = False
        tdf.ShoWDialogMessages = False
        Dim code As Integer = 0
        AddHandler tdf.ReadError, Sub(c As Integer, m As String) code = c
        Dim fonts As AnsiFonts = tdf.ImportTDF()
        Assert.Equal(2, code)
        Assert.Empty(fonts)
    End Sub

    <Fact>
    Public Sub ATEF_AFontIsWrittenWithItsID3TagAndReadBack()
        ' A TDF font converted to the editor's own font, with a creator set so the tag round trip
        ' can be checked.
        Dim ansi As AnsiFont = ImportTdf(TdfFile("one.tdf", TdfFont("ROUND", Glyphs))).AFNTList(0)
        ansi.CreatedBy = "Tester"
        Dim ate As New ATEFont(ansi)
        Dim sFile As String = ATEFont.GetFontFileName(ate.ID)
        ate.WriteFontFile(sFile)
        ' The written file starts with an ID3 tag. ReadFontFile must still find the font after it
        ' and return True.
        Assert.Equal("ID3", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sFile), 0, 3))

        Dim back As New ATEFont
        Assert.True(back.ReadFontFile(sFile))
        Dim f As AnsiFont = CType(back, AnsiFont)
        ' Name and creator are compared trimmed, so padding in the stored fields does not matter.
        Assert.Equal("ROUND", f.Name.Trim)
        Assert.Equal("Tester", f.CreatedBy.Trim)
        Dim a As AnsiFontCharacter = f.Characters(AscW("A"c) - 33)
        Assert.True(a.Defined)
        ' Row 1, column 0 of 'A' is 'C' (67), red (4), so glyph cells and their colours survive
        ' the file.
        Assert.Equal(67, CInt(CType(a.CharData(1)(0), ScreenChar).DosChar))
        Assert.Equal(4, CType(a.CharData(1)(0), ScreenChar).ForeColor(False))
        Assert.False(f.Characters(AscW("Z"c) - 33).Defined)
    End Sub

    <Fact>
    Public Sub ATEF_ACharacterWithNoWidthIsWrittenAndReadBack()
        ' '!' defined 0 wide and 2 high: its chunk holds the code and its two row smush entries.
        Dim ate As New ATEFont
        ' Slot 0 is '!'. Its height is set in the character table, and its chunk is built 0 wide
        ' and 2 high.
        ate.Characters(0).MAXHEIGHT = 2
        ate(0) = New ATEFont.CHAR_CHUNK(0, 2, 33)
        Dim sFile As String = Path.Combine(sDir, "narrow.atef")
        ate.WriteFontFile(sFile)
        Dim back As New ATEFont
        Assert.True(back.ReadFontFile(sFile))
        ' One smush entry per row (2) comes back, with no cell data for a glyph of width 0.
        Assert.Equal(2, back(0).SMUSHBLOCK.Length)
        Assert.Empty(back(0).CHARBLOCK)
    End Sub

    <Fact>
    Public Sub ATEF_AnEmptyChunkTakesTheBytesItsSizeGives()
        ' '!' has a chunk made without dimensions: only its header, tag and size 0.
        Dim ate As New ATEFont
        ate(0) = New ATEFont.CHAR_CHUNK
        ' The full form of an empty chunk is 8 bytes: the "CHAR" tag and a 4-byte size of 0.
        ' Without its header it is 0 bytes.
        Assert.Equal({8, 0}, {ate(0).toBytes.Length, ate(0).toBytes(False).Length})
        ' '"' is 1x1 and starts where the character table says.
        ate.Characters(1).MAXWIDTH = 1 : ate.Characters(1).MAXHEIGHT = 1
        ate(1) = New ATEFont.CHAR_CHUNK(1, 1, 34)
        Dim b As Byte() = ate.ChunkData.toBytes
        ' Character 1's start is found by adding the AFNT chunk's gross size and the table's
        ' BLOCKSTART to a fixed 12. Then b(at + 8) is the first byte after the 8-byte tag and
        ' size, the code 34.
        Dim at As Integer = 12 + CInt(ate.ChunkData.AFNT.GrossSize) + ate.Characters(1).BLOCKSTART
        Assert.Equal("CHAR", Text.Encoding.ASCII.GetString(b, at, 4))
        Assert.Equal(34, CInt(b(at + 8)))
    End Sub

    <Fact>
    Public Sub TheDraw_AnAnsiFontExportsToTdfThatReadsBack()
        Dim ansi As AnsiFont = ImportTdf(TdfFile("src.tdf", TdfFont("EXPORT", Glyphs))).AFNTList(0)
        Dim sFile As String = Path.Combine(sDir, "out.tdf")
        ' TDFFont writes a whole .TDF image, which ImportTdf must read back as the same font.
        File.WriteAllBytes(sFile, New TDFFont(ansi).toByteArray)
        Dim back As AnsiFont = ImportTdf(sFile).AFNTList(0)
        Assert.Equal("EXPORT", back.Name)
        Dim a As AnsiFontCharacter = back.Characters(AscW("A"c) - 33)
        Assert.Equal(2, a.MaxWidth)
        ' Row 0, column 1 of 'A' is 'B' (66) in yellow (14).
        Assert.Equal(66, CInt(CType(a.CharData(0)(1), ScreenChar).DosChar))
        Assert.Equal(14, CType(a.CharData(0)(1), ScreenChar).ForeColor(False))
    End Sub

    <Fact>
    Public Sub TheDraw_ATitleLongerThanTheNameFieldIsCutOnExport()
        Dim tdf As New TDFFont(ImportTdf(TdfFile("long.tdf", TdfFont("LONG", Glyphs))).AFNTList(0))
        ' 20 characters. The reimported name is only the first 16, and 'A' still reads as width 2,
        ' so the cut title does not shift the glyph data after it.
        tdf.Title = "ABCDEFGHIJKLMNOPQRST"
        Dim sFile As String = Path.Combine(sDir, "longout.tdf")
        File.WriteAllBytes(sFile, tdf.toByteArray)
        Dim back As AnsiFont = ImportTdf(sFile).AFNTList(0)
        Assert.Equal("ABCDEFGHIJKLMNOP", back.Name)
        Assert.Equal(2, back.Characters(AscW("A"c) - 33).MaxWidth)
    End Sub

    <Fact>
    Public Sub FontIndex_AFontIsAddedFoundAndDeleted()
        Dim ate As New ATEFont(ImportTdf(TdfFile("idx.tdf", TdfFont("INDEXED", Glyphs))).AFNTList(0))
        ' A new font gets an index id above 0 and its file at GetFontFileName. AteFontExists
        ' returns that id, or -1 when there is no row.
        Dim id As Integer = FntMgr.UpdateAteFont(ate)
        Assert.True(id > 0)
        Assert.True(File.Exists(ATEFont.GetFontFileName(ate.ID)))
        Assert.Equal(id, FntMgr.AteFontExists(ate.ID))
        Assert.Equal(1, FntMgr.AteFontsCount)
        Dim fl As ATEFL = FntMgr.GetATEFontFL(ate.ID)
        Assert.Equal("INDEXED", fl.sName)
        Assert.Equal(eAnsiFontTypes.AnsiFont, fl.eTyp)
        ' Saving again updates the row (minus the rows changed) instead of adding one.
        Assert.Equal(-1, FntMgr.UpdateAteFont(ate))
        Assert.Equal(1, FntMgr.AteFontsCount)

        ' Delete drops both the row and the font file.
        Assert.True(FntMgr.DeleteAteFont(ate))
        Assert.Equal(-1, FntMgr.AteFontExists(ate.ID))
        Assert.False(File.Exists(ATEFont.GetFontFileName(ate.ID)))
    End Sub

    <Fact>
    Public Sub FontIndex_RefreshAddsFontFilesAndDropsRowsWithoutFile()
        Dim kept As New ATEFont(ImportTdf(TdfFile("k.tdf", TdfFont("KEPT", Glyphs))).AFNTList(0))
        Dim gone As New ATEFont(ImportTdf(TdfFile("g.tdf", TdfFont("GONE", Glyphs))).AFNTList(0))
        ' "gone" gets a row and then loses its file. "kept" gets a file but no row. The refresh
        ' must drop the first and add the second.
        FntMgr.UpdateAteFont(gone)
        File.Delete(ATEFont.GetFontFileName(gone.ID))
        kept.WriteFontFile(ATEFont.GetFontFileName(kept.ID))

        FntMgr.RefreshFontsIndexDB()
        Assert.Equal(-1, FntMgr.AteFontExists(gone.ID))
        Assert.True(FntMgr.AteFontExists(kept.ID) > 0)
    End Sub

    <Fact>
    Public Sub FontManager_ACancelledBackupDialogMakesNoBackup()
        ' The font manager expects the editor's main window. It is made only once and shared by
        ' later tests.
        If EditorHome.Window Is Nothing Then EditorHome.NewWindow()
        oSettings.FontsCollectionPath = sDir
        ' With no backup location stored, Backup first asks for one. Cancelling that must end the
        ' command, so it is the only form shown.
        oSettings.FontsBackupLocation = ""
        Dim shown As New List(Of String)
        Dim fm As New FontManager
        fm.Show()
        Dim files = CType(CType(fm.Controls.Find("topMenu", True)(0), ToolStrip).Items("mnuFiles"), ToolStripDropDownItem)
        EditorHome.AnswerDialogs(Sub(f)
                                     shown.Add(f.Text)
                                     f.DialogResult = DialogResult.Cancel
                                 End Sub, Sub() files.DropDownItems("mnuBackup").PerformClick())
        fm.Close()
        Assert.Equal({"Specify File Location for Fonts Collection Backup"}, shown)
    End Sub

    <Fact>
    Public Sub FontEditor_YesSavesTheEditedCharacterBeforeTheNextIsShownAndCancelStaysOnIt()
        ' The font manager opens in the active tab's page. Its font editor panel is private, so it
        ' is read by reflection.
        EditorHome.NewWindow()
        oSettings.FontsCollectionPath = sDir
        EditorHome.Window.toolmnuFontManager_Click(Nothing, EventArgs.Empty)
        Dim tp As TabStripPage = EditorHome.Window.ActiveTab.TabStripPage
        Dim fnt As New AnsiFont("EDITED", "me")
        tp.AddFont(fnt)
        Dim pnl = CType(GetType(TabStripPage).GetProperty("pFontEditor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(tp), AnsiFontEditPanel)
        ' The font list's context menu: Edit this Font. Its first character, '!', is shown.
        tp.ContextMenuSelection(Nothing, fnt, ATEFontList.eAction.Edit)
        Assert.Equal(AscW("!"c), pnl.SelectedChar)
        Dim shown As New List(Of String)
        ' Builds a handler that records the form's title and clicks the button with the given
        ' caption.
        Dim press = Function(button As String) CType(Sub(f As Form)
                                                          shown.Add(f.Text)
                                                          f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                                                      End Sub, Action(Of Form))
        ' Typing 'X' at the cursor leaves an unsaved change. Selecting 'A' then raises the "Save
        ' Changes" question, and Yes stores 'X' into '!' before 'A' is shown.
        tp.Canvas.CharAtCursorPosition(AscW("X"c), True)
        EditorHome.AnswerDialogs(press("Yes"), Sub() pnl.SelectedChar = AscW("A"c))
        Assert.Equal({"Save Changes"}, shown)
        Assert.True(pnl.WorkFont.Characters(0).Defined)
        Assert.Equal(AscW("X"c), CInt(CType(pnl.WorkFont.Characters(0).CharData(0)(0), ScreenChar).DosChar))
        ' 'A' is only shown, not saved, so it stays undefined.
        Assert.False(pnl.WorkFont.Characters(AscW("A"c) - 33).Defined)

        tp.Canvas.CharAtCursorPosition(AscW("Y"c), True)
        ' Cancel keeps 'A' selected and drops the move to 'B'. Saving then stores the typed 'Y'
        ' into 'A', and 'B' stays undefined.
        EditorHome.AnswerDialogs(press("Cancel"), Sub() pnl.SelectedChar = AscW("B"c))
        Assert.Equal(AscW("A"c), pnl.SelectedChar)
        Assert.Equal(AscW("A"c) - 33, pnl.SelectedCharIdx)
        tp.ActionTriggered(Nothing, AnsiFontEditPanel.eAction.SaveChar)
        Assert.True(pnl.WorkFont.Characters(AscW("A"c) - 33).Defined)
        Assert.False(pnl.WorkFont.Characters(AscW("B"c) - 33).Defined)
        tp.ActionTriggered(Nothing, AnsiFontEditPanel.eAction.EndEdit)
    End Sub

    <Fact>
    Public Sub FIGlet_AFontIsParsedFromItsFileAndFromAZip()
        ' FIGlet header: the signature with '$' as hardblank, height 2, baseline 2, max length 6,
        ' layout 0, one comment line. The comment line follows.
        Dim lines As New List(Of String) From {"flf2a$ 2 2 6 0 1", "made for the test"}
        ' A glyph per code from 32 to 127, each two lines ending in '@', the last in "@@". Only
        ' 'A' is 2 wide ("/\" over "||"), so every other code is empty.
        For c As Integer = 32 To 127
            If c = AscW("A"c) Then
                lines.Add("/\@") : lines.Add("||@@")
            Else
                lines.Add("@") : lines.Add("@@")
            End If
        Next
        Dim sFlf As String = Path.Combine(sDir, "tiny.flf")
        File.WriteAllText(sFlf, String.Join(vbLf, lines))

        ' The same checks run on the plain file and on a zip holding it, so both ways of loading
        ' give the same font.
        For Each src As String In {sFlf, ZipOf(sFlf)}
            Dim fig As New FigletFont(New FileInfo(src))
            Assert.Equal(2, fig.Height)
            Dim a As AnsiFontCharacter = fig.AnsiFont.Characters(AscW("A"c) - 33)
            Assert.True(a.Defined, src)
            Assert.Equal(2, a.MaxWidth)
            ' Row 0, column 1 is '\' and row 1, column 0 is '|'. The '@' end marks are not part of
            ' the glyph.
            Assert.Equal(AscW("\"c), CInt(CType(a.CharData(0)(1), ScreenChar).DosChar))
            Assert.Equal(AscW("|"c), CInt(CType(a.CharData(1)(0), ScreenChar).DosChar))
            Assert.False(fig.AnsiFont.Characters(AscW("B"c) - 33).Defined)
        Next
    End Sub

    Private Function ZipOf(sFile As String) As String
        Dim sZip As String = Path.Combine(sDir, "fig.zip")
        ' One entry named as the file, so the loader finds the .flf inside by its name.
        Using z As ZipArchive = ZipFile.Open(sZip, ZipArchiveMode.Create)
            z.CreateEntryFromFile(sFile, Path.GetFileName(sFile))
        End Using
        Return sZip
    End Function

    <Fact>
    Public Sub FontLists_AreSavedAndLoadedAsAftsAndAfnt()
        ' Two fonts, with a preview image on the second, so the list file must keep both order and
        ' pictures.
        Dim fonts As AnsiFonts = ImportTdf(TdfFile("list.tdf", TdfFont("ONE", Glyphs), TdfFont("TWO", Glyphs))).AFNTList
        fonts(1).PreviewImage = New Bitmap(2, 2)
        Dim sList As String = Path.Combine(sDir, "fonts.afts")
        fonts.SaveList(sList)
        Dim back As New AnsiFonts
        back.LoadList(sList)
        Assert.Equal({"ONE", "TWO"}, back.Select(Function(f) f.Name).ToArray)
        Assert.Equal(New Size(2, 2), back(1).PreviewImage.Size)
        Assert.Equal(68, CInt(CType(back(1).Characters(AscW("A"c) - 33).CharData(1)(1), ScreenChar).DosChar))

        Dim sOne As String = Path.Combine(sDir, "one.afnt")
        fonts.SaveSingleItem(sOne, 0)
        ' One font alone goes to an .afnt. Loading the .afts list as a single item gives Nothing,
        ' since the two files are not interchangeable.
        Assert.Equal("ONE", New AnsiFonts().LoadSingleItem(sOne).Name)
        Assert.Null(New AnsiFonts().LoadSingleItem(sList))
    End Sub

    <Fact>
    Public Sub Remap_SwapsTwoColoursAndKeepsAForeAndABackMappingOfOneCell()
        ' 'A': "AB" yellow on blue over "CD" red on black. Red and yellow swap, blue becomes green.
        Dim fnt As AnsiFont = ImportTdf(TdfFile("remap.tdf", TdfFont("REMAP", Glyphs))).AFNTList(0)
        ' Red 4 and yellow 14 swap, and background 1 becomes 2. Each cell is mapped once from its
        ' own colour: if the mappings ran one after another, red would turn yellow and then red
        ' again.
        fnt.ColorReMap(New List(Of IColorMapping) From {New ColorMapping(eColorType.ForeColor, 4, 14),
                                                        New ColorMapping(eColorType.ForeColor, 14, 4),
                                                        New ColorMapping(eColorType.BackColor, 1, 2)})
        Dim a As AnsiFontCharacter = fnt.Characters(AscW("A"c) - 33)
        Dim ab As ScreenChar = CType(a.CharData(0)(1), ScreenChar)
        Dim cd As ScreenChar = CType(a.CharData(1)(1), ScreenChar)
        ' "B" was yellow on blue and is now red on green. "D" was red on black and is now yellow
        ' on black, since no mapping covers black.
        Assert.Equal({4, 2}, {ab.ForeColor(False), ab.BackColor})
        Assert.Equal({14, 0}, {cd.ForeColor(False), cd.BackColor})
    End Sub

    <Fact>
    Public Sub FontLists_AFailedSaveKeepsTheOldFile()
        Dim fonts As AnsiFonts = ImportTdf(TdfFile("keep.tdf", TdfFont("KEEP", Glyphs))).AFNTList
        Dim sOne As String = Path.Combine(sDir, "keep.afnt")
        Dim sList As String = Path.Combine(sDir, "keep.afts")
        fonts.SaveSingleItem(sOne, 0)
        fonts.SaveList(sList)
        ' Font 1 is not there, and an empty entry can't be written: both saves fail and say so.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() fonts.SaveSingleItem(sOne, 1))
        ' An empty entry at the front makes the list unwritable, and SaveList must throw.
        fonts.Insert(0, Nothing)
        Assert.ThrowsAny(Of Exception)(Sub() fonts.SaveList(sList))
        ' Both files still hold the one font "KEEP" saved before, so a failed save leaves the old
        ' file readable.
        Assert.Equal("KEEP", New AnsiFonts().LoadSingleItem(sOne).Name)
        Dim back As New AnsiFonts
        back.LoadList(sList)
        Assert.Equal({"KEEP"}, back.Select(Function(f) f.Name).ToArray)
    End Sub

    <Fact>
    Public Sub FontLists_AnItemThatIsNoFontIsNotMade()
        ' A list file whose one item is a list of strings: its type is refused, not made and cast.
        Dim ms As New MemoryStream
        ' A list file with a valid frame but the wrong content: a BinaryFormatter stream of
        ' List(Of String), compressed.
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bf.Serialize(ms, New List(Of String) From {"no font"})
        Dim z As Byte() = RentaZa.Binary.BinFunctions.CompressByte(ms.ToArray)
        Dim sList As String = Path.Combine(sDir, "other.afts")
        ' Frame: "AFTS", then the compressed length with its four BitConverter bytes reversed,
        ' then the compressed bytes.
        File.WriteAllBytes(sList, Text.Encoding.ASCII.GetBytes("AFTS").Concat(BitConverter.GetBytes(z.Length).Reverse).Concat(z).ToArray)
        ' LoadList must stop with a SerializationException, not return a list or fail on a cast.
        Assert.Throws(Of Runtime.Serialization.SerializationException)(Sub() Call New AnsiFonts().LoadList(sList))
    End Sub

    <Fact>
    Public Sub Typing_WithAnAnsiFontDrawsItsLettersAndBackspaceTakesThemBack()
        Dim fnt As AnsiFont = ImportTdf(TdfFile("type.tdf", TdfFont("TYPE", Glyphs))).AFNTList(0)
        ' 80x25 page with the cursor at column 5, row 3, where the 2x2 'A' is drawn.
        Dim p As New Page(80, 25)
        p.CursorLocation = New Point(5, 3)

        p.DrawCharFromFont(fnt, AscW("A"c))
        ' The glyph's top-left 'A' lands on the cursor cell, and its bottom-right 'D' in red lands
        ' at (6, 4).
        Assert.Equal(65, CInt(p.Scr(5, 3).DosChar))
        Assert.Equal(68, CInt(p.Scr(6, 4).DosChar))
        Assert.Equal(4, p.Scr(6, 4).ForeColor(False))
        ' Width 2 plus the font's letter spacing.
        Assert.Equal(New Point(5 + 2 + fnt.LetterSpacing, 3), p.CursorLocation)

        ' A space draws no glyph, yet moves the cursor by SpaceWidth.
        p.DrawCharFromFont(fnt, 32)
        Assert.Equal(New Point(5 + 2 + fnt.LetterSpacing + fnt.SpaceWidth, 3), p.CursorLocation)
        ' A letter the font lacks draws nothing.
        p.DrawCharFromFont(fnt, AscW("Z"c))
        Assert.Equal(New Point(5 + 2 + fnt.LetterSpacing + fnt.SpaceWidth, 3), p.CursorLocation)

        ' Two backspaces undo the space and then 'A'. The cursor returns to (5, 3) and the cell is
        ' a space again.
        p.DrawCharFromFont(fnt, 8)
        p.DrawCharFromFont(fnt, 8)
        Assert.Equal(New Point(5, 3), p.CursorLocation)
        Assert.Equal(32, CInt(p.Scr(5, 3).DosChar))

        ' Enter moves to column 0, down by the glyph height (2) plus LineSpacing.
        p.DrawCharFromFont(fnt, 13)
        Assert.Equal(New Point(0, 3 + 2 + fnt.LineSpacing), p.CursorLocation)
    End Sub

    <Fact>
    Public Sub Smushing_OverlappingLettersCloseTheGapBetweenTheirOutlines()
        ' Smush distances are worked out by the page, so an empty 80x25 page is enough.
        Dim p As New Page(80, 25)
        ' The first letter ends 2 cells before its right edge on both rows, the next starts 1 in.
        Dim prev As SmushPoint() = {New SmushPoint(0, 2), New SmushPoint(0, 3)}
        Dim nxt As SmushPoint() = {New SmushPoint(1, 0), New SmushPoint(2, 0)}
        ' Per-row gaps are 2 + 1 = 3 and 3 + 2 = 5. The call gives 3 with a third argument of 0,
        ' and 2 with 1.
        Assert.Equal(2, p.CalcXSmush(prev, nxt, 1))
        Assert.Equal(3, p.CalcXSmush(prev, nxt, 0))
        ' A row that is empty in one letter only counts the other letter's gap.
        Assert.Equal(3, p.CalcXSmush({New SmushPoint(-1, -1)}, {New SmushPoint(2, 0)}, 1))
    End Sub

End Class
