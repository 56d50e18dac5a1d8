Imports System.Text
Imports ANSI_Viewer
Imports ExpTreeLib
Imports Microsoft.Win32

''' <summary>The viewer's jobs, done through its window as a user does them.</summary>
Public Class ViewerJobTests
    Implements IClassFixture(Of ViewerFixture)

    ''' <summary>
    ''' The one fixture is shared by every test of the class, so the window, its settings and the
    ''' files in Art carry over from test to test; tests that switch a mode or open media put it
    ''' back (animation off, ResetCanvas, Details view) before they end.
    ''' </summary>
    Private ReadOnly f As ViewerFixture
    Private ReadOnly lv1 As ListView

    Public Sub New(fixture As ViewerFixture)
        f = fixture
        ' The file list is taken from the form once per test; it is the same control every time,
        ' because the fixture's form is shared.
        lv1 = Field(Of ListView)(f.Form, "lv1")
    End Sub

    ''' <summary>
    ''' Finds a row by its shown name; First throws if no row has that name, so a missing file fails
    ''' the test here. Callers run it inside f.Ui, on the window's thread.
    ''' </summary>
    Private Function Row(name As String) As ListViewItem
        Return lv1.Items.Cast(Of ListViewItem)().First(Function(li) li.Text = name)
    End Function

    <Fact>
    Public Sub StartFolder_IsListedWithTypeAndSauceColumns()
        f.Ui(
            Sub()
                Dim li As ListViewItem = Row("hello.ans")
                ' Column 3 holds the detected type; columns 5 to 11 (Range(5, 7)) hold the seven
                ' SAUCE fields that Files.Sauce wrote: title, author, group, the two type bytes
                ' shown as "ANSi" and "Character", then width 80 and height 2 as text.
                Assert.Equal("Text / ANSI", li.SubItems(3).Text)
                Assert.Equal({"Hello Title", "Tester", "TestGroup", "ANSi", "Character", "80", "2"},
                             Enumerable.Range(5, 7).Select(Function(i) li.SubItems(i).Text).ToArray())
                ' A file without SAUCE keeps the seven columns blank.
                Assert.Equal("", Row("plain.asc").SubItems(5).Text)
                ' Twelve subitems are columns 0 to 11, so a row without SAUCE still carries every
                ' column.
                Assert.Equal(12, Row("plain.asc").SubItems.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ColumnClick_SortsByThatColumn_AndAgainTurnsTheOrderRound()
        f.Ui(
            Sub()
                ' Reads each row's size from the CShItem in its Tag, in the order the rows are
                ' shown; every row's Tag must be a CShItem or the cast fails.
                Dim sizes = Function() lv1.Items.Cast(Of ListViewItem)().Select(Function(li) CType(li.Tag, CShItem).Length).ToList()
                ' Ui.Raise calls the protected OnColumnClick as a header click would, then pumps
                ' messages so the sort is done before the sizes are read.
                Ui.Raise(lv1, "OnColumnClick", New ColumnClickEventArgs(1))
                Dim asc As List(Of Long) = sizes()
                Assert.Equal(asc.OrderBy(Function(x) x).ToList(), asc)
                ' A second click on the same column must give the reverse order.
                Ui.Raise(lv1, "OnColumnClick", New ColumnClickEventArgs(1))
                Dim desc As List(Of Long) = sizes()
                Assert.Equal(desc.OrderByDescending(Function(x) x).ToList(), desc)
                ' Sorting by name puts "board.pcb" first, since every other file in Art, including
                ' those other tests add, starts with a later letter.
                Ui.Raise(lv1, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal("board.pcb", lv1.Items(0).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub FolderSelectedWhileALargeFolderIsListed_ListsOnlyItsOwnFiles()
        ' The big folder sits beside Art, not inside it, so the fixture's Dispose does not delete
        ' it; the Finally below does.
        Dim big As String = f.Art & "_big"
        Directory.CreateDirectory(big)
        ' A hundred files, art0.ans to art99.ans, make the listing long enough for the queued
        ' selection to run inside it.
        For i As Integer = 0 To 99
            File.WriteAllBytes(Path.Combine(big, "art" & i & ".ans"), Files.Cp437("Art " & i))
        Next
        Try
            f.Ui(
                Sub()
                    ' The start folder's selection waits in the queue and runs inside the big folder's listing.
                    lv1.BeginInvoke(New Action(Sub() [Call](f.Form, "AfterNodeSelect", f.Art, New CShItem(f.Art))))
                    ' This listing runs now; the start folder's selection posted just above runs
                    ' inside it and must end as the folder that is shown.
                    [Call](f.Form, "AfterNodeSelect", big, New CShItem(big))
                    Pump(300)
                    ' No file of Art starts with "art", so any such row is left over from the big
                    ' folder.
                    Assert.DoesNotContain(lv1.Items.Cast(Of ListViewItem)(), Function(li) li.Text.StartsWith("art"))
                    ' Comparing with the files on disk keeps the check valid whatever files
                    ' earlier tests added to Art.
                    Assert.Equal(Directory.GetFiles(f.Art).Length, lv1.Items.Count)
                End Sub)
        Finally
            Directory.Delete(big, True)
        End Try
    End Sub

    <Fact>
    Public Sub FolderSelectedBeforeTheLastListingsIconsAreSet_IsListed()
        ' The second selection runs before the icon pass that the first one queued.
        Dim done As IAsyncResult = f.Form.BeginInvoke(New Action(
            Sub()
                ' Both selections run in one posted call, so the second starts before any work the
                ' first one posted has run.
                [Call](f.Form, "AfterNodeSelect", f.Art, New CShItem(f.Art))
                [Call](f.Form, "AfterNodeSelect", f.Art, New CShItem(f.Art))
            End Sub))
        ' BeginInvoke plus a bounded wait lets the test fail with a message if the window's thread
        ' never finishes, where Invoke would block forever.
        Assert.True(done.AsyncWaitHandle.WaitOne(10000), "the window hangs")
        f.Ui(Sub() Assert.Equal(Directory.GetFiles(f.Art).Length, lv1.Items.Count))
    End Sub

    <Fact>
    Public Sub AnsiFile_IsShownInItsColours()
        f.Ui(
            Sub()
                Dim img As Bitmap = CType(View(f, "hello.ans"), Bitmap)
                ' Eighty columns at eight pixels a cell give 640.
                Assert.Equal(80 * 8, img.Width)
                ' "Hello " is bright yellow on blue: the first cell's top row is background.
                Assert.Equal(Fonts.FntMgr.aDefaultColors(1).ToArgb(), img.GetPixel(0, 0).ToArgb())
                ' "ANSI" is green: some pixel of the cell of "A" (column 6) is green.
                Dim green As Integer = Fonts.FntMgr.aDefaultColors(2).ToArgb()
                ' "Hello " takes six cells, so "A" is column 6, pixels 48 to 55 across and 0 to 15
                ' down in the first text row.
                Assert.Contains(green, From y In Enumerable.Range(0, 16) From x In Enumerable.Range(48, 8) Select img.GetPixel(x, y).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub AnsiFile_EndingWithTheCursorHomeKeepsItsLowerRows()
        ' Three lines, then ESC[1;1H sends the cursor back to row 1, column 1 at the very end.
        File.WriteAllBytes(Path.Combine(f.Art, "home.ans"), Files.Cp437("1" & vbCrLf & "2" & vbCrLf & "3" & Files.Esc & "1;1H"))
        f.Ui(
            Sub()
                Dim img As Bitmap = CType(View(f, "home.ans"), Bitmap)
                ' Three rows of 16 pixels give 48: moving the cursor home must not cut the picture
                ' at the cursor's last row.
                Assert.Equal(3 * 16, img.Height)
            End Sub)
    End Sub

    <Fact>
    Public Sub NextFile_ReleasesThePictureItReplaces()
        f.Ui(
            Sub()
                Dim first As Image = View(f, "plain.asc")
                ' The returned picture is not needed; the call is made only so that the first
                ' picture is replaced.
                View(f, "board.pcb")
                ' A disposed image has no size to give.
                Assert.Throws(Of ArgumentException)(Function() first.Width)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnimationMode_PlaysTheFileFrameByFrame()
        f.Ui(
            Sub()
                Dim chk As ToolStripMenuItem = Field(Of ToolStripMenuItem)(f.Form, "chkAnimationMode")
                Dim pic As PictureBox = Field(Of PictureBox)(f.Form, "picView")
                ' The fixture starts with animation mode off, so this click turns it on.
                chk.PerformClick()
                Try
                    Assert.True(chk.Checked)
                    ' At the speed checked from the start, 14.4K BPS at 25 FPS, a frame takes 144 bytes.
                    f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "hello.ans")))
                    ' oAns may hold another type, or nothing, before the new file's loader is set,
                    ' so the check answers 0 until a FileTypeANS is there.
                    Dim bpf = Function() If(TypeOf Field(Of Object)(f.Form, "oAns") Is FileTypeANS, Field(Of FileTypeANS)(f.Form, "oAns").BPF, 0)
                    WaitFor(Function() bpf() > 0)
                    ' WaitFor's answer is not checked on its own; if it timed out, bpf still gives
                    ' 0 and this assertion fails.
                    Assert.Equal(144, bpf())
                    ' Picking the 2,400 BPS speed must also show that speed on the speed menu.
                    Field(Of ToolStripMenuItem)(f.Form, "toolmnuSpeed2").PerformClick()
                    Assert.Equal("Animation Speed (2,400 BPS)", Field(Of ToolStripMenuItem)(f.Form, "toolmnuAnimSpeed").Text)
                    ' The set holds image objects, so it counts distinct pictures put in the box,
                    ' not how often each was seen.
                    Dim frames As New HashSet(Of Image)
                    ' Selecting the file again starts the play over at the slower speed.
                    f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "hello.ans")))
                    Dim t As Date = Now.AddSeconds(4)
                    ' Four seconds of sampling every 5 ms, with messages pumped so the frames are
                    ' delivered.
                    Do While Now < t
                        If pic.Image IsNot Nothing Then frames.Add(pic.Image)
                        Application.DoEvents()
                        Threading.Thread.Sleep(5)
                    Loop
                    ' More than two distinct pictures means frames followed one another, not just
                    ' one picture and its replacement.
                    Assert.True(frames.Count > 2, "frames: " & frames.Count)
                Finally
                    ' Animation mode goes off again and the viewer is cleared, even when an
                    ' assertion failed, so later tests see a still picture; the speed chosen above
                    ' is left as it is.
                    chk.PerformClick()
                    f.Form.ResetCanvas()
                End Try
            End Sub)
    End Sub

    ''' <summary>True once the animation loader is done and its last frame has left the queue.</summary>
    Private Function Played() As Boolean
        ' The loader's state alone is not enough: frames can still wait in the queue after the
        ' import has completed.
        Return TypeOf Field(Of Object)(f.Form, "oAns") Is FileTypeANS AndAlso Field(Of FileTypeANS)(f.Form, "oAns").State = FileTypeANS.eStatus.ImportCompleted AndAlso
            Field(Of Concurrent.ConcurrentQueue(Of Bitmap))(f.Form, "FramesQueue").IsEmpty
    End Function

    <Fact>
    Public Sub AnimationMode_OnceThePlayIsOverThePictureIsNotSentAgain()
        ' "Top", forty line breaks and "End" make 41 rows.
        File.WriteAllBytes(Path.Combine(f.Art, "lines.ans"), Files.Cp437("Top" & String.Concat(Enumerable.Repeat(vbCrLf, 40)) & "End"))
        f.Ui(
            Sub()
                Dim chk As ToolStripMenuItem = Field(Of ToolStripMenuItem)(f.Form, "chkAnimationMode")
                Dim pic As PictureBox = Field(Of PictureBox)(f.Form, "picView")
                chk.PerformClick()
                Try
                    f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "lines.ans")))
                    Assert.True(WaitFor(AddressOf Played))
                    ' Lets the last frame taken from the queue reach the picture box.
                    Pump(300)
                    Dim shown As Image = pic.Image
                    Pump(500)
                    ' The same image object after another half second means no picture was set
                    ' again once the play was over.
                    Assert.Same(shown, pic.Image)
                Finally
                    chk.PerformClick()
                    f.Form.ResetCanvas()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub BlinkingAnsi_TallerThanThePanelStaysWhereTheUserScrolled()
        ' ESC[5m makes "Blink" blink; 80 line breaks bring the file to 81 rows, taller than the
        ' panel.
        File.WriteAllBytes(Path.Combine(f.Art, "tall.ans"), Files.Cp437(Files.Esc & "5mBlink" & Files.Esc & "0m" & String.Concat(Enumerable.Repeat(vbCrLf, 80)) & "End"))
        f.Ui(
            Sub()
                Dim chk As ToolStripMenuItem = Field(Of ToolStripMenuItem)(f.Form, "chkAnimationMode")
                Dim panel As SplitterPanel = Field(Of SplitContainer)(f.Form, "SplitContainer1").Panel2
                Dim pic As PictureBox = Field(Of PictureBox)(f.Form, "picView")
                Try
                    ' Shown as a still image, then played in animation mode.
                    For Each anim As Boolean In {False, True}
                        ' The first pass shows the still image; animation mode is turned on only
                        ' for the second, and stays on until the Finally.
                        If anim Then chk.PerformClick()
                        f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "tall.ans")))
                        ' In animation mode the played frames are one 80 x 25 screen; the blink swap brings the whole picture.
                        Assert.True(WaitFor(Function() Field(Of ANSIViewer.BlinkingAnsi)(f.Form, "BlinkAns").Enabled AndAlso (Not anim OrElse Played()) AndAlso pic.Image IsNot Nothing AndAlso pic.Image.Height > panel.Height))
                        ' The position is set positive; WinForms reads it back negated, hence -200
                        ' below.
                        panel.AutoScrollPosition = New Point(0, 200)
                        ' 1.2 seconds spans blink swaps, so any swap that moved the scroll back
                        ' would show here.
                        Pump(1200)
                        Assert.Equal(-200, panel.AutoScrollPosition.Y)
                    Next
                Finally
                    ' Only clicks when checked, since the first pass can fail before animation
                    ' mode is turned on.
                    If chk.Checked Then chk.PerformClick()
                    f.Form.ResetCanvas()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub PcbFile_IsDrawnWithItsColourCodes()
        f.Ui(
            Sub()
                Dim img As Bitmap = CType(View(f, "board.pcb"), Bitmap)
                ' In @X1E the first hex digit gives the background, colour 1, which fills the top
                ' row of the first cell.
                Assert.Equal(Fonts.FntMgr.aDefaultColors(1).ToArgb(), img.GetPixel(0, 0).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub Utf8Text_IsDrawnThroughCodePage437()
        f.Ui(
            Sub()
                ' The file starts with a UTF-8 byte order mark, which must give no cell, so "é" is
                ' in the first cell.
                Dim img As Bitmap = CType(View(f, "utf8.txt"), Bitmap)
                ' "é█" is drawn as code page 437 characters 130 and 219, light grey (colour 7) on black.
                Dim chars As Byte() = {130, 219}
                For i As Integer = 0 To 1
                    ' The glyph is drawn by the viewer's font manager with foreground 7 and
                    ' background 0, as the file's cells should be.
                    Dim glyph As Bitmap = oFntMgr.CharToImage(chars(i), 7, 0, 0)
                    ' Cell i starts at i × 8 pixels: 0 for "é", 8 for "█".
                    Dim cell As Integer = i * 8
                    Assert.Equal((From y In Enumerable.Range(0, 16) From x In Enumerable.Range(0, 8) Select glyph.GetPixel(x, y).ToArgb()).ToArray(),
                                 (From y In Enumerable.Range(0, 16) From x In Enumerable.Range(0, 8) Select img.GetPixel(cell + x, y).ToArgb()).ToArray())
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub SavedCodePageFontThatIsGone_GivesWayToALoadedFont()
        f.Ui(
            Sub()
                ' The selected font is shared, so it is kept to be set back afterwards.
                Dim keep As Integer = Fonts.FntMgr.selFont
                Try
                    ' Index 200 stands for a saved font that is no longer loaded; a font must
                    ' still be current afterwards.
                    Dim fm As New Fonts.FntMgr(Nothing, 200)
                    Assert.NotNull(Fonts.FntMgr.CurrFont.Font)
                Finally
                    ' The object is not used: only its constructor's effect, selecting the kept
                    ' font again, matters.
                    Dim restore As New Fonts.FntMgr(Nothing, keep)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub PcxPicture_IsReadThroughFreeImage()
        f.Ui(
            Sub()
                Dim img As Bitmap = CType(View(f, "pic.pcx"), Bitmap)
                ' The PCX header gives the corners 0,0 and 3,1, hence 4 × 2.
                Assert.Equal(New Size(4, 2), img.Size)
                ' The run C4 01 is a run of four bytes of colour 1, the whole first row; palette
                ' entry n starts at 1 + 3n after the 12 marker, so pal(4) is entry 1's red.
                Assert.Equal(Color.Red.ToArgb(), img.GetPixel(0, 0).ToArgb())
                ' The run C4 02 fills the second row with colour 2, whose blue byte is pal(9).
                Assert.Equal(Color.Blue.ToArgb(), img.GetPixel(3, 1).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub TrackerMusic_PlaysAndOffersMute()
        f.Ui(
            Sub()
                View(f, "song.mod")
                ' Available reflects the item's own setting even when its menu is not open, unlike
                ' Visible.
                Assert.True(Field(Of ToolStripMenuItem)(f.Form, "chkAudioOn").Available)
                f.Form.ResetCanvas()
                Assert.False(Field(Of ToolStripMenuItem)(f.Form, "chkAudioOn").Available)
            End Sub)
    End Sub

    <Fact>
    Public Sub AudioFile_OpensInTheMediaControl()
        f.Ui(
            Sub()
                Dim mc As MediaControl = Field(Of MediaControl)(f.Form, "MediaControl1")
                f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "sound.wav")))
                ' The media control is shown once the file has been opened in it.
                Assert.True(WaitFor(Function() mc.Visible))
                Assert.Equal(Path.Combine(f.Art, "sound.wav"), mc.FileName)
                Assert.True(mMediaControl.MediaIsInitialized)
                ' Clearing the viewer must hide the control again.
                f.Form.ResetCanvas()
                Assert.False(mc.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Quit_WithAFileShown_ClearsItOnTheWindowsThreadBeforeGoing()
        f.Ui(
            Sub()
                Dim mc As MediaControl = Field(Of MediaControl)(f.Form, "MediaControl1")
                f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "sound.wav")))
                Assert.True(WaitFor(Function() mc.Visible))
                Dim hiddenOn As Threading.Thread = Nothing
                ' Records the thread on which the media control is hidden.
                Dim hidden As EventHandler = Sub() hiddenOn = Threading.Thread.CurrentThread
                AddHandler mc.VisibleChanged, hidden
                ' The quit question is answered Yes. Only the closing handler runs: the window stays.
                Using t As New Timer With {.Interval = 200}
                    ' A WinForms timer ticks on the window's thread while the quit question's
                    ' modal loop runs; setting DialogResult closes that question with Yes.
                    AddHandler t.Tick, Sub()
                                           For Each w As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot f.Form).ToArray()
                                               w.DialogResult = DialogResult.Yes
                                           Next
                                       End Sub
                    t.Start()
                    ' Calling the closing handler directly runs the quit path without really
                    ' closing the shared window.
                    [Call](f.Form, "me_FormClosing", f.Form, New FormClosingEventArgs(CloseReason.UserClosing, False))
                End Using
                ' The handler is removed so later tests do not write to this test's variable.
                RemoveHandler mc.VisibleChanged, hidden
                Assert.False(mc.Visible)
                ' The hiding happened on the window's thread, the one running this step.
                Assert.Same(Threading.Thread.CurrentThread, hiddenOn)
            End Sub)
    End Sub

    <Fact>
    Public Sub AudioFile_KeepsTheVolumeSetOnTheMediaControl()
        f.Ui(
            Sub()
                Dim mc As MediaControl = Field(Of MediaControl)(f.Form, "MediaControl1")
                f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "sound.wav")))
                Assert.True(WaitFor(Function() mc.Visible))
                ' The control must keep the volume set through it.
                mc.Volume = 30
                Assert.Equal(30, mc.Volume)
                f.Form.ResetCanvas()
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDrawFontFile_ListsItsFonts()
        f.Ui(
            Sub()
                Dim panel As Control = Field(Of SplitContainer)(f.Form, "SplitContainer1").Panel2
                f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "font.tdf")))
                ' Waits for the font list control to be placed in the viewing panel.
                Assert.True(WaitFor(Function() panel.Controls.OfType(Of TDFList)().Any()))
                f.Form.ResetCanvas()
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDrawFontFile_ARowClickedWhileAnotherRowLoadsKeepsTheLabel()
        ' A second font, "OtherOne", after the one of font.tdf.
        Dim one As Byte() = Files.TheDrawFont()
        ' Dropping the first 20 bytes (0x13, the 18 bytes of "TheDraw FONTS file", then 1A) leaves
        ' one font block, whose name starts at index 5 after 55 AA 00 FF 08.
        Dim two As Byte() = one.Skip(20).ToArray()
        ' "OtherOne" has the same eight letters as "TestFont", so the block's layout is unchanged.
        Encoding.ASCII.GetBytes("OtherOne").CopyTo(two, 5)
        ' The file is the header and first font, then the second font.
        File.WriteAllBytes(Path.Combine(f.Art, "two.tdf"), one.Concat(two).ToArray())
        f.Ui(
            Sub()
                Dim panel As Control = Field(Of SplitContainer)(f.Form, "SplitContainer1").Panel2
                f.Form.SelectionChange(New CShItem(Path.Combine(f.Art, "two.tdf")))
                Assert.True(WaitFor(Function() panel.Controls.OfType(Of TDFList)().Any()))
                Dim lst As TDFList = panel.Controls.OfType(Of TDFList)().First()
                Dim rows As List(Of TDFList.TDFPanel) = Field(Of List(Of TDFList.TDFPanel))(lst, "Panels")
                ' The click on the first row waits in the queue and runs inside the second row's DoEvents.
                lst.BeginInvoke(New Action(Sub() Ui.Raise(rows(0), "OnClick", EventArgs.Empty)))
                ' The second row's click runs now; the first row's click posted above runs inside
                ' it.
                Ui.Raise(rows(1), "OnClick", EventArgs.Empty)
                Assert.True(rows(0).isSelected)
                ' The second row's click, resuming after the first, must not write its own font
                ' over the label the first click set.
                Assert.StartsWith("Font: TestFont,", Field(Of Label)(lst, "CharsLabel").Text)
                f.Form.ResetCanvas()
            End Sub)
    End Sub

    <Fact>
    Public Sub Export_WritesTheTextAsUnicodeAndAsHtml()
        f.Ui(
            Sub()
                Dim sFile As String = Path.Combine(f.Art, "hello.ans")
                Dim txt As Byte() = f.Form.ExportText(sFile, sExportType.Unicode)
                ' FF FE is the little-endian UTF-16 byte order mark, as Encoding.Unicode writes
                ' it.
                Assert.Equal({&HFF, &HFE}, txt.Take(2).Select(Function(b) CInt(b)).ToArray())
                ' The escape codes are dropped; the text is decoded after the two mark bytes.
                Assert.Equal("Hello ANSI world" & vbCrLf & "Blink" & vbCrLf, Encoding.Unicode.GetString(txt, 2, txt.Length - 2))
                Dim html As String = Encoding.UTF8.GetString(f.Form.ExportText(sFile, sExportType.HTML))
                ' "0;1;33;44m" is bright yellow on blue, written as FFFF55 on 0000AA.
                Assert.Contains("<span style=""color:#FFFF55;background-color:#0000AA"">Hello </span>", html)
                ' A picture has no text to export.
                Assert.Null(f.Form.ExportText(Path.Combine(f.Art, "pic.pcx"), sExportType.Unicode))
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportAsIco_WritesAnIconHoldingThePicture()
        ' The icon is written into Art, so the fixture deletes it.
        Dim ico As String = Path.Combine(f.Art, "view.ico")
        f.Ui(
            Sub()
                Dim img As Image = View(f, "plain.asc")
                ' The dialog shows this name, so pressing Save writes there.
                Field(Of SaveFileDialog)(f.Form, "ExportFileDialog1").FileName = ico
                ' The save dialog, showing that name, is answered with its Save button.
                Using t As New Timer With {.Interval = 200}
                    AddHandler t.Tick, Sub()
                                           For Each w As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot f.Form).ToArray()
                                               w.Controls.OfType(Of Button)().First(Function(x) x.Text = "Save").PerformClick()
                                           Next
                                       End Sub
                    t.Start()
                    ' ExportFile shows the save dialog modally while the timer ticks.
                    f.Form.ExportFile("ICO")
                End Using
                ' The icon header with one entry, whose image (size at 14, offset at 18) is the picture.
                Dim b As Byte() = File.ReadAllBytes(ico)
                ' Three 16-bit little-endian values: reserved 0, type 1 for an icon, and 1 image.
                Assert.Equal({0, 0, 1, 0, 1, 0}, b.Take(6).Select(Function(x) CInt(x)).ToArray())
                ' The entry starts at byte 6; its size sits 8 bytes in (14) and its offset 12
                ' bytes in (18).
                Using png As Image = Image.FromStream(New MemoryStream(b, BitConverter.ToInt32(b, 18), BitConverter.ToInt32(b, 14)))
                    Assert.Equal(img.Size, png.Size)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ViewMode_IsKeptForTheNextRun()
        f.Ui(
            Sub()
                Field(Of ToolStripMenuItem)(f.Form, "mnuViewList").PerformClick()
                Try
                    Assert.Equal(System.Windows.Forms.View.List, lv1.View)
                    ' A fresh Settings loaded from storage shows whether the click saved the mode.
                    Dim s As New Settings
                    s.Load()
                    Assert.Equal(eViewMode.List, s.DefaultviewerViewMode)
                Finally
                    ' Details is the mode the fixture starts with.
                    Field(Of ToolStripMenuItem)(f.Form, "mnuViewDetails").PerformClick()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub TreeSetRoot_MakesTheChosenFolderTheTop_AndSetToDesktopGoesBack()
        f.Ui(
            Sub()
                Dim tree As ExpTree = Field(Of ExpTree)(f.Form, "ExpTree1")
                ' The start folder is selected, since the fixture set it as the initial folder.
                Assert.Equal(f.Art, tree.SelectedItem.Path)
                Field(Of ToolStripMenuItem)(f.Form, "mnuChangeRoot").PerformClick()
                Pump(300)
                Assert.Equal(f.Art, tree.RootItem.Path)
                Field(Of ToolStripMenuItem)(f.Form, "mnuSetToDesktop").PerformClick()
                Pump(300)
                Assert.Equal("Desktop", tree.RootItem.DisplayName)
                ' The start folder is expanded again under the desktop root.
                tree.ExpandANode(New CShItem(f.Art))
                Pump(300)
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterExtensions_PointsTheExtensionAtTheViewer()
        f.Ui(
            Sub()
                Using dlg As New RegisterExtensions
                    dlg.RegisterATEViewer()
                    ' Writes into the current user's real registry hive, which the test does not
                    ' undo.
                    dlg.RegisterExtension(".ans", FileTyp.AnsiAscii)
                End Using
                ' The default value of the .ans key names the file type, whose open command is
                ' read next.
                Dim sType As String = CStr(Registry.CurrentUser.OpenSubKey("Software\Classes\.ans").GetValue(Nothing))
                Dim sCommand As String = CStr(Registry.CurrentUser.OpenSubKey("Software\Classes\" & sType & "\shell\open\command").GetValue(Nothing))
                ' The command must end with the viewer's quoted path followed by a quoted "%1".
                Assert.EndsWith("ANSI-Viewer.exe"" ""%1""", sCommand)
            End Sub)
    End Sub
End Class
