Imports System.Text
Imports ANSI_Viewer

''' <summary>The rules the jobs rest on: file-type detection, the SAUCE record and the text formats' colour codes.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Every text fixture below becomes bytes through Files.Cp437, so a change there affects all
    ''' signature and colour-code cases.
    ''' </summary>
    Private Shared Function Bytes(s As String) As Byte()
        Return Files.Cp437(s)
    End Function

    ''' <summary>
    ''' Each case is a file's first bytes, its extension and the subtype Detect must give.
    ''' </summary>
    Public Shared ReadOnly Property Signatures As IEnumerable(Of Object())
        Get
            ' An ID3v2 header: "ID3", version 3, revision and flags 0, and the four-byte syncsafe
            ' size 4, which covers the four zero bytes after it.
            Dim id3 As Byte() = {Asc("I"), Asc("D"), Asc("3"), 3, 0, 0, 0, 0, 0, 4, 0, 0, 0, 0}
            ' The "----" runs fill places whose values the detector does not check, such as the
            ' RIFF chunk size and the box size before ftyp. The same escape text is WC2 for ".wc2"
            ' and ANSI for ".nfo", so the extension decides between them. The ATEF case puts its
            ' FORM header after the ID3 tag and uses an unknown extension, so the font is found
            ' past the tag.
            Return New List(Of Object()) From {
                New Object() {Bytes("RIFF----WAVEfmt "), ".wav", FTDetector.FTypes_Sub.WAV},
                New Object() {Bytes("RIFF----AVI LIST"), ".avi", FTDetector.FTypes_Sub.AVI},
                New Object() {Bytes("ID3" & ChrW(3) & ChrW(0) & ChrW(0) & ChrW(0) & ChrW(0) & ChrW(0) & ChrW(0)), ".mp3", FTDetector.FTypes_Sub.MP3},
                New Object() {Bytes("OggS" & ChrW(0) & "vorbis"), ".ogg", FTDetector.FTypes_Sub.OGG},
                New Object() {Bytes("OggS" & ChrW(0) & "theora"), ".ogg", FTDetector.FTypes_Sub.OGV},
                New Object() {Bytes("----ftypM4A "), ".m4a", FTDetector.FTypes_Sub.M4A},
                New Object() {Bytes("----ftypqt  "), ".mov", FTDetector.FTypes_Sub.MOV},
                New Object() {Bytes("----ftyp3gp4"), ".3gp", FTDetector.FTypes_Sub.i3PG},
                New Object() {Bytes("----ftypisom"), ".mp4", FTDetector.FTypes_Sub.MP4},
                New Object() {New Byte() {0, 0, 1, &HBA, 0}, ".vob", FTDetector.FTypes_Sub.VOB},
                New Object() {New Byte() {&H1A, &H45, &HDF, &HA3, 0}, ".mkv", FTDetector.FTypes_Sub.MKV},
                New Object() {Files.TheDrawFont(), ".tdf", FTDetector.FTypes_Sub.TDF},
                New Object() {id3.Concat(Bytes("FORM----ANSIFONT")).ToArray(), ".xyz", FTDetector.FTypes_Sub.ATEF},
                New Object() {New Byte() {&HEF, &HBB, &HBF, 65}, ".txt", FTDetector.FTypes_Sub.UTF8},
                New Object() {New Byte() {&HFF, &HFE, 65, 0}, ".txt", FTDetector.FTypes_Sub.UTF16},
                New Object() {Bytes("@X1Ehello"), ".txt", FTDetector.FTypes_Sub.PCB},
                New Object() {Bytes("@1E@hello"), ".txt", FTDetector.FTypes_Sub.WC3},
                New Object() {Bytes(Files.Esc & "1;31mhi"), ".wc2", FTDetector.FTypes_Sub.WC2},
                New Object() {Bytes(Files.Esc & "1;31mhi"), ".nfo", FTDetector.FTypes_Sub.ANSI},
                New Object() {Bytes(ChrW(22) & ChrW(1) & ChrW(30) & "hi"), ".avt", FTDetector.FTypes_Sub.AVT}}
        End Get
    End Property

    <Theory, MemberData(NameOf(Signatures))>
    Public Sub Detect_FindsTheKindFromTheFilesBytes(data As Byte(), ext As String, expected As FTDetector.FTypes_Sub)
        ' Detect returns Nothing when no rule fits, so the NotNull check comes first.
        Dim st As FTDetector.FileSubType = FTDetector.Detect(data, ext)
        Assert.NotNull(st)
        Assert.Equal(expected, st.SubType)
    End Sub

    <Fact>
    Public Sub Detect_LeavesTextRulesOutForPicturesAndPlainText()
        ' Escape codes inside a picture do not make it ANSI; its extension decides.
        Assert.Null(FTDetector.Detect(Bytes("x" & Files.Esc & "1m"), ".png"))
        ' Plain words without any colour codes are not a text format either.
        Assert.Null(FTDetector.Detect(Bytes("plain words"), ".txt"))
    End Sub

    <Fact>
    Public Sub SauceRecord_IsReadFromItsOffset_AndNamesItsTypes()
        ' Files.Sauce's first byte is dropped and two bytes put in front, so the record starts at
        ' offset 2.
        Dim rec As Byte() = New Byte() {65, 65}.Concat(Files.Sauce("Title", "Me", "Us", 2, 1, 640, 480).Skip(1)).ToArray()
        Dim sm As New SauceMeta
        ' GetFromByteArray returns the offset of the record's last byte, 127 past its start, which
        ' fits SAUCE's 128-byte record.
        Assert.Equal(2 + 127, sm.GetFromByteArray(rec, 2))
        ' Data type 2 with file type 1 is named Bitmap and PCX.
        Assert.Equal({"Title", "Me", "Us", "Bitmap", "PCX"}, {sm.Title, sm.Author, sm.Group, sm.DataTypeName, sm.FileTypeName})
        ' TInfo1 holds the 640 given to Files.Sauce.
        Assert.Equal(CShort(640), sm.TInfo1)
        sm.DataType = 4 : sm.FileType = 22
        ' Data type 4 with file type 22 is XM.
        Assert.Equal("XM", sm.FileTypeName)
        ' Binary text and XBin have no file types of their own.
        sm.DataType = 5 : sm.FileType = 80
        Assert.Equal("BinaryText", sm.FileTypeName)
    End Sub

    <Fact>
    Public Sub Detector_ReadsTheSauceAtTheEndOfTheFile()
        Dim sFile As String = Path.GetTempFileName()
        Try
            File.WriteAllBytes(sFile, Bytes("art").Concat(Files.Sauce("T", "A", "G", 1, 2, 80, 25)).ToArray())
            ' The detector finds the record at the end, after the three bytes of art, and data
            ' type 1 with file type 2 is named ANSiMation.
            Dim d As New FTDetector(sFile)
            Assert.True(d.bHasSauce)
            Assert.Equal("ANSiMation", d.SauceMetaData.FileTypeName)
        Finally
            File.Delete(sFile)
        End Try
    End Sub

    <Fact>
    Public Sub FontFiles_ReadBackTheViewersFonts_AndRefuseOtherTypes()
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "ViewerFonts_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sDir)
        Try
            File.WriteAllBytes(Path.Combine(sDir, "font.tdf"), Files.TheDrawFont())
            ' Both message kinds are turned off so the import shows no dialog during the run.
            Dim fonts As Fonts.AnsiFonts = New TDFFontFile(Path.Combine(sDir, "font.tdf")) With {.ShowErrorMessages = False, .ShoWDialogMessages = False}.ImportTDF()
            ' A preview image is set so its size can be checked after the list is read back.
            fonts(0).PreviewImage = New Bitmap(4, 2)
            fonts.SaveSingleItem(Path.Combine(sDir, "one.afnt"), 0)
            fonts.SaveList(Path.Combine(sDir, "all.afts"))
            ' Saves that fail (no font 1, an empty entry) keep the files saved before them.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() fonts.SaveSingleItem(Path.Combine(sDir, "one.afnt"), 1))
            fonts.Insert(0, Nothing)
            Assert.ThrowsAny(Of Exception)(Sub() fonts.SaveList(Path.Combine(sDir, "all.afts")))
            ' The single font saved first is still there and named TestFont.
            Assert.Equal("TestFont", New Fonts.AnsiFonts().LoadSingleItem(Path.Combine(sDir, "one.afnt")).Name)
            Dim back As New Fonts.AnsiFonts
            ' The list read back is the one saved before the failed save.
            back.LoadList(Path.Combine(sDir, "all.afts"))
            ' Characters are indexed from code 33, so 'A' (65) is entry 32.
            Assert.True(back(0).Characters(AscW("A"c) - 33).Defined)
            Assert.Equal(New Size(4, 2), back(0).PreviewImage.Size)
            ' 'A' is yellow on blue over white on red: yellow and white swap, blue becomes green.
            back(0).ColorReMap(New List(Of ColorMapping) From {New ColorMapping(MainModule.eColorType.ForeColor, 14, 15),
                                                               New ColorMapping(MainModule.eColorType.ForeColor, 15, 14),
                                                               New ColorMapping(MainModule.eColorType.BackColor, 1, 2)})
            Dim a As Fonts.AnsiFontCharacter = back(0).Characters(AscW("A"c) - 33)
            ' Each mapping looks at the colour the cell had before remapping: applied in turn, 14
            ' to 15 and then 15 to 14 would bring the yellow back to 14.
            Assert.Equal({15, 2, 14, 4}, {CInt(a.CharData(0)(0).ForeColor), CInt(a.CharData(0)(0).BackColor), CInt(a.CharData(1)(0).ForeColor), CInt(a.CharData(1)(0).BackColor)})
            ' A character chunk made without dimensions is its header alone, the 8 bytes GrossSize gives.
            Dim empty As New Fonts.ATEFont.CHAR_CHUNK
            ' Without its header, toBytes(False), the chunk has no bytes at all.
            Assert.Equal({8, 0}, {empty.toBytes.Length, empty.toBytes(False).Length})
            ' A character 0 wide and 2 high, as the editor writes it, is read back.
            If MainModule.oSettings Is Nothing Then MainModule.oSettings = New Settings
            Dim ate As New Fonts.ATEFont
            ' The font's MAXHEIGHT is set to the character's height of 2 before the character is
            ' stored.
            ate.Characters(0).MAXHEIGHT = 2
            ate(0) = New Fonts.ATEFont.CHAR_CHUNK(0, 2, 33)
            ate.WriteFontFile(Path.Combine(sDir, "narrow.atef"))
            Dim narrow As New Fonts.ATEFont
            Assert.True(narrow.ReadFontFile(Path.Combine(sDir, "narrow.atef")))
            ' Two SMUSHBLOCK entries come back, as many as the character's height.
            Assert.Equal(2, narrow(0).SMUSHBLOCK.Length)
            ' A list whose entry holds another type than a font is refused as it is read.
            Dim m As New MemoryStream
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(m, New List(Of String) From {"no font"})
            Dim packed As Byte() = RentaZa.Binary.BinFunctions.CompressByte(m.ToArray())
            ' The file is the ASCII tag AFTS, the packed length as four bytes in the reverse of
            ' BitConverter's order, then the compressed serialized list.
            File.WriteAllBytes(Path.Combine(sDir, "other.afts"), Encoding.ASCII.GetBytes("AFTS").Concat(BitConverter.GetBytes(packed.Length).Reverse()).Concat(packed).ToArray())
            Assert.Throws(Of Runtime.Serialization.SerializationException)(Sub() back.LoadList(Path.Combine(sDir, "other.afts")))
        Finally
            ' The folder and every file written in it are deleted even when an assertion fails.
            Directory.Delete(sDir, True)
        End Try
    End Sub

    Public Shared ReadOnly Property ColourCodes As IEnumerable(Of Object())
        Get
            ' Each loader gets the bytes of an 'A' in yellow (14) on blue (1) in its own coding:
            ' BIN, PCB, WC3 and AVT give the attribute &H1E, high digit the background and low
            ' digit the foreground, and WC2 gives bold with 33 for bright yellow and 44 for blue.
            Return New List(Of Object()) From {
                New Object() {New FileTypeBIN(160), New Byte() {65, &H1E}},
                New Object() {New FileTypePCB(80), Bytes("@X1EA")},
                New Object() {New FileTypeWC3(80), Bytes("@1E@A")},
                New Object() {New FileTypeAVT(80), Bytes(ChrW(22) & ChrW(1) & ChrW(&H1E) & "A")},
                New Object() {New FileTypeWC2(80), Bytes(Files.Esc & "1;33;44mA")}}
        End Get
    End Property

    <Theory, MemberData(NameOf(ColourCodes))>
    Public Sub TextFormats_SetForeAndBackColour(loader As IFileFormat, data As Byte())
        loader.Load(data)
        ' The first cell of the first row holds the 'A'.
        Dim sc As ScreenChar = CType(loader.Screen(0)(0), ScreenChar)
        Assert.Equal({65, 14, 1}, {CInt(sc.DosChar), CInt(sc.ForeColor), CInt(sc.BackColor)})
    End Sub

    <Fact>
    Public Sub Wc2_AnEmptyColourParameterCountsAsZero()
        Dim o As New FileTypeWC2(80)
        o.Load(Bytes(Files.Esc & ";33;44mA"))
        Dim sc As ScreenChar = CType(o.Screen(0)(0), ScreenChar)
        ' The empty first parameter is 0, a reset, and without the bold 1 the 33 gives 6, not 14.
        Assert.Equal({65, 6, 1}, {CInt(sc.DosChar), CInt(sc.ForeColor), CInt(sc.BackColor)})
    End Sub

    <Fact>
    Public Sub XBin_TakesWidthAndCellsFromItsHeader()
        Dim xb As New List(Of Byte)(Encoding.ASCII.GetBytes("XBIN"))
        ' After "XBIN" and &H1A the header holds width 2 and height 1 as little-endian words, font
        ' height 16 and flags 0; then each cell is a character and an attribute, 'B' with &H1E and
        ' 'C' with &H4F.
        xb.AddRange(New Byte() {&H1A, 2, 0, 1, 0, 16, 0, 66, &H1E, 67, &H4F})
        Dim o As New FileTypeXBIN
        o.Load(xb.ToArray())
        Dim row As Object = o.Screen(0)
        ' &H1E gives yellow (14) on blue (1), and &H4F gives white (15) on red (4).
        Assert.Equal({66, 14, 1, 67, 15, 4}, {CInt(row(0).DosChar), CInt(row(0).ForeColor), CInt(row(0).BackColor), CInt(row(1).DosChar), CInt(row(1).ForeColor), CInt(row(1).BackColor)})
    End Sub
End Class
