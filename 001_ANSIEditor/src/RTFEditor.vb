' A rich-text editing form: menu handlers open, save, format, print and edit the text in the rt
' control. The Changed and Canceled flags link the save prompt to New, Open and closing the form.
' Once Load sets trapUndo, every TextChanged event pushes a full snapshot of the text and caret
' onto UndoStack and empties RedoStack. Undo and Redo compare neighbouring snapshots to find the
' span that was inserted or deleted, and replay only that span, with trapUndo lowered so their own
' edits are not recorded. Printing walks the text page by page through a shared character
' position, and a nested button class paints a gradient face with hatched edges.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class RTFEditor
    Inherits Form

#Region "constants"
    ''' <summary>
    ''' Set by every TextChanged event and cleared after a save, load or New; while it is set, New,
    ''' Open and closing first go through AskToSave.
    ''' </summary>
    Private Changed As Boolean = False
    ''' <summary>
    ''' Result of the last save prompt, read by the caller right after AskToSave; callers reset it
    ''' themselves when no prompt is needed.
    ''' </summary>
    Private Canceled As Boolean = False
    ''' <summary>
    ''' Path used by Save; an empty value makes Save ask for a path first.
    ''' </summary>
    Private CurrentFile As String = ""
#End Region

#Region "Undo/Redo declarations"
    ''' <summary>
    ''' VB Collection of UndoElement snapshots, indexed from 1, so Item(Count) is the newest; the
    ''' oldest entry is the base state, which Undo never removes.
    ''' </summary>
    Public UndoStack As New Collection
    Public RedoStack As New Collection
    ''' <summary>
    ''' False until RTFEditor_Load, so the text set while the form is built is not recorded.
    ''' </summary>
    Public trapUndo As Boolean

    ''' <summary>
    ''' Rich edit window message codes; Undo sends EM_HIDESELECTION through SendMessage to hide the
    ''' selection while it deletes text.
    ''' </summary>
    Private Enum enumRichEditMsg
        EM_CANPASTE = &H432
        EM_CANUNDO = &HC6
        EM_CHARFROMPOS = &HD7
        EM_DISPLAYBAND = &H433
        EM_EMPTYUNDOBUFFER = &HCD
        EM_EXGETSEL = &H434
        EM_EXLIMITTEXT = &H435
        EM_EXLINEFROMCHAR = &H436
        EM_EXSETSEL = &H437
        EM_FINDTEXT = &H438
        EM_FINDTEXTEX = &H44F
        EM_FINDWORDBREAK = &H44C
        EM_FMTLINES = &HC8
        EM_FORMATRANGE = &H439
        EM_GETCHARFORMAT = &H43A
        EM_GETEVENTMASK = &H43B
        EM_GETFIRSTVISIBLELINE = &HCE
        EM_GETHANDLE = &HBD
        EM_GETLIMITTEXT = &HD5
        EM_GETLINE = &HC4
        EM_GETLINECOUNT = &HBA
        EM_GETMARGINS = &HD4
        EM_GETMODIFY = &HB8
        EM_GETIMECOLOR = &H469
        EM_GETIMEOPTIONS = &H46B
        EM_GETOPTIONS = &H44E
        EM_GETOLEINTERFACE = &H43C
        EM_GETPARAFORMAT = &H43D
        EM_GETPASSWORDCHAR = &HD2
        EM_GETPUNCTUATION = &H465
        EM_GETRECT = &HB2
        EM_GETSEL = &HB0
        EM_GETSELTEXT = &H43E
        EM_GETTEXTRANGE = &H44B
        EM_GETTHUMB = &HBE
        EM_GETWORDBREAKPROC = &HD1
        EM_GETWORDBREAKPROCEX = &H450
        EM_GETWORDWRAPMODE = &H467
        EM_HIDESELECTION = &H43F
        EM_LIMITTEXT = &HC5
        EM_LINEFROMCHAR = &HC9
        EM_LINEINDEX = &HBB
        EM_LINELENGTH = &HC1
        EM_LINESCROLL = &HB6
        EM_PASTESPECIAL = &H440
        EM_POSFROMCHAR = &HD6
        EM_REPLACESEL = &HC2
        EM_REQUESTRESIZE = &H441
        EM_SCROLL = &HB5
        EM_SCROLLCARET = &HB7
        EM_SELECTIONTYPE = &H442
        EM_SETBKGNDCOLOR = &H443
        EM_SETCHARFORMAT = &H444
        EM_SETEVENTMASK = &H445
        EM_SETHANDLE = &HBC
        EM_SETIMECOLOR = &H468
        EM_SETIMEOPTIONS = &H46A
        EM_SETLIMITTEXT = &HC5
        EM_SETMARGINS = &HD3
        EM_SETMODIFY = &HB9
        EM_SETOLECALLBACK = &H446
        EM_SETOPTIONS = &H44D
        EM_SETPARAFORMAT = &H447
        EM_SETPASSWORDCHAR = &HCC
        EM_SETPUNCTUATION = &H464
        EM_SETREADONLY = &HCF
        EM_SETRECT = &HB3
        EM_SETRECTNP = &HB4
        EM_SETSEL = &HB1
        EM_SETTABSTOPS = &HCB
        EM_SETTARGETDEVICE = &H448
        EM_SETWORDBREAKPROC = &HD0
        EM_SETWORDBREAKPROCEX = &H451
        EM_SETWORDWRAPMODE = &H466
        EM_STREAMIN = &H449
        EM_STREAMOUT = &H44A
        EM_UNDO = &HC7
        EN_CHANGE = &H300
        EN_CORRECTTEXT = &H705
        EN_DROPFILES = &H703
        EN_KILLFOCUS = &H200
        EN_MAXTEXT = &H501
        EN_MSGFILTER = &H700
        EN_OLEOPFAILED = &H709
        EN_PROTECTED = &H704
        EN_REQUESTRESIZE = &H701
        EN_SAVECLIPBOARD = &H708
        EN_SELCHANGE = &H702
        EN_SETFOCUS = &H100
        EN_STOPNOUNDO = &H706
        EN_UPDATE = &H400
        EN_VSCROLL = &H602
    End Enum

    Public Declare Ansi Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
#End Region

#Region "Form code"

    ''' <summary>
    ''' Closing goes through Me_Closing, so unsaved changes can still stop the form from closing
    ''' after DialogResult is set.
    ''' </summary>
    Private Sub btnOkay_Click(sender As Object, e As EventArgs) Handles btnOkay.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#Region "Form resize functions"
    Private Sub RTFEditor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        'sent when the user resizes the form
        ResizeRichText()
    End Sub
    ''' <summary>
    ''' The initial layout is set in code: docking is turned off so that ResizeRichText controls the
    ''' editor's size.
    ''' </summary>
    Private Sub RTFEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = "untitled.rtf"
        rt.Top = 25
        rt.Left = 5
        rt.Dock = DockStyle.None
        ResizeRichText()
        ' Order matters: trapUndo must be True before the base snapshot is taken, and the handler
        ' is attached only afterwards so that the base is the first entry on UndoStack.
        trapUndo = True
        RichTextBox_Change()
        AddHandler Me.rt.TextChanged, AddressOf RichTextBox_Change
    End Sub

    ''' <summary>
    ''' Keeps fixed margins around the editor; for example, an 800 by 600 form with rt.Top at 25
    ''' gives an editor 780 wide and 550 high.
    ''' </summary>
    Private Sub ResizeRichText()
        rt.Width = Me.Width - 20
        rt.Height = Me.Height - rt.Location.Y - 25
    End Sub
#End Region

#Region "save/save as etc functions"
    ''' <summary>
    ''' Asks for a path only when none is known; if that dialog is cancelled, CurrentFile stays
    ''' empty and nothing is saved.
    ''' </summary>
    Private Sub SaveToolStripButton_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click
        If CurrentFile = "" Then
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CurrentFile = SaveFileDialog1.FileName
            End If
        End If

        If CurrentFile <> "" Then
            ' SaveFile with only a path writes RTF, even when the file was opened as plain text.
            rt.SaveFile(CurrentFile)
            Text = CurrentFile
            Changed = False
        End If
    End Sub

    ''' <summary>
    ''' A Cancel answer in AskToSave, or a Save As left unsaved, stops the close.
    ''' </summary>
    Private Sub Me_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Changed Then
            AskToSave()
        Else
            Canceled = False
        End If
        e.Cancel = Canceled
    End Sub

    ''' <summary>
    ''' A Cancel at the save prompt ends the whole Open before the file dialog appears.
    ''' </summary>
    Private Sub OpenToolStripButton_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        If Changed Then
            AskToSave()
        Else
            Canceled = False
        End If

        If Not Canceled Then
            OpenFileDialog1.CheckFileExists = True
            ' The dialog starts on the current path, or on the window title when the document has
            ' never been saved.
            If CurrentFile <> "" Then
                OpenFileDialog1.FileName = CurrentFile
            Else
                OpenFileDialog1.FileName = Text
            End If
            OpenFileDialog1.Filter = "Supported Formats (*.rtf, *.txt)|*.rtf;*.txt|All Files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 0
            OpenFileDialog1.Multiselect = False
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                CurrentFile = OpenFileDialog1.FileName
                ' Files ending in .txt are loaded as plain text; any other extension is passed to
                ' LoadFile as rich text.
                If System.IO.Path.GetExtension(CurrentFile).ToLower() = ".txt" Then
                    rt.LoadFile(CurrentFile, RichTextBoxStreamType.PlainText)
                Else
                    rt.LoadFile(CurrentFile)
                End If
                Text = CurrentFile
                ' LoadFile raises TextChanged, which sets Changed and pushes snapshots, so Changed
                ' is cleared and UndoStack emptied afterwards; RichTextBox_Change then records the
                ' loaded text as the new base.
                Changed = False
                UndoStack.Clear()
                RichTextBox_Change()
            End If
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        Me.saveas()
    End Sub

    ''' <summary>
    ''' Changed stays True when the dialog is cancelled; AskToSave reads that to treat the save as
    ''' not done.
    ''' </summary>
    Private Sub saveas()
        SaveFileDialog1.FileName = CurrentFile
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            CurrentFile = SaveFileDialog1.FileName
            rt.SaveFile(CurrentFile)
            Text = CurrentFile
            Changed = False
        End If
    End Sub

    ''' <summary>
    ''' Follows the same prompt-then-reset order as Open: clearing rt.Text raises TextChanged, so
    ''' the flags and undo history are reset after it.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click
        If Changed Then
            AskToSave()
        Else
            Canceled = False
        End If

        If Not Canceled Then
            rt.Text = ""
            Me.Text = "Untitled"
            Me.CurrentFile = ""
            Me.Changed = False
            UndoStack.Clear()
            RichTextBox_Change()
        End If
    End Sub
    ''' <summary>
    ''' Yes opens Save As, Cancel (or a Save As left unsaved) sets Canceled so the caller stops, and
    ''' No clears it. The prompt runs only when Changed is set, so callers clear Canceled themselves
    ''' otherwise.
    ''' </summary>
    Private Sub AskToSave()
        If Changed Then
            Dim result As MsgBoxResult
            result = MsgBox("Do you want to save?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save")
            If result = MsgBoxResult.Yes Then
                saveas()
            End If
            ' Yes followed by a cancelled Save As leaves Changed True, which counts as a cancel.
            If result = MsgBoxResult.Cancel Or (result = MsgBoxResult.Yes And Changed) Then
                Canceled = True
            Else
                Canceled = False
            End If
        End If
    End Sub

#End Region
#Region "Bold etc functions"

    ''' <summary>
    ''' Runs on every text change, including the programmatic ones made by Undo, Redo, Open and New.
    ''' </summary>
    Private Sub rt_TextChanged(sender As Object, e As EventArgs) Handles rt.TextChanged
        Changed = True
    End Sub

    ''' <summary>
    ''' Shared by the Bold, Italic, Underline and Regular menu items; sender decides which style
    ''' flag changes.
    ''' </summary>
    Private Sub ToolStripBold_Click(sender As Object, e As EventArgs) Handles BToolStripMenuItem.Click, IToolStripMenuItem.Click, UToolStripMenuItem.Click, RToolStripMenuItem.Click
        Dim boldtext As FontStyle
        Dim italictext As FontStyle
        Dim underlinetext As FontStyle
        Dim currentfont As Font
        Dim newfontstyle As FontStyle
        Dim regular As FontStyle

        ' SelectionFont is Nothing when the selection mixes fonts, and then nothing changes.
        If rt.SelectionFont IsNot Nothing Then
            currentfont = rt.SelectionFont
            ' Flags left unset keep their default of zero, which is FontStyle.Regular.
            If rt.SelectionFont.Bold Then boldtext = FontStyle.Bold
            If rt.SelectionFont.Italic Then italictext = FontStyle.Italic
            If rt.SelectionFont.Underline Then underlinetext = FontStyle.Underline
            regular = FontStyle.Regular

            If sender Is UToolStripMenuItem Then
                If rt.SelectionFont.Underline = True Then
                    underlinetext = FontStyle.Regular
                Else
                    underlinetext = FontStyle.Underline
                End If
            End If
            ' Regular clears all three flags, giving a plain font of the same family and size.
            If sender Is RToolStripMenuItem Then
                boldtext = FontStyle.Regular
                italictext = FontStyle.Regular
                underlinetext = FontStyle.Regular
            End If
            If sender Is BToolStripMenuItem Then
                If rt.SelectionFont.Bold = True Then
                    boldtext = FontStyle.Regular
                Else
                    boldtext = FontStyle.Bold
                End If
            End If
            If sender Is IToolStripMenuItem Then
                If rt.SelectionFont.Italic = True Then
                    italictext = FontStyle.Regular
                Else
                    italictext = FontStyle.Italic
                End If
            End If
            ' The three flags are distinct bits and Regular is zero, so adding them acts as Or;
            ' for example, bold and underline with Italic clicked gives 1 + 2 + 4 = 7.
            newfontstyle = boldtext + italictext + underlinetext

            rt.SelectionFont = New Font(currentfont.FontFamily, _
            currentfont.Size, newfontstyle)
        End If
    End Sub

    ''' <summary>
    ''' The dialog starts from the selection's font, and on OK that font replaces the selection's
    ''' whole style.
    ''' </summary>
    Private Sub SelectFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectFontToolStripMenuItem.Click
        FontDialog1.Font = rt.SelectionFont
        FontDialog1.FontMustExist = True
        If (FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            rt.SelectionFont = FontDialog1.Font
        End If
    End Sub

    Private Sub SelectTextColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectTextColorToolStripMenuItem.Click
        ColorDialog1.Color = rt.SelectionColor
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            rt.SelectionColor = ColorDialog1.Color
        End If
    End Sub

#End Region
#Region "Undo / Redo related code"

    ''' <summary>
    ''' Places the selection as RTF so that formatting survives on the clipboard.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        My.Computer.Clipboard.SetData(DataFormats.Rtf, rt.SelectedRtf)
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutToolStripMenuItem.Click
        My.Computer.Clipboard.SetData(DataFormats.Rtf, rt.SelectedRtf)
        ' Clearing SelectedRtf deletes the selection, which raises TextChanged and so records an
        ' undo snapshot.
        rt.SelectedRtf = ""
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        rt.Paste()
    End Sub

    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        Me.Undo()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RedoToolStripMenuItem.Click
        Me.Redo()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        rt.SelectAll()

    End Sub

    ''' <summary>
    ''' The newest RedoStack entry is the state to restore, and it is compared with the live text
    ''' rather than with another snapshot. The replayed edit runs with trapUndo False so it is not
    ''' recorded, then the entry moves back onto UndoStack.
    ''' </summary>
    Public Sub Redo()
        Dim TStr As String

        If RedoStack.Count > 0 And trapUndo Then
            trapUndo = False
            ' When the target is shorter, the undone action was a deletion, so the same span is
            ' deleted again; for example, live "abcd" and target "abd" with SelStart 2 selects one
            ' character at 2 and removes "c".
            If RedoStack.Item(RedoStack.Count).TextLen < Len(rt.Text) Then
                With RedoStack.Item(RedoStack.Count)
                    rt.SelectionStart = .SelStart
                    rt.SelectionLength = Len(rt.Text) - .TextLen
                    rt.SelectedText = ""
                End With
            Else
                With RedoStack.Item(RedoStack.Count)
                    ' When the target is longer, the undone action was an insert; for target
                    ' "abcd" with SelStart 4 and live "abc", Change gives Mid("abcd", 4, 1) = "d",
                    ' which is inserted at 4 - 1 = 3.
                    TStr = Change(rt.Text, .Text, .SelStart + 1)
                    rt.SelectionStart = .SelStart - Len(TStr)
                    rt.SelectionLength = 0
                    rt.SelectedText = TStr
                    rt.SelectionStart = .SelStart - Len(TStr)
                    ' Restored text longer than one character is left selected; a single character
                    ' or a line break just moves the caret past it.
                    If Len(TStr) > 1 And TStr <> vbCrLf Then
                        rt.SelectionLength = Len(TStr)
                    Else
                        rt.SelectionStart = rt.SelectionStart + Len(TStr)
                    End If
                End With
            End If
            UndoStack.Add(RedoStack.Item(RedoStack.Count))
            RedoStack.Remove(RedoStack.Count)
        End If
        ' The flag is set back to True even when the guard above skipped the redo.
        trapUndo = True
        rt.Focus()
    End Sub

    ''' <summary>
    ''' Compares the newest snapshot with the one before it to decide whether the last change
    ''' inserted or deleted text, reverses only that span, and moves the newest snapshot to
    ''' RedoStack.
    ''' </summary>
    Public Sub Undo()
        Dim TStr As String, _
            lngSelectLen As Long

        ' More than one entry is required so that the base snapshot stays; members are read
        ' late-bound from the Object items.
        If UndoStack.Count > 1 And trapUndo Then
            trapUndo = False
            If UndoStack.Item(UndoStack.Count - 1).TextLen < UndoStack.Item(UndoStack.Count).TextLen Then
                ' wParam 1 hides the selection while the inserted span is selected and deleted,
                ' and the later call with 0 shows it again.
                lngSelectLen = CLng(SendMessage(rt.Handle, enumRichEditMsg.EM_HIDESELECTION, CType(1, IntPtr), CType(1, IntPtr)))
                With UndoStack.Item(UndoStack.Count)
                    Dim prevElement As Object = UndoStack.Item(UndoStack.Count - 1)
                    ' The snapshot's SelStart is the caret after the insert, so the inserted span
                    ' ends there; for example, "abc" grown to "abcd" with SelStart 4 selects from
                    ' 3 with length 1.
                    rt.SelectionStart = (.SelStart - (.TextLen - prevElement.TextLen))
                    rt.SelectionLength = (.TextLen - prevElement.TextLen)
                    rt.SelectedText = ""
                End With
                lngSelectLen = CLng(SendMessage(rt.Handle, enumRichEditMsg.EM_HIDESELECTION, CType(0, IntPtr), IntPtr.Zero))
            Else
                Dim prevElement As Object = UndoStack.Item(UndoStack.Count - 1)
                With UndoStack.Item(UndoStack.Count)
                    ' The extra absolute difference cancels the subtraction inside Change, so Mid
                    ' starts at 1-based SelStart + 1, where the deleted text began; for example,
                    ' "abcd" to "abd" with SelStart 2 gives Mid("abcd", 3, 1) = "c".
                    TStr = Change(prevElement.Text, .Text, .SelStart + 1 + Math.Abs(Len(prevElement.Text) - Len(.Text)))
                    rt.SelectionStart = .SelStart
                    rt.SelectionLength = 0
                    rt.SelectedText = TStr
                    rt.SelectionStart = .SelStart
                    If Len(TStr) > 1 And TStr <> vbCrLf Then
                        rt.SelectionLength = Len(TStr)
                    Else
                        rt.SelectionStart = rt.SelectionStart + Len(TStr)
                    End If
                End With
            End If
            ' Equal lengths fall into the branch above with an empty string, so nothing is
            ' inserted but the snapshot still moves to RedoStack.
            RedoStack.Add(UndoStack.Item(UndoStack.Count))
            UndoStack.Remove(UndoStack.Count)
        End If
        trapUndo = True
        rt.Focus()
    End Sub

    ''' <summary>
    ''' Returns the text that one string has beyond the other, assuming it is one contiguous span
    ''' that ends just before 1-based position startSearch in the longer string. The arguments are
    ''' swapped when needed, so their order does not matter.
    ''' </summary>
    Function Change(ByVal lParam1 As String, ByVal lParam2 As String, ByVal startSearch As Long) As String
        Dim tstr As String
        Dim tlen As Long
        If Len(lParam1) > Len(lParam2) Then
            Dim tstr2 As String = lParam1
            lParam1 = lParam2
            lParam2 = tstr2
        End If
        tlen = Len(lParam2) - Len(lParam1)
        ' Mid throws when its start is below 1, so callers must keep startSearch - tlen at 1 or
        ' more; equal lengths give tlen 0 and an empty result.
        tstr = Mid(lParam2, startSearch - tlen, tlen)
        Change = tstr

    End Function
    ''' <summary>
    ''' Records a snapshot only while trapUndo is True, so edits made by Undo, Redo and form setup
    ''' are skipped.
    ''' </summary>
    Private Sub RichTextBox_Change()
        If trapUndo Then
            Dim Counter As Integer
            Dim UndoElement As New UndoElement
            ' Any new edit ends the redo chain; the loop bound is read once, so removing index 1
            ' that many times empties the collection.
            For Counter = 1 To RedoStack.Count
                RedoStack.Remove(1)
            Next

            ' SelStart is the caret position after the change, which Undo and Redo use to locate
            ' the changed span; Text is a full copy of the document.
            With UndoElement
                .SelStart = rt.SelectionStart
                .TextLen = Len(rt.Text)
                .Text = rt.Text
                UndoStack.Add(UndoElement)
            End With
        End If
    End Sub

#End Region
#Region "printing functions"
    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Character index where the next printed page starts, shared by BeginPrint and PrintPage.
    ''' </summary>
    Dim checkPrint As Integer

    ''' <summary>
    ''' Resetting here makes each print run start from the first character again.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        checkPrint = 0
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The value returned by rt.Print is stored as the start for the next page.
        checkPrint = rt.Print(checkPrint, rt.TextLength, e)


        ' More pages are requested until the stored position reaches the end of the text.
        If checkPrint < rt.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PageSetupToolStripMenuItem.Click
        PageSetupDialog1.ShowDialog()
    End Sub

#End Region

    ''' <summary>
    ''' Goes through Me_Closing, so unsaved changes still prompt.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A button painted with a vertical gradient, centred text and 3-pixel hatched edges; the
    ''' disabled state uses its own colour set.
    ''' </summary>
    Private Class LocalGButton : Inherits Button
        Private cLeft As Color = SystemColors.ActiveCaption
        Private cRight As Color = SystemColors.Control
        Private cRightD As Color = Color.Black
        Private cLeftD As Color = Color.FromArgb(255, 204, 170, 170)
        Private cForeD As Color = Color.DarkGray

        ''' <summary>
        ''' BeginColor maps to cRight, which is the bottom colour of the gradient, and EndColor maps
        ''' to cLeft, the top colour.
        ''' </summary>
        Public Property BeginColor() As Color
            Get
                Return cRight
            End Get
            Set(value As Color)
                cRight = value
            End Set
        End Property

        Public Property EndColor() As Color
            Get
                Return cLeft
            End Get
            Set(value As Color)
                cLeft = value
            End Set
        End Property
        Public Property BeginColorDisabled() As Color
            Get
                Return cRightD
            End Get
            Set(value As Color)
                cRightD = value
            End Set
        End Property

        Public Property EndColorDisabled() As Color
            Get
                Return cLeftD
            End Get
            Set(value As Color)
                cLeftD = value
            End Set
        End Property
        Public Property ForeColorDisabled() As Color
            Get
                Return cForeD
            End Get
            Set(value As Color)
                cForeD = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            Dim X2 As Integer
            Dim Y2 As Integer
            Dim ocLeft As Color
            Dim ocRight As Color
            Dim ocFore As SolidBrush
            Dim h1 As HatchBrush
            Dim h2 As HatchBrush


            If Me.Enabled Then
                X2 = 0
                Y2 = Me.Height
                ocLeft = Me.cLeft
                ocRight = Me.cRight
                ocFore = New SolidBrush(Me.ForeColor)
                h1 = New HatchBrush(HatchStyle.Percent90, Color.Gray)
                h2 = New HatchBrush(HatchStyle.Percent90, Color.Black)
            Else
                X2 = 0
                Y2 = Me.Height
                ocLeft = Me.cLeftD
                ocRight = Me.cRightD
                ocFore = New SolidBrush(Me.cForeD)
                h1 = New HatchBrush(HatchStyle.Percent90, Color.DarkGray)
                h2 = New HatchBrush(HatchStyle.Percent90, Color.Gray)
            End If
            ' X2 stays 0 in both branches, so the gradient runs straight down, from ocLeft at the
            ' top to ocRight at the bottom.
            Dim gradBrush As LinearGradientBrush = New LinearGradientBrush(New Point(0, 0), New Point(X2, Y2), ocLeft, ocRight)

            Dim rect As Rectangle = New Rectangle(2, 2, (Me.Width - 4), (Me.Height - 4))
            e.Graphics.FillRectangle(gradBrush, rect)
            Dim fmt As StringFormat = New StringFormat
            fmt.Alignment = StringAlignment.Center
            ' Centres the text horizontally through fmt and vertically by starting half a font
            ' height above the middle.
            Dim sizef As RectangleF = New RectangleF(0, ((Me.Height / 2) - (Me.Font.Height / 2)), Me.Width, Me.Height)

            Dim aText As String = Me.Text
            ' Only one leading ampersand is removed, so a mnemonic marker at the start is not
            ' drawn.
            If Strings.Left(aText, 1) = "&" Then aText = Strings.Right(aText, aText.Length - 1)
            e.Graphics.DrawString(aText, Me.Font, ocFore, sizef, fmt)

            ' The lighter h1 hatch goes on the top and left edges and the darker h2 on the bottom
            ' and right, giving a raised look.
            Dim RL As Rectangle = New Rectangle(0, 0, Me.Width - 3, 3)
            e.Graphics.FillRectangle(h1, RL)
            Dim RT2 As Rectangle = New Rectangle(0, 0, 3, Me.Height - 3)
            e.Graphics.FillRectangle(h1, RT2)
            Dim RB As Rectangle = New Rectangle(0, Me.Height - 3, Me.Width, 3)
            e.Graphics.FillRectangle(h2, RB)
            Dim RR As Rectangle = New Rectangle(Me.Width - 3, 0, 3, Me.Height)
            e.Graphics.FillRectangle(h2, RR)
            ocFore.Dispose()
            h1.Dispose()
            h2.Dispose()
            gradBrush.Dispose()
            fmt.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' One undo or redo snapshot: the caret after the change, the text length and the full text.
    ''' </summary>
    Private Class UndoElement
        Public SelStart As Long
        Public TextLen As Long
        Public Text As String
    End Class

#End Region

End Class
