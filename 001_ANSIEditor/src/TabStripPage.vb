Imports ANSI_Editor.Fonts
Imports ANSI_Editor.Bin
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading

''' <summary>
''' Panel that hosts one editor tab. In File mode it holds a single canvas. In FontManager mode it
''' rebuilds itself into a split view, with the font list above and the font edit panel below, and
''' moves that same canvas into the edit panel. Most members serve the font manager: they route list
''' and panel events into file operations on fonts, run the multi-threaded font import, and keep the
''' many duplicated buttons and main menu items in step with the canvas state.
''' </summary>
<System.ComponentModel.DesignerCategory("Code"), System.Windows.Forms.Docking(System.Windows.Forms.DockingBehavior.Never), System.ComponentModel.ToolboxItem(False)> Public Class TabStripPage
    Inherits System.Windows.Forms.Panel

#Region "Page Construction"
    ''' <summary>
    ''' Counters and message lists of the current import run. FontImports replaces it with a fresh
    ''' instance for each run, and LoadFinished reads it to build the summary. Because it is shared,
    ''' every page and every loader thread see the same object.
    ''' </summary>
    Public Shared FntImportRes As New FontImportResults
    ''' <summary>
    ''' Loader threads put parsed fonts here. Only the UI thread in FontImports dequeues them, so
    ''' AddNewImportedFont and any dialog it shows run on the UI thread.
    ''' </summary>
    Public Shared AddFontQueue As New Concurrent.ConcurrentQueue(Of AnsiFont)
    ''' <summary>
    ''' Used only as a lock object around the pending-work counter and its zero test, so the UI loop
    ''' never reads the counter between a loader's decrement and its check for zero.
    ''' </summary>
    Public Shared NumFilesMutex() As Object = {}
    ''' <summary>
    ''' Monitor object the UI loop waits on for at most 100 ms per pass. Loaders pulse it when the
    ''' counter reaches zero, so the loop can end without waiting out the timeout.
    ''' </summary>
    Public Shared WaitObject() As Object = {}
    ''' <summary>
    ''' Count of outstanding import work. FontImports adds one unit per started file, and
    ''' Import_TDFX_Font adds extra units for its producer task and for each compressed block. The
    ''' UI loop in FontImports keeps draining AddFontQueue until it reads zero or less.
    ''' </summary>
    Public Shared fontIItemProc As Integer = 0
    ''' <summary>
    ''' True between the CopyChar action and its abort. While it is set, the next character
    ''' selection in SelectedCharChanged copies the canvas content into the chosen character.
    ''' </summary>
    Private bCopyCharMode As Boolean = False
    ''' <summary>
    ''' Mirrors the edit panel's Edit mode. It gates the unsaved-change prompt and the copy path in
    ''' SelectedCharChanged, and the target selection in CopyCharModeKeydown.
    ''' </summary>
    Private bEditMode As Boolean = False
    ''' <summary>
    ''' Set when a character of the work font has changed since the last SaveFont. SaveFont acts
    ''' only while it is true, and ModeChanged clears it when editing starts.
    ''' </summary>
    Friend UnsavedFontChanges As Boolean = False
    ''' <summary>
    ''' Tally of one import run: a count per outcome, the matching " - name" lines collected per
    ''' outcome, the built summary text, and the finished and abort flags that LoadFinished
    ''' evaluates.
    ''' </summary>
    Public Class FontImportResults
        Public Property numadded As Integer = 0
        Public Property numskipped As Integer = 0
        Public Property numover As Integer = 0
        Public Property numdupes As Integer = 0
        Public Property numrenamed As Integer = 0
        Public Property numprocessed As Integer = 0
        Public Property loadmessage As String = ""
        Public Property sImportSkipped As String = ""
        Public Property sImportDupes As String = ""
        Public Property sImportOver As String = ""
        Public Property sImportRenamed As String = ""
        Public Property sImportAdded As String = ""
        Public Property bLoadFinished As Boolean = False
        Public Property bImportAbort As Boolean = False
        ''' <summary>
        ''' Resets every counter, text and flag so an instance can be reused. The constructor calls
        ''' it, so a new instance starts in the same state.
        ''' </summary>
        Public Sub Init()
            numprocessed = 0
            numadded = 0
            numskipped = 0
            numover = 0
            numdupes = 0
            numrenamed = 0
            sImportSkipped = ""
            sImportDupes = ""
            sImportOver = ""
            sImportRenamed = ""
            sImportAdded = ""
            loadmessage = ""
            bLoadFinished = False
            bImportAbort = False
        End Sub
        Public Sub New()
            Init()
        End Sub
    End Class

    Friend WithEvents SplitList As System.Windows.Forms.SplitContainer = Nothing
    Friend WithEvents FontList As ATEFontList = Nothing
    Friend WithEvents pFontEditor As AnsiFontEditPanel = Nothing
    Friend WithEvents OpenImportFontDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFontDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveTDFDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveBackupDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' The editor shows the newly selected list font. The canvas is only repainted here; it is not
    ''' reset to a character.
    ''' </summary>
    Public Sub SelectedFontChanged(Sender As Object, selFont As ATEFont)
        pFontEditor.AnsiFont = selFont
        _Canvas.Invalidate()

    End Sub
    ''' <summary>
    ''' Keeps the tab caption in the form "Font Manager (12 Fonts)" in step with the list. The Tab
    ''' property setter writes the same text when the tab is attached.
    ''' </summary>
    Public Sub FontCountChanged(Sender As Object, NewCount As Integer)
        _Tab.Text = "Font Manager (" & NewCount & " Fonts)"

    End Sub

    ''' <summary>
    ''' Central dispatcher for font-level commands. ActionTriggered forwards the edit panel's font
    ''' actions here too, always with the list's selected font and index.
    ''' </summary>
    Public Sub ContextMenuSelection(sender As Object, selFont As AnsiFont, action As ATEFontList.eAction)
        Select Case action
            Case ATEFontList.eAction.Delete
                DeleteFont(selFont, FontList.SelectedFontIdx)
            Case ATEFontList.eAction.Duplicate
                DuplicateFont(selFont, FontList.SelectedFontIdx)
            Case ATEFontList.eAction.Edit
                ' Edit from the context menu puts the panel into edit mode and sets bEditMode,
                ' which turns on the prompts and the copy handling in SelectedCharChanged.
                pFontEditor.Mode = AnsiFontEditPanel.eMode.Edit
                bEditMode = True
            Case ATEFontList.eAction.ExportTDF
                ExportTDF(selFont, FontList.SelectedFontIdx)

            Case ATEFontList.eAction.SavePreview
                SavePreview(selFont, FontList.SelectedFontIdx)
            Case ATEFontList.eAction.Properties
                UpdateFontProperties(selFont, FontList.SelectedFontIdx)
            Case ATEFontList.eAction.RemapColors
                RemapColors(selFont, FontList.SelectedFontIdx)
            Case ATEFontList.eAction.SaveFont
                SaveFont(selFont, FontList.SelectedFontIdx)
            ' Makes the font the active drawing font. The shared DrawFont and bFontDrawMode take
            ' the font, and the main menu shows its name as the checked entry in place of the
            ' standard font.
            Case ATEFontList.eAction.Use
                DrawFont = selFont
                oMain.toolsmnuUsedFont.Enabled = True
                bFontDrawMode = True
                oMain.toolmnuStandardFont.Checked = False
                oMain.toolsmnuUsedFont.Text = DrawFont.Name
                oMain.toolsmnuUsedFont.Checked = True

                oMain.SendFadeMessage(selFont.Name & " activated.", False)
            Case ATEFontList.eAction.ColorsUsed
                ' The dialog works on its own ATEFont copy of the font, which is disposed once the
                ' modal dialog closes.
                Dim sel As New ATEFont(selFont)
                Dim frm As New ColorsUsed(sel)
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
                sel.Dispose()

            ' ANSI export reuses SavePreview; the flag only switches the file type and the way the
            ' preview bytes are produced.
            Case ATEFontList.eAction.ExportAnsi
                SavePreview(selFont, FontList.SelectedFontIdx, True)

        End Select
    End Sub

    ''' <summary>
    ''' Handles the edit panel's buttons and menu commands. Font-level actions are re-routed through
    ''' ContextMenuSelection with sender Nothing. Character-level actions change the canvas, the
    ''' work font or the copy-mode state. The canvas is repainted after every action.
    ''' </summary>
    Public Sub ActionTriggered(sender As Object, action As AnsiFontEditPanel.eAction)
        Select Case action
            Case AnsiFontEditPanel.eAction.Delete
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.Delete)
            Case AnsiFontEditPanel.eAction.Duplicate
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.Duplicate)
            Case AnsiFontEditPanel.eAction.ExportFont
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.SaveFont)
            Case AnsiFontEditPanel.eAction.ExportTDF
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.ExportTDF)
            Case AnsiFontEditPanel.eAction.Properties
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.Properties)
            Case AnsiFontEditPanel.eAction.RemapColors
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.RemapColors)
            Case AnsiFontEditPanel.eAction.SavePreview
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.SavePreview)
            Case AnsiFontEditPanel.eAction.Use
                ContextMenuSelection(sender:=Nothing, selFont:=FontList.SelectedFont, action:=ATEFontList.eAction.Use)

            ' Undoes everything CopyChar set up: both key handlers are removed, the main form
            ' takes keyboard input again and the prompt fades out. SelectedCharChanged calls this
            ' after a successful copy, and CopyCharModeKeydown calls it on Escape.
            Case AnsiFontEditPanel.eAction.AbortCopy
                bCopyCharMode = False
                oPaintSettings.FontManagerCopyCharMode = False
                RemoveHandler KeyDown, AddressOf CopyCharModeKeydown
                RemoveHandler Canvas.KeyDown, AddressOf CopyCharModeKeydown
                oMain.ResumeKeyInput()
                oMain.oFade.FadeOut()
            Case AnsiFontEditPanel.eAction.AbortEdit
                ' Discards the current edits by reading the font file from disk again, so the
                ' canvas shows the stored version of the selected character rather than the work
                ' font held in memory.
                Dim wf As New ATEFont()
                wf.ReadFontFile(ATEFontList.GetFontFileName(FontList.SelectedFont.ID))

                Dim oFont As AnsiFont = wf
                If oFont.Characters(pFontEditor.SelectedCharIdx).Defined Then
                    Canvas.Reset(oFont.Characters(pFontEditor.SelectedCharIdx).CharData)

                    ' The number of lines used decides whether the stored character has any
                    ' content; copy and delete are offered only when it does.
                    Dim w As Integer = Canvas.ColumnsUsed(True)
                    Dim h As Integer = Canvas.LinesUsed(False)

                    ' The canvas is kept at least 25 columns by 15 lines so there is room to edit.
                    ' For example, a 10x6 character is shown on a 25x15 canvas, while a 30x8 one
                    ' gets a 30x15 canvas.
                    If Canvas.AnsiWidth < 25 Or Canvas.AnsiHeight < 15 Then
                        Canvas.ResizeAnsi(Math.Max(Canvas.AnsiWidth, 25), Math.Max(Canvas.AnsiHeight, 15), False, False)
                    End If

                    Canvas.UnsavedChanges = False
                    If h > 0 Then
                        pFontEditor.btnCopyChar.Enabled = True
                        pFontEditor.btnDeleteChar.Enabled = True
                        pFontEditor.btnIconCopyChar.Enabled = True
                        pFontEditor.btnIconDeleteChar.Enabled = True
                        oMain.toolmnuCopyCharacter.Enabled = True
                        oMain.toolmnuDeleteCharacter.Enabled = True
                    Else
                        pFontEditor.btnCopyChar.Enabled = False
                        pFontEditor.btnDeleteChar.Enabled = False
                        pFontEditor.btnIconCopyChar.Enabled = False
                        pFontEditor.btnIconDeleteChar.Enabled = False
                        oMain.toolmnuCopyCharacter.Enabled = False
                        oMain.toolmnuDeleteCharacter.Enabled = False

                    End If

                    Canvas.PerformLayout()
                Else
                    ' An undefined character gives an empty 25x15 page with the font's baseline
                    ' shown, and nothing to copy or delete.
                    Canvas.Reset(New ScreenCharPage(25, 15))
                    Canvas.ShowBaseLine = True
                    Canvas.BaseLine = oFont.BaseLineHeight
                    Canvas.PerformLayout()
                    pFontEditor.btnCopyChar.Enabled = False
                    pFontEditor.btnDeleteChar.Enabled = False
                    pFontEditor.btnIconCopyChar.Enabled = False
                    pFontEditor.btnIconDeleteChar.Enabled = False
                    oMain.toolmnuCopyCharacter.Enabled = False
                    oMain.toolmnuDeleteCharacter.Enabled = False

                End If
                ' After an abort nothing is pending, so all save and abort controls are disabled
                ' and both the copy and edit flags in the paint settings are cleared.
                pFontEditor.btnSaveChar.Enabled = False
                pFontEditor.btnAbortChar.Enabled = False
                pFontEditor.btnIconSaveChar.Enabled = False
                pFontEditor.btnIconAbortChar.Enabled = False
                oMain.toolmnuSaveCharacter.Enabled = False
                oMain.toolmnuSaveFont.Enabled = False
                oPaintSettings.FontManagerCopyCharMode = False
                oPaintSettings.FontManagerEditMode = False


            Case AnsiFontEditPanel.eAction.AddCol
                AddColumn()
            Case AnsiFontEditPanel.eAction.AddRow
                AddRow()
            Case AnsiFontEditPanel.eAction.CopyChar
                ' Starts copy mode. Keys on the page and on the canvas now pick the target
                ' character through CopyCharModeKeydown. The main form stops its own key handling
                ' so typing does not draw on the canvas, and the canvas gets focus to receive the
                ' keys. The copy itself happens in SelectedCharChanged once a target is chosen.
                bCopyCharMode = True
                AddHandler KeyDown, AddressOf CopyCharModeKeydown
                AddHandler Canvas.KeyDown, AddressOf CopyCharModeKeydown
                oMain.StopKeyInput()
                oPaintSettings.FontManagerCopyCharMode = True
                oMain.oFade.Label = "Select Target Character from the List above"
                oMain.oFade.FadeIn()
                Canvas.Focus()
            Case AnsiFontEditPanel.eAction.DelCol
                RemoveColumn()
            Case AnsiFontEditPanel.eAction.DelRow
                RemoveRow()
            Case AnsiFontEditPanel.eAction.EditFont
                pFontEditor.Mode = AnsiFontEditPanel.eMode.Edit
                bEditMode = True
            ' Leaving edit mode also clears any pending copy-mode flag on this page.
            Case AnsiFontEditPanel.eAction.EndEdit
                pFontEditor.Mode = AnsiFontEditPanel.eMode.View
                bEditMode = False
                bCopyCharMode = False
            Case AnsiFontEditPanel.eAction.SaveChar
                SaveCharacter()
            Case AnsiFontEditPanel.eAction.SaveFont
                SaveFont()
            Case AnsiFontEditPanel.eAction.HrdSpc
                ' The hard-space display follows the global setting, and the canvas image is
                ' rebuilt so the change shows at once.
                _Canvas.ShowHardSpaces = oSettings.ShowHardSpaces
                _Canvas.RedrawImage()
            Case AnsiFontEditPanel.eAction.DelChar
                DeleteCharacter()
        End Select
        _Canvas.Invalidate()

    End Sub

    ''' <summary>
    ''' Switches the whole UI between view mode and edit mode. Entering edit mode locks the font
    ''' list and most main menus, shows the font editor menu, collapses the list panel and picks a
    ''' start character; leaving reverses this. The collapse is why SplitterDistanceChanged ignores
    ''' moves while Panel1 is collapsed.
    ''' </summary>
    Public Sub ModeChanged(Sender As Object, newMode As AnsiFontEditPanel.eMode)
        If newMode = AnsiFontEditPanel.eMode.Edit Then
            ' ASCII fonts are edited in ASCII mode with fixed colors: foreground 7 and background
            ' 0 are forced when editing starts.
            If FontList.SelectedFont.FontType = eAnsiFontTypes.AsciiFont Then
                Canvas.ASCIIMode = True
                oMain.ColorSelection1.ToggleAsciiEditLabel(True)
                If oPaintSettings.ForeColor <> 7 Then oPaintSettings.ForeColor = 7
                If oPaintSettings.BackColor Then oPaintSettings.BackColor = 0

            Else
                Canvas.ASCIIMode = False
                oMain.ColorSelection1.ToggleAsciiEditLabel(False)


            End If
            FontList.Enabled = False
            Canvas.PerformLayout()
            oMain.toolmnu_h_File.Enabled = False
            oMain.toolmnu_h_Edit.Enabled = False
            oMain.toolmnu_h_extras.Enabled = False
            oMain.toolmnu_h_FontManager.Enabled = False
            oMain.toolmnu_h_Fonts.Enabled = False
            oMain.toolmnu_h_Window.Enabled = False
            oMain.toolmnuColorsUsed.Enabled = False

            oMain.toolmnu_h_FontEditor.Visible = True
            oPaintSettings.FontManagerEditMode = True
            ' Hiding the list panel gives the editor the full height while editing. The selection
            ' is cleared, and the font-change state is reset for the new editing session.
            SplitList.Panel1Collapsed = True
            pFontEditor.SelectedChar = -1
            UnsavedFontChanges = False
            pFontEditor.btnSaveFont.Enabled = False
            oMain.toolmnuSaveFont.Enabled = False

            ' Editing starts at the first defined character, or at code 33 ('!') when the font has
            ' none. Code 33 is the lowest code, because SaveCharacter stores code c at index c -
            ' 33.
            If pFontEditor.FirstDefinedChar <> -1 Then
                pFontEditor.SelectedChar = pFontEditor.FirstDefinedChar
            Else
                pFontEditor.SelectedChar = 33
            End If
            pFontEditor.AdjustPanelLayouts()

        Else
            oMain.ColorSelection1.ToggleAsciiEditLabel(False)
            FontList.Enabled = True
            SplitList.Panel1Collapsed = False
            pFontEditor.AdjustPanelLayouts()
            oMain.toolmnu_h_File.Enabled = True
            oMain.toolmnu_h_Edit.Enabled = True
            oMain.toolmnu_h_extras.Enabled = True
            oMain.toolmnu_h_FontManager.Enabled = True
            oMain.toolmnu_h_Fonts.Enabled = True
            oMain.toolmnu_h_Window.Enabled = True
            oMain.toolmnuColorsUsed.Enabled = True


            oMain.toolmnu_h_FontEditor.Visible = False
            oPaintSettings.FontManagerEditMode = False
            oMain.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the edit panel's selected character changes. In edit mode it first offers to
    ''' save unsaved canvas changes into the character just left. In copy mode it then copies the
    ''' canvas content into the new selection. Finally it loads the selected character of the work
    ''' font into the canvas and sets the buttons and menu items to match.
    ''' </summary>
    Public Sub SelectedCharChanged(Sender As Object, e As EventArgs)
        Dim bProceed As Boolean = True
        Dim bOverwriteprogramatically As Boolean = False
        If bEditMode Then
            ' Yes saves the canvas into PreviousChar, the character the canvas still shows. Cancel
            ' restores the previous selection and skips both the copy and the reload. No drops the
            ' changes, and the new character is loaded over them.
            If Canvas.Scr.UnsavedChanges Then

                Select Case MsgBox("There are unsaved changes to the current character. " & vbCrLf &
                                   "Do you want to save them first?", MsgBoxStyle.YesNoCancel, "Save Changes")

                    Case MsgBoxResult.Yes
                        SaveCharacter(pFontEditor.PreviousChar)
                    Case MsgBoxResult.Cancel
                        bProceed = False
                        pFontEditor.RevertSelectChar()
                    Case Else

                End Select
            End If
            ' In copy mode the canvas still holds the source character (PreviousChar), and the new
            ' selection is the target.
            If bCopyCharMode And bProceed Then
                Dim targetChar As String = Chr(pFontEditor.SelectedChar)
                Dim sourceChar As String = Chr(pFontEditor.PreviousChar)
                Dim idx As Integer = pFontEditor.WorkFont.Characters.FindListIndex(Chr(pFontEditor.SelectedChar))
                Dim bChExists As Boolean = False
                ' A target not found in the character list is passed over, and the selection loads
                ' as usual.
                If idx <> -1 Then
                    bChExists = pFontEditor.WorkFont.Characters(idx).Defined
                    ' A copy onto the same character is refused with a message. An existing target
                    ' needs confirmation, while an empty target is filled without asking.
                    If targetChar = sourceChar Then
                        oMain.SendFadeMessage("Source and Target Characters are the Same!", True)
                    ElseIf bChExists Then
                        If MsgBox("There already exists a definition for character '" & targetChar & "'." & vbCrLf & " Do you want to overwrite it?", MsgBoxStyle.YesNo, "Character Exists") = MsgBoxResult.Yes Then
                            bOverwriteprogramatically = True
                        End If
                    Else
                        bOverwriteprogramatically = True
                    End If

                    If bOverwriteprogramatically Then

                        ' Only the used region of the canvas is copied: th lines by tw columns. A
                        ' drawing 7 wide and 5 high on a 25x15 canvas therefore gives a 7x5
                        ' character. An empty canvas (th = 0) copies nothing.
                        Dim tw As Integer = Canvas.ColumnsUsed(True)
                        Dim th As Integer = Canvas.LinesUsed(False)
                        If th > 0 Then
                            ' The target is cleared first and then rebuilt as th rows, each an
                            ' array of tw cloned cells. CharData is indexed row first, then
                            ' column, while the canvas takes column first, then row.
                            pFontEditor.WorkFont.Characters(idx).DeleteChar()
                            pFontEditor.WorkFont.Characters(idx).Defined = True
                            pFontEditor.WorkFont.Characters(idx).MaxHeight = th
                            pFontEditor.WorkFont.Characters(idx).MaxWidth = tw
                            pFontEditor.WorkFont.Characters(idx).CharData = New ArrayList(th)
                            For i As Integer = 0 To th - 1
                                Dim lst(tw - 1) As ScreenChar
                                pFontEditor.WorkFont.Characters(idx).CharData.Add(lst)
                                For j As Integer = 0 To tw - 1
                                    pFontEditor.WorkFont.Characters(idx).CharData(i)(j) = New ScreenChar
                                    CType(pFontEditor.WorkFont.Characters(idx).CharData(i)(j), ScreenChar).Clone(Canvas.Scr.ScreenChar(j, i))
                                Next
                            Next
                            ' The font preview has to be regenerated. The target's letter
                            ' checkbox, named "c" plus the character code, is ticked to show that
                            ' it is now defined.
                            pFontEditor.WorkFont.PreviewInvalid = True

                            CType(InterfaceRoutines.controlByName("c" & Asc(targetChar), pFontEditor.pLetters, 3), System.Windows.Forms.CheckBox).Checked = True
                            UnsavedFontChanges = True
                            Canvas.UnsavedChanges = True
                            oPaintSettings.FontManagerCopyCharMode = False
                            pFontEditor.CopyFontMode = False
                            ' Refreshes the preview either through the canvas-based preview page
                            ' or as a bitmap. If the bitmap render fails, the old image stays in
                            ' place.
                            Dim ataf As ATEFont = CType(pFontEditor.WorkFont, ATEFont)
                            If UseICanvas4FntPreview Then
                                pFontEditor.pagePreview.LoadAteFont(CType(ataf, AnsiFont))
                            Else
                                Dim bmp As Image = Nothing
                                Try
                                    bmp = ataf.CreatePreviewImage("", 7, 0)
                                Catch ex As Exception

                                End Try
                                If bmp IsNot Nothing Then
                                    pFontEditor.picPreview.Image = CType(bmp.Clone, Image)
                                End If
                            End If
                            ' Copy mode ends after one copy. The load below then shows the target
                            ' and keeps it marked unsaved, because bOverwriteprogramatically is
                            ' set.
                            ActionTriggered(Nothing, AnsiFontEditPanel.eAction.AbortCopy)
                            oMain.SendFadeMessage("Character definition successfully copied from '" & Chr(pFontEditor.PreviousChar) & "' to '" & targetChar & "'", False)
                        End If
                    Else
                        ' When the overwrite is declined or source and target are the same, the
                        ' old selection is restored and nothing else happens.
                        pFontEditor.RevertSelectChar()
                        Return
                    End If
                End If

            End If
        End If
        If bProceed Then

            ' Loads the newly selected character into the canvas; SelectedCharIdx is -1 when no
            ' valid character is selected.
            If pFontEditor.SelectedCharIdx <> -1 Then
                pFontEditor.btnSaveChar.Enabled = False
                pFontEditor.btnIconSaveChar.Enabled = False
                oMain.toolmnuSaveCharacter.Enabled = False

                If pFontEditor.WorkFont.Characters(pFontEditor.SelectedCharIdx).Defined Then
                    ' The canvas is reset to the stored cells, but never smaller than its minimum
                    ' size.
                    Canvas.Scr.Reset(New ScreenCharPage(pFontEditor.WorkFont.Characters(pFontEditor.SelectedCharIdx).CharData), Canvas.MinCanvasSize)
                    Dim w As Integer = Canvas.Scr.ColumnsUsed(True)
                    Dim h As Integer = Canvas.Scr.LinesUsed(False)
                    ' A freshly copied character stays marked unsaved, so the user still has to
                    ' save it. Any other loaded character counts as clean.
                    If Not bOverwriteprogramatically Then
                        Canvas.Scr.UnsavedChanges = False
                    Else
                        Canvas.Scr.UnsavedChanges = True

                    End If
                    ' A non-zero baseline height turns the baseline guide on at that height; zero
                    ' hides it.
                    If pFontEditor.WorkFont.BaseLineHeight Then
                        Canvas.ShowBaseLine = True
                        Canvas.BaseLine = pFontEditor.WorkFont.BaseLineHeight
                    Else
                        Canvas.ShowBaseLine = False
                    End If
                    Canvas.Invalidate()
                    If h > 0 Then
                        pFontEditor.btnCopyChar.Enabled = True
                        pFontEditor.btnDeleteChar.Enabled = True
                        pFontEditor.btnIconCopyChar.Enabled = True
                        pFontEditor.btnIconDeleteChar.Enabled = True
                        oMain.toolmnuCopyCharacter.Enabled = True
                        oMain.toolmnuDeleteCharacter.Enabled = True
                    Else
                        pFontEditor.btnCopyChar.Enabled = False
                        pFontEditor.btnDeleteChar.Enabled = False
                        pFontEditor.btnIconCopyChar.Enabled = False
                        pFontEditor.btnIconDeleteChar.Enabled = False
                        oMain.toolmnuCopyCharacter.Enabled = False
                        oMain.toolmnuDeleteCharacter.Enabled = False

                    End If
                Else

                    ' An undefined character opens as an empty 25x15 page with the baseline shown.
                    ' It is marked clean, and copy and delete are disabled.
                    Canvas.Reset(New ScreenCharPage(25, 15))
                    Canvas.ShowBaseLine = True
                    Canvas.BaseLine = pFontEditor.WorkFont.BaseLineHeight
                    Canvas.PerformLayout()
                    Canvas.UnsavedChanges = False
                    pFontEditor.btnCopyChar.Enabled = False
                    pFontEditor.btnDeleteChar.Enabled = False
                    pFontEditor.btnIconCopyChar.Enabled = False
                    pFontEditor.btnIconDeleteChar.Enabled = False
                    oMain.toolmnuCopyCharacter.Enabled = False
                    oMain.toolmnuDeleteCharacter.Enabled = False
                End If

                ' Focus goes back to the main form so that keyboard drawing on the canvas works
                ' again.
                If bEditMode Then oMain.SetFocus()

            End If
        End If
    End Sub

    Public Sub AnsiFontChanged(Sender As Object, e As EventArgs)

    End Sub

    Public Sub CharacterChanged(sender As Object, hasChanges As Boolean)
    End Sub
#End Region

#Region "Events Subs"
    ''' <summary>
    ''' Shows the properties dialog filled from the font and, on OK, writes changes back. If no
    ''' field differs, nothing is written. Otherwise the font is updated and saved to its own font
    ''' file, its font index entry is updated, and the preview, the list row and the editor are
    ''' refreshed.
    ''' </summary>
    Public Sub UpdateFontProperties(selFont As AnsiFont, selIdx As Integer)
        Dim frmFontProperties As New FontProperties
        frmFontProperties.pDates.Visible = True
        frmFontProperties.txtFontName.Text = selFont.Name
        frmFontProperties.txtCreatedBy.Text = selFont.CreatedBy
        frmFontProperties.txtDateCreated.Text = selFont.DateCreated
        frmFontProperties.txtLastChanged.Text = selFont.LastChanged
        frmFontProperties.txtLetterSpacing.Value = selFont.LetterSpacing
        frmFontProperties.txtAllowOverLap.Checked = selFont.AllowOverLap
        frmFontProperties.txtSpaceWidth.Value = selFont.SpaceWidth
        frmFontProperties.txtEmptyLineHeight.Value = selFont.EmptyLineHeight
        frmFontProperties.txtBaseLineHeight.Value = selFont.BaseLineHeight
        frmFontProperties.chkUpperEqLower.Checked = selFont.UpperEqLower
        frmFontProperties.txtLineSpacing.Value = selFont.LineSpacing
        frmFontProperties.lblFontID.Text = selFont.ID
        ' The upper/lower choice is preset only when the font maps both cases to one; otherwise
        ' the dialog keeps its default radio state.
        If selFont.UpperEqLower Then
            If selFont.AllCase = eLetterCase.UpperCase Then
                frmFontProperties.rUpper.Checked = True
            Else
                frmFontProperties.rLower.Checked = True
            End If
        End If

        If selFont.FontType = eAnsiFontTypes.AnsiFont Then
            frmFontProperties.rAnsi.Checked = True
        Else
            frmFontProperties.rASCII.Checked = True
        End If

        With frmFontProperties
            Dim res As DialogResult = frmFontProperties.ShowDialog
            If res = Windows.Forms.DialogResult.OK Then
                Application.UseWaitCursor = True
                Dim FontTyp As eAnsiFontTypes = eAnsiFontTypes.AnsiFont
                If .rASCII.Checked Then FontTyp = eAnsiFontTypes.AsciiFont
                Dim Lettercase As eLetterCase = eLetterCase.UpperCase
                If .rLower.Checked Then Lettercase = eLetterCase.LowerCase

                Dim idx As Integer = FontList.SelectedFontIdx
                ' Compares every editable field with the dialog, so an OK without edits costs no
                ' file write.
                If selFont.Name = .txtFontName.Text And selFont.CreatedBy = .txtCreatedBy.Text And selFont.FontType = FontTyp And
                    selFont.SpaceWidth = .txtSpaceWidth.Value And selFont.LetterSpacing = .txtLetterSpacing.Value And
                    selFont.EmptyLineHeight = .txtEmptyLineHeight.Value And
                    selFont.UpperEqLower = .chkUpperEqLower.Checked And
                    selFont.AllCase = Lettercase And selFont.AllowOverLap = .txtAllowOverLap.Checked And
                    selFont.BaseLineHeight = .txtBaseLineHeight.Value And .txtLineSpacing.Value = selFont.LineSpacing Then
                    ' keine re-writes wenn kein änderung
                Else

                    selFont.Name = .txtFontName.Text
                    selFont.CreatedBy = .txtCreatedBy.Text
                    ' The preview is marked stale only for fields that change how text renders:
                    ' type, letter spacing, overlap, line spacing or the case mapping. A plain
                    ' rename or author change keeps the old preview.
                    If selFont.FontType <> FontTyp Or
                       selFont.LetterSpacing <> .txtLetterSpacing.Value Or
                       selFont.AllowOverLap <> .txtAllowOverLap.Checked Or
                       selFont.LineSpacing <> .txtLineSpacing.Value Or
                       .chkUpperEqLower.Checked <> selFont.UpperEqLower Or
                       (.chkUpperEqLower.Checked = selFont.UpperEqLower And Lettercase <> selFont.AllCase) Then
                        selFont.PreviewInvalid = True
                    End If

                    ' This runs before AllowOverLap is assigned, so the test sees the old value.
                    ' Smushing points are recalculated only when overlap changes from off to on.
                    If Not selFont.AllowOverLap And .txtAllowOverLap.Checked Then selFont.ReCalcSmushingPoints()
                    selFont.FontType = FontTyp
                    selFont.AllCase = Lettercase
                    selFont.UpperEqLower = .chkUpperEqLower.Checked
                    selFont.LetterSpacing = CInt(.txtLetterSpacing.Value)

                    selFont.AllowOverLap = .txtAllowOverLap.Checked
                    selFont.LineSpacing = CInt(.txtLineSpacing.Value)
                    selFont.SpaceWidth = CInt(.txtSpaceWidth.Value)
                    selFont.EmptyLineHeight = CInt(.txtEmptyLineHeight.Value)
                    selFont.BaseLineHeight = CInt(.txtBaseLineHeight.Value)
                    ' The font is saved through an ATEFont wrapper to the file named after its ID,
                    ' and then its entry in the index database is updated.
                    Dim af As New ATEFont(selFont)
                    af.WriteFontFile(ATEFontList.GetFontFileName(selFont.ID))
                    FntMgr.UpdateFontIndexDB(af, False)

                    RefreshPreview(selIdx, False)
                    FontList.UpdateItem(selFont)

                    ' Raising the selection event again pushes the changed font into the edit
                    ' panel through SelectedFontChanged.
                    FontList.RaiseSelectedFontChangedEvent()
                    oMain.SendFadeMessage("Font Properties Updated Successfully", False)
                End If
                oMain.SetFocus()
                Application.UseWaitCursor = False

            End If
        End With
    End Sub

    ''' <summary>
    ''' Applies the color mapping chosen in a dialog to the font. The font is then saved to its font
    ''' file and index entry in the same way as in UpdateFontProperties, and a preview refresh is
    ''' forced.
    ''' </summary>
    Public Sub RemapColors(selFont As AnsiFont, selIdx As Integer)
        Dim colfrm As New ReColorMap
        If colfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            selFont.ColorReMap(colfrm.ColorMapps)
            Dim af As New ATEFont(selFont)
            af.WriteFontFile(ATEFontList.GetFontFileName(selFont.ID))
            FntMgr.UpdateFontIndexDB(af, False)
            selFont.PreviewInvalid = True
            RefreshPreview(selIdx, True)
            UseWaitCursor = False
            Cursor = Cursors.Default


            oMain.SendFadeMessage("Color Map Applied", False)
        End If
    End Sub

    ''' <summary>
    ''' Copies the font, names the copy "&lt;name&gt; Copy", adds it through AddFont and selects it
    ''' by the copy's ID.
    ''' </summary>
    Sub DuplicateFont(ByVal selFont As AnsiFont, selIdx As Integer)
        Application.UseWaitCursor = True

        Dim tmp As New AnsiFont(selFont)


        Dim n As String = tmp.Name.Trim & " Copy"
        If n = tmp.Name Then
            n = Strings.Left(n, 24).Trim & "2"
        End If
        tmp.Name = n
        AddFont(tmp, n)
        FontList.SelectItem(FontList.GetFontIndexByID(tmp.ID), False)

        Application.UseWaitCursor = False
        oMain.SendFadeMessage("Font Duplicated", False)


    End Sub

    ''' <summary>
    ''' After confirmation the list removes the entry at the given index; selFont is used only for
    ''' the prompt text.
    ''' </summary>
    Public Sub DeleteFont(selFont As AnsiFont, selIdx As Integer)
        If MsgBox("Are you sure that you want to delete the font '" & selFont.Name & "'?", MsgBoxStyle.YesNo, "Delete Font") = MsgBoxResult.Yes Then

            FontList.DeleteItem(selIdx)
        End If
    End Sub

    ''' <summary>
    ''' Exports one font by copying its existing backing file (the list item's sFileName) to the
    ''' chosen path rather than serializing the object again.
    ''' </summary>
    Public Sub SaveFont(selFont As AnsiFont, selIdx As Integer)
        SaveFontDialog.CheckPathExists = True
        SaveFontDialog.RestoreDirectory = True
        SaveFontDialog.OverwritePrompt = True
        SaveFontDialog.Title = "Save Single Font"
        SaveFontDialog.FileName = FileProcessing.FileNameCleaner(selFont.Name) & ".atef"
        SaveFontDialog.Filter = "ATE Font File (*.atef)|*.atef|All Files (*.*)|*.*"
        SaveFontDialog.FilterIndex = 0

        If SaveFontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim sFile As String = SaveFontDialog.FileName
            Application.UseWaitCursor = True

            ' The save dialog has already asked before overwriting, so an existing target is
            ' deleted first; File.Copy without overwrite would fail on it. If the delete or the
            ' copy fails, the method stops with a message and resets the wait cursor.
            Try
                If File.Exists(sFile) Then File.Delete(sFile)
            Catch ex As Exception
                MsgBox("Unable to Delete File " & sFile, MsgBoxStyle.OkOnly, "Error")
                Application.UseWaitCursor = False
                Return
            End Try

            Try
                Dim sSourceFile As String = FontList.items.Items(selIdx).sFileName
                File.Copy(sSourceFile, sFile)
                oMain.SendFadeMessage(sFile & " saved.", False)
            Catch ex As Exception
                MsgBox("Unable to Save Font File " & sFile, MsgBoxStyle.OkOnly, "Error")
                Application.UseWaitCursor = False
                Return
            End Try
            Application.UseWaitCursor = False

        End If

    End Sub
    ''' <summary>
    ''' Saves a preview of the font, either as a PNG image or, with bANSIformat, as raw ANSI bytes.
    ''' The dialog's file name and filter follow the chosen format.
    ''' </summary>
    Public Sub SavePreview(selFont As AnsiFont, selIdx As Integer, Optional bANSIformat As Boolean = False)
        SaveFontDialog.CheckPathExists = True
        SaveFontDialog.RestoreDirectory = True
        SaveFontDialog.OverwritePrompt = True
        SaveFontDialog.Title = "Save Font Preview"
        If Not bANSIformat Then
            SaveFontDialog.FileName = FileProcessing.FileNameCleaner(selFont.Name) & ".png"
            SaveFontDialog.Filter = "PNG Bitmap (*.png)|*.png|All Files (*.*)|*.*"
        Else
            SaveFontDialog.FileName = FileProcessing.FileNameCleaner(selFont.Name) & ".ans"
            SaveFontDialog.Filter = "ANSI (*.ans)|*.ans|All Files (*.*)|*.*"

        End If

        SaveFontDialog.FilterIndex = 0

        If SaveFontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim ataf As ATEFont
            Dim sFile As String = SaveFontDialog.FileName
            Application.UseWaitCursor = True
            If File.Exists(sFile) Then File.Delete(sFile)
            ' The cast needs selFont to be an ATEFont instance at run time.
            ataf = CType(selFont, ATEFont)
            If Not bANSIformat Then
                Dim bmp As Bitmap = ataf.CreatePreviewImage("", 7, 0)
                bmp.Save(sFile, Imaging.ImageFormat.Png)
                bmp.Dispose()
            Else
                ' The ANSI preview is rendered in the current paint colors, while the PNG preview
                ' uses fixed foreground 7 on background 0.
                Dim ansi() As Byte = ataf.CreatePreviewAnsi(CByte(oPaintSettings.ForeColor), CByte(oPaintSettings.BackColor))
                File.WriteAllBytes(sFile, ansi)

            End If
            ataf.Dispose()
            ataf = Nothing
            oMain.SendFadeMessage(sFile & " saved.", False)
            Application.UseWaitCursor = False
        End If

    End Sub
    ''' <summary>
    ''' Converts the font to TDF with TDFFont and writes the bytes through FileProcessing.WriteFile.
    ''' The target is deleted first because the dialog has already confirmed the overwrite.
    ''' </summary>
    Public Sub ExportTDF(selFont As AnsiFont, selIdx As Integer)
        SaveTDFDialog.CheckPathExists = True
        SaveTDFDialog.RestoreDirectory = True
        SaveTDFDialog.OverwritePrompt = True
        SaveTDFDialog.Title = "Export TheDraw Font File (.TDF)"
        SaveTDFDialog.FileName = FileProcessing.FileNameCleaner(selFont.Name) & ".tdf"
        SaveTDFDialog.Filter = "TheDraw Font File (*.tdf)|*.tdf|All Files (*.*)|*.*"
        SaveTDFDialog.FilterIndex = 0

        If SaveTDFDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim sFile As String = SaveTDFDialog.FileName
            Try
                If File.Exists(sFile) Then File.Delete(sFile)
            Catch ex As Exception
                MsgBox("Unable to Delete File " & sFile, MsgBoxStyle.OkOnly, "Error")
                Return
            End Try

            Try
                Application.UseWaitCursor = True

                Dim ba As Byte()
                Dim tdf As New TDFFont(selFont)

                ba = tdf.toByteArray

                Dim res() As String = FileProcessing.WriteFile(sFile, ba, True, 0, False, True, False, 0, 100, 1, 1)
                ' A first result element of "-4" is treated as failure. Otherwise the second
                ' element holds the path actually written, which the final message shows.
                If res(0) = "-4" Then
                    MsgBox("Unable to Save Font File " & sFile, MsgBoxStyle.OkOnly, "Error")
                    Application.UseWaitCursor = False
                    Return
                Else
                    sFile = res(1)
                End If

                Application.UseWaitCursor = False

            Catch ex As Exception
                MsgBox("Unable to Save Font File " & sFile, MsgBoxStyle.OkOnly, "Error")
                Application.UseWaitCursor = False
                Return
            End Try
            oMain.SendFadeMessage(sFile & " Saved.", False)

        End If
    End Sub

    ''' <summary>
    ''' Entry point of the import command; FontImports does all the work.
    ''' </summary>
    Public Sub ImportFont()
        FontImports()

    End Sub
    ''' <summary>
    ''' Creates a new, empty font from the properties dialog. The date panel is hidden because the
    ''' font has no dates yet, and Cancel creates nothing.
    ''' </summary>
    Public Sub AddNewFont()

        Dim frmFontProperties As New FontProperties
        frmFontProperties.pDates.Visible = False
        frmFontProperties.chkUpperEqLower.Checked = False

        With frmFontProperties
            Dim res As DialogResult = frmFontProperties.ShowDialog

            Select Case res
                Case Windows.Forms.DialogResult.OK
                    Application.UseWaitCursor = True
                    Dim FontTyp As eAnsiFontTypes = eAnsiFontTypes.AnsiFont
                    If .rASCII.Checked Then FontTyp = eAnsiFontTypes.AsciiFont
                    ' Name, author and type go into the constructor. The remaining dialog values
                    ' are copied one by one before AddFont puts the font into the list.
                    Dim newfont As New AnsiFont(.txtFontName.Text, .txtCreatedBy.Text, FontTyp)
                    newfont.LetterSpacing = CInt(.txtLetterSpacing.Value)
                    newfont.AllowOverLap = .txtAllowOverLap.Checked
                    newfont.SpaceWidth = CInt(.txtSpaceWidth.Value)
                    newfont.EmptyLineHeight = CInt(.txtEmptyLineHeight.Value)
                    newfont.BaseLineHeight = CInt(.txtBaseLineHeight.Value)
                    newfont.LineSpacing = CInt(.txtLineSpacing.Value)
                    Dim tmp_AllCases As eLetterCase = eLetterCase.UpperCase
                    If .rLower.Checked Then tmp_AllCases = eLetterCase.LowerCase
                    newfont.AllCase = tmp_AllCases
                    newfont.UpperEqLower = .chkUpperEqLower.Checked
                    AddFont(newfont, "")
                    Application.UseWaitCursor = False

                Case Windows.Forms.DialogResult.Cancel
            End Select
        End With
    End Sub

#End Region
#Region "Methods"
    ''' <summary>
    ''' Every font that reaches the list passes through here: manual creation, duplication and
    ''' import. Pending input is processed only when GetInputState reports some, so imports of many
    ''' fonts keep the window responsive without pumping messages after every single font.
    ''' </summary>
    Sub AddFont(f As AnsiFont, Optional fontname As String = "")
        FontList.AddItem(f, fontname)
        FontList.Invalidate()
        If Win32Imports.GetInputState() Then Application.DoEvents()
        oMain.SetFocus()
    End Sub
    ''' <summary>
    ''' Refreshes the preview of the font at idx, or of the selected font by default. With the
    ''' canvas preview, the preview page reloads the font from its file when that file exists.
    ''' Otherwise only the picture box of the selected font is changed.
    ''' </summary>
    Public Sub RefreshPreview(Optional idx As Integer = -1, Optional bForceUpdate As Boolean = False)
        If idx = -1 Then idx = FontList.SelectedFontIdx
        If idx = -1 Then Exit Sub ' no font selected (empty collection): nothing to preview
        Dim fontId As String = FontList.items.Items(idx).sID

        If UseICanvas4FntPreview Then
            Dim sfn As String = ATEFont.GetFontFileName(fontId)
            If File.Exists(sfn) Then
                pFontEditor.pagePreview.LoadAteFont(sfn)
            End If

        Else
            Dim bmp As Bitmap = Nothing
            Try
            Catch ex As Exception
            End Try
            ' Refreshing another index leaves the editor alone, because the picture box always
            ' belongs to the selected font.
            If idx = FontList.SelectedFontIdx Then
                If bmp IsNot Nothing Then
                    pFontEditor.picPreview.Image = CType(bmp.Clone, Image)
                Else
                    pFontEditor.picPreview.Image = Nothing
                End If
                pFontEditor.Picture = CType(pFontEditor.picPreview.Image, Bitmap)

            End If
            If bmp IsNot Nothing Then bmp.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Widens the canvas by one column and moves the cursor into the new last column. Once the
    ''' width is above the minimum canvas size, the delete-column button, icon and menu item are
    ''' enabled.
    ''' </summary>
    Public Sub AddColumn()
        Dim newWidth As Integer = Canvas.AnsiWidth + 1
        Canvas.ResizeAnsi(newWidth, Canvas.AnsiHeight, True, True)
        If newWidth > Canvas.MinCanvasSize.Width And Not pFontEditor.btnDelCol.Enabled Then pFontEditor.btnDelCol.Enabled = True
        If newWidth > Canvas.MinCanvasSize.Width And Not oMain.toolmnuDeleteColumn.Enabled Then oMain.toolmnuDeleteColumn.Enabled = True
        If newWidth > Canvas.MinCanvasSize.Width And Not pFontEditor.btnIconDelCol.Enabled Then pFontEditor.btnIconDelCol.Enabled = True
        Canvas.CursorLocation = New Point(newWidth - 1, Canvas.CursorLocation.Y)
        pFontEditor.Invalidate()
        If Canvas.Focused = False Then oMain.SetFocus()
    End Sub

    ''' <summary>
    ''' Works like AddColumn for one extra line; the cursor moves to the new last line.
    ''' </summary>
    Public Sub AddRow()
        Dim newHeight As Integer = Canvas.AnsiHeight + 1
        Canvas.ResizeAnsi(Canvas.AnsiWidth, newHeight, True, True)
        If newHeight > Canvas.MinCanvasSize.Height And Not pFontEditor.btnDelRow.Enabled Then pFontEditor.btnDelRow.Enabled = True
        If newHeight > Canvas.MinCanvasSize.Height And Not oMain.toolmnuDeleteRow.Enabled Then oMain.toolmnuDeleteRow.Enabled = True
        If newHeight > Canvas.MinCanvasSize.Height And Not pFontEditor.btnIconDelRow.Enabled Then pFontEditor.btnIconDelRow.Enabled = True
        Canvas.CursorLocation = New Point(Canvas.CursorLocation.X, newHeight - 1)
        pFontEditor.Invalidate()
        If Canvas.Focused = False Then oMain.SetFocus()
    End Sub

    ''' <summary>
    ''' Narrows the canvas by one column, never below one column. When the new width equals the
    ''' minimum canvas size, deleting columns is disabled. A cursor that stood in the removed column
    ''' is pulled back: going from width 41 to 40 moves a cursor at x = 40 to x = 39.
    ''' </summary>
    Public Sub RemoveColumn()
        If Canvas.AnsiWidth > 1 Then

            Dim newWidth As Integer = Canvas.AnsiWidth - 1
            Canvas.ResizeAnsi(newWidth, Canvas.AnsiHeight, True, True)
            If newWidth = Canvas.MinCanvasSize.Width Then
                pFontEditor.btnDelCol.Enabled = False
                pFontEditor.btnIconDelCol.Enabled = False
                oMain.toolmnuDeleteColumn.Enabled = False

            End If
            If Canvas.CursorLocation.X > newWidth - 1 Then Canvas.CursorLocation = New Point(newWidth - 1, Canvas.CursorLocation.Y)

            pFontEditor.Invalidate()
            If Canvas.Focused = False Then oMain.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Works like RemoveColumn for lines. The height never goes below one, delete-row is disabled
    ''' at the minimum height, and the cursor row is clamped to the new last line.
    ''' </summary>
    Public Sub RemoveRow()
        If Canvas.AnsiHeight > 1 Then

            Dim newHeight As Integer = Canvas.AnsiHeight - 1
            Canvas.ResizeAnsi(Canvas.AnsiWidth, newHeight, True, True)
            If newHeight = Canvas.MinCanvasSize.Height Then
                pFontEditor.btnDelRow.Enabled = False
                pFontEditor.btnIconDelRow.Enabled = False
                oMain.toolmnuDeleteRow.Enabled = False


            End If
            If Canvas.CursorLocation.Y > newHeight - 1 Then Canvas.CursorLocation = New Point(Canvas.CursorLocation.X, newHeight - 1)

            pFontEditor.Invalidate()
            If Canvas.Focused = False Then oMain.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected character's definition from the work font after confirmation, clears
    ''' the canvas to 25x15 and marks the font as changed, so Save Font becomes enabled. The prompt
    ''' appears only when the list's selected font has that character defined; otherwise the method
    ''' only refocuses.
    ''' </summary>
    Public Sub DeleteCharacter()
        Dim bConfirmed As Boolean = False
        If FontList.SelectedFont.Characters(pFontEditor.SelectedCharIdx).Defined Then
            If MsgBox("Are you sure that you want to remove the definition for character '" & Chr(pFontEditor.SelectedChar) & "'?", MsgBoxStyle.YesNo, "Clear/Delete Character") = MsgBoxResult.Yes Then
                bConfirmed = True
            End If
        End If
        If bConfirmed Then
            pFontEditor.WorkFont.Characters(pFontEditor.SelectedCharIdx).DeleteChar()
            UnsavedFontChanges = True
            Canvas.Reset(New ScreenCharPage(25, 15))
            CType(InterfaceRoutines.controlByName("c" & pFontEditor.SelectedChar.ToString, pFontEditor.pLetters, 3), System.Windows.Forms.CheckBox).Checked = False
            pFontEditor.btnSaveChar.Enabled = False
            pFontEditor.btnCopyChar.Enabled = False
            pFontEditor.btnSaveFont.Enabled = True
            pFontEditor.btnIconSaveFont.Enabled = True
            pFontEditor.btnDeleteChar.Enabled = False
            pFontEditor.btnIconSaveChar.Enabled = False
            pFontEditor.btnIconCopyChar.Enabled = False
            pFontEditor.btnIconDeleteChar.Enabled = False
            oMain.toolmnuSaveCharacter.Enabled = False
            oMain.toolmnuCopyCharacter.Enabled = False
            oMain.toolmnuSaveFont.Enabled = True
            oMain.toolmnuDeleteCharacter.Enabled = False
            Dim ataf As ATEFont = CType(pFontEditor.WorkFont, ATEFont)
            If UseICanvas4FntPreview Then
                pFontEditor.pagePreview.LoadAteFont(ataf)
            Else
                Dim bmp As Image = Nothing
                Try
                    bmp = ataf.CreatePreviewImage("", 7, 0)
                Catch ex As Exception
                End Try
                If bmp IsNot Nothing Then
                    pFontEditor.picPreview.Image = CType(bmp.Clone, Image)
                End If
            End If
            oMain.SendFadeMessage("Character Definition for '" & Chr(pFontEditor.SelectedChar) & "' deleted.", False)
        End If
        If Canvas.Focused = False Then oMain.SetFocus()
    End Sub

    ''' <summary>
    ''' Writes the canvas into the work font as the definition of charCode, or of the selected
    ''' character when charCode is -1. The character list starts at code 33, so 'A' (65) is stored
    ''' at index 32. Only the used w by h region is stored. An empty canvas (h = 0) leaves the
    ''' character deleted and its checkbox unticked.
    ''' </summary>
    Public Sub SaveCharacter(Optional ByVal charCode As Integer = -1)
        Application.UseWaitCursor = True
        If Win32Imports.GetInputState() Then Application.DoEvents()
        Dim w As Integer = Canvas.ColumnsUsed(True)

        Dim h As Integer = Canvas.LinesUsed(True)
        ' Canvas edits count as font changes even when SelectedCharChanged calls this for a
        ' character that is no longer selected.
        If Canvas.UnsavedChanges Then UnsavedFontChanges = True
        If charCode = -1 Then charCode = pFontEditor.SelectedChar
        Dim idx As Integer = charCode - 33


        ' The old definition is always cleared first, so a shrunk drawing keeps no cells from the
        ' previous version.
        pFontEditor.WorkFont.Characters(idx).DeleteChar()
        If h = 0 Then
            CType(InterfaceRoutines.controlByName("c" & charCode.ToString, pFontEditor.pLetters, 3), System.Windows.Forms.CheckBox).Checked = False

        Else

            pFontEditor.WorkFont.Characters(idx).Defined = True
            pFontEditor.WorkFont.Characters(idx).MaxHeight = h
            pFontEditor.WorkFont.Characters(idx).MaxWidth = w
            pFontEditor.WorkFont.Characters(idx).CharData = New ArrayList(h)

            For i As Integer = 0 To h - 1
                Dim lst(w - 1) As ScreenChar
                For j As Integer = 0 To w - 1
                    Dim clr As Byte = CByte(Canvas.Scr.ScreenChar(j, i).ForeColor(False))
                    Dim bck As Byte = CByte(Canvas.Scr.ScreenChar(j, i).BackColor)
                    Dim ch As Byte = Canvas.Scr.ScreenChar(j, i).DosChar
                    ' Blank cells, meaning a space or FntMgr.EndMarker on background 0, are stored
                    ' with foreground 7 whatever color they had on the canvas, so empty cells look
                    ' the same in every character.
                    If (ch = 32 Or ch = FntMgr.EndMarker) And bck = 0 Then
                        If clr <> 7 Then clr = 7
                    End If
                    lst(j) = New ScreenChar(ch, clr, bck, False, False)
                Next
                pFontEditor.WorkFont.Characters(idx).CharData.Add(lst)
            Next

            ' Smushing points are derived from the new cells, and the character's checkbox is
            ' ticked to show it is defined.
            pFontEditor.WorkFont.Characters(idx).UpdateSmushPoints()
            CType(InterfaceRoutines.controlByName("c" & charCode.ToString, pFontEditor.pLetters, 3), System.Windows.Forms.CheckBox).Checked = True
        End If


        Dim ataf As ATEFont = CType(pFontEditor.WorkFont, ATEFont)
        If UseICanvas4FntPreview Then
            pFontEditor.pagePreview.LoadAteFont(ataf)
        Else
            Dim bmp As Image = Nothing
            Try
                bmp = ataf.CreatePreviewImage("", 7, 0)
            Catch ex As Exception
            End Try
            If bmp IsNot Nothing Then
                pFontEditor.picPreview.Image = CType(bmp.Clone, Image)
            End If
        End If

        ' After saving, the canvas counts as clean. Pending input is processed only when
        ' GetInputState reports some.
        Canvas.UnsavedChanges = False
        Application.UseWaitCursor = False
        If Canvas.Focused = False Then oMain.SetFocus()
        If Win32Imports.GetInputState() Then Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Commits pending edits to the font. Unsaved canvas content is first saved into the selected
    ''' character. If anything in the font has changed, the change date is stamped, smushing points
    ''' are recalculated for the whole font, the list item is updated and the preview refreshed.
    ''' Without changes nothing happens.
    ''' </summary>
    Public Sub SaveFont()
        If Canvas.UnsavedChanges Then
            UnsavedFontChanges = True
            SaveCharacter()
            Canvas.UnsavedChanges = False
        End If
        If UnsavedFontChanges Then
            pFontEditor.WorkFont.LastChanged = Now
            Dim ataf As ATEFont
            With pFontEditor.WorkFont
                .ReCalcSmushingPoints()
                Dim idx As Integer = FontList.SelectedFontIdx
                ' The list item takes the work font. The save controls are disabled afterwards
                ' because nothing is left pending.
                FontList.UpdateItem(pFontEditor.WorkFont)

                ataf = CType(pFontEditor.WorkFont, ATEFont)

                If UseICanvas4FntPreview Then
                    pFontEditor.pagePreview.LoadAteFont(ataf)

                Else
                    Dim bmp As Image = Nothing
                    Try
                        bmp = ataf.CreatePreviewImage("", 7, 0)
                    Catch ex As Exception
                    End Try
                    If bmp IsNot Nothing Then
                        pFontEditor.picPreview.Image = CType(bmp.Clone, Image)
                    End If
                End If
            End With

            UnsavedFontChanges = False
            pFontEditor.btnSaveFont.Enabled = False
            pFontEditor.btnIconSaveFont.Enabled = False
            oMain.toolmnuSaveFont.Enabled = False
            oMain.SendFadeMessage("Font Saved.", False)
        End If
    End Sub


#Region "Import Fonts"

    ''' <summary>
    ''' Imports any number of font files. Each selected file gets a FontLoader with the importer
    ''' that matches its extension, and runs on its own thread; the importers only parse files and
    ''' queue the resulting fonts. This UI-thread method drains AddFontQueue and passes each font to
    ''' AddNewImportedFont until the shared counter shows all work is done. It then shows the
    ''' summary and selects the last imported font.
    ''' </summary>
    Sub FontImports()
        Dim lastImportedID As String = ""

        OpenImportFontDialog.FileName = ""
        OpenImportFontDialog.Filter = "Font File (.TDF;.AFNT;.ATEF;.FIGLET;.ZIP;.FLF;.FIG;.TDFX)|*.TDF;*.AFNT;*.ATEF;*.FIGLET;*.FLF;*.FIG;*.ZIP;*.TDFX|All Files (*.*)|*.*"
        OpenImportFontDialog.FilterIndex = 0
        OpenImportFontDialog.RestoreDirectory = True
        OpenImportFontDialog.Multiselect = True
        OpenImportFontDialog.CheckFileExists = True

        OpenImportFontDialog.Title = "Select Supported Fonts File to Import (TheDraw Font, Figlet Font, ATE Font, TDF Tool Font)"

        If OpenImportFontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim sFiles() As String = OpenImportFontDialog.FileNames
            If sFiles.Length > 0 Then

                ' Each run starts with fresh counters, so the summary covers only this run.
                FntImportRes = New FontImportResults
                Application.UseWaitCursor = True
                Dim oldcursor As Cursor = oMain.Cursor
                oMain.Cursor = Cursors.WaitCursor
                FontList.SuspendLayout()
                Try
                    For Each fileName As String In sFiles
                        Dim fl As Object = Nothing
                        Application.DoEvents()
                        If File.Exists(fileName) Then
                            ' The extension picks the importer. Zip files go to Import_FigLet_Font
                            ' with the zipped type, and any unknown extension is also tried by
                            ' Import_FigLet_Font.
                            Select Case Path.GetExtension(fileName).ToUpper

                                Case ".TDF"
                                    fl = New FontLoader(fileName, eFontFileTypes.TheDraw, AddressOf Import_TDF_Font)

                                Case ".TDFX"
                                    fl = New FontLoader(fileName, eFontFileTypes.TDFX, AddressOf Import_TDFX_Font)

                                Case ".AFNT"
                                    fl = New FontLoader(fileName, eFontFileTypes.AnsiFont, AddressOf Import_Ansi_Font)

                                Case ".ATEF"
                                    fl = New FontLoader(fileName, eFontFileTypes.ATEFont, AddressOf Import_ATE_Font)

                                Case ".FIGLET", ".FLF", ".FIG"
                                    fl = New FontLoader(fileName, eFontFileTypes.Figlet, AddressOf Import_FigLet_Font)

                                Case ".ZIP"
                                    fl = New FontLoader(fileName, eFontFileTypes.FigletZipped, AddressOf Import_FigLet_Font)

                                Case Else
                                    fl = New FontLoader(fileName, eFontFileTypes.Figlet, AddressOf Import_FigLet_Font)

                            End Select
                            Dim t As ParameterizedThreadStart
                            Dim th As Thread

                            ' The counter is raised here on the UI thread before the thread
                            ' starts, so the wait loop cannot read zero while a file has not yet
                            ' begun. Each importer lowers it once in its Finally.
                            Interlocked.Increment(fontIItemProc)
                            t = New ParameterizedThreadStart(AddressOf FontImportLaunch)
                            th = New Thread(t)
                            th.IsBackground = False
                            th.Start(fl)
                        End If
                        Application.DoEvents()
                        If FntImportRes.bImportAbort Then Exit For
                    Next
                    Dim bWaiting As Boolean = True
                    ' Each pass reads the counter under the lock and then drains the queue.
                    ' Importers queue their fonts before they lower the counter, so the drain that
                    ' follows a zero reading still picks up the last fonts.
                    While bWaiting
                        SyncLock NumFilesMutex
                            If fontIItemProc > 0 Then
                                bWaiting = True

                            Else
                                bWaiting = False
                            End If
                        End SyncLock
                        While AddFontQueue.Count > 0
                            Dim fnt As AnsiFont = Nothing
                            If AddFontQueue.TryDequeue(fnt) Then
                                If fnt IsNot Nothing Then
                                    lastImportedID = fnt.ID
                                    AddNewImportedFont(fnt)
                                End If
                                Application.DoEvents()
                            End If
                        End While
                        ' While work is pending, the loop waits up to 100 ms on WaitObject, or
                        ' less if a loader pulses at zero, and keeps the window responsive between
                        ' passes.
                        If bWaiting Then
                            Monitor.Enter(WaitObject)
                            Monitor.Wait(WaitObject, 100)
                            Application.DoEvents()
                            Monitor.Exit(WaitObject)
                        End If
                    End While
                    ' Marks the run complete so that LoadFinished builds the summary.
                    FntImportRes.bLoadFinished = True

                Catch ex As Exception
                    MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))
                End Try
                FontList.ResumeLayout(True)
                FontList.PerformLayout()

                Application.UseWaitCursor = False
                oMain.Cursor = oldcursor
                ' The summary dialog appears only when the confirmation setting is on. Afterwards
                ' the last font taken from the queue is selected; if no font was imported, the
                ' selection stays as it was.
                LoadFinished(oSettings.DefaultAskConfirmation)
                If lastImportedID = "" Then
                Else
                    FontList.SelectItem(FontList.GetFontIndexByID(lastImportedID), False)
                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' Job passed to FontImportLaunch. It holds the file path, the font file type (also used in the
    ''' loader thread's name) and the importer delegate that receives the path.
    ''' </summary>
    Public Class FontLoader
        Public Property Del As delReadFontFile
        Public Property File As String = ""
        Public Property Typ As eFontFileTypes
        ''' <summary>
        ''' Empty job with no delegate and a type value of -1.
        ''' </summary>
        Public Sub New()
            _Del = Nothing
            _File = ""
            _Typ = CType(-1, eFontFileTypes)
        End Sub
        Public Sub New(f As String, t As eFontFileTypes, d As delReadFontFile)
            _Del = d
            _File = f
            _Typ = t
        End Sub

        ''' <summary>
        ''' Signature of every importer. It receives the file path and reports results only through
        ''' AddFontQueue and the shared counter.
        ''' </summary>
        Public Delegate Sub delReadFontFile(sFile As String)
    End Class


    Private Delegate Sub delReadFontFile(sFile As String)


    ''' <summary>
    ''' Reads a TDF file, which can hold several fonts, and queues each one. The reader's dialog and
    ''' error messages are switched off because this runs on a loader thread. The Finally always
    ''' lowers the pending counter and wakes the UI loop when it reaches zero, whether the file
    ''' loaded or not.
    ''' </summary>
    Public Sub Import_TDF_Font(sFileName As String)
        Try
            Try
                Dim tdffile As New TDFFontFile("")
                tdffile.ShoWDialogMessages = False
                tdffile.ShowErrorMessages = False
                Dim tdfAnsiFonts As AnsiFonts
                Dim oldcount As Integer = FontList.items.Count
                tdfAnsiFonts = tdffile.ImportTDF(sFileName)
                If tdfAnsiFonts.Count > 0 Then
                    For i As Integer = 0 To tdfAnsiFonts.Count - 1
                        AddFontQueue.Enqueue(tdfAnsiFonts(i))
                    Next

                End If

            Catch ex As Exception
                MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))
            End Try
        Finally
            ' The decrement and the zero test happen under the same lock the UI loop reads under,
            ' so the loop never sees the counter between them.
            SyncLock NumFilesMutex
                Interlocked.Decrement(fontIItemProc)
                If fontIItemProc = 0 Then
                    Monitor.Enter(WaitObject)
                    Monitor.Pulse(WaitObject)
                    Monitor.Exit(WaitObject)
                End If
            End SyncLock
        End Try
    End Sub
    ''' <summary>
    ''' Loads a single ANSI font file; a Nothing result is not queued. The counter handling in the
    ''' Finally matches Import_TDF_Font.
    ''' </summary>
    Public Sub Import_Ansi_Font(sFileName As String)
        Try
            Dim fnt As AnsiFont
            Dim afnts As New AnsiFonts
            fnt = afnts.LoadSingleItem(sFileName)
            If fnt IsNot Nothing Then AddFontQueue.Enqueue(fnt)
        Catch ex As Exception
            MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))

        Finally
            SyncLock NumFilesMutex
                Interlocked.Decrement(fontIItemProc)
                If fontIItemProc = 0 Then
                    Monitor.Enter(WaitObject)
                    Monitor.Pulse(WaitObject)
                    Monitor.Exit(WaitObject)
                End If
            End SyncLock
        End Try
    End Sub
    ''' <summary>
    ''' Reads a TDFX bundle: a sequence of blocks, each made of a 4-byte length followed by that
    ''' many bytes of a compressed, binary-serialized AnsiFont. A producer task reads the blocks
    ''' into filterQueue, and a consumer task decompresses and deserializes them into AddFontQueue.
    ''' Files under 100 bytes are skipped.
    ''' </summary>
    Public Sub Import_TDFX_Font(sFileName As String)
        Try
            Dim lengthBytes As Byte() = New Byte(3) {}
            Dim fileLength As Long = New System.IO.FileInfo(sFileName).Length
            Dim filterLength As Long = 0
            Dim bContinue As Boolean = True
            Dim bProducing As Boolean = True
            If fileLength < 100 Then bContinue = False
            If bContinue Then
                Dim bf As BinaryFormatter
                Dim dcmp As Byte()
                Dim ms As MemoryStream
                Using filterQueue As New BlockingCollection(Of Byte())
                    Using tskproduce As Task = Task.Factory.StartNew(Sub()
                                                                         ' The producer counts itself and each block it reads
                                                                         ' as pending work. The consumer lowers the counter
                                                                         ' for each block it decodes or fails on, and the
                                                                         ' producer lowers it once when it finishes. A
                                                                         ' 3-block file therefore raises the counter by 4
                                                                         ' here, on top of the unit from FontImports.
                                                                         Interlocked.Increment(fontIItemProc)
                                                                         Using fs As New System.IO.FileStream(sFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                                                         Do
                                                                             'Filterlength ermitteln
                                                                             fs.Read(lengthBytes, 0, 4)
                                                                             ' The four length bytes are turned into hex text and
                                                                             ' then into the block length, which sizes the buffer
                                                                             ' for the block that follows.
                                                                             filterLength = BinFunctions.ConvertHexToDec(BinFunctions.ConvertByteArrayToHex(lengthBytes, ""))
                                                                             Dim Filter(CInt(filterLength - 1)) As Byte
                                                                             'elemente passen zum decomprimieren vorbereiten
                                                                             fs.Read(Filter, 0, CInt(filterLength))
                                                                             filterQueue.Add(Filter)
                                                                             Interlocked.Increment(fontIItemProc)
                                                                             ' Reading stops when fewer than four bytes remain
                                                                             ' for another length field. CompleteAdding then
                                                                             ' tells the consumer that no more blocks will come.
                                                                             If fs.Position + 4 > fileLength Then Exit Do
                                                                         Loop
                                                                         filterQueue.CompleteAdding()
                                                                         fs.Close()
                                                                         fs.Dispose()
                                                                         End Using
                                                                         ' bProducing lets the consumer tell a queue that is
                                                                         ' empty but still being filled from one that is
                                                                         ' finished.
                                                                         bProducing = False
                                                                         Interlocked.Decrement(fontIItemProc)
                                                                     End Sub)
                        ' Consumer loop: it takes a block when one is queued, decompresses it,
                        ' deserializes it through AnsiFontBinder and queues the font. An empty
                        ' queue ends the loop only after the producer has finished. The abort flag
                        ' ends it at once and sets the counter to zero, so the UI loop stops
                        ' waiting.
                        Using tskconsum As Task = Task.Factory.StartNew(Sub()
                                                                            Try
                                                                                Dim bContinue2 As Boolean = True
                                                                                While bContinue2
                                                                                    Dim FilterTemp2() As Byte = Nothing
                                                                                    If filterQueue.Count > 0 Then
                                                                                        Try
                                                                                            FilterTemp2 = filterQueue.Take
                                                                                            bContinue2 = True
                                                                                        Catch ex As Exception
                                                                                            bContinue2 = False
                                                                                        End Try
                                                                                    Else
                                                                                        bContinue2 = False

                                                                                    End If
                                                                                    If FntImportRes.bImportAbort Then
                                                                                        bContinue2 = False
                                                                                        fontIItemProc = 0
                                                                                    End If
                                                                                    If bContinue2 Then
                                                                                        Try
                                                                                            dcmp = BinFunctions.DecompressByte(FilterTemp2)
                                                                                            If dcmp IsNot Nothing Then
                                                                                                ms = New MemoryStream
                                                                                                ms.Write(dcmp, 0, dcmp.Length)
                                                                                                ms.Position = 0
                                                                                                bf = New BinaryFormatter
                                                                                                bf.Binder = New AnsiFontBinder
                                                                                                Dim subfnt As Object = bf.Deserialize(ms)
                                                                                                AddFontQueue.Enqueue(CType(subfnt, AnsiFont))
                                                                                                Interlocked.Decrement(fontIItemProc)
                                                                                            End If

                                                                                        Catch ex As Exception
                                                                                            Interlocked.Decrement(fontIItemProc)
                                                                                        End Try
                                                                                    End If
                                                                                    ' The consumer keeps polling while the producer is
                                                                                    ' still running or blocks remain; otherwise the
                                                                                    ' bundle is done and the run is flagged as finished.
                                                                                    If (bProducing Or filterQueue.Count > 0) And Not bContinue2 And Not FntImportRes.bImportAbort Then
                                                                                        bContinue2 = True

                                                                                    ElseIf Not bContinue2 Then
                                                                                        FntImportRes.bLoadFinished = True
                                                                                        Return
                                                                                    End If
                                                                                End While
                                                                            Catch iox As InvalidOperationException
                                                                            Catch ex As Exception
                                                                                MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))
                                                                            End Try
                                                                        End Sub)
                            Try
                                ' Waits for both tasks before the Using blocks dispose them and
                                ' the queue. Exceptions from the wait are caught here, and the
                                ' outer Finally still lowers the file's counter unit.
                                Task.WaitAll(tskproduce, tskconsum)
                            Catch ex As Exception
                            End Try

                        End Using

                    End Using
                End Using

            End If


        Catch ex As Exception
            MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))
        Finally
            SyncLock NumFilesMutex
                Interlocked.Decrement(fontIItemProc)
                If fontIItemProc = 0 Then
                    Monitor.Enter(WaitObject)
                    Monitor.Pulse(WaitObject)
                    Monitor.Exit(WaitObject)
                End If
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' Reads one ATE font file and queues it, with the same counter handling as the other
    ''' importers.
    ''' </summary>
    Public Sub Import_ATE_Font(sFileName As String)
        Try
            Dim ateFont As New ATEFont
            ateFont.ReadFontFile(sFileName)
            AddFontQueue.Enqueue(CType(ateFont, AnsiFont))
        Catch ex As Exception
            MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))
        Finally
            SyncLock NumFilesMutex
                Interlocked.Decrement(fontIItemProc)
                If fontIItemProc = 0 Then
                    Monitor.Enter(WaitObject)
                    Monitor.Pulse(WaitObject)
                    Monitor.Exit(WaitObject)
                End If
            End SyncLock
        End Try

    End Sub
    ''' <summary>
    ''' Builds an AnsiFont from the file through FigletFont and queues it. FontImports also routes
    ''' zip files and unknown extensions here.
    ''' </summary>
    Public Sub Import_FigLet_Font(sFileName As String)
        Try
            Dim lf As New FigletFont(New FileInfo(sFileName))
            Dim smallcount As Integer = FontList.items.Count
            Dim af As AnsiFont = lf.AnsiFont
            AddFontQueue.Enqueue(af)


        Catch ex As Exception
            MyErrorResultsHandler(New MyOwnErrorHandler(Assembly.GetExecutingAssembly(), MethodBase.GetCurrentMethod(), ex, ""))
        Finally
            SyncLock NumFilesMutex
                Interlocked.Decrement(fontIItemProc)
                If fontIItemProc = 0 Then
                    Monitor.Enter(WaitObject)
                    Monitor.Pulse(WaitObject)
                    Monitor.Exit(WaitObject)
                End If
            End SyncLock
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the thread started by FontImports. It hands the job to a background MTA thread with
    ''' the highest priority, named from the file type plus "_Loader", which invokes the importer
    ''' delegate inside a task and waits for it. This method returns right after starting that
    ''' thread; completion is tracked only through the shared counter.
    ''' </summary>
    Public Sub FontImportLaunch(p As Object)
        Dim loader As FontLoader = CType(p, FontLoader)

        Dim th As New Thread(Sub()
                                 Using tsk As Task = Task.Factory.StartNew(Sub()
                                                                               loader.Del.Invoke(loader.File)
                                                                           End Sub)
                                     Task.WaitAll(tsk)
                                 End Using
                             End Sub
                             )
        th.IsBackground = True
        th.SetApartmentState(ApartmentState.MTA)
        th.Name = loader.Typ.ToString & "_Loader"
        th.Priority = ThreadPriority.Highest
        th.Start()

    End Sub

    ''' <summary>
    ''' Removes control characters (codes 0 to 31) and surrounding spaces from a name. For example,
    ''' "Block" followed by two NUL characters and a space becomes "Block".
    ''' </summary>
    Public Function Cleantitle(sString As String) As String
        Dim s As String = sString.ToString
        For i As Integer = 0 To 31
            s = s.Replace(Chr(i), "")
        Next
        s = s.Trim
        Return s
    End Function

    ''' <summary>
    ''' Decides how an imported font enters the list when its name or ID is already taken. The
    ''' DefaultExists setting gives the rule: "d" adds a duplicate, "o" overwrites, "s" skips, "r"
    ''' renames, and "a" asks in a dialog whose Yes, No, Ignore, Retry and Abort mean o, s, d, r or
    ''' abort. A font whose name and ID are both new is simply added. Each outcome raises its own
    ''' counter and adds a " - name" line to FntImportRes for the summary.
    ''' </summary>
    Public Sub AddNewImportedFont(newfont As AnsiFont)
        newfont.Name = Cleantitle(newfont.Name)
        Dim existIdx As Integer = FontList.items.FindIdxByName(newfont.Name)
        Dim idIDX As Integer = FontList.items.FindIdxByID(newfont.ID.ToString)
        Dim setting As String = oSettings.DefaultExists
        With FntImportRes
            Threading.Interlocked.Increment(.numprocessed)
        End With

        ' A clash on either the name or the ID counts. Both are looked up after control characters
        ' have been stripped from the name.
        If existIdx <> -1 Or idIDX <> -1 Then
            Select Case setting
                Case "d", "s", "o", "r"
                    setting = setting
                Case "a"
                    Dim msg As String = ""

                    If existIdx <> -1 And idIDX <> -1 Then
                        msg = "A Font with the title '" & newfont.Name & "' and also" & vbCrLf &
                              "the same same ID (" & newfont.ID & ") already exists in the collection." & vbCrLf &
                              "What would you like to do now?"
                    ElseIf (existIdx <> -1) Then
                        msg = "A Font with the title '" & newfont.Name & "' but different ID already exists in the collection." & vbCrLf &
                              "What would you like to do now?"
                    Else
                        msg = "Font '" & newfont.Name & "' exists in the current collection (same id: " & newfont.ID & "), but with a different name ('" & FontList.items.Items(idIDX).sName & "')." & vbCrLf &
                              "What would you like to do now?"
                    End If
                    ' The wait cursor is lifted while the question is shown and set again
                    ' afterwards.
                    Application.UseWaitCursor = False
                    Dim mdlmsg As New NorviVio.ModalMessage(msg, "Font Exists", NorviVio.ModalMessage.eButtonPanel.YesNoIgnoreRetryAbort, NorviVio.ModalMessage.eIcon.Question)
                    Dim res As System.Windows.Forms.DialogResult = mdlmsg.ShowDialog
                    Application.UseWaitCursor = True
                    Select Case res
                        Case Windows.Forms.DialogResult.Yes
                            setting = "o"
                        Case Windows.Forms.DialogResult.No
                            setting = "s"
                        Case Windows.Forms.DialogResult.Ignore
                            setting = "d"
                        Case Windows.Forms.DialogResult.Retry
                            setting = "r"
                        Case Windows.Forms.DialogResult.Abort
                            ' Abort only sets the flag. This font is not added, and the TDFX
                            ' consumer and LoadFinished react to the flag.
                            FntImportRes.bImportAbort = True
                    End Select

            End Select
            If Not FntImportRes.bImportAbort Then
                Select Case setting
                    Case "d" 'allow duplicate
                        With FntImportRes
                            .sImportDupes += " - " & newfont.Name & vbCrLf
                            ' When the ID already exists, a clone is added instead of the imported
                            ' object itself.
                            If idIDX <> -1 Then
                                AddFont(newfont.Clone, "")
                            Else
                                AddFont(newfont, "")
                            End If
                            Threading.Interlocked.Increment(.numdupes)
                        End With

                    Case "o" 'overwrite
                        With FntImportRes
                            .sImportOver += " - " & newfont.Name & vbCrLf
                            Dim idx As Integer = -1
                            ' A match on the name only deletes the old font's stored file by its
                            ' ID and reuses its list slot; a match on the ID reuses that slot
                            ' directly. The imported font is then stored, and the slot takes over
                            ' its ID, author, dates, type and character list.
                            If idIDX = -1 Then
                                'delete old

                                Dim delid As String = FontList.items.Items(existIdx).sID
                                FntMgr.DeleteAteFont(delid, True)
                                'add new
                                idx = existIdx
                            Else
                                idx = idIDX
                            End If

                            FntMgr.UpdateAteFont(CType(newfont, ATEFont), False)
                            FontList.items.Items(idx).sID = newfont.ID
                            FontList.items.Items(idx).sCreatedBy = newfont.CreatedBy
                            FontList.items.Items(idx).dCreated = newfont.DateCreated
                            FontList.items.Items(idx).dUpdated = newfont.LastChanged
                            FontList.items.Items(idx).eTyp = newfont.FontType
                            FontList.items.Items(idx).sChars = newfont.AvailableCharList
                            Threading.Interlocked.Increment(.numover)
                        End With

                    Case "s" 'skip
                        With FntImportRes
                            .sImportSkipped += " - " & newfont.Name & vbCrLf
                            Threading.Interlocked.Increment(.numskipped)
                        End With

                    Case "r" 'rename
                        ' Renaming appends a number, starting at 2, to a base of at most 24
                        ' characters; names longer than 25 are cut to 24. The number counts up
                        ' until no font has that name, so if "Block" is taken the font becomes
                        ' "Block2", then "Block3" and so on.
                        Dim t_title_baseline As String = newfont.Name
                        Dim t_title As String = newfont.Name
                        If t_title_baseline.Length > 25 Then t_title_baseline = Strings.Left(t_title_baseline, 24)
                        Dim idxcnt As Integer = 2
                        Dim t_title_indexed As String = t_title_baseline & idxcnt.ToString
                        Dim bDone As Boolean = False
                        Dim bSkipfont As Boolean = False
                        Do Until bDone
                            newfont.Name = t_title_indexed
                            Dim nameIdx As Integer = FontList.items.FindIdxByName(newfont.Name)
                            If nameIdx = -1 Then
                                bDone = True
                            Else
                                Threading.Interlocked.Increment(idxcnt)
                                'überprüfe "1" als neue char folge. falls 10, 100, etc sind, sollte etwas vom namen weggenommen werden, damit die nummer mit reinpasst.
                                If Strings.Left(idxcnt.ToString, 1) = "1" And Strings.Right(idxcnt.ToString, 1) = "0" Then
                                    If t_title_baseline.Length + idxcnt.ToString.Length > 25 Then
                                        t_title_baseline = Strings.Left(t_title_baseline, t_title_baseline.Length - 1)
                                        If t_title_baseline.Length = 0 Then
                                            bDone = True
                                            bSkipfont = True
                                        End If
                                    End If
                                End If
                                t_title_indexed = t_title_baseline & idxcnt.ToString

                            End If
                        Loop
                        If Not bSkipfont Then
                            With FntImportRes
                                .sImportRenamed += " - " & t_title & " -> " & t_title_indexed & vbCrLf
                                If idIDX <> -1 Then
                                    AddFont(newfont.Clone, "")
                                Else
                                    AddFont(newfont, "")
                                End If
                                Threading.Interlocked.Increment(.numrenamed)
                            End With
                        Else
                            With FntImportRes
                                .sImportSkipped += " - " & newfont.Name & vbCrLf
                                Threading.Interlocked.Increment(.numskipped)
                            End With
                        End If
                End Select


            End If
        Else
            ' With no clash, the font is added as it is and counted as freshly added.
            AddFont(newfont, "")
            With FntImportRes
                .sImportAdded += " - " & newfont.Name & vbCrLf
                Threading.Interlocked.Increment(.numadded)
            End With
        End If
    End Sub


    ''' <summary>
    ''' Builds the import summary once a run has finished: a header with the processed count, then
    ''' one section per non-empty outcome with its count and names. Both run flags are cleared
    ''' afterwards, so a second call without a new run does nothing.
    ''' </summary>
    Public Sub LoadFinished(bShowMsg As Boolean)
        If FntImportRes.bLoadFinished = True Then
            ' An aborted run gets its text built even when confirmations are off, but the dialog
            ' opens only when bShowMsg is set.
            If bShowMsg Or FntImportRes.bImportAbort Then
                With FntImportRes
                    If FntImportRes.bImportAbort Then
                        .loadmessage += "Font Import Aborted (" & FntImportRes.numprocessed & ")!" & vbCrLf & vbCrLf
                    Else
                        .loadmessage += "Font Import Finished (" & FntImportRes.numprocessed & ")!" & vbCrLf & vbCrLf
                    End If

                    If FntImportRes.numskipped > 0 Then
                        .loadmessage += "Skipped Fonts (" & FntImportRes.numskipped & ")" & vbCrLf &
                                    FntImportRes.sImportSkipped
                    End If
                    If FntImportRes.numrenamed > 0 Then
                        .loadmessage += "Auto-Renamed (" & FntImportRes.numrenamed & ")" & vbCrLf &
                                         FntImportRes.sImportRenamed
                    End If
                    If FntImportRes.numover > 0 Then
                        .loadmessage += "Overwritten (" & FntImportRes.numover & ")" & vbCrLf &
                                        FntImportRes.sImportOver
                    End If
                    If FntImportRes.numdupes > 0 Then
                        .loadmessage += "Duplicates (" & FntImportRes.numdupes & ")" & vbCrLf &
                                        FntImportRes.sImportDupes
                    End If
                    If FntImportRes.numadded > 0 Then
                        .loadmessage += "Fresh Added (" & FntImportRes.numadded & ")" & vbCrLf &
                                        FntImportRes.sImportAdded
                    End If


                End With
            End If
            FntImportRes.bLoadFinished = False
            FntImportRes.bImportAbort = False
            If bShowMsg Then
                Dim lmsg As New NorviVio.ModalMessage(FntImportRes.loadmessage, "Fonts Loaded", NorviVio.ModalMessage.eButtonPanel.Ok, NorviVio.ModalMessage.eIcon.Information)
                lmsg.ShowDialog()
                lmsg.Dispose()

            End If

        End If

    End Sub
#End Region
#End Region

#Region "keydown events"

    ''' <summary>
    ''' Key handler that is active only in copy mode. It turns a key press into a character code and
    ''' selects that character as the copy target. Ctrl and Alt combinations are ignored, and Escape
    ''' leaves copy mode.
    ''' </summary>
    Friend Sub CopyCharModeKeydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Control Or e.Modifiers = Keys.ControlKey Or e.Modifiers = Keys.Control Or e.Modifiers = Keys.Alt Then Exit Sub

        If e.KeyCode = Keys.Escape Then
            If bCopyCharMode Then
                pFontEditor.CopyFontMode = False
                ActionTriggered(Nothing, AnsiFontEditPanel.eAction.AbortCopy)
            End If
            Exit Sub
        End If
        Dim key As Byte = 0
        ' Letter keys report the uppercase code, and without Shift the code is lowered, so A gives
        ' 97 and Shift+A gives 65.
        If e.KeyValue >= 65 And e.KeyValue <= 90 Then
            key = CByte(e.KeyValue)
            If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
            Else
                key = CByte(Asc(CStr(Chr(e.KeyValue)).ToLower))
            End If

        Else
            ' Other keys map to the characters of a US layout: D2 gives '2' (50) and Shift+D2
            ' gives '@' (64). Keys not listed keep code 0 and are ignored.
            Select Case e.KeyCode
                Case Keys.Add
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 43
                    Else
                        key = 61
                    End If
                Case Keys.Subtract
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 95
                    Else
                        key = 45
                    End If
                Case Keys.OemQuotes
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 34
                    Else
                        key = 39
                    End If
                Case Keys.OemOpenBrackets
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 123
                    Else
                        key = 91
                    End If
                Case Keys.OemCloseBrackets

                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 125
                    Else
                        key = 93
                    End If

                ' Multiply yields '*' only with Shift; without Shift the code stays 0 and the key
                ' does nothing.
                Case Keys.Multiply
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then key = 42
                Case Keys.Oemplus
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 43
                    Else
                        key = 61
                    End If

                Case Keys.Oemcomma
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 60
                    Else
                        key = 44
                    End If
                Case Keys.OemMinus
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 95
                    Else

                        key = 45
                    End If

                Case Keys.OemPeriod, Keys.Decimal
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 62
                    Else
                        key = 46
                    End If
                Case Keys.Divide
                    key = 47
                Case Keys.OemSemicolon
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 58
                    Else
                        key = 59
                    End If
                Case Keys.OemQuestion
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 63
                    Else
                        key = 47
                    End If
                Case Keys.OemBackslash
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 124
                    Else
                        key = 92
                    End If
                Case Keys.OemPipe
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 124
                    Else
                        key = 92
                    End If
                Case Keys.Oemtilde
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 126
                    Else
                        key = 96
                    End If
                Case Keys.D1
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 33
                    Else
                        key = 49
                    End If
                Case Keys.D2
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 64
                    Else
                        key = 50
                    End If
                Case Keys.D3
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 35
                    Else
                        key = 51
                    End If
                Case Keys.D4
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 36
                    Else
                        key = 52
                    End If
                Case Keys.D5
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 37
                    Else
                        key = 53
                    End If
                Case Keys.D6
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 94
                    Else
                        key = 54
                    End If
                Case Keys.D7
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 38
                    Else
                        key = 55
                    End If
                Case Keys.D8
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 42
                    Else
                        key = 56
                    End If

                Case Keys.D9
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 40
                    Else
                        key = 57
                    End If

                Case Keys.D0
                    If e.Modifiers = Keys.Shift Or e.Modifiers = Keys.ShiftKey Then
                        key = 41
                    Else
                        key = 48
                    End If
            End Select
        End If


        ' Fonts that store one case for both (UpperEqLower) do not select letters of the other
        ' case. With AllCase LowerCase, codes 65 to 90 pass on unhandled; with UpperCase, codes 97
        ' to 122 do. Every other code marks the key handled and becomes the new selected
        ' character, which is the target SelectedCharChanged copies into.
        If bEditMode And bCopyCharMode And key <> 0 Then
            Dim AllowEvent As Boolean = False
            If pFontEditor.WorkFont.UpperEqLower Then
                Select Case pFontEditor.WorkFont.AllCase

                    Case eLetterCase.LowerCase

                        If key >= 65 And key <= 90 Then AllowEvent = True
                    Case eLetterCase.UpperCase

                        If key >= 97 And key <= 122 Then AllowEvent = True


                End Select
            End If
            If Not AllowEvent Then
                e.Handled = True
                pFontEditor.SelectedChar = key
            End If

        End If
    End Sub

#End Region

#Region "Canvas change events"
    ''' <summary>
    ''' Reacts to the canvas's unsaved-changes flag. Changes enable save-character and save-font and
    ''' mark the font as changed. A clean canvas disables only save-character, because the font may
    ''' still hold earlier unsaved characters. Copy and delete are offered only for a clean canvas
    ''' that has content.
    ''' </summary>
    Private Sub char_changes(sender As Object, hasChanges As Boolean)
        pFontEditor.HasChanges = hasChanges
        If hasChanges Then
            pFontEditor.btnSaveChar.Enabled = True
            UnsavedFontChanges = True
            pFontEditor.btnSaveFont.Enabled = True
            pFontEditor.btnIconSaveChar.Enabled = True
            pFontEditor.btnIconSaveFont.Enabled = True
            oMain.toolmnuSaveFont.Enabled = True
            oMain.toolmnuSaveCharacter.Enabled = True
        Else
            pFontEditor.btnSaveChar.Enabled = False
            pFontEditor.btnIconSaveChar.Enabled = False
            oMain.toolmnuSaveCharacter.Enabled = False

        End If
        If Canvas.LinesUsed(False) = 0 Then
            pFontEditor.btnCopyChar.Enabled = False
            pFontEditor.btnDeleteChar.Enabled = False
            pFontEditor.btnIconCopyChar.Enabled = False
            pFontEditor.btnIconDeleteChar.Enabled = False
            oMain.toolmnuDeleteCharacter.Enabled = False
            oMain.toolmnuCopyCharacter.Enabled = False

        End If
        If Not hasChanges AndAlso Canvas.LinesUsed(False) <> 0 Then
            pFontEditor.btnCopyChar.Enabled = True
            pFontEditor.btnDeleteChar.Enabled = True
            pFontEditor.btnIconCopyChar.Enabled = True
            pFontEditor.btnIconDeleteChar.Enabled = True
            oMain.toolmnuDeleteCharacter.Enabled = True
            oMain.toolmnuCopyCharacter.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enables every delete-row and delete-column control at once.
    ''' </summary>
    Private Sub canvas_CanvasFullScalable(Sender As Object, e As EventArgs)
        If Not pFontEditor.btnDelCol.Enabled Then pFontEditor.btnDelCol.Enabled = True
        If Not pFontEditor.btnDelRow.Enabled Then pFontEditor.btnDelRow.Enabled = True
        If Not pFontEditor.btnIconDelCol.Enabled Then pFontEditor.btnIconDelCol.Enabled = True
        If Not pFontEditor.btnIconDelRow.Enabled Then pFontEditor.btnIconDelRow.Enabled = True
        If Not oMain.toolmnuDeleteColumn.Enabled Then oMain.toolmnuDeleteColumn.Enabled = True
        If Not oMain.toolmnuDeleteRow.Enabled Then oMain.toolmnuDeleteRow.Enabled = True
    End Sub


    ''' <summary>
    ''' wlimit and hlimit say whether the width or the height is at its lower limit. Deleting
    ''' columns or rows is disabled for a side at its limit and enabled otherwise.
    ''' </summary>
    Private Sub canvas_CanvasScaleLimitReached(sender As Object, wlimit As Boolean, hlimit As Boolean)

        If wlimit Then
            If pFontEditor.btnDelCol.Enabled Then pFontEditor.btnDelCol.Enabled = False
            If pFontEditor.btnIconDelCol.Enabled Then pFontEditor.btnIconDelCol.Enabled = False
            If oMain.toolmnuDeleteColumn.Enabled Then oMain.toolmnuDeleteColumn.Enabled = False
        Else
            If Not pFontEditor.btnDelCol.Enabled Then pFontEditor.btnDelCol.Enabled = True
            If Not pFontEditor.btnIconDelCol.Enabled Then pFontEditor.btnIconDelCol.Enabled = True
            If Not oMain.toolmnuDeleteColumn.Enabled Then oMain.toolmnuDeleteColumn.Enabled = True

        End If
        If hlimit Then
            If pFontEditor.btnDelRow.Enabled Then pFontEditor.btnDelRow.Enabled = False
            If pFontEditor.btnIconDelRow.Enabled Then pFontEditor.btnIconDelRow.Enabled = False
            If oMain.toolmnuDeleteRow.Enabled Then oMain.toolmnuDeleteRow.Enabled = False
        Else
            If Not pFontEditor.btnDelRow.Enabled Then pFontEditor.btnDelRow.Enabled = True
            If Not pFontEditor.btnIconDelRow.Enabled Then pFontEditor.btnIconDelRow.Enabled = True
            If Not oMain.toolmnuDeleteRow.Enabled Then oMain.toolmnuDeleteRow.Enabled = True

        End If

    End Sub


#End Region

#Region "Routines"
    ''' <summary>
    ''' Builds the font manager layout: the font list in the upper split panel, the edit panel in
    ''' the lower one, and the page's canvas moved into the edit panel's canvas area. It hooks the
    ''' list, panel and canvas events, selects a start font and restores the stored splitter
    ''' position.
    ''' </summary>
    Private Sub CreateFontMgrControls()
        Canvas.Reset(New ScreenCharPage(25, 15))

        Canvas.Size = New Point(200, 240)
        Canvas.Invalidate()
        Me.OpenImportFontDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveBackupDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFontDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SaveTDFDialog = New System.Windows.Forms.SaveFileDialog()

        SplitList = New System.Windows.Forms.SplitContainer()

        FontList = New ATEFontList()
        FontList.Name = "FontList"
        FontList.Dock = Windows.Forms.DockStyle.Fill
        FontList.Location = New Point(0, 0)
        FontList.Name = "FntView"
        FontList.TabIndex = 0
        AddHandler FontList.SelectedFontChanged, AddressOf SelectedFontChanged
        AddHandler FontList.ContextMenuSelection, AddressOf ContextMenuSelection
        AddHandler FontList.FontsCountChanged, AddressOf FontCountChanged

        pFontEditor = New AnsiFontEditPanel()
        pFontEditor.Dock = Windows.Forms.DockStyle.Fill
        AddHandler pFontEditor.ModeChanged, AddressOf ModeChanged
        AddHandler pFontEditor.SelectedCharChanged, AddressOf SelectedCharChanged
        AddHandler pFontEditor.AnsiFontChanged, AddressOf AnsiFontChanged
        AddHandler pFontEditor.ActionTriggered, AddressOf ActionTriggered
        ' The TabPageType setter removes this handler and the others hooked here when the page
        ' turns back into a File page.
        AddHandler _Canvas.UnsavedChangesChanged, AddressOf char_changes


        If oMain IsNot Nothing Then
            oMain.sp.PerformAutoScale()
            Me.Width = oMain.sp.Panel2.Width
        End If
        SplitList.Dock = Windows.Forms.DockStyle.Fill
        SplitList.Orientation = Windows.Forms.Orientation.Horizontal
        SplitList.Panel2.Padding = New Padding(0, 0, 0, 25)
        SplitList.Panel2.Margin = New Padding(0, 0, 0, 25)
        SplitList.IsSplitterFixed = False
        SplitList.SplitterIncrement = 20
        SplitList.SplitterWidth = 5
        Me.Controls.Add(SplitList)

        SplitList.Panel1.Controls.Add(FontList)
        SplitList.Panel2.Controls.Add(pFontEditor)
        ' There is only one canvas control; it leaves this page and becomes the character editor.
        Me.Controls.Remove(_Canvas)

        _Canvas.Dock = System.Windows.Forms.DockStyle.Fill

        pFontEditor.pCanvas.Controls.Add(_Canvas)


        _Canvas.BackColor = Color.FromArgb(255, 18, 18, 18)
        _Canvas.ShowBaseLine = True
        _Canvas.ShowHardSpaces = oSettings.ShowHardSpaces
        ' Character editing uses a minimum canvas of 40 by 20, which AddColumn, RemoveColumn,
        ' AddRow and RemoveRow compare against.
        _Canvas.MinCanvasSize = CType(New Point(40, 20), MySize)
        _Canvas.Dock = System.Windows.Forms.DockStyle.Fill
        SplitList.Show()
        ' If nothing is selected, the list selects the current DrawFont when it is in the list,
        ' and the first font otherwise.
        If FontList.items.Count > 0 AndAlso FontList.SelectedFontIdx = -1 Then
            Dim sel As Integer = -1
            If DrawFont IsNot Nothing Then
                Dim lidx As Integer = -1
                For i As Integer = 0 To FontList.items.Count - 1
                    If FontList.items.Items(i).sID = DrawFont.ID Then
                        lidx = i
                        Exit For
                    End If
                Next
                If lidx <> -1 Then
                    sel = lidx
                    FontList.SelectItem(lidx, False)
                Else
                    sel = 0
                    FontList.SelectItem(0, False)
                End If
                ' When a drawing font was active, the main form's standard-font command runs as
                ' well.
                oMain.toolmnuStandardFont_Click(oMain.toolmnuStandardFont, EventArgs.Empty)
            Else
                sel = 0
                FontList.SelectItem(0, False)
            End If
            pFontEditor.AnsiFont = CType(FontList.SelectedFont, ATEFont)

        End If
        Me.PerformLayout()

        ' -1 means no splitter position has been stored yet. The first run uses half the page
        ' height and saves that value.
        If oSettings.DefaultEditorFontMgrSplitterDistance = -1 Then
            SplitList.SplitterDistance = CInt(Me.Height / 2)
            oSettings.DefaultEditorFontMgrSplitterDistance = SplitList.SplitterDistance
            oSettings.Save()
        Else
            SplitList.SplitterDistance = oSettings.DefaultEditorFontMgrSplitterDistance
        End If


    End Sub
    ''' <summary>
    ''' Stores the splitter position whenever the user moves it, except while the list panel is
    ''' collapsed in edit mode, so the saved value is always one taken with the list visible.
    ''' </summary>
    Private Sub SplitterDistanceChanged(sender As Object, e As EventArgs) Handles SplitList.SplitterMoved
        If Not SplitList.Panel1Collapsed And oSettings.DefaultEditorFontMgrSplitterDistance <> SplitList.SplitterDistance Then
            oSettings.DefaultEditorFontMgrSplitterDistance = SplitList.SplitterDistance
            oSettings.Save()

        End If


    End Sub
    ''' <summary>
    ''' Paints a horizontal gradient from black to dark blue into a bitmap the size of the control
    ''' and sets it as the stretched background image.
    ''' </summary>
    Private Sub DrawHeaderBackground(ByRef o As Control)
        If o Is Nothing Then Return
        Dim bmp As New Bitmap(o.Width, o.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        g.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver
        Dim r As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Using mybrush As New Drawing2D.LinearGradientBrush(r, Color.Black, Color.DarkBlue, Drawing2D.LinearGradientMode.Horizontal)
            g.FillRectangle(mybrush, r)

        End Using
        g.Dispose()
        o.BackgroundImage = bmp
        o.BackgroundImageLayout = ImageLayout.Stretch
        o.Invalidate()
    End Sub

#End Region


#Region "Page Properties"


    ''' <summary>
    ''' File pages hold one canvas; FontManager pages build the font list and the editor around it.
    ''' </summary>
    Public Enum eTabPageType As Integer
        File = 1
        FontManager = 2
    End Enum
    ''' <summary>
    ''' Tab strip entry of this page. On font manager pages its caption shows the font count.
    ''' </summary>
    Private WithEvents _Tab As Tab = Nothing
    ''' <summary>
    ''' The page's canvas. It sits on the page itself in File mode and inside the edit panel in
    ''' FontManager mode.
    ''' </summary>
    Private WithEvents _Canvas As ICanvas

    Dim _TabPageType As eTabPageType = eTabPageType.File

    Public Event CanvasReset(ByVal Sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Changing the type rebuilds the page. Switching to File removes all font manager handlers,
    ''' brings the canvas back to the page, and disposes the list and the split container. Switching
    ''' to FontManager lets CreateFontMgrControls build everything. Setting the current value does
    ''' nothing.
    ''' </summary>
    <System.ComponentModel.DefaultValue(eTabPageType.File)>
    Public Property TabPageType() As eTabPageType
        Get
            Return _TabPageType
        End Get
        Set(ByVal value As eTabPageType)
            If Not value.Equals(_TabPageType) Then

                _TabPageType = value
                Me.SuspendLayout()
                Select Case _TabPageType
                    Case eTabPageType.File
                        RemoveHandler FontList.SelectedFontChanged, AddressOf SelectedFontChanged
                        RemoveHandler FontList.ContextMenuSelection, AddressOf ContextMenuSelection
                        RemoveHandler pFontEditor.ModeChanged, AddressOf ModeChanged
                        RemoveHandler pFontEditor.SelectedCharChanged, AddressOf SelectedCharChanged
                        RemoveHandler pFontEditor.AnsiFontChanged, AddressOf AnsiFontChanged
                        RemoveHandler pFontEditor.ActionTriggered, AddressOf ActionTriggered
                        RemoveHandler _Canvas.UnsavedChangesChanged, AddressOf char_changes

                        pFontEditor.pCanvas.Controls.Remove(_Canvas)
                        Me.Controls.Add(_Canvas)
                        SplitList.Panel1.Controls.Remove(pFontEditor)
                        Me.Controls.Remove(SplitList)
                        FontList.Dispose()
                        FontList = Nothing
                        SplitList.Dispose()
                        SplitList = Nothing


                        _Canvas.Dock = DockStyle.Fill
                        _Canvas.AutoScroll = True
                        _Canvas.AutoSize = False
                        _Canvas.UnsavedChanges = False
                    Case eTabPageType.FontManager
                        CreateFontMgrControls()
                End Select

                Me.ResumeLayout(False)
                Me.PerformLayout()
                If Win32Imports.GetInputState() Then
                    Application.DoEvents()
                End If
                ' After layout, the editor gets the selected font so it shows it at once.
                If _TabPageType = eTabPageType.FontManager Then
                    pFontEditor.AnsiFont = CType(FontList.SelectedFont, ATEFont)
                    pFontEditor.Refresh()

                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' The parameterless constructor runs first, so the canvas exists before the setter builds the
    ''' font manager around it.
    ''' </summary>
    Public Sub New(ByVal tabtyp As eTabPageType)
        Me.New()
        TabPageType = tabtyp
    End Sub

    ''' <summary>
    ''' Creates the page and, when the main form exists, an 80-column canvas with as many lines as
    ''' fit: (tab area height - 80) / font height. For example, 800 pixels and a 16-pixel font give
    ''' 45 lines. Without a main form no canvas is created.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Dock = System.Windows.Forms.DockStyle.Fill

        Me.AutoScroll = False
        Me.AutoSize = False

        If oMain IsNot Nothing Then
            _Canvas = New Page(New MySize(80, CInt((oMain.TPS.Size.Height - 80) / FntMgr.CurrFont.Height)))
            _Canvas.Name = "_canvas"
            Me.Controls.Add(_Canvas)

            _Canvas.Dock = System.Windows.Forms.DockStyle.Fill

            _Canvas.AutoSize = False
            _Canvas.AutoScroll = True
            _Canvas.Top = 0
            _Canvas.Left = 0
            _Canvas.UnsavedChanges = False
        Else
            _Canvas = Nothing
        End If


        Me.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

        If oMain IsNot Nothing Then
            ' The page follows the tab area's size through TPS_Resize.
            AddHandler oMain.TPS.Resize, AddressOf TPS_Resize
        End If

    End Sub

    Public Property Tab() As Tab
        Get
            Return _Tab
        End Get
        Set(ByVal value As Tab)
            _Tab = value
            ' Setting the tab on a font manager page shows the current font count in its caption.
            If _Tab IsNot Nothing AndAlso TabPageType = eTabPageType.FontManager Then
                _Tab.Text = "Font Manager (" & FontList.items.Count & " Fonts)"

            End If
        End Set
    End Property

    Public Property Canvas As ICanvas
        Get
            Return _Canvas
        End Get
        Set(ByVal value As ICanvas)
            _Canvas = value
        End Set
    End Property

#End Region


#Region "Routines"

    ''' <summary>
    ''' The page takes the tab area's width and its height minus 80 pixels.
    ''' </summary>
    Private Sub TPS_Resize(ByVal Sender As Object, ByVal e As System.EventArgs)
        Me.Size = New Point(oMain.TPS.Size.Width, oMain.TPS.Size.Height - 80)
    End Sub


    ''' <summary>
    ''' On font manager pages the split view gets the page width and the page height minus 50
    ''' pixels; File pages need nothing here.
    ''' </summary>
    Private Sub Me_Resize(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Canvas IsNot Nothing And TabPageType = eTabPageType.File Then
        ElseIf TabPageType = eTabPageType.FontManager Then
            SplitList.Size = New Point(Me.Width, Me.Height - 50)
        End If
    End Sub

    ''' <summary>
    ''' Makes this page the selected one in its TabPageSwitcher. Font manager pages then refresh the
    ''' edit panel's mode, and any error from that is ignored. Without a TabPageSwitcher parent
    ''' nothing happens.
    ''' </summary>
    Public Sub Activate()
        Dim oTabPageSwitcher As TabPageSwitcher = TryCast(Me.Parent, TabPageSwitcher)
        If oTabPageSwitcher IsNot Nothing Then
            oTabPageSwitcher.SelectedTabStripPage = Me
            If TabPageType = eTabPageType.FontManager Then
                Try
                    pFontEditor.ReFreshMode()
                Catch ex As Exception


                End Try
            End If
        End If

    End Sub

#End Region

End Class
