Imports NorviVio
Imports System.IO
Imports System.Reflection

''' <summary>
''' Each test builds a ModalMessage, shows it and reads its parts back by control name, so renaming
''' a control such as Msg, MsgTitle, a panel or a button breaks these tests.
''' </summary>
Public Class ModalMessageTests

    ''' <summary>
    ''' Passes ShowDialog a callback that clicks the named button 5 pixels in from its corner and
    ''' returns what ShowDialog gives back, so each call expects that click to end the modal loop
    ''' with the button's DialogResult.
    ''' </summary>
    Private Shared Function Answer(msg As ModalMessage, buttonName As String) As DialogResult
        Return ShowDialog(msg, Sub() Click(Find(Of Control)(msg, buttonName), 5, 5))
    End Function

    <Fact>
    Public Sub ReturnsThePressedButtonOfEachPanel()
        ' One case per panel, each button name ending in a short form of its panel; the third case
        ' leaves out the icon, and eButtonPanel.Ok is expected to bring up the ok-only panel just
        ' as OkOnly does in the next test.
        Assert.Equal(DialogResult.No, Answer(New ModalMessage("Overwrite?", "File", ModalMessage.eButtonPanel.YesNo, ModalMessage.eIcon.Question), "btnNo_pYesNo"))
        Assert.Equal(DialogResult.OK, Answer(New ModalMessage("Done", "Info", ModalMessage.eButtonPanel.Ok, ModalMessage.eIcon.Information), "btnOkay_pOkOnly"))
        Assert.Equal(DialogResult.Ignore, Answer(New ModalMessage("Exists", "Font", ModalMessage.eButtonPanel.YesNoIgnoreRetryAbort), "btnIgnore_pDupes"))
    End Sub

    <Fact>
    Public Sub ShowsMessageTitleOnlyTheChosenPanelAndTheIcon()
        Using msg As New ModalMessage("The message", "The title", ModalMessage.eButtonPanel.OkOnly, ModalMessage.eIcon.Warning)
            ' Show rather than ShowDialog, so the form is created and visible without a modal loop
            ' and the asserts run at once.
            msg.Show()
            Assert.Equal("The message", Find(Of RichTextBox)(msg, "Msg").Text)
            Assert.Equal("The title", Find(Of Label)(msg, "MsgTitle").Text)
            ' For OkOnly only pOkOnly of the three panels may be visible; the expected array
            ' follows the order of the names.
            Assert.Equal({False, True, False}, {"pDupeOptions", "pOkOnly", "pYesNo"}.Select(Function(n) Find(Of Control)(msg, n).Visible).ToArray())
            Assert.NotNull(Find(Of PictureBox)(msg, "icoWarning").BackgroundImage)
            ' ButtonPanel can change after construction, and None hides every panel instead of
            ' leaving the last one up.
            msg.ButtonPanel = ModalMessage.eButtonPanel.None
            Assert.False({"pDupeOptions", "pOkOnly", "pYesNo"}.Any(Function(n) Find(Of Control)(msg, n).Visible))
        End Using
    End Sub

    <Fact>
    Public Sub PathPointStringsMakeTheRoundedOutline()
        Using msg As New ModalMessage
            Dim s = msg.GetPathPointString()
            Assert.Equal(msg.GetGraphicsPath().PointCount > 0, True)
            ' The expected point count is the number of pieces the string splits into on '|', plus
            ' one: a string of 3 pieces must give a path of 4 points.
            Assert.Equal(s.Split("|"c).Length + 1, msg.PathPointsStringToGraphicsPath(s).PointCount)
            ' An empty string gives Nothing, not an empty path, so callers have to test for
            ' Nothing.
            Assert.Null(msg.PathPointsStringToGraphicsPath(""))
        End Using
    End Sub
End Class

''' <summary>
''' Clicks drive a hosted MediaControlBar through its named child controls (RW, PL, PS, FF, SP, VOL,
''' PROG), and every value the bar's events carry is recorded to check their order and count.
''' </summary>
Public Class MediaControlBarTests

    Private Shared Function Btn(bar As MediaControlBar, name As String) As TorvoNor.SpecialButton
        Return Find(Of TorvoNor.SpecialButton)(bar, name)
    End Function

    <Fact>
    Public Sub TransportButtonsStepThroughTheStates()
        Dim bar As New MediaControlBar
        Dim states As New List(Of MediaControlBar.MediaControlState)
        ' Every StateChanged value is kept, so the final array checks both the order of the states
        ' and that no extra event was raised.
        AddHandler bar.StateChanged, Sub(s) states.Add(s)
        Using Host(bar)
            Assert.Equal(MediaControlBar.MediaControlState.Stopped, bar.State)
            Click(Btn(bar, "RW"), 5, 5)   ' greyed out while stopped
            ' RW while stopped changes nothing and, as the final array shows, raises no
            ' StateChanged.
            Assert.Equal(MediaControlBar.MediaControlState.Stopped, bar.State)
            ' PL, PS, PL and FF give Playing, Paused, Playing and FastForwarding, one event each.
            Click(Btn(bar, "PL"), 5, 5)
            Click(Btn(bar, "PS"), 5, 5)
            Click(Btn(bar, "PL"), 5, 5)
            Click(Btn(bar, "FF"), 5, 5)
            ' A second FF while fast-forwarding raises no new state; it only lifts SpeedFactor
            ' from 1 to 2 and labels FF "2x".
            Click(Btn(bar, "FF"), 5, 5)
            Assert.Equal(2, bar.SpeedFactor)
            Assert.Equal("2x", Btn(bar, "FF").Text)
            ' SP returns to Stopped, clears the FF label and resets SpeedFactor to 1.
            Click(Btn(bar, "SP"), 5, 5)
            Assert.Equal("", Btn(bar, "FF").Text)
            Assert.Equal(1, bar.SpeedFactor)
            Assert.Equal({MediaControlBar.MediaControlState.Playing, MediaControlBar.MediaControlState.Paused,
                          MediaControlBar.MediaControlState.Playing, MediaControlBar.MediaControlState.FastForwarding,
                          MediaControlBar.MediaControlState.Stopped}, states.ToArray())
            ' Drawing the bar after the sequence must not throw; the image itself is not
            ' inspected.
            Paint(bar).Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub VolumeMuteAndPositionFollowTheirControls()
        Dim bar As New MediaControlBar
        Dim vols As New List(Of Integer), mutes As New List(Of Boolean), positions As New List(Of Long)
        ' The values are kept so that the end of the test can check that changes made in code and
        ' by the mouse are both reported, and that muting shows up only in MuteChanged.
        AddHandler bar.VolumeChanged, Sub(v) vols.Add(v)
        AddHandler bar.MuteChanged, Sub(m) mutes.Add(m)
        AddHandler bar.PositionChanged, Sub(p) positions.Add(p)
        Using Host(bar)
            Dim vol = Find(Of VolumeControl)(bar, "VOL")
            ' A click at x 1 of the volume bar is expected to give 5, passed on as the bar's
            ' Volume.
            Click(vol, 1, 5)
            Assert.Equal(5, bar.Volume)
            ' Width - 2 lands in the mute square at the right end, so this mutes instead of
            ' setting a level, and no VolumeChanged follows: vols ends as 5, 60.
            Click(vol, vol.Width - 2, 5)
            Assert.True(bar.isMute)
            ' A Volume set in code reaches the VOL control and is also reported through
            ' VolumeChanged.
            bar.Volume = 60
            Assert.Equal(60, vol.Volume)
            ' Length becomes PROG's MaxValue, so positions are counted in the same units as
            ' Length.
            bar.Length = 200
            Dim prog = Find(Of TorvoNor.CustomPanelControl)(bar, "PROG")
            Assert.Equal(200L, prog.MaxValue)
            ' A Position set in code moves PROG and raises PositionChanged, the 120 in positions.
            bar.Position = 120
            Assert.Equal(120L, prog.Value)
            ' A click at PROG's left edge seeks to 0, the second position reported.
            Click(prog, 0, 5)
            Assert.Equal(0L, bar.Position)
            Assert.Equal({5, 60}, vols.ToArray())
            Assert.Equal({True}, mutes.ToArray())
            Assert.Equal({120L, 0L}, positions.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub WithoutMediaThePositionBarSnapsBack()
        ' State None stands for no media loaded; Length is never set in this test.
        Dim bar As New MediaControlBar With {.State = MediaControlBar.MediaControlState.None}
        Using Host(bar)
            Dim prog = Find(Of TorvoNor.CustomPanelControl)(bar, "PROG")
            ' A click at PROG's far right does not keep the clicked value: both Position and
            ' PROG's Value are expected at 50 afterwards.
            Click(prog, prog.Width - 1, 5)
            Assert.Equal(50L, bar.Position)
            Assert.Equal(50L, prog.Value)
        End Using
    End Sub
End Class

Public Class VolumeControlTests

    <Fact>
    Public Sub ClickedBarSetsVolumeAndMuteRestoresIt()
        ' At 200 by 20 the mute square covers x 180 to 199, which is where Width - 5 = 195 lands
        ' below.
        Dim vol As New VolumeControl With {.Size = New Size(200, 20), .Volume = 50}
        Dim reported As New List(Of Integer)
        AddHandler vol.VolumeChangedEventHandler, Sub(s, v) reported.Add(v)
        Using Host(vol)
            ' x 1 sets 5, not 0, and it is the only change this test sees reported through
            ' VolumeChangedEventHandler.
            Click(vol, 1, 5)
            Assert.Equal(5, vol.Volume)
            Click(vol, vol.Width - 5, 5)                ' the mute square is Height wide at the right
            Assert.True(vol.isMuted)
            ' While muted, Volume reads 0; the level from before muting is kept for unmuting.
            Assert.Equal(0, vol.Volume)
            vol.isMuted = False
            Dim w = vol.Width
            ' Without the mute square the control narrows by its Height, 200 becoming 180.
            vol.IncludeMute = False
            Assert.Equal(w - vol.Height, vol.Width)
            vol.isMuted = True
            Assert.False(vol.isMuted)          ' no mute square, so no mute
            ' Turning the square back on lets a click at Width - 5 mute once more.
            vol.IncludeMute = True
            Click(vol, vol.Width - 5, 5)
            Assert.True(vol.isMuted)
            Assert.Equal(0, vol.Volume)
            ' Unmuting restores 5, the level clicked at x 1, not the 50 set at construction.
            vol.isMuted = False
            Assert.Equal(5, vol.Volume)
            ' Muting, unmuting and IncludeMute changes raise no VolumeChangedEventHandler; only
            ' the click's 5 is reported.
            Assert.Equal({5}, reported.ToArray())
            Paint(vol).Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ALevelClickedWhileMutedStaysWhenUnmuted()
        Dim vol As New VolumeControl With {.Size = New Size(200, 20), .Volume = 50}
        Dim reported As New List(Of Integer)
        AddHandler vol.VolumeChangedEventHandler, Sub(s, v) reported.Add(v)
        Using Host(vol)
            Click(vol, vol.Width - 5, 5)
            Assert.True(vol.isMuted)
            ' A level clicked while muted is reported once and replaces the 50 from before muting,
            ' so unmuting then restores 5.
            Click(vol, 1, 5)
            vol.isMuted = False
            Assert.Equal(5, vol.Volume)
            Assert.Equal({5}, reported.ToArray())
        End Using
    End Sub
End Class

''' <summary>
''' Drives RTFEditor through its menu items by Name and reaches its private members by reflection;
''' the modal dialogs the menus open are answered by a WinForms Timer that ticks on the UI thread
''' during their modal loops.
''' </summary>
Public Class RTFEditorTests

    ''' <summary>
    ''' Single requires exactly one MenuStrip on the editor, and First throws
    ''' InvalidOperationException when no item has the name, so a renamed menu item fails the test
    ''' here.
    ''' </summary>
    Private Shared Function Item(ed As RTFEditor, name As String) As ToolStripItem
        Return AllItems(ed.Controls.OfType(Of MenuStrip)().Single().Items).First(Function(i) i.Name = name)
    End Function

    Private Shared Function AllItems(items As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        ' Flattens the menu depth-first, each item ahead of its drop-down items, so items at any
        ' depth are found; an item that is not a ToolStripDropDownItem contributes only itself.
        Return items.Cast(Of ToolStripItem)().SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, AllItems(CType(i, ToolStripDropDownItem).DropDownItems), {})))
    End Function

    <Fact>
    Public Sub FormatsSavesAndStartsNew()
        ' A GUID name in the temp folder keeps each run from meeting an earlier run's file.
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rtf")
        Using ed As New RTFEditor
            ed.Show()
            Dim rt = Find(Of RichTextBox)(ed, "rt")
            rt.Text = "Hello world"
            ' Selects "Hello", the first five characters, so the styles below apply to that word
            ' only.
            rt.Select(0, 5)
            Item(ed, "BoldToolStripMenuItem").PerformClick()
            Item(ed, "ItallicToolStripMenuItem").PerformClick()
            Item(ed, "UnderlineToolStripMenuItem").PerformClick()
            ' The three toggles add up on the same selection: bold, italic and underline together.
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline, rt.SelectionFont.Style)
            ' Bold a second time removes only bold from the selection.
            Item(ed, "BoldToolStripMenuItem").PerformClick()
            Assert.False(rt.SelectionFont.Bold)
            ' CurrentFile is a private field, set through reflection so Save writes to the temp
            ' file; the editor is then expected to show that path as its title.
            GetType(RTFEditor).GetField("CurrentFile", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(ed, file)
            Item(ed, "SaveToolStripMenuItem").PerformClick()
            Assert.Equal(file, ed.Text)
            Dim saved As New RichTextBox
            saved.LoadFile(file)
            ' TrimEnd lets a trailing line break from the RTF round trip pass; the text itself
            ' must come back unchanged.
            Assert.Equal("Hello world", saved.Text.TrimEnd())
            ' No timer answers a prompt here; the text was saved just before. New must clear it
            ' and title the window Untitled.
            Item(ed, "NewToolStripMenuItem").PerformClick()
            Assert.Equal("", rt.Text)
            Assert.Equal("Untitled", ed.Text)
        End Using
        ' The file is deleted only after the editor has been disposed.
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub OpensTheFileChosenInTheOpenDialog()
        ' The dialog opens in a folder of its own: Mono's opens where it was last, kept in HOME, and
        ' shows a message box when that folder is gone, or stops for good when Open is pressed while
        ' it still makes thumbnails of the pictures there.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim file = Path.Combine(folder, "from disk.rtf")
        Dim src As New RichTextBox With {.Text = "from disk"}
        src.SaveFile(file)
        Using ed As New RTFEditor
            ed.Show()
            ' Answers Mono's open dialog the way a user does: type the name, press Open.
            Dim dlg = GetType(RTFEditor).GetProperty("OpenFileDialog1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(ed)
            CType(dlg, FileDialog).InitialDirectory = folder
            ' A WinForms Timer ticks on the UI thread, so it still fires while the open dialog's
            ' modal loop runs; it stops itself on the first tick and so answers only once.
            Dim answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        answer.Stop()
                                        Dim fdType = GetType(FileDialog)
                                        ' fileNameComboBox and openSaveButton are private fields
                                        ' of Mono's FileDialog; the name box gets the full path
                                        ' before Open is pressed.
                                        CType(fdType.GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), ComboBox).Text = file
                                        CType(fdType.GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), Button).PerformClick()
                                    End Sub
            ' Started before the menu click, because the Open click returns only once its dialog
            ' has been answered.
            answer.Start()
            Item(ed, "OpenToolStripMenuItem").PerformClick()
            ' The loaded text and the window title must both come from the chosen file.
            Assert.Equal("from disk", Find(Of RichTextBox)(ed, "rt").Text.TrimEnd())
            Assert.Equal(file, ed.Text)
        End Using
        ' The recursive delete removes the saved file together with its folder.
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub NewKeepsTheTextWhenItsSaveAsIsCancelled()
        Using ed As New RTFEditor
            ed.Show()
            Dim rt = Find(Of RichTextBox)(ed, "rt")
            rt.Text = "not saved yet"
            Dim dlg = GetType(RTFEditor).GetProperty("SaveFileDialog1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(ed)
            ' A folder of its own, as in OpensTheFileChosenInTheOpenDialog.
            Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            CType(dlg, FileDialog).InitialDirectory = folder
            ' Yes to "Do you want to save?", then Cancel in the Save As dialog, as a user answers them.
            Dim answer As New Timer With {.Interval = 200}
            ' The handler never stops the timer, so it keeps ticking every 200 ms and meets first
            ' the save question and then the Save As dialog.
            AddHandler answer.Tick, Sub()
                                        ' ToArray takes a copy, because answering a form can close
                                        ' it and change Application.OpenForms during the loop; the
                                        ' editor itself is left out.
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(w) w IsNot ed).ToArray()
                                            If f.Text = "Save" Then
                                                ' Setting DialogResult on a modal form ends its
                                                ' modal loop, here answering Yes to the question
                                                ' titled Save.
                                                f.DialogResult = DialogResult.Yes
                                            Else
                                                ' Any other open form is taken to be the Save As
                                                ' dialog, and its Cancel button is pressed.
                                                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick()
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            Item(ed, "NewToolStripMenuItem").PerformClick()
            ' Stopped once New has returned, before the folder is removed.
            answer.Stop()
            Directory.Delete(folder, True)
            ' Cancelling Save As must leave the text as it was rather than go on to clear it.
            Assert.Equal("not saved yet", rt.Text.TrimEnd())
        End Using
    End Sub

    <Fact>
    Public Sub TheOkayButtonIsOnTopAndClosesTheEditor()
        Using ed As New RTFEditor
            Dim btn = Find(Of Control)(ed, "btnOkay")
            ' GetChildAtPoint gives whichever child lies at btnOkay's spot and OnClick is raised
            ' on that child, so the result is OK only if btnOkay is on top there and its click
            ' ends the modal loop.
            Dim r = ShowDialog(ed, Sub() Raise(ed.GetChildAtPoint(New Point(btn.Left + 5, btn.Top + 5)), "OnClick", EventArgs.Empty))
            Assert.Equal(DialogResult.OK, r)
        End Using
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteGoThroughTheClipboard()
        Using ed As New RTFEditor
            ed.Show()
            Dim rt = Find(Of RichTextBox)(ed, "rt")
            rt.Text = "abc"
            ' Copies "a", puts the caret after the last character (index 3) and pastes, giving
            ' abca; then cuts the b at index 1, giving aca.
            rt.Select(0, 1)
            Item(ed, "CopyToolStripMenuItem").PerformClick()
            rt.Select(3, 0)
            Item(ed, "PasteToolStripMenuItem").PerformClick()
            Assert.Equal("abca", rt.Text.TrimEnd())
            rt.Select(1, 1)
            Item(ed, "CutToolStripMenuItem").PerformClick()
            Assert.Equal("aca", rt.Text.TrimEnd())
        End Using
    End Sub
End Class
