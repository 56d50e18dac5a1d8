Imports System.IO
Imports ANSI_Editor
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' The editor's file jobs as the program joins them: Page opens and saves through the FileType
''' classes, SAUCE records, exports, picture import, opening a URL and backups.
''' </summary>
Public Class FormatsTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh, uniquely named folder under the temp path for each instance; xUnit builds a new
    ''' instance for every test, so tests never share or collide on files.
    ''' </summary>
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath, "EditorFormatsTests_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        ' Every helper path from F lands in this folder, so it must exist before any test saves.
        Directory.CreateDirectory(sDir)
        ' Sets the editor's process-wide globals; loading and saving read settings and the font
        ' manager, and Init returns early after its first call.
        FormatsHome.Init()
    End Sub

    ''' <summary>
    ''' Removes the folder and everything in it when the test ends.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' A failed delete, such as a file still held open, is ignored so cleanup never turns a
            ' passing test into a failure.
            Directory.Delete(sDir, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps a bare file name into this test's folder, e.g. "art.ANS" becomes sDir\art.ANS.
    ''' </summary>
    Private Function F(name As String) As String
        Return Path.Combine(sDir, name)
    End Function

    ''' <summary>A page with coloured text on three rows, as a user would type it.</summary>
    Private Shared Function SamplePage() As Page
        ' Row 0 mixes bright yellow on blue, row 1 starts at column 5 and holds non-ASCII letters
        ' and a block glyph, and row 2 uses a grey-on-red run.
        Dim p As New Page(80, 25)
        Write(p, 0, 0, "Hello ANSI", 14, 1)
        Write(p, 5, 1, "ÜÄ" & ChrW(&H2588) & " box", 12, 0)
        Write(p, 0, 2, "line three", 7, 4)
        Return p
    End Function

    ''' <summary>
    ''' The sample page with full rows: row 0 filled to column 80, row 1 ending in column 80
    ''' after a run of blanks, row 2's last character in a new colour, and row 3 blank.
    ''' </summary>
    Private Shared Function FullRowsPage() As Page
        Dim p As Page = SamplePage()
        ' Seventy "=" from column 10 fill row 0 exactly to its last column (10 + 70 = 80).
        Write(p, 10, 0, New String("="c, 70), 10, 1)
        ' A lone X in column 79 leaves a run of blanks before the row end, which savers must not
        ' drop.
        Write(p, 79, 1, "X", 13, 0)
        ' Only the Y at column 10 changes colour on row 2, so the row's last character carries a
        ' new attribute.
        Write(p, 10, 2, "Y", 15, 4)
        ' Row 4 holds text after the empty row 3, so a saver that drops or merges blank rows
        ' shifts this line.
        Write(p, 0, 4, "after a blank row", 7, 0)
        Return p
    End Function

    ''' <summary>
    ''' Places text one byte per column from (x, y) rightwards with no wrapping, so x plus the byte
    ''' count must stay inside the page width.
    ''' </summary>
    Private Shared Sub Write(p As Page, x As Integer, y As Integer, s As String, fc As Byte, bc As Byte)
        ' Code page 437 turns each character into the single DOS byte the page stores, e.g. "Ü"
        ' and the full block U+2588 each become one byte.
        Dim b As Byte() = Text.Encoding.GetEncoding(437).GetBytes(s)
        For i As Integer = 0 To b.Length - 1
            p.Scr(x + i, y).Update(b(i), fc, bc)
        Next
    End Sub

    ''' <summary>Same characters in the first w columns of every used row and, where asked, the same colours as seen (formats may renumber the palette).</summary>
    Private Shared Sub AssertSameCells(a As Page, b As Page, Optional bColours As Boolean = True, Optional w As Integer = 80)
        ' Each page's colours are resolved through its own palette, so two pages match when
        ' indexes differ but the shown ARGB values agree.
        Dim pa As Color() = Pal(a), pb As Color() = Pal(b)
        ' Only rows up to the first page's used line count are compared; rows beyond it on either
        ' page are not checked.
        For y As Integer = 0 To CInt(a.LinesUsed(True)) - 1
            For x As Integer = 0 To w - 1
                Dim ca As IScreenChar = a.Scr(x, y), cb As IScreenChar = b.Scr(x, y)
                Assert.True(ca.DosChar = cb.DosChar, String.Format("char at {0},{1}: {2} <> {3}", x, y, ca.DosChar, cb.DosChar))
                ' A space shows no foreground, so foreground is only compared on visible
                ' characters; the background is compared on every cell.
                If bColours AndAlso ca.DosChar <> 32 Then
                    Assert.True(pa(ca.ForeColor(False)).ToArgb = pb(cb.ForeColor(False)).ToArgb, String.Format("fore at {0},{1}: {2} <> {3}", x, y, ca.ForeColor(False), cb.ForeColor(False)))
                End If
                If bColours Then Assert.True(pa(ca.BackColor).ToArgb = pb(cb.BackColor).ToArgb, String.Format("back at {0},{1}: {2} <> {3}", x, y, ca.BackColor, cb.BackColor))
            Next
        Next
    End Sub

    Private Shared Function Pal(p As Page) As Color()
        ' A page's own palette is used only when its flag is set and the array exists; otherwise
        ' the global font manager's colours apply.
        Return If(p.bHasCustomPal AndAlso p.CustomPal IsNot Nothing, p.CustomPal, Fonts.FntMgr.Colors)
    End Function

    Private Shared Function Open(sFile As String) As Page
        ' Opens into a default 80 x 25 page; the checks that follow read sizes and cells from the
        ' page after the load.
        Dim p As New Page(80, 25)
        p.LoadFromFile(sFile)
        Return p
    End Function

    <Theory>
    <InlineData(".ANS")>
    <InlineData(".AVT")>
    <InlineData(".BIN")>
    <InlineData(".PCB")>
    <InlineData(".WC2")>
    <InlineData(".WC3")>
    <InlineData(".XB")>
    <InlineData(".ADF")>
    <InlineData(".IDF")>
    <InlineData(".TND")>
    Public Sub SavedFileOpensAgainTheSame(ext As String)
        ' Full rows test the row-end cases in every listed format: a filled row, a row ending
        ' after blanks, and a colour change at the last character.
        Dim p As Page = FullRowsPage()
        ' The second argument selects the overwrite policy and True is passed for the boolean; the
        ' first element of the returned array is a status code.
        Dim r As String() = p.SaveToFile(F("art" & ext), 0, True)
        Assert.NotEqual("-4", r(0))
        AssertSameCells(p, Open(F("art" & ext)))
    End Sub

    <Theory>
    <InlineData(".ANS")>
    <InlineData(".ASC")>
    <InlineData(".PCB")>
    Public Sub SavingLeavesHardSpacesOnThePage(ext As String)
        Dim p As Page = SamplePage()
        Dim hs As Byte = p.CustomFont.Font.HardSpace
        ' The hard space sits before an A on row 4, so it is inside the text and not trailing
        ' blanks a saver could trim.
        p.Scr(3, 4).Update(hs, 7, 0)
        p.Scr(4, 4).Update(65, 7, 0)
        p.SaveToFile(F("hs" & ext), 0, True)
        ' Saving may work with its own copy of the characters, but the page's cell must still hold
        ' the hard-space byte afterwards.
        Assert.Equal(hs, p.Scr(3, 4).DosChar)
    End Sub

    <Fact>
    Public Sub PcbClearScreenAndPauseCodesAreNotDrawn()
        ' @CLS@, @PON@ and @POFF@ must be consumed without drawing, and @X1E sets background 1
        ' with foreground E (14) before "Hi".
        File.WriteAllText(F("codes.pcb"), "@CLS@@X1EHi@PON@!@POFF@.")
        Dim p As Page = Open(F("codes.pcb"))
        Assert.Equal("Hi!.", Chars(p, 0, 4))
        ' The colour code applies to the first drawn cell: foreground 14 on background 1.
        Assert.Equal({14, 1}, {CInt(p.Scr(0, 0).ForeColor(False)), CInt(p.Scr(0, 0).BackColor)})
    End Sub

    <Fact>
    Public Sub XBinPaletteOf63IsFullIntensity()
        ' Header: 80 x 1 cells, 16-line font, palette flag; then 16 RGB triplets of 0 to 63.
        Dim b As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("XBIN"))
        ' After "XBIN": byte 26, width 80 as a little-endian 0,80 pair, height 1, font height 16
        ' and a flags byte of 1.
        b.AddRange({26, 80, 0, 1, 0, 16, 1})
        For i As Integer = 0 To 15
            ' Triplets step by 4 from 0 to 60, so every entry except the ones overwritten below
            ' stays under 63.
            b.AddRange({CByte(i * 4), CByte(i * 4), CByte(i * 4)})
        Next
        ' Entry 15 is 63 as the format holds it; entry 14 is 64, as earlier saves wrote 255.
        b(11 + 45) = 63 : b(11 + 46) = 63 : b(11 + 47) = 63
        ' The palette starts at index 11 (four magic bytes plus seven header bytes), so entry n
        ' occupies 11 + 3n; entry 15 starts at 56 and entry 14 at 53.
        b(11 + 42) = 64 : b(11 + 43) = 64 : b(11 + 44) = 64
        For x As Integer = 0 To 79
            ' One row of 80 cells, each the character A with attribute 15.
            b.AddRange({65, 15})
        Next
        File.WriteAllBytes(F("pal.xb"), b.ToArray)
        Dim p As Page = Open(F("pal.xb"))
        Assert.True(p.bHasCustomPal)
        Assert.Equal(Color.FromArgb(255, 255, 255, 255).ToArgb, p.CustomPal(15).ToArgb)
        ' Both 63 and 64 must scale to full intensity 255, so the loader clamps rather than
        ' wrapping a value above the format's range.
        Assert.Equal(Color.FromArgb(255, 255, 255, 255).ToArgb, p.CustomPal(14).ToArgb)
    End Sub

    <Theory>
    <InlineData(".ADF")>
    <InlineData(".IDF")>
    <InlineData(".TND")>
    Public Sub NarrowPageSavesAndOpensAgain(ext As String)
        ' An eight-column page checks that these formats keep a width narrower than the default
        ' 80.
        Dim p As New Page(8, 25)
        Write(p, 0, 0, "Narrow", 14, 1)
        Write(p, 2, 2, "page", 12, 0)
        Assert.NotEqual("-4", p.SaveToFile(F("narrow" & ext), 0, True)(0))
        Dim p2 As Page = Open(F("narrow" & ext))
        ' Only the eight original columns are compared, since the reopened page is created at 80
        ' columns.
        AssertSameCells(p, p2, True, 8)
        ' The file pads the row with blank cells.
        Assert.Equal(32, CInt(p2.Scr(8, 0).DosChar))
    End Sub

    <Theory>
    <InlineData(".TND")>
    <InlineData(".IDF")>
    Public Sub CharactersWithTheCodesOfTheFormatOpenAgainTheSame(ext As String)
        Dim p As Page = SamplePage()
        ' TundraDraw's command codes and end of file in unchanged colours; iCE Draw's run code.
        Write(p, 0, 3, "a" & Chr(1) & Chr(2) & Chr(4) & Chr(6) & Chr(26) & "b", 7, 0)
        ' Byte 1 again, this time in black on black, followed by c.
        Write(p, 0, 4, Chr(1) & "c", 0, 0)
        p.SaveToFile(F("codes" & ext), 0, True)
        AssertSameCells(p, Open(F("codes" & ext)))
    End Sub

    <Fact>
    Public Sub SavingOverAnExistingFileFollowsThePolicy()
        Dim p As Page = SamplePage()
        ' Creates the file first so the next two saves meet an existing file.
        p.SaveToFile(F("art.ans"), 0, True)
        ' With policy 1 and False, the save returns status "3" for an existing target.
        Assert.Equal("3", p.SaveToFile(F("art.ans"), 1, False)(0))
        Dim r As String() = p.SaveToFile(F("art.ans"), 2, False)
        Assert.Equal("6", r(0))
        ' Policy 2 picks a new name by inserting "(2)" before the extension and reports that path
        ' in the second element.
        Assert.Equal(F("art(2).ans"), r(1))
        Assert.True(File.Exists(F("art(2).ans")))
    End Sub

    <Fact>
    Public Sub AutoRenameWorksForABareFileName()
        Dim sOld As String = Environment.CurrentDirectory
        ' The current directory is process-wide, so the bare name resolves inside the test folder;
        ' the Finally block restores it even when an assertion fails.
        Environment.CurrentDirectory = sDir
        Try
            SamplePage().SaveToFile("bare.ans", 0, True)
            Dim r As String() = SamplePage().SaveToFile("bare.ans", 2, False)
            ' For a bare name the reported new name stays bare, with no folder added.
            Assert.Equal({"6", "bare(2).ans"}, {r(0), r(1)})
            Assert.True(File.Exists(F("bare(2).ans")))
        Finally
            Environment.CurrentDirectory = sOld
        End Try
    End Sub

    <Fact>
    Public Sub AnsiWithTheHomeOptionOpensAgainTheSame()
        Dim p As Page = FullRowsPage()
        ' Writes the raw ANSI bytes from the screen with the Home option, bypassing SaveToFile,
        ' then checks the loader rebuilds the same cells.
        File.WriteAllBytes(F("home.ans"), p.Scr.toANS(eANSIOption.Home))
        AssertSameCells(p, Open(F("home.ans")))
    End Sub

    <Fact>
    Public Sub TextWithEscapeCodesOpensAsAnsi()
        ' A .txt file whose content starts with an escape sequence must be parsed as ANSI, not
        ' shown as literal text.
        File.WriteAllText(F("esc.txt"), Chr(27) & "[1;33mAB")
        Dim p As Page = Open(F("esc.txt"))
        Assert.Equal("AB", Chars(p, 0, 2))
        ' ESC[1;33m gives bold yellow, which lands on palette index 14.
        Assert.Equal(14, CInt(p.Scr(0, 0).ForeColor(False)))
    End Sub

    <Fact>
    Public Sub AnsiKeepsABrightColourAfterABlinkingCell()
        Dim p As New Page(80, 25)
        ' Two bright white on blue cells, the first blinking and the second not, so the second
        ' must lose blink and keep bold.
        p.Scr(0, 0).Update(65, 15, 1, True)
        p.Scr(1, 0).Update(66, 15, 1, False)
        ' Bold and blink changing together: grey blink then bright white, bright red then red
        ' blink, bright red blink then red blink.
        Dim cells As Integer()() = {({7, 1}), ({15, 0}), ({12, 0}), ({4, 1}), ({12, 1}), ({4, 1})}
        For x As Integer = 0 To cells.Length - 1
            ' Each pair is foreground and blink flag, all on black, with characters A, B, C and so
            ' on in successive columns.
            p.Scr(x, 1).Update(CByte(65 + x), cells(x)(0), 0, cells(x)(1) = 1)
        Next
        p.SaveToFile(F("blink.ans"), 0, True)
        Dim p2 As Page = Open(F("blink.ans"))
        ' After the blinking cell, the plain cell must reopen as 15 on 1, not dimmed and not still
        ' blinking.
        Assert.Equal({15, 1}, {CInt(p2.Scr(1, 0).ForeColor(False)), CInt(p2.Scr(1, 0).BackColor)})
        p2.SaveToFile(F("blink2.ans"), 0, True)
        ' The reopened page and a second save-and-open of it are both compared, so the encoding
        ' stays stable across repeated saves.
        For Each q As Page In {p2, Open(F("blink2.ans"))}
            For x As Integer = 0 To cells.Length - 1
                Dim a As IScreenChar = p.Scr(x, 1), b As IScreenChar = q.Scr(x, 1)
                ' Character, foreground, background and blink are joined into one string so a
                ' mismatch shows all four values at once.
                Assert.Equal(String.Join(" ", a.DosChar, a.ForeColor(False), a.BackColor, a.Blink), String.Join(" ", b.DosChar, b.ForeColor(False), b.BackColor, b.Blink))
            Next
        Next
    End Sub

    <Fact>
    Public Sub TextSaveKeepsTheCharacters()
        Dim p As Page = SamplePage()
        p.SaveToFile(F("art.ASC"), 0, True)
        Dim p2 As Page = Open(F("art.ASC"))
        ' Plain text keeps no colours, so only characters are compared.
        AssertSameCells(p, p2, False)
    End Sub

    <Fact>
    Public Sub TextWithLfLineEndsKeepsItsEmptyLines()
        ' Each LF alone must end a line, so the empty second line stays as row 1 and "three" lands
        ' on row 2.
        File.WriteAllText(F("lf.asc"), "one" & vbLf & vbLf & "three" & vbLf)
        Dim p As Page = Open(F("lf.asc"))
        Assert.Equal("   ", Chars(p, 1, 3))
        Assert.Equal("three", Chars(p, 2, 5))
    End Sub

    <Fact>
    Public Sub HtmlAndUnicodeExportsOpenAgain()
        Dim p As Page = SamplePage()
        File.WriteAllBytes(F("art.html"), p.toHTML())
        Dim sHtml As String = File.ReadAllText(F("art.html"))
        ' The export wraps runs in class-named spans and writes spaces as &nbsp;.
        Assert.Contains("<SPAN CLASS=""CE B1"">Hello&nbsp;ANSI", sHtml)
        ' Non-ASCII letters are written as HTML named entities.
        Assert.Contains("&Uuml;&Auml;", sHtml)
        AssertSameCells(p, Open(F("art.html")))

        File.WriteAllBytes(F("art.txt"), p.toUni(True))
        ' The Unicode export starts with byte FF, the first byte of a little-endian UTF-16 byte
        ' order mark.
        Assert.Equal(&HFF, File.ReadAllBytes(F("art.txt"))(0))
        ' The block glyph must come back as U+2588, so the export maps DOS bytes to Unicode rather
        ' than copying them.
        Assert.Contains("ÜÄ" & ChrW(&H2588) & " box", File.ReadAllText(F("art.txt")))
        AssertSameCells(p, Open(F("art.txt")), False)
    End Sub

    <Fact>
    Public Sub SauceIsReadKeptOnSaveAndRemoved()
        Dim p As Page = SamplePage()
        p.oSauce = New SauceMeta With {.Title = "My Title", .Author = "Me", .Group = "Grp"}
        ' Each saver writes the end-of-file mark once, right before the record.
        For Each ext As String In {".ans", ".pcb", ".avt", ".adf", ".idf", ".tnd", ".xb"}
            ' Each format is saved with the same record attached.
            p.SaveToFile(F("e" & ext), 0, True)
            Dim b As Byte() = File.ReadAllBytes(F("e" & ext))
            ' The byte just before the last 128 bytes must be 26 and the byte before it must not,
            ' so a second end-of-file mark fails the check.
            Assert.True(b(b.Length - 129) = 26 And b(b.Length - 130) <> 26, ext)
        Next
        ' Loading into a canvas returns the record read.
        Assert.Equal("My Title", New FileTypeADF().Load(F("e.adf"), New Page(80, 25)).Title)
        Assert.Equal("My Title", New FileTypeIDF().Load(F("e.idf"), New Page(80, 25)).Title)
        Assert.Equal("My Title", New FileTypeTND().Load(F("e.tnd"), New Page(80, 25)).Title)
        ' An .ans file is saved with the record so the page loader path is tested separately from
        ' the FileType classes above.
        p.SaveToFile(F("s.ans"), 0, True)

        Dim p2 As Page = Open(F("s.ans"))
        Assert.NotNull(p2.oSauce)
        Assert.Equal("My Title", p2.oSauce.Title)
        Assert.Equal("Grp", p2.oSauce.Group)

        p2.oSauce.Author = "Someone"
        ' The edited record must be written to an .xb file and read back with both the old title
        ' and the new author.
        p2.SaveToFile(F("s2.xb"), 0, True)
        Dim p3 As Page = Open(F("s2.xb"))
        Assert.Equal("My Title", p3.oSauce.Title)
        Assert.Equal("Someone", p3.oSauce.Author)

        ' Clearing the record before saving must leave no record in the new file, checked both
        ' directly and through the page loader.
        p3.oSauce = Nothing
        p3.SaveToFile(F("s3.xb"), 0, True)
        Assert.False(New SauceMeta().HasSauce(F("s3.xb")))
        Assert.Null(Open(F("s3.xb")).oSauce)
    End Sub

    <Fact>
    Public Sub SauceEditorShowsAndStoresTheRecord()
        ' The date is stored as yyyymmdd and TInfo1/TInfo2 hold the width and height.
        Dim o As New SauceMeta With {.Title = "Old", .CreatedDate = "20240131", .TInfo1 = 80, .TInfo2 = 25}
        Using ed As New SauceMetaEditor(o, F("x.ans"), 80, 25)
            ed.Show()
            ' Lets the shown form handle its pending window messages before its fields are read.
            Application.DoEvents()
            Dim txt As Func(Of String, TextBox) = Function(n) CType(ed.Controls.Find(n, True)(0), TextBox)
            Assert.Equal("Old", txt("txtTitle").Text)
            ' The stored 20240131 is shown as 2024-01-31.
            Assert.Equal("2024-01-31", txt("txtDate").Text)
            Assert.Equal("25", txt("txtTinfo2").Text)
            txt("txtTitle").Text = "New"
            txt("txtDate").Text = "2025-02-03"
            ' A left click on Save, as WinForms delivers it: mouse down, then click.
            Dim btn As Control = ed.Controls.Find("btnSaveMeta", True)(0)
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            ' OnMouseDown and OnClick are protected, so reflection reaches them on the button.
            btn.GetType().GetMethod("OnMouseDown", flags).Invoke(btn, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
            btn.GetType().GetMethod("OnClick", flags).Invoke(btn, {EventArgs.Empty})
            Assert.Equal(DialogResult.OK, ed.DialogResult)
        End Using
        Assert.Equal("New", o.Title)
        ' The typed 2025-02-03 is stored back as 20250203, and the record is marked as existing.
        Assert.Equal("20250203", o.CreatedDate)
        Assert.True(o.Exists)
    End Sub

    <Fact>
    Public Sub SauceEditorRefusesAWidthTheRecordCannotHold()
        Dim o As New SauceMeta With {.Title = "Old", .CreatedDate = "20240131", .TInfo1 = 80, .TInfo2 = 25}
        Using ed As New SauceMetaEditor(o, F("x.ans"), 80, 25)
            ed.Show()
            Application.DoEvents()
            ' 40000 exceeds the largest value a Short can hold, 32767, and TInfo1 is a Short.
            CType(ed.Controls.Find("txtTinfo1", True)(0), TextBox).Text = "40000"
            Dim btn As Control = ed.Controls.Find("btnSaveMeta", True)(0)
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            ' Save answers with its message about the field, and the dialog stays open.
            Dim shown As String = ""
            ' The first delegate answers any dialog the action raises, recording its title and
            ' closing it with OK; the second delegate performs the click.
            EditorHome.AnswerDialogs(Sub(f)
                                         shown = f.Text
                                         f.DialogResult = DialogResult.OK
                                     End Sub,
                                     Sub()
                                         btn.GetType().GetMethod("OnMouseDown", flags).Invoke(btn, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
                                         btn.GetType().GetMethod("OnClick", flags).Invoke(btn, {EventArgs.Empty})
                                     End Sub)
            Assert.Equal("Invalid Input", shown)
            Assert.NotEqual(DialogResult.OK, ed.DialogResult)
        End Using
        ' The refused value must leave the record's width untouched at 80.
        Assert.Equal(CShort(80), o.TInfo1)
    End Sub

    <Fact>
    Public Sub SauceRecordRulesAndBadRecords()
        Dim o As New SauceMeta With {.Title = "T", .TInfo1 = 80, .TInfo2 = 25}
        o.AddComment("a comment")
        Dim art As Byte() = Text.Encoding.ASCII.GetBytes("art")
        Dim all As Byte() = o.AppendToByteArray(art)
        ' Three art bytes, one end-of-file byte, five bytes plus one 64-byte line for the single
        ' comment, then the 128-byte record.
        Assert.Equal(3 + 1 + 5 + 64 + 128, all.Length)

        Dim r As New SauceMeta
        Assert.True(r.HasSauce(all))
        Assert.Equal("a comment", r.aComments(0))
        Assert.Equal(CShort(25), r.TInfo2)
        ' The record region starts at index 3, right after the art, and stripping it returns
        ' exactly the three art bytes.
        Assert.Equal(3, r.SauceStart)
        Assert.Equal(art, r.StripOffSauceTag(all, r.SauceStart, r.SauceLength))

        ' A record cut short is no record; reading one raises SauceParseError.
        Dim cut(all.Length - 11) As Byte
        Array.Copy(all, cut, cut.Length)
        Dim bad As New SauceMeta
        Assert.False(bad.HasSauce(cut))
        Dim bErr As Boolean = False
        AddHandler bad.SauceParseError, Sub(ByRef s As Object, e As EventArgs) bErr = True
        bad.GetFromByteArray(cut, cut.Length - 100)
        Assert.True(bErr)
        ' Parsing the short record must raise the event and set ErrorStatus to 1.
        Assert.Equal(1, bad.ErrorStatus)
    End Sub

    <Fact>
    Public Sub AnsiCommandsUnknownCodesAndTruncatedFiles()
        ' ESC[1;33m, "AB", unknown ESC[5z, "C", cursor right two, "D", CRLF, "E", then ESC[1;3 cut
        ' off by the end of the file.
        Dim s As String = Chr(27) & "[1;33mAB" & Chr(27) & "[5zC" & Chr(27) & "[2CD" & vbCrLf & "E" & Chr(27) & "[1;3"
        File.WriteAllBytes(F("cmd.ans"), Text.Encoding.GetEncoding(437).GetBytes(s))

        Dim l As New AnsiCmdList
        ' Parses the file into a list of commands without drawing, so the counts can be checked on
        ' their own.
        l.InitAnsFileTyp(F("cmd.ans"))
        ' ESC[5z is unknown; the sequence cut off at the end is dispatched on its last byte, "3",
        ' which is unknown too.
        Assert.Equal(2, l.CountTyp(enumAnsiCommands.Undefined))
        Assert.Equal(1, l.CountTyp(enumAnsiCommands.CursorRight))
        Assert.Equal(1, l.CountTyp(enumAnsiCommands.LineBreak))
        Assert.Equal(5, l.CountTyp(enumAnsiCommands.WriteChars))
        Dim a As AnsiCmd = l(l.FindFirstTyp(enumAnsiCommands.SetAttributes))
        Assert.Equal(33, a.Attributes.ForeColor)
        Assert.True(a.Attributes.Bold)

        ' The unknown code draws nothing; the sequence cut off at the end of the file neither.
        Dim p As Page = Open(F("cmd.ans"))
        ' C lands in column 2, the cursor moves right two, so columns 3 and 4 stay blank and D
        ' lands in column 5.
        Assert.Equal("ABC  D", Chars(p, 0, 6))
        Assert.Equal(14, CInt(p.Scr(0, 0).ForeColor(False)))
        ' Row 1 holds only E; the cut-off sequence adds nothing after it.
        Assert.Equal("E ", Chars(p, 1, 2))
    End Sub

    <Fact>
    Public Sub BrokenSauceInAnsiIsDrawnAsText()
        Dim b As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("X"))
        b.Add(26)
        ' The end-of-file byte is followed by a record that is far too short to be valid.
        b.AddRange(Text.Encoding.ASCII.GetBytes("SAUCE00short"))
        File.WriteAllBytes(F("bad.ans"), b.ToArray)
        Dim p As Page = Open(F("bad.ans"))
        Assert.Null(p.oSauce)
        ' With no valid record, the bytes after the mark are drawn as text; the 26 takes no cell,
        ' so SAUCE follows X directly.
        Assert.Equal("XSAUCE", Chars(p, 0, 6))
    End Sub

    <Fact>
    Public Sub BrokenBytesLeaveThePageReadyForTheNextFile()
        ' An ArtWorx palette holds values of 0 to 63: 255 makes its loader throw.
        Dim p As New Page(80, 25)
        ' Bytes of 255 all through are out of the palette's range, so the load must throw.
        Assert.ThrowsAny(Of Exception)(Sub() p.LoadFromBytes(Enumerable.Repeat(CByte(255), 4449).ToArray, "bad.adf"))
        ' The loading flag must be reset after the throw, or the page would refuse or misread the
        ' next load.
        Assert.False(p.isLoading)
        File.WriteAllText(F("next.txt"), Chr(27) & "[1;33mAB")
        p.LoadFromFile(F("next.txt"))
        Assert.Equal("AB", Chars(p, 0, 2))
    End Sub

    Private Shared Function Chars(p As Page, y As Integer, n As Integer) As String
        Dim s As String = ""
        For x As Integer = 0 To n - 1
            s &= Chr(p.Scr(x, y).DosChar)
        Next
        Return s
    End Function

    ''' <summary>
    ''' Six steps, each moving to row 1 and column i, picking colour i mod 8, drawing a star, then
    ''' moving down one and left one, so the cursor keeps moving back over drawn cells.
    ''' </summary>
    Private Function Animation() As String
        Dim s As String = ""
        For i As Integer = 1 To 6
            s &= Chr(27) & "[1;" & i & "H" & Chr(27) & "[3" & (i Mod 8) & "m*" & Chr(27) & "[1B" & Chr(27) & "[D"
        Next
        File.WriteAllText(F("anim.ans"), s)
        Return F("anim.ans")
    End Function

    <Fact>
    Public Sub AnimationIsRecognised()
        Assert.True(FileTypeANS.isAnsiAni(Animation()))
        SamplePage().SaveToFile(F("still.ans"), 0, True)
        ' A file saved from a still page must not be mistaken for an animation.
        Assert.False(FileTypeANS.isAnsiAni(F("still.ans")))
    End Sub

    <Theory>
    <InlineData("anim.mp4")>
    <InlineData("anim.gif")>
    Public Sub AnimationExportsToVideoAndGif(sOut As String)
        ' The output name picks the mode: .gif sets the GIF flag and anything else the video flag,
        ' with frames written to a folder inside the test folder.
        Dim oAns As New FileTypeANS With {.BPS = 56400, .RunsInBackground = True, .AVIFileName = F(sOut)}
        If sOut.EndsWith(".gif") Then oAns.CreateANIGif = True Else oAns.CreateAVI = True
        oAns.TempVideoFolder = F("frames")
        oAns.Load(New LightCanvas(80, 25), Animation())
        Assert.True(oAns.AVICreatedSuccessfully)
        ' The flag alone is not enough; the output file must exist and hold data.
        Assert.True(New FileInfo(F(sOut)).Length > 0)
    End Sub

    <Theory>
    <InlineData("pic.png")>
    <InlineData("pic.ico")>
    Public Sub PictureExportImportsBackAsTheSameCells(sOut As String)
        Dim p As Page = SamplePage()
        ' Exports the page as a picture whose format follows the extension.
        Dim r As String() = FileProcessing.ExportFile(p, F(sOut), 0, True, eExportTypes.Picture)
        Assert.NotEqual("-4", r(0))
        Dim p2 As New Page(80, 25)
        Dim b As Byte() = File.ReadAllBytes(F(sOut))
        ' An icon: the icon header with one entry, whose image (size at 14, offset at 18) is the picture.
        If sOut.EndsWith(".ico") Then
            ' The header reads reserved 0, type 1 and a count of 1; the single entry starts at
            ' byte 6, so its size sits at 14 and its offset at 18.
            Assert.Equal({0, 0, 1, 0, 1, 0}, b.Take(6).Select(Function(x) CInt(x)).ToArray())
            b = b.Skip(BitConverter.ToInt32(b, 18)).Take(BitConverter.ToInt32(b, 14)).ToArray()
        End If
        Using bmp As New Bitmap(New MemoryStream(b))
            ' Converts the picture back into cells, reading characters and colours from the
            ' pixels.
            Bitmap2AnsModule.ConvertBitmapToAnsi(p2.Scr, bmp)
        End Using
        ' The picture holds the used columns only.
        Assert.Equal(p.ColumnsUsed(True), p2.Scr.Width)
        AssertSameCells(p, p2, True, p2.Scr.Width)
    End Sub

    <Fact>
    Public Sub PhotoBecomesEightyColumnsOfShades()
        Dim p As New Page(80, 25)
        Using bmp As New Bitmap(320, 80)
            Using g As Graphics = Graphics.FromImage(bmp)
                ' The left half is red and the right half blue.
                g.FillRectangle(Brushes.Red, 0, 0, 160, 80)
                g.FillRectangle(Brushes.Blue, 160, 0, 160, 80)
            End Using
            ' The scale of 4 turns the 320-pixel width into 80 columns.
            Bitmap2AnsModule.TransformPhotoToAnsi(p.Scr, bmp, 4)
        End Using
        Assert.Equal(80, p.Scr.Width)
        Assert.Equal(10, p.Scr.Height)
        ' Column 10 lies in the red half and column 70 in the blue half.
        Dim red As IScreenChar = p.Scr(10, 5), blue As IScreenChar = p.Scr(70, 5)
        ' A blank cell shows its background and any other cell its foreground; either the dark or
        ' the bright variant counts.
        Assert.Contains(CInt(If(red.DosChar = 32, red.BackColor, red.ForeColor(False))), {4, 12})
        Assert.Contains(CInt(If(blue.DosChar = 32, blue.BackColor, blue.ForeColor(False))), {1, 9})
    End Sub

    <Fact>
    Public Sub OpensArtFromAUrl()
        SamplePage().SaveToFile(F("web.ans"), 0, True)
        Dim data As Byte() = File.ReadAllBytes(F("web.ans"))
        ' A random port between 18000 and 18999 lowers the chance of clashing with another
        ' listener.
        Dim port As Integer = 18000 + New Random().Next(1000)
        Using l As New Net.HttpListener
            l.Prefixes.Add("http://127.0.0.1:" & port & "/")
            l.Start()
            ' The background task serves exactly one request with the saved bytes, so Open can
            ' block on its download.
            Dim t As Threading.Tasks.Task = Threading.Tasks.Task.Run(
                Sub()
                    Dim c As Net.HttpListenerContext = l.GetContext()
                    c.Response.OutputStream.Write(data, 0, data.Length)
                    c.Response.Close()
                End Sub)
            Dim p As Page = Open("http://127.0.0.1:" & port & "/web.ans")
            ' The wait is capped at five seconds so a stuck server cannot hang the run.
            t.Wait(5000)
            ' The page's file name becomes the last segment of the URL.
            Assert.Equal("web.ans", p.FileName)
            AssertSameCells(SamplePage(), p)
        End Using
    End Sub

    <Fact>
    Public Sub BackupZipsAFolder()
        Directory.CreateDirectory(F("fonts"))
        File.WriteAllText(Path.Combine(F("fonts"), "a.txt"), "abc")
        ' ZIPFolder returns 0 on success; the archive must then hold the folder's file by name.
        Assert.Equal(0, GlobalSupport_Files.ZIPFolder(F("backup.zip"), F("fonts")))
        Using z As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(F("backup.zip"))
            Assert.Contains(z.Entries, Function(e) e.Name = "a.txt")
        End Using
    End Sub

End Class

''' <summary>
''' The globals the editor sets at its start (MainModule.Main, AnsiEditor.5): settings, paint
''' settings and the code-page font manager with the fonts shipped beside the program.
''' </summary>
Friend Module FormatsHome
    ''' <summary>
    ''' Set once Init has run, so later test instances reuse the same globals.
    ''' </summary>
    Private bDone As Boolean = False

    Friend Sub Init()
        If bDone Then Return
        oSettings = New Settings
        ' Fonts are looked up in a CodePageFonts folder beside the running test assembly.
        oSettings.CodePageFontsLocation = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CodePageFonts")
        oPaintSettings = New PaintSettings
        ' The font manager is built last, after settings that give the font location.
        MainModule.oFntMgr = New Fonts.FntMgr(Nothing, -1)
        bDone = True
    End Sub
End Module
