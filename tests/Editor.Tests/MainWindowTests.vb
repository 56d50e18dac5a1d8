Imports System.IO
Imports ANSI_Editor
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' The main window's own jobs, as the program starts and joins them: the blank document, keys
''' through the window's keyboard layer into KeyProcessing, undo, tabs, saving and reopening.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Read anew on each use, so every test reaches the window its own NewWindow call created
    ''' rather than one that a later call has disposed.
    ''' </summary>
    Private Shared ReadOnly Property Win As AnsiEditor
        Get
            Return EditorHome.Window
        End Get
    End Property

    ''' <summary>
    ''' A key as the window system delivers it: down and up through the application's message
    ''' filters, as the keyboard layer receives them.
    ''' </summary>
    Private Shared Sub Key(k As Keys, Optional modifier As Keys = Keys.None)
        ' The modifier goes down before the key and up after it, so the keyboard layer sees it
        ' held for the whole press; k itself is sent unchanged, so the modifier shows only through
        ' its own messages.
        If modifier <> Keys.None Then Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, modifier)
        Send(MsgKbdMouseConstStructW32.WM_KEYDOWN, k)
        Send(MsgKbdMouseConstStructW32.WM_KEYUP, k)
        If modifier <> Keys.None Then Send(MsgKbdMouseConstStructW32.WM_KEYUP, modifier)
    End Sub

    Private Shared Sub Send(msg As Integer, k As Keys)
        Dim m As Message = Message.Create(Win.Handle, msg, New IntPtr(CInt(k)), IntPtr.Zero)
        ' Only the application's message filters see the message; FilterMessage's result is
        ' dropped and no command-key processing follows, so these tests reach KeyProcessing
        ' through the keyboard layer alone.
        Application.FilterMessage(m)
    End Sub

    ''' <summary>
    ''' Each character is upper-cased because the Keys value of a letter is its capital's code: "a"
    ''' becomes 65, which is Keys.A, while the lower-case code 97 is Keys.NumPad1. Digits and the
    ''' space map the same way ("1" is 49, Keys.D1; " " is 32, Keys.Space).
    ''' </summary>
    Private Shared Sub Type(s As String)
        For Each c As Char In s.ToUpper
            Key(CType(AscW(c), Keys))
        Next
    End Sub

    Private Shared Function TS() As TabStrip
        ' Searches all nested controls; indexing with (0) throws if no control has that name.
        Return CType(Win.Controls.Find("TS", True)(0), TabStrip)
    End Function

    Private Shared Function MenuItem(name As String) As ToolStripDropDownItem
        Dim strip As ToolStrip = CType(Win.Controls.Find("toolmnuMain", True)(0), ToolStrip)
        Return Find(strip.Items, name)
    End Function

    ''' <summary>
    ''' Depth-first over the items and their drop-downs, returning the first item with a matching
    ''' Name, or Nothing. A match that is not a ToolStripDropDownItem makes the CType throw.
    ''' </summary>
    Private Shared Function Find(items As ToolStripItemCollection, name As String) As ToolStripDropDownItem
        For Each it As ToolStripItem In items
            If it.Name = name Then Return CType(it, ToolStripDropDownItem)
            If TypeOf it Is ToolStripDropDownItem Then
                Dim found As ToolStripDropDownItem = Find(CType(it, ToolStripDropDownItem).DropDownItems, name)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function Row(y As Integer, Optional n As Integer = 10) As String
        Dim s As String = ""
        For x As Integer = 0 To n - 1
            ' Each cell's character code is turned back into a character, and TrimEnd drops the
            ' blanks after the last one, so an untouched row reads "" while a leading blank, as in
            ' " ab", stays.
            s &= Chr(Win.ActiveCanvas.Scr(x, y).DosChar)
        Next
        Return s.TrimEnd
    End Function

    <Fact>
    Public Sub Start_OpensTheWindowWithOneBlankNewDocument()
        EditorHome.NewWindow()
        Assert.Equal(1, TS().Items.Count)
        Assert.Equal("New", Win.ActiveTab.Text)
        Assert.Equal(80, Win.ActiveCanvas.AnsiWidth)
        ' Reading all 80 columns checks the whole first row, not only Row's default of ten.
        Assert.Equal("", Row(0, 80))
        Assert.False(Win.ActiveCanvas.UnsavedChanges)
    End Sub

    <Fact>
    Public Sub Typing_InsertsAndOverwritesAtTheCursor()
        EditorHome.NewWindow()
        Type("AB")
        Assert.Equal("ab", Row(0))
        Assert.Equal(New Point(2, 0), Win.ActiveCanvas.CursorLocation)
        Key(Keys.Home)
        Type("C")
        ' With insert mode on, "C" at Home pushes "ab" right to give "cab"; with it off, "C"
        ' replaces the "a" to give "cb", and the comparison is False. Either way, the outcome has
        ' to match the stored setting.
        Assert.Equal(oPaintSettings.InsertModeOn, Row(0) = "cab")
        ' Insert toggles the mode, so the expectation below is read from the setting after the
        ' toggle.
        Key(Keys.Insert)
        Key(Keys.Home)
        Type("D")
        Assert.Equal(If(oPaintSettings.InsertModeOn, "dcab", "dab"), Row(0))
        Assert.True(Win.ActiveCanvas.UnsavedChanges)
    End Sub

    <Fact>
    Public Sub CapsLock_CapitalisesLettersButNotDigits()
        EditorHome.NewWindow()
        Win.CapsLockOn = True
        Type("A1")
        Key(Keys.D1, Keys.ShiftKey)
        Assert.Equal("A1!", Row(0))
    End Sub

    <Fact>
    Public Sub EditingKeys_MoveTheCursorDeleteAndStartANewLine()
        EditorHome.NewWindow()
        ' The edits below start with insert mode on whatever the stored setting says, since Insert
        ' toggles it.
        If Not oPaintSettings.InsertModeOn Then Key(Keys.Insert)
        Type("ABCD")
        Key(Keys.Left)
        ' After "abcd" the cursor is at 4; Left takes it to 3, and Back removes the cell before it
        ' ("c"), leaving "abd".
        Key(Keys.Back)
        Assert.Equal("abd", Row(0))
        Key(Keys.Home)
        Key(Keys.Delete)
        Assert.Equal("bd", Row(0))
        Key(Keys.End, Keys.ControlKey)
        Key(Keys.Home, Keys.ControlKey)
        Assert.Equal(New Point(0, 0), Win.ActiveCanvas.CursorLocation)
        Key(Keys.Down)
        Key(Keys.Right)
        Assert.Equal(New Point(1, 1), Win.ActiveCanvas.CursorLocation)
        Key(Keys.Home)
        Key(Keys.Up)
        Key(Keys.Right)
        ' From (1,1), Home, Up and Right bring the cursor to (1,0). Enter then moves to the start
        ' of the next line, and row 0 keeps "bd", so it does not split the row.
        Key(Keys.Enter)
        Assert.Equal(New Point(0, 1), Win.ActiveCanvas.CursorLocation)
        Assert.Equal("bd", Row(0))
        ' Tab moves to the next tab stop, five columns on
        Key(Keys.Tab)
        Assert.Equal(New Point(5, 1), Win.ActiveCanvas.CursorLocation)
    End Sub

    <Fact>
    Public Sub CtrlKeys_InsertAndDeleteLinesAndColumns()
        EditorHome.NewWindow()
        Type("AB")
        Key(Keys.Home)
        ' At column 0, Ctrl+Right inserts a blank column that shifts "ab" right; Ctrl+Left removes
        ' the column again.
        Key(Keys.Right, Keys.ControlKey)
        Assert.Equal(" ab", Row(0))
        Key(Keys.Left, Keys.ControlKey)
        Assert.Equal("ab", Row(0))
        Key(Keys.I, Keys.ControlKey)
        Assert.Equal("", Row(0))
        Assert.Equal("ab", Row(1))
        Key(Keys.Y, Keys.ControlKey)
        Assert.Equal("ab", Row(0))
    End Sub

    <Fact>
    Public Sub Paste_InsertsTheClipboardText()
        EditorHome.NewWindow()
        ' The pasted tab becomes five blanks, so "sted" starts at column 7 and the row runs to 11
        ' characters, beyond Row's default of 10.
        Clipboard.SetText("pa" & vbTab & "sted")
        Key(Keys.V, Keys.ControlKey)
        Assert.Equal("pa     sted", Row(0, 20))
    End Sub

    <Fact>
    Public Sub FunctionKeys_PlaceTheCharactersOfTheChosenSet()
        EditorHome.NewWindow()
        ' Ctrl+F2 chooses set 1; F1 and F12 then place entries 0 and 11 of that set in consecutive
        ' cells.
        Key(Keys.F2, Keys.ControlKey)
        Assert.Equal(CByte(1), oPaintSettings.CharSet)
        Key(Keys.F1)
        Key(Keys.F12)
        Assert.Equal(aCharSets(1)(0), Win.ActiveCanvas.Scr(0, 0).DosChar)
        Assert.Equal(aCharSets(1)(11), Win.ActiveCanvas.Scr(1, 0).DosChar)
    End Sub

    <Fact>
    Public Sub NumPad_ChoosesTheForegroundAndWithCtrlTheBackground()
        EditorHome.NewWindow()
        Key(Keys.NumPad4)
        ' NumPad4 sets the foreground to 4, and with Ctrl, NumPad1 sets the background to 1. The
        ' typed "X" takes both.
        Key(Keys.NumPad1, Keys.ControlKey)
        Type("X")
        Assert.Equal(4, Win.ActiveCanvas.Scr(0, 0).ForeColor(False))
        Assert.Equal(1, Win.ActiveCanvas.Scr(0, 0).BackColor)
        Assert.Equal(CShort(4), oPaintSettings.ForeColor)
    End Sub

    <Fact>
    Public Sub Undo_TakesBackTypingLinesAndColumnsAndRedoRepeatsIt()
        EditorHome.NewWindow()
        Type("AB")
        ' Each typed character is its own undo step: "ab" goes to "a", then to "". The menu
        ' handlers are called directly, with no sender.
        Key(Keys.Z, Keys.ControlKey)
        Assert.Equal("a", Row(0))
        Key(Keys.Z, Keys.ControlKey)
        Assert.Equal("", Row(0))
        Win.toolmnuRedo_Click(Nothing, EventArgs.Empty)
        Assert.Equal("a", Row(0))
        ' The inserted line pushes "a" down, and undoing it brings "a" back. The column steps that
        ' follow are undone the same way: " a" returns to "a", and the deleted column 0 returns
        ' too.
        Win.ActiveCanvas.InsertLine()
        Assert.Equal("", Row(0))
        Win.toolmnuUndo_Click(Nothing, EventArgs.Empty)
        Assert.Equal("a", Row(0))
        Key(Keys.Home)
        Key(Keys.Right, Keys.ControlKey)
        Assert.Equal(" a", Row(0))
        Key(Keys.Z, Keys.ControlKey)
        Assert.Equal("a", Row(0))
        Key(Keys.Left, Keys.ControlKey)
        Assert.Equal("", Row(0))
        Key(Keys.Z, Keys.ControlKey)
        Assert.Equal("a", Row(0))
    End Sub

    <Fact>
    Public Sub Undo_TakesBackAClearedScreenAndKeepsTheStepsBefore()
        EditorHome.NewWindow()
        Type("AB")
        ' Clearing the screen is one undo step. Undoing it restores "ab" and leaves the page
        ' marked unsaved, and the next undo reaches the typing before the clear.
        Win.toolmnuClearScr_Click(Nothing, EventArgs.Empty)
        Assert.Equal("", Row(0))
        Key(Keys.Z, Keys.ControlKey)
        Assert.Equal("ab", Row(0))
        Assert.True(Win.ActiveCanvas.UnsavedChanges)
        Key(Keys.Z, Keys.ControlKey)
        Assert.Equal("a", Row(0))
    End Sub

    <Fact>
    Public Sub UseAlternateColors_RecoloursTheOpenPageBothWays()
        EditorHome.NewWindow()
        ' Ctrl+NumPad4 sets background 4, and the typed blank gives cell (0,0) that background.
        Key(Keys.NumPad4, Keys.ControlKey)
        Type(" ")
        Dim page As Control = CType(Win.ActiveCanvas, Control)
        Dim was As Boolean = Fonts.FntMgr.UseAltColors
        ' The menu item is clicked twice: first to flip the setting, then to flip it back, so the
        ' shared setting ends where it began. The pixel checked lies in the coloured cell and must
        ' show palette entry 4 after each switch.
        For Each alt As Boolean In {Not was, was}
            ' View > Use Alternate Colors
            Fonts.FntMgr.selmnuAltCol.PerformClick()
            Assert.Equal(alt, Fonts.FntMgr.UseAltColors)
            Using bmp As New Bitmap(page.Width, page.Height)
                page.DrawToBitmap(bmp, New Rectangle(0, 0, page.Width, page.Height))
                Assert.Equal(Fonts.FntMgr.Colors(4).ToArgb, bmp.GetPixel(3, 8).ToArgb)
            End Using
        Next
    End Sub

    ''' <summary>The C library's count of its heap: bytes in use are uordblks plus hblkhd.</summary>
    Private Structure HeapCounts
        ''' <summary>
        ''' Ten pointer-sized fields, in the order of the C library's mallinfo2 structure, whose
        ''' members are all size_t; IntPtr matches that size on either word width.
        ''' </summary>
        Public arena, ordblks, smblks, hblks, hblkhd, usmblks, fsmblks, uordblks, fordblks, keepcost As IntPtr
    End Structure

    Private Declare Function mallinfo2 Lib "libc.so.6" () As HeapCounts

    Private Shared Function HeapInUse() As Long
        Dim m As HeapCounts = mallinfo2()
        Return m.uordblks.ToInt64 + m.hblkhd.ToInt64
    End Function

    <Fact>
    Public Sub Painting_ThePageOftenHoldsNoMoreMemory()
        EditorHome.NewWindow()
        Dim page As Control = CType(Win.ActiveCanvas, Control)
        ' One paint comes before the baseline, so that whatever the first paint allocates once is
        ' not counted as growth.
        Using bmp As New Bitmap(page.Width, page.Height)
            page.DrawToBitmap(bmp, New Rectangle(0, 0, page.Width, page.Height))
            Dim before As Long = HeapInUse()
            ' Each paint draws every visible row of the page through a picture of its own.
            For i As Integer = 1 To 20
                page.DrawToBitmap(bmp, New Rectangle(0, 0, page.Width, page.Height))
            Next
            Dim grown As Long = HeapInUse() - before
            ' The 20 repaints together may add at most 10,000,000 bytes of heap in use; the
            ' message gives the actual growth.
            Assert.True(grown < 10000000, grown & " bytes more")
        End Using
    End Sub

    <Fact>
    Public Sub Scrolling_StopsOnTheEdgeOfACell()
        EditorHome.NewWindow()
        Win.ActiveCanvas.ResizePage(New MySize(240, 500))
        ' Lets the window process the resize, so the page has scroll ranges before the scroll
        ' events arrive.
        Application.DoEvents()
        Dim page As Page = CType(Win.ActiveCanvas, Page)
        ' As the scroll bars report a move: 37 px down with 16 px rows, 13 px right with 8 px columns.
        For Each se As ScrollEventArgs In {New ScrollEventArgs(ScrollEventType.SmallIncrement, 0, 37, ScrollOrientation.VerticalScroll),
                                           New ScrollEventArgs(ScrollEventType.SmallIncrement, 0, 13, ScrollOrientation.HorizontalScroll)}
            ' OnScroll is protected, so it is reached by reflection.
            GetType(Page).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(page, {se})
        Next
        ' The moves are rounded up to whole cells: 37 px becomes 48 (three 16 px rows) and 13 px
        ' becomes 16 (two 8 px columns). The scroll position reads them as negatives.
        Assert.Equal(New Point(-16, -48), page.AutoScrollPosition)
    End Sub

    <Fact>
    Public Sub Tabs_NewSwitchAndCloseKeepADocumentOpen()
        EditorHome.NewWindow()
        Dim first As ICanvas = Win.ActiveCanvas
        Win.mnuNew_Click(Nothing, EventArgs.Empty)
        Assert.Equal(2, TS().Items.Count)
        Assert.NotSame(first, Win.ActiveCanvas)
        ' the Window menu holds one item per tab; its click switches back
        Dim items = MenuItem("toolmnu_h_Window").DropDownItems.OfType(Of ToolStripMenuItem).Where(Function(i) i.Tag IsNot Nothing).ToList
        Assert.Equal(2, items.Count)
        items(0).PerformClick()
        Assert.Same(first, Win.ActiveCanvas)
        ' Closing a tab leaves another active. Closing the last one opens a fresh "New" document
        ' on a new canvas, so the strip never ends up empty.
        Win.CloseFile(Win.ActiveTab)
        Assert.NotNull(Win.ActiveTab)
        Win.CloseFile(Win.ActiveTab)
        Assert.Equal(1, TS().Items.Count)
        Assert.NotNull(Win.ActiveTab)
        Assert.Equal("New", Win.ActiveTab.Text)
        Assert.NotSame(first, Win.ActiveCanvas)
    End Sub

    <Fact>
    Public Sub SaveAndOpen_GiveBackTheTextAndARecentFilesEntry()
        EditorHome.NewWindow()
        Type("SAVED")
        ' The GUID in "N" form, 32 hex digits, keeps runs from colliding on a shared temp folder.
        Dim f As String = Path.Combine(Path.GetTempPath, "editor_" & Guid.NewGuid.ToString("N") & ".ANS")
        Try
            Win.ActiveCanvas.SaveToFile(f, 0, True)
            Assert.False(Win.ActiveCanvas.UnsavedChanges)
            ' Opening the saved file adds a second tab even though the first page holds the same
            ' file.
            Win.OpenFile(f)
            Assert.Equal(2, TS().Items.Count)
            Assert.Equal("saved", Row(0))
            Assert.True(MenuItem("toolmnuRecent").Available)
            Assert.Contains(MenuItem("toolmnuRecent").DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text.Contains(Path.GetFileName(f)))
            ' Loading a file that isn't there leaves the edits unsaved under the page's own name.
            Type("X")
            Win.ActiveCanvas.LoadFromFile(f & ".gone")
            Assert.True(Win.ActiveCanvas.UnsavedChanges)
            Assert.Equal(f, Win.ActiveCanvas.FileName)
        Finally
            ' The file is deleted even when an assertion has failed.
            File.Delete(f)
        End Try
    End Sub

    <Fact>
    Public Sub RecentFiles_AStoredEntryOnTheLastSlotLeavesTheListBuilt()
        EditorHome.NewWindow()
        ' The user's stored list is kept and written back in Finally, so the test leaves the
        ' settings file as it found it.
        Dim old As String() = oSettings.RecentFile
        Try
            ' Ten stored strings: the history, then slots 1 to 9. Its "9" names slot 10.
            oSettings.RecentFile = {"90", "/tmp/one.ans", "", "", "", "", "", "", "", ""}
            oSettings.Save()
            ' A fresh window builds its Recent menu from the stored settings; stripping "&"
            ' removes the mnemonic markers before comparing, and the blank slots give no entries.
            EditorHome.NewWindow()
            Assert.Equal({"1 - /tmp/one.ans"}, MenuItem("toolmnuRecent").DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text.Replace("&", "")).ToArray)
        Finally
            oSettings.RecentFile = old
            oSettings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub SaveAs_OfferedForATextFile_PreselectsTextExport()
        EditorHome.NewWindow()
        ' In a folder of its own: Mono's dialog can stop for good when it is closed while it makes thumbnails of pictures.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))).FullName
        Win.ActiveCanvas.FileName = Path.Combine(folder, "notes.TXT")
        EditorHome.AnswerDialogs(Sub(f) If f.Text = "Save ANSI Text File As..." Then f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick(),
                                 Sub() Win.SaveAs(Win.ActiveCanvas))
        ' The folder stays: Mono's file dialog opens next in its last folder and refuses to save while that folder is gone.
        Dim dlg As SaveFileDialog = CType(GetType(AnsiEditor).GetProperty("SaveFileDialog1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Win), SaveFileDialog)
        ' A Filter string alternates description and pattern, and FilterIndex counts from 1, so
        ' the pattern of entry i sits at split index 2i−1: FilterIndex 2 reads index 3.
        Assert.Equal("*.TXT", dlg.Filter.Split("|"c)(dlg.FilterIndex * 2 - 1))
    End Sub

    <Fact>
    Public Sub Export_OfANewPage_OffersItsDialog()
        EditorHome.NewWindow()
        Dim shown As Boolean = False
        ' Any window opened during the export counts as the dialog; its Cancel button ends it.
        EditorHome.AnswerDialogs(Sub(f)
                                     shown = True
                                     f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                                 End Sub, Sub() Win.ExportFile("PNG"))
        Assert.True(shown)
    End Sub

    <Fact>
    Public Sub Settings_AreSavedAndReadBack()
        EditorHome.NewWindow()
        Dim old As Integer = oSettings.MruSize
        Try
            ' The changed size is saved and then read by a separate Settings object, so the check
            ' covers the saved copy, not the live one. The old value is restored and saved in
            ' Finally.
            oSettings.MruSize = old + 3
            oSettings.Save()
            Dim s As New Settings
            s.Load()
            Assert.Equal(old + 3, s.MruSize)
        Finally
            oSettings.MruSize = old
            oSettings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub DroppedFiles_OpenInNaturalOrder()
        Dim files As String() = {"art10.ans", "Art2.ans", "art1.ans"}
        ' Runs of digits compare as numbers, so 1 < 2 < 10. Case does not put "Art2" first, as an
        ' ordinal comparison would.
        Array.Sort(files, New AlphanumComparator.AlphanumComparator())
        Assert.Equal({"art1.ans", "Art2.ans", "art10.ans"}, files)
    End Sub

    <Fact>
    Public Sub StatusMessages_FadeOneAfterTheOtherInTheirColour()
        ' With no wait and automatic fading, the first message shows at once and the second queues
        ' behind it. The loop fades at most 100 times, so a message that never appears cannot hang
        ' the test.
        Dim p As New TorvoNor.FadingLabelPanel With {.TimeWait = 0, .AutoFade = True}
        p.EnqueMessage("first", False)
        p.EnqueMessage("second", True)
        Assert.Equal("first", p.Label)
        Assert.Equal(p.NormalMessageForeColor, p.ForeColor)
        For i As Integer = 1 To 100
            If p.Label = "second" Then Exit For
            p.Fade()
        Next
        Assert.Equal("second", p.Label)
        Assert.Equal(p.ErrorMessageForeColor, p.ForeColor)
        p.Abort()
        Assert.Equal(TorvoNor.FadingLabelPanel.FadeFlag.IDLE, p.Status)
    End Sub

End Class

''' <summary>
''' The editor as MainModule starts it, with its window shown (without the splash).
''' </summary>
Friend Module EditorHome
    ''' <summary>
    ''' Shared by every test; each NewWindow call replaces it.
    ''' </summary>
    Friend Window As AnsiEditor

    Friend Sub NewWindow()
        If Window IsNot Nothing Then
            ' A disposed window keeps its key filter, which hands each key on to the newest window's
            ' shared keyboard driver once more: it is deactivated first, as by the window system.
            GetType(Form).GetMethod("OnDeactivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Window, {EventArgs.Empty})
            Window.Dispose()
        End If
        ' Built first; the splash and default-screen settings are changed after StartEditor has
        ' returned.
        Window = MainModule.StartEditor()
        oSettings.ShowSplash = False
        oSettings.DefaultEditorScreen = -1
        Window.Show()
        ' Lets the shown window finish its pending messages before the canvas takes focus. The
        ' second pass handles the focus change before any key is sent.
        Application.DoEvents()
        Window.ActiveCanvas.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs act and hands each window it opens (a dialog, a message) to answer, from a timer that
    ''' ticks in the modal loops.
    ''' </summary>
    Friend Sub AnswerDialogs(answer As Action(Of Form), act As Action, Optional interval As Integer = 200)
        ' Forms open before act are left alone, so only windows that act opens are answered.
        Dim before = Application.OpenForms.Cast(Of Form).ToArray()
        Using t As New Timer With {.Interval = interval}
            ' Each tick answers every new form still open, so one that stays open is answered
            ' again on the next tick. The list is copied first because an answer that closes a
            ' form changes OpenForms.
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Except(before).ToArray()
                                       answer(f)
                                   Next
                               End Sub
            t.Start()
            ' Runs on the calling thread. The timer is disposed when act returns, so a window
            ' still open after that is no longer answered, and one shown and closed within a
            ' single interval is never seen.
            act()
        End Using
    End Sub
End Module
