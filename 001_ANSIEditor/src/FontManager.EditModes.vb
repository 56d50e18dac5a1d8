' Handles the font manager form's file and context menu commands, its focus, mouse and key events,
' and the switching of its controls between font browsing, character editing and character copy
' modes. Shared form state links these handlers: CurrFont and CurrFontIdx name the font being
' worked on, CurrChar and CurrCharIdx name the character loaded into the charImage editor, and
' bEditMode and bCopyCharMode decide how a click on a letter checkbox is handled. Font changes go
' to the Fonts collection, are saved one font at a time by ID, and are then reflected in the fnts
' list through its binding source. User feedback goes through the oFade panel, and each handler
' aborts any running fade before starting a new one.
#Region "Imports"

Imports System
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport
Imports TorvoNor
Imports System.IO
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Color
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Windows.Forms

#End Region

Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

#Region "File Menu"

    ''' <summary>
    ''' Backs up the whole fonts collection folder into a ZIP file. The target path is taken from
    ''' the saved settings; when none is stored yet, the user picks one and it is saved, so later
    ''' backups reuse that path without asking.
    ''' </summary>
    Private Sub mnuBackup_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim sBkPath As String

        sBkPath = oSettings.FontsBackupLocation
        ' An empty setting is the only case that opens the dialog; cancelling it ends the backup
        ' before anything is written.
        If sBkPath = "" Then
            SaveFileDialog3.Filter = "Zip Files (*.ZIP)|*.ZIP"
            SaveFileDialog3.FilterIndex = 0
            SaveFileDialog3.FileName = "ATEFontsCollectionBackup.ZIP"
            SaveFileDialog3.CheckFileExists = False
            SaveFileDialog3.CheckPathExists = True
            SaveFileDialog3.DefaultExt = ".ZIP"
            SaveFileDialog3.Title = "Specify File Location for Fonts Collection Backup"

            If SaveFileDialog3.ShowDialog = Windows.Forms.DialogResult.OK Then
                sBkPath = SaveFileDialog3.FileName
                oSettings.FontsBackupLocation = SaveFileDialog3.FileName
                oSettings.Save()
            Else
                Exit Sub
            End If
        End If

        ' The folder is checked before zipping so a missing collection gives a warning instead of
        ' an empty or failed archive.
        If System.IO.Directory.Exists(oSettings.FontsCollectionPath) Then
            Cursor = Cursors.WaitCursor
            ' The wait cursor is set before the call and reset after it, because the zip runs on
            ' the UI thread and blocks the form until it returns.
            Dim iRes As Integer = FileProcessing.ZIPFolder(sBkPath, oSettings.FontsCollectionPath)
            Cursor = Cursors.Default
            ' Only a result of 0 produces the success message; any other result ends the handler
            ' silently.
            If iRes = 0 Then
                MsgBox("Fonts Collection Backup Created at " & sBkPath & ".", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Backup Completed")
            End If
        Else
            MsgBox("Fonts Collection Folder at " & oSettings.FontsCollectionPath & " does not exist", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Fonts Collection Not Found")
        End If

    End Sub

#End Region


    Private Sub SelectionMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim oCMS As ContextMenuStrip
        oCMS = TryCast(sender, ContextMenuStrip)
        Dim p As Point = MousePosition
    End Sub


    'Selection menu handler
    Private Sub SelectedChildMenu_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Dispatches on the clicked item's name in lower case, with each case literal lowered as
        ' well, so matching ignores case: an item named "CMS_FNTS_REFRESH" still reaches the
        ' "cms_fnts_Refresh" case.
        Select Case CType(sender, ToolStripMenuItem).Name.ToLower()
            Case "cms_fnts_delete".ToLower
                mnuDeleteFont_Click(mnuDeleteFont, EventArgs.Empty)
            Case "cms_fnts_properties".ToLower
                mnuFontProperties_Click(mnuFontProperties, EventArgs.Empty)
            Case "cms_fnts_Refresh".ToLower
                ' Every case that acts on a font first checks that the list has a selection, since
                ' SelectedIndex is -1 when nothing is selected.
                If fnts.SelectedIndex <> -1 Then
                    CurrFont = fnts.SelectedItem
                    ' The font's position in the Fonts collection is found by matching IDs rather
                    ' than by reusing the list box index, because RefreshPreview takes a Fonts
                    ' index.
                    CurrFontIdx = Fonts.FindIndex(Function(oT As AnsiFont) oT.ID = CurrFont.ID)
                    RefreshPreview(CurrFontIdx, True)
                    ' Scrolls the preview back to its top-left corner so the refreshed image is
                    ' shown from its start.
                    pPreview.AutoScrollPosition = New Point(0, 0)

                    pPreview.Focus()
                    ' A running fade is aborted first so the new message replaces it instead of
                    ' overlapping it.
                    If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                        oFade.Abort()
                    End If
                    oFade.AutoFade = True
                    oFade.ForeColor = Color.Navy
                    oFade.Label = "Font Preview Refreshed"
                    oFade.Fade()
                End If
            Case "cms_font_savepreview".ToLower
                mnuSaveFontPreview_Click(Nothing, EventArgs.Empty)
            Case "cms_fnts_SaveFont".ToLower
                mnuSaveFont_Click(mnuSaveFont, EventArgs.Empty)
            Case "cms_font_exporttdf".ToLower
                mnuExportTDF_Click(mnuExportTDF, EventArgs.Empty)
            ' Picks the selected font as the drawing font for the main editor, turns on font draw
            ' mode, updates the main form's font menu items to show its name and checked state,
            ' and closes this form.
            Case "cms_fnts_use".ToLower
                If fnts.SelectedIndex <> -1 Then
                    DrawFont = fnts.SelectedItem
                    oMain.toolsmnuUsedFont.Enabled = True
                    bFontDrawMode = True
                    oMain.toolmnuStandardFont.Checked = False
                    oMain.toolsmnuUsedFont.Text = DrawFont.Name
                    oMain.toolsmnuUsedFont.Checked = True
                    Me.Close()
                End If
            Case "cms_fonts_edit".ToLower
                If fnts.SelectedIndex <> -1 Then
                    CurrFont = fnts.SelectedItem
                    CurrFontIdx = Fonts.FindIndex(Function(oT As AnsiFont) oT.ID = CurrFont.ID)
                    btnEdit_Click(btnEdit, EventArgs.Empty)
                End If
            ' Builds a new AnsiFont from CurrFont, names it with " Copy" appended (for example
            ' "Block" becomes "Block Copy"), adds it to Fonts and saves just that font by ID.
            Case "cms_font_dupefont".ToLower
                If fnts.SelectedIndex <> -1 Then 'Duplicate selected font
                    Dim [oF] As AnsiFont
                    [oF] = New AnsiFont(CurrFont)
                    [oF].Name &= " Copy"

                    Fonts.Add([oF])
                    Fonts.SaveSingleItem([oF].ID)

                    ' Reloads CurrFontIdx and CurrFont from the collection so they point at the
                    ' duplicate rather than the source font.
                    CurrFontIdx = Fonts.FindIndex(Function(oT As AnsiFont) oT.ID = [oF].ID)
                    CurrFont = Fonts.Item(CurrFontIdx)

                    ' Adds the duplicate to the binding source so it appears in the fnts list
                    ' without reloading the whole collection.
                    Me.AnsiFontBindingSource.Add([oF])
                    AnsiFontBindingSource.ResumeBinding()

                    Dim i As Integer
                    Dim idx As Integer = -1
                    ' Searches the list items for the duplicate's ID to find its visible position;
                    ' if it is not found, the first list entry is selected instead.
                    For i = 0 To (fnts.Items.Count - 1)
                        If CType(fnts.Items(i), AnsiFont).ID = [oF].ID Then
                            idx = i
                            Exit For
                        End If
                    Next i

                    If idx <> -1 Then
                        fnts.SelectedIndex = idx
                        SelectFont(idx, False)
                    Else
                        fnts.SelectedIndex = 0
                        SelectFont(0, False)
                    End If
                    fnts.Refresh()

                    If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                        oFade.Abort()
                    End If
                    oFade.AutoFade = True
                    oFade.ForeColor = Color.Navy
                    oFade.Label = "Font Duplicated"
                    oFade.Fade()
                End If
            ' Opens the color remap dialog and, only when the user confirms, applies the chosen
            ' mappings to CurrFont, marks its preview out of date, redraws the preview, saves the
            ' font and reselects it in the list.
            Case "cms_font_remapcols".ToLower
                If fnts.SelectedIndex <> -1 Then
                    Dim rcm As ReColorMap
                    rcm = New ReColorMap
                    If rcm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.UseWaitCursor = True
                        Me.Cursor = Cursors.WaitCursor
                        CurrFont.ColorReMap(rcm.ColorMapps)
                        CurrFont.PreviewInvalid = True
                        ' The collection index is looked up again by ID so the preview refresh
                        ' acts on the font that was just recolored.
                        CurrFontIdx = Fonts.FindIndex(Function(oT As AnsiFont) oT.ID = CurrFont.ID)
                        RefreshPreview(CurrFontIdx, False)
                        Fonts.SaveSingleItem(CurrFont.ID)
                        Dim i As Integer
                        Dim idx As Integer = -1
                        ' Finds the recolored font in the list by ID so the same entry stays
                        ' selected; the first entry is used as a fallback.
                        For i = 0 To (fnts.Items.Count - 1)
                            If CType(fnts.Items(i), AnsiFont).ID = CurrFont.ID Then
                                idx = i
                                Exit For
                            End If
                        Next i
                        If idx <> -1 Then
                            fnts.SelectedIndex = idx
                            SelectFont(idx, False)
                        Else
                            fnts.SelectedIndex = 0
                            SelectFont(0, False)
                        End If
                        fnts.Refresh()
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                            oFade.Abort()
                            oFade.Invalidate()
                        End If
                        oFade.AutoFade = True
                        oFade.ForeColor = Color.Navy
                        oFade.Label = "Color Map Applied"
                        oFade.Fade()
                    End If

                End If

        End Select
    End Sub

    ''' <summary>
    ''' Keeps the main form's Undo and Redo menu items in step with the editor's undo and redo
    ''' stacks, enabling each only while its count is above zero.
    ''' </summary>
    Private Sub UndoStackChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If charImage.UndoCount > 0 Then
            oMain.toolmnuUndo.Enabled = True
        Else
            oMain.toolmnuUndo.Enabled = False
        End If

        If charImage.RedoCount > 0 Then
            oMain.toolmnuRedo.Enabled = True
        Else
            oMain.toolmnuRedo.Enabled = False
        End If
    End Sub


    ' Keeps track of application focus and suspends/resumes any timer-based ops or keyboard input while application is not in focus
    Private Sub me_activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Focus work is done only while the character editor is visible, that is, in edit mode; in
        ' browse mode activation leaves timers and key input alone.
        If charImage.Visible Then
            oMain.AppHasFocus = True
            charImage.PauseTimer = False
            oMain.ResumeKeyInput()
            If Not charImage.Focused Then charImage.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every deactivation, whatever the mode, so the editor timer and key capture never run
    ''' while another window has focus.
    ''' </summary>
    Private Sub me_deactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        oMain.AppHasFocus = False
        charImage.PauseTimer = True
        oMain.StopKeyInput()
    End Sub

    ''' <summary>
    ''' Shows the mouse position in the character editor's own client coordinates, taken from the
    ''' screen cursor position, so values can be negative when the mouse is outside the editor.
    ''' </summary>
    Private Sub me_Mousemove(ByVal sender As Object, ByVal e As System.EventArgs)
        lblMouseX.Text = charImage.PointToClient(System.Windows.Forms.Cursor.Position).X
        lblMouseY.Text = charImage.PointToClient(System.Windows.Forms.Cursor.Position).Y
    End Sub

    ''' <summary>
    ''' The Delete key deletes the selected font only in browse mode; while the editor is visible
    ''' Delete is left to character editing.
    ''' </summary>
    Private Sub me_keyup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If charImage.Visible = False Then 'editor not active
            If e.KeyCode = Keys.Delete And (fnts.SelectedIndex <> -1) Then
                Me.mnuDeleteFont_Click(mnuDeleteFont, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors each character button's visibility into the enabled state of its matching menu item,
    ''' so the menu offers exactly the actions the visible buttons offer. The sender's Name is read
    ''' late-bound, and other senders fall through without effect.
    ''' </summary>
    Private Sub CharEditButtonsVisibilityChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case sender.Name
            Case "btnSaveCharacter"
                mnuSaveChar.Enabled = btnSaveCharacter.Visible
            Case "btnDeleteCharacter"
                mnuDeleteChar.Enabled = btnDeleteCharacter.Visible
            Case "btnCopyCharacter"
                mnuCopyChar.Enabled = btnCopyCharacter.Visible
        End Select
    End Sub

    ' Updates the editor cursor location on screen
    Private Sub me_cursorupd(ByVal sender As Object, ByVal cp As System.Drawing.Point)
        ' Calls from another thread are passed to the form's own thread through Invoke, and any
        ' exception from that call is swallowed, so a cursor update that cannot be delivered is
        ' dropped.
        If Me.InvokeRequired Then 'this is a worker thread. Use Invoke to call this on the creator thread
            Dim d As New cursupd(AddressOf me_cursorupd)
            Try
                Me.Invoke(d, New Object() {sender, cp})
            Catch ex As Exception
                'ignore error here
            End Try

        Else
            ' The editor reports zero-based positions, while the labels show them one-based: a
            ' cursor at (0,0) is displayed as 1 and 1.
            lblX.Text = (cp.X + 1)
            lblY.Text = (cp.Y + 1)
        End If
    End Sub

    ' Function for updating the RFSPREVIEW object so that it is kept the same size as the preview image
    Private Sub previewimagechanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sizes the preview control to its background image so the whole image is shown; with no
        ' image it falls back to 640 by 500.
        If preview.BackgroundImage IsNot Nothing Then
            preview.Width = preview.BackgroundImage.Width
            preview.Height = preview.BackgroundImage.Height
        Else
            preview.Height = 500 : preview.Width = 640
        End If
    End Sub

    ' Updates the user controls for adding characters/rows when the editor is resized
    Private Sub char_resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The add-column button sits 4 pixels above the editor, right-aligned with its right edge,
        ' and the remove-column button sits 3 pixels to its left.
        btnAddColumn.Top = charImage.Top - (btnAddColumn.Height + 4)
        btnAddColumn.Left = charImage.Left + charImage.Width - btnAddColumn.Width
        ' The add-row button sits 4 pixels left of the editor, aligned with its bottom edge, and
        ' the remove-row button sits 3 pixels above it.
        btnAddRow.Top = charImage.Top + charImage.Height - btnAddRow.Height
        btnAddRow.Left = charImage.Left - (btnAddRow.Width + 4)
        btnRemoveRow.Left = btnAddRow.Left
        btnRemoveRow.Top = btnAddRow.Top - btnRemoveRow.Height - 3
        btnRemoveColumn.Top = btnAddColumn.Top
        btnRemoveColumn.Left = btnAddColumn.Left - (btnRemoveColumn.Width + 3)
    End Sub

    ''' <summary>
    ''' Sets the character buttons from the editor's change state. Save is shown only while there
    ''' are unsaved changes. Copy and Delete are hidden when the editor holds no lines, and shown
    ''' again only when there are no pending changes and at least one line is in use; with changes
    ''' pending and lines in use they keep their current visibility.
    ''' </summary>
    Private Sub char_changes(ByVal sender As Object, ByVal hasChanges As Boolean)
        If hasChanges Then
            btnSaveCharacter.Visible = True
        Else
            btnSaveCharacter.Visible = False
        End If
        If charImage.LinesUsed(False) = 0 Then
            btnCopyCharacter.Visible = False
            btnDeleteCharacter.Visible = False
        End If
        If Not hasChanges AndAlso charImage.LinesUsed(False) <> 0 Then
            btnCopyCharacter.Visible = True
            btnDeleteCharacter.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Copies the character currently in the editor to TargetChar, within the current font. This
    ''' runs only in edit mode with copy mode active, and does nothing when TargetChar is not found
    ''' in the font's character list.
    ''' </summary>
    Private Sub CopyCharacter(ByVal TargetChar As String)
        If Not bEditMode OrElse Not bCopyCharMode Then Exit Sub
        Dim idx As Integer
        idx = Fonts(CurrFontIdx).Characters.FindListIndex(TargetChar)
        Dim bDefined As Boolean = False
        Dim bDoCopy As Boolean = False
        If idx <> -1 Then
            bDefined = Fonts(CurrFontIdx).Characters(idx).Defined
            ' Copying a character onto itself is refused with a red message, and nothing is
            ' changed.
            If TargetChar = CurrChar Then
                If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                    oFade.Abort()
                End If
                oFade.AutoFade = True
                oFade.ForeColor = Color.Red
                oFade.Label = "Source and Target Characters are the Same!"
                oFade.Fade()
            ElseIf bDefined = True Then
                ' An already defined target is overwritten only after the user answers Yes; an
                ' undefined target is copied without asking.
                If MsgBox("There already exists a definition for character '" & TargetChar & "'." & vbCrLf & " Do you want to overwrite it?", MsgBoxStyle.YesNo, "Character Exists") = vbYes Then
                    bDoCopy = True
                End If
            Else
                bDoCopy = True
            End If
            If bDoCopy = True Then
                Dim iWidth As Integer
                Dim iHeight As Integer
                Dim i, j As Integer
                Dim DefArray As ScreenChar()
                ' The copied area is the used part of the editor grid, ColumnsUsed(True) wide and
                ' LinesUsed(False) high. For example, 3 used lines by 5 used columns produce 3
                ' rows, each a new array of 5 cells.
                iWidth = charImage.ColumnsUsed(True)
                iHeight = charImage.LinesUsed(False)
                ' With no used lines nothing is copied and copy mode stays active, so the user can
                ' pick another target.
                If iHeight > 0 Then 'character def is defined
                    ' Any old definition is cleared and the size fields are set before the rows
                    ' are rebuilt, so the stored size matches the copied data.
                    Fonts(CurrFontIdx).Characters(idx).DeleteChar() 'remove any existing defs
                    Fonts(CurrFontIdx).Characters(idx).Defined = True
                    Fonts(CurrFontIdx).Characters(idx).MaxHeight = iHeight
                    Fonts(CurrFontIdx).Characters(idx).MaxWidth = iWidth
                    Fonts(CurrFontIdx).Characters(idx).CharData = New System.Collections.ArrayList(iHeight)
                    For i = 0 To iHeight - 1
                        ReDim DefArray(iWidth - 1)
                        Fonts(CurrFontIdx).Characters(idx).CharData.Add(DefArray)
                        For j = 0 To iWidth - 1
                            ' Each cell is a new ScreenChar filled by Clone from the editor cell.
                            ' The editor's Scr is indexed column first, then row, while CharData
                            ' is indexed row first.
                            Fonts(CurrFontIdx).Characters(idx).CharData(i)(j) = New ScreenChar
                            Fonts(CurrFontIdx).Characters(idx).CharData(i)(j).Clone(charImage.Scr(j, i))
                        Next j
                    Next i
                    ' Marks the font's preview as out of date and records unsaved font changes,
                    ' because the copy changes the font in memory only.
                    Fonts(CurrFontIdx).PreviewInvalid = True
                    Dim cbox As CheckBox
                    ' Letter checkboxes are named "c" plus the character code, so 'A' maps to
                    ' "c65". Checking it shows that the target now has a definition.
                    cbox = CType(ControlByName("c" & Asc(TargetChar), pLetters, 3), CheckBox)
                    cbox.Checked = True
                    UnsavedFontChanges = True
                    EndCopyCharacterMode()
                    If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                        oFade.Abort()
                    End If
                    oFade.AutoFade = True
                    oFade.ForeColor = Color.Navy
                    oFade.Label = "Character definition successfully copied from '" & CurrChar & "' to '" & TargetChar & "'"
                    oFade.Fade()
                End If 'not defined continue..
            End If
        End If


    End Sub

    ''' <summary>
    ''' Handles a click on a letter checkbox while in edit mode. In copy mode the clicked letter
    ''' becomes the copy target; otherwise it becomes the character being edited.
    ''' </summary>
    Private Sub charselected(ByVal sender As Object, ByVal e As System.EventArgs)
        If bEditMode = False Then Exit Sub
        If bCopyCharMode Then 'selecting the target char here..
            Dim TargetChar As String
            TargetChar = CStr(sender.Text)
            CopyCharacter(TargetChar)
        Else
            Dim bDoAction As Boolean = True
            ' Pending edits to the current character can be saved first or discarded; Cancel
            ' leaves the current character loaded and stops the switch.
            If charImage.UnsavedChanges Then
                Select Case MsgBox("There are unsaved changes to the current character. " & vbCrLf & "Do you want to save them first?", MsgBoxStyle.YesNoCancel, "Save Changes")
                    Case MsgBoxResult.Yes
                        btnSaveCharacter_Click(btnSaveCharacter, EventArgs.Empty)
                    Case MsgBoxResult.Cancel
                        bDoAction = False
                End Select
            End If
            If bDoAction = False Then Exit Sub

            ' Restores the previously edited letter's checkbox to the normal navy colors before
            ' the new letter is highlighted in yellow and green.
            If CurrChar <> "" Then 'reset old letter
                CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Gray
                CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).ForeColor = Color.White
                CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).BackColor = Color.Navy
                CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)
            End If
            lblEditChar.Text = sender.Text()
            CurrChar = lblEditChar.Text
            ' Characters are stored from code 33 onward, so '!' (code 33) is index 0 and 'A' (code
            ' 65) is index 32.
            CurrCharIdx = Asc(CurrChar) - 33

            CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Yellow
            CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).ForeColor = Color.Yellow
            CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).BackColor = Color.DarkGreen
            CType(ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.Green
            btnSaveCharacter.Visible = False

            ' A defined character is loaded into the editor from its stored rows, with the font's
            ' baseline shown when BaseLineHeight is nonzero; an undefined one starts as a blank 25
            ' by 15 screen and has no Copy or Delete button.
            If Fonts(CurrFontIdx).Characters(CurrCharIdx).Defined Then
                charImage.Reset(New ScreenCharPage(Fonts(CurrFontIdx).Characters(CurrCharIdx).CharData))
                If Fonts(CurrFontIdx).BaseLineHeight Then
                    charImage.ShowBaseLine = True
                    charImage.BaseLine = Fonts(CurrFontIdx).BaseLineHeight
                Else
                    charImage.ShowBaseLine = False
                End If
                charImage.Invalidate()
                btnCopyCharacter.Visible = True
                btnDeleteCharacter.Visible = True
            Else
                charImage.Reset(New ScreenCharPage(Page.CreateNewScreen(25, 15)))
                charImage.Invalidate()
                btnCopyCharacter.Visible = False
                btnDeleteCharacter.Visible = False
            End If
            ' Focus goes back to the editor so keyboard input reaches the canvas right after a
            ' letter is clicked.
            If Not charImage.Focused Then charImage.Focus()
        End If
    End Sub

#Region "Edit Mode Routines"

    'UI handlers
    Private Sub DisableFileMenuItems()
        ' Disables the font-level file menu commands while a font is being edited;
        ' EnableFileMenuItems turns the same set back on.
        mnuNewFont.Enabled = False
        mnuSaveFont.Enabled = False
        mnuDeleteFont.Enabled = False
        mnuImportTDF.Enabled = False
        mnuExportTDF.Enabled = False
        mnuLoadFont.Enabled = False
        mnuFontProperties.Enabled = False
        mnuUseThisFont.Enabled = False
        mnuFontRefreshPreview.Enabled = False
        mnuEditThisFont.Enabled = False
        mnuFontRemapColors.Enabled = False
        mnuFontDuplicate.Enabled = False
        mnuSavePreviewImg.Enabled = False
        ' DoEvents lets the menu repaint at once, before the longer mode switch that follows.
        Application.DoEvents()
    End Sub

    Private Sub EnableFileMenuItems()
        mnuNewFont.Enabled = True
        mnuSaveFont.Enabled = True
        mnuDeleteFont.Enabled = True
        mnuImportTDF.Enabled = True
        mnuExportTDF.Enabled = True
        mnuLoadFont.Enabled = True
        mnuFontProperties.Enabled = True
        mnuUseThisFont.Enabled = True
        mnuFontRefreshPreview.Enabled = True
        mnuEditThisFont.Enabled = True
        mnuFontRemapColors.Enabled = True
        mnuFontDuplicate.Enabled = True
        mnuSavePreviewImg.Enabled = True

        mnuFiles.Enabled = True
        mnuFiles.Visible = True

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the form from edit mode to browse mode: shows the preview and font list, hides the
    ''' editor panel and its status labels, turns the Edit/Save button back into "Edit", and stops
    ''' the editor timer and key capture on the main form.
    ''' </summary>
    Private Sub DisableEditModeControls()
        ' The wait cursor is set and DoEvents runs first so the cursor shows while the controls
        ' are being changed.
        Application.UseWaitCursor = True
        Application.DoEvents()

        EnableFileMenuItems()

        pPreview.Visible = True
        fnts.Enabled = True
        lblChars.Visible = False
        lblX.Visible = False
        lblY.Visible = False
        lblFClbl.Visible = False
        lblForeColor.Visible = False
        lblBClbl.Visible = False
        lblBackColor.Visible = False
        lblMouseX.Visible = False
        lblMouseY.Visible = False
        lblIns.Visible = False
        lblCanvasWidth.Visible = False
        lblCanvasHeight.Visible = False

        btnDeleteCharacter.Visible = False

        btnCancelEdit.Visible = False

        btnDeleteCharacter.Enabled = False

        btnSaveCharacter.Enabled = False
        btnEdit.Enabled = False
        btnCancelEdit.Enabled = False
        btnRemoveColumn.Enabled = False
        btnRemoveRow.Enabled = False
        btnAddRow.Enabled = False
        btnAddColumn.Enabled = False

        mnuFiles.Enabled = True
        mnuEditFont.Enabled = False
        mnuEditFont.Visible = False
        btnCancelEdit.Visible = False

        pEdit.Visible = False
        btnEdit.Text = "Edit"
        btnEdit.Invalidate()
        btnEdit.Enabled = True

        ' Key input and the editor timer are stopped here because they are needed only while the
        ' editor is showing.
        oMain.AppHasFocus = False
        charImage.PauseTimer = True
        oMain.StopKeyInput()


        Application.DoEvents()
        Application.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Switches the form into edit mode: disables font-level file commands, hides the preview,
    ''' shows the editor panel, its status labels and the character buttons, turns the Edit button
    ''' into "Save", locks the font list, and starts the editor timer and key capture.
    ''' </summary>
    Private Sub EnableEditModeControls()
        Application.UseWaitCursor = True
        DisableFileMenuItems()
        pPreview.Visible = False
        btnEdit.Text = "Save"
        btnEdit.Invalidate()
        ' DoEvents runs after the preview is hidden and the button text changed, so these repaint
        ' before the editor panel is shown.
        Application.DoEvents()
        pEdit.Visible = True
        lblChars.Visible = True
        lblX.Visible = True
        lblY.Visible = True
        lblFClbl.Visible = True
        lblForeColor.Visible = True
        lblBClbl.Visible = True
        lblBackColor.Visible = True
        lblMouseX.Visible = True
        lblMouseY.Visible = True
        lblIns.Visible = True
        lblCanvasWidth.Visible = True
        lblCanvasHeight.Visible = True
        ' Moves and resizes the fade label to a fixed spot just below the edited-character label
        ' for edit mode.
        fadeLbl.Width = 350
        fadeLbl.Height = 25
        fadeLbl.Left = 100
        fadeLbl.Top = lblEditChar.Height + 10
        btnDeleteCharacter.Visible = True
        btnAddColumn.Visible = True
        btnAddRow.Visible = True
        btnCancelEdit.Visible = True

        btnDeleteCharacter.Enabled = True

        btnSaveCharacter.Enabled = True
        btnEdit.Enabled = True
        btnCancelEdit.Enabled = True
        btnAddRow.Enabled = True
        btnAddColumn.Enabled = True
        btnRemoveColumn.Enabled = True
        btnRemoveRow.Enabled = True

        mnuEditFont.Visible = True
        mnuEditFont.Enabled = True
        mnuFiles.Enabled = True
        ' The font list is disabled so the font being edited cannot change while the editor is
        ' open.
        fnts.Enabled = False

        oMain.AppHasFocus = True
        charImage.PauseTimer = False
        oMain.ResumeKeyInput()
        Application.DoEvents()
        Application.UseWaitCursor = False
    End Sub

#End Region

#Region "Copy Character Routines"

    ''' <summary>
    ''' Starts copy-character mode by disabling every editing control and both menus, and pausing
    ''' the editor timer. The Copy button stays enabled and is relabeled "&amp;Abort", so it is the
    ''' only way out other than choosing a target letter.
    ''' </summary>
    Private Sub BeginCopyCharacterMode()
        btnDeleteCharacter.Enabled = False

        btnSaveCharacter.Enabled = False
        btnEdit.Enabled = False
        btnCancelEdit.Enabled = False
        btnAddRow.Enabled = False
        btnAddColumn.Enabled = False
        btnRemoveColumn.Enabled = False
        btnRemoveRow.Enabled = False
        mnuEditFont.Enabled = False
        mnuFiles.Enabled = False

        charImage.PauseTimer = True

        btnCopyCharacter.Text = "&Abort"
        ToolTip1.SetToolTip(btnCopyCharacter, "Abort Character Copy")
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Ends copy-character mode: restores the Copy button's label and tooltip, re-enables and shows
    ''' the editing buttons and both menus, and restarts the editor timer.
    ''' </summary>
    Private Sub FinalizeCopyCharacterMode()
        btnCopyCharacter.Text = "&Copy"
        ToolTip1.SetToolTip(btnCopyCharacter, "Copy current Character definition to another character.")
        btnCopyCharacter.Invalidate()
        btnDeleteCharacter.Visible = True

        btnAddColumn.Visible = True
        btnAddRow.Visible = True

        btnCancelEdit.Visible = True
        btnCancelEdit.Invalidate()
        btnDeleteCharacter.Enabled = True

        btnSaveCharacter.Enabled = True
        btnEdit.Enabled = True
        btnCancelEdit.Enabled = True
        btnAddRow.Enabled = True
        btnAddColumn.Enabled = True
        btnRemoveColumn.Enabled = True
        btnRemoveRow.Enabled = True
        mnuEditFont.Enabled = True
        mnuFiles.Enabled = True
        charImage.PauseTimer = False
        Application.DoEvents()
    End Sub

#End Region


End Class
