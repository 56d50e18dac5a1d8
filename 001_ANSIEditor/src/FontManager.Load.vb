' Runs the font manager window. On load it pauses the main window's timer and global cursor, lays
' out the preview and character-editing panels, and creates the editing canvas in code. It then
' connects every button, menu item, colour selector and character-set selector to its handler, and
' loads the shared font collection from its index file into the binding source behind the font
' list. Choosing a font goes through SelectFont, which records the current font and its position
' in Fonts, shows that font's cached preview image and ticks the letter boxes for the characters
' it defines. Editing works against a clone kept in FontBackup: Edit starts editing, a second Edit
' saves the font, and Cancel puts the backed-up characters back.
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.GlobalSupport
Imports TorvoNor
Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub mnuClose_Click(sender As Object, e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' True from the first Edit click until Save or Cancel. btnEdit_Click reads it to decide
    ''' whether a click starts or ends editing, and a double-click on the list starts editing only
    ''' while it is False.
    ''' </summary>
    Dim bEditMode As Boolean = False
    ''' <summary>
    ''' Checked on Cancel so that copy-character mode is ended before the font's characters are
    ''' swapped back.
    ''' </summary>
    Dim bCopyCharMode As Boolean = False
    ''' <summary>
    ''' Position of the current font in Fonts, not in the list control. SelectFont finds it by
    ''' matching ID, and it is -1 while no font is selected.
    ''' </summary>
    Dim CurrFontIdx As Integer = -1
    Dim CurrChar As String = ""
    Dim CurrCharIdx As Integer = -1

    ''' <summary>
    ''' While True, the selector handlers update the panels and colour labels but do not write the
    ''' selection back to oPaintSettings.
    ''' </summary>
    Dim bUpdFromCanvas As Boolean = False
    ''' <summary>
    ''' Holds the twelve image boxes imgF1 to imgF12 in that order. The list is filled once, during
    ''' Load.
    ''' </summary>
    Dim FChars As New List(Of PictureBox)
    Dim CurrFontFirstValidChar As Integer = -1

    ''' <summary>
    ''' Stores the clone that btnEdit_Click makes when editing starts. btnCancelEdit_Click later
    ''' restores the font's characters from it.
    ''' </summary>
    Private Sub BackupCurrentFont(ByVal f As AnsiFont)
        FontBackup = f
    End Sub

    ''' <summary>
    ''' Cleared whenever editing is saved or cancelled.
    ''' </summary>
    Dim UnsavedFontChanges As Boolean = False

    Private Sub FontManager_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Pausing the shared timer and clearing the global cursor stops the main window from
        ' updating its cursor while this form is open. The previous cursor is kept in
        ' GlobalCursorBackup.
        oPaintSettings.PauseTimer = True
        'turn off updating the cursor for the main window 
        GlobalCursorBackup = oPaintSettings.GlobalCursor
        oPaintSettings.GlobalCursor = Nothing
        Me.Cursor = Cursors.Default
        ' The preview panel sits under the menu and the letter panel and spans the right splitter
        ' panel. Its height is the panel's display height minus its top, plus 25; for example, 500
        ' - 120 + 25 gives 405.
        pPreview.Top = topMenu.Height + pLetters.Height
        pPreview.Left = 0
        pPreview.Width = splitter.Panel2.Width
        pPreview.Height = CInt(splitter.Panel2.DisplayRectangle.Height - pPreview.Top + 25)
        ' Undocked and pinned at 0,0, the preview keeps its own size inside pPreview instead of
        ' being stretched to fill it.
        preview.Dock = DockStyle.None
        preview.Top = 0
        preview.Left = 0

        Me.pEdit.Top = Me.pPreview.Top
        ' Centres pEdit in the right panel. A panel 800 wide and pEdit 600 wide give a left of
        ' (800 - 600) / 2 = 100.
        Me.pEdit.Left = CInt((Me.splitter.Panel2.Width - pEdit.Width) / 2)

        AddHandler Me.Activated, AddressOf me_activated
        AddHandler Me.Deactivate, AddressOf me_deactivate

        pcs.PanelType = MyColorPanel.ePanelType.CharSelectPanel
        pcl.PanelType = MyColorPanel.ePanelType.ColorSelectPanel
        ' The editing canvas is built here rather than by the designer, so it is added to pEdit by
        ' hand and its events are attached further down.
        charImage = New Page(25, 15)
        charImage.MinCanvasSize = New MySize(5, 10)
        charImage.Name = "charImage"
        pEdit.Controls.Add(charImage)
        charImage.Location = New Point(135, 75)
        charImage.ShowGrid = oPaintSettings.ShowGrid
        charImage.ShowHardSpaces = True
        oMain.StopKeyInput()
        Me.fadeLbl.Top = Me.lblEditChar.Height + 10
        Me.oFade.TextAlign = ContentAlignment.MiddleCenter

        ' With AutoCheck off, a click does not toggle a letter box, so Checked changes only from
        ' code and the click goes to charselected. A checked box gets the same mouse-over colour
        ' as its checked colour, so hovering does not hide its state. This is set once, from the
        ' state each box has at load time.
        For Each b As CheckBox In pchrs1.Controls
            b.AutoCheck = False
            b.Cursor = Cursors.Default
            b.FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)


            If b.Checked Then
                b.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)
            Else
                b.FlatAppearance.MouseOverBackColor = Color.Navy
            End If
            b.TabStop = False
            AddHandler b.Click, AddressOf charselected
        Next

        ' Same set-up as the first letter panel.
        For Each b As CheckBox In pchrs2.Controls
            b.AutoCheck = False
            b.Cursor = Cursors.Default
            b.FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)


            If b.Checked Then
                b.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)
            Else
                b.FlatAppearance.MouseOverBackColor = Color.Navy
            End If
            b.TabStop = False
            AddHandler b.Click, AddressOf charselected
        Next

        ' Selects the character-set radio button whose Tag text equals the current set. This runs
        ' before ChrSetSelected is attached, so the initial check does not write back to the paint
        ' settings.
        For Each r As RadioButton In pCharsets.Controls
            If r.Tag.ToString = oPaintSettings.CharSet.ToString Then
                r.Checked = True
                Exit For
            End If
        Next

        ' The order here fixes the index of each image box in FChars.
        FChars.Add(imgF1)
        FChars.Add(imgF2)
        FChars.Add(imgF3)
        FChars.Add(imgF4)
        FChars.Add(imgF5)
        FChars.Add(imgF6)
        FChars.Add(imgF7)
        FChars.Add(imgF8)
        FChars.Add(imgF9)
        FChars.Add(imgF10)
        FChars.Add(imgF11)
        FChars.Add(imgF12)

        AddHandler rCS0.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS1.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS2.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS3.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS4.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS5.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS6.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS7.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS8.CheckedChanged, AddressOf ChrSetSelected
        AddHandler rCS9.CheckedChanged, AddressOf ChrSetSelected

        ' The colour labels show the palette entries at the current fore and back colour indices.
        lblForeColor.BackColor = FntMgr.aColors(CInt(oPaintSettings.ForeColor))
        lblBackColor.BackColor = FntMgr.aColors(CInt(oPaintSettings.BackColor))

        ' Pre-selects the colour buttons before their CheckChanged handlers are attached. There
        ' are eight back-colour buttons and sixteen fore-colour buttons, so colour index 12, for
        ' example, can only be matched as a fore colour.
        For Each r As SpecialButton In pFC.Controls
            If r.Tag.ToString = oPaintSettings.ForeColor.ToString Then
                r.Checked = True
                Exit For
            End If
        Next

        For Each r As SpecialButton In pBC.Controls
            If r.Tag.ToString = oPaintSettings.BackColor.ToString Then
                r.Checked = True
                Exit For
            End If
        Next

        AddHandler rBC0.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC1.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC2.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC3.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC4.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC5.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC6.CheckChanged, AddressOf BCColorChanged
        AddHandler rBC7.CheckChanged, AddressOf BCColorChanged

        AddHandler rFC0.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC1.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC2.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC3.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC4.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC5.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC6.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC7.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC8.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC9.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC10.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC11.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC12.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC13.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC14.CheckChanged, AddressOf FCColorChanged
        AddHandler rFC15.CheckChanged, AddressOf FCColorChanged

        AddHandler charImage.CursorUpdated, AddressOf me_cursorupd
        AddHandler charImage.Resize, AddressOf char_resize
        AddHandler charImage.UnsavedChangesChanged, AddressOf char_changes
        preview.BackgroundImageLayout = ImageLayout.None
        AddHandler preview.BackgroundImageChanged, AddressOf previewimagechanged
        
        ' Fonts is shared and is loaded from the index only when it is still Nothing, so reopening
        ' the form reuses the loaded collection. Binding is suspended while every font is added,
        ' so the list is not refreshed once per font.
        If System.IO.File.Exists(FontsCollectionIndex) Then
            AnsiFontBindingSource.SuspendBinding()
            If Fonts Is Nothing Then
                Fonts = New AnsiFonts
                Fonts.LoadListFromIndex(FontsCollectionIndex)
            End If
            For Each f As AnsiFont In Fonts
                AnsiFontBindingSource.Add(f)
            Next
            AnsiFontBindingSource.ResumeBinding()
            fnts.Update()
        ElseIf Fonts Is Nothing Then
            ' No index yet: an empty collection, which keeps its fonts and index there.
            Fonts = New AnsiFonts
            Fonts.LoadListFromIndex(FontsCollectionIndex)
        End If
        ' With no fonts, New Font is the only font menu item left enabled, and SelectFont(-1)
        ' clears the current font and the preview.
        If Fonts.Count = 0 Then
            mnuDeleteFont.Enabled = False
            mnuEditFont.Enabled = False
            mnuSaveFont.Enabled = False
            mnuFontProperties.Enabled = False
            SelectFont(-1, False)
            mnuNewFont.Enabled = True

        Else
            ' When a drawing font is set, the list entry with the same ID is selected; if none
            ' matches, the first entry is. Setting SelectedIndex here does not reach SelectFont,
            ' because fnts_SelectedIndexChanged is attached later, so SelectFont is called
            ' directly.
            If Not DrawFont Is Nothing Then
                Dim i As Integer = -1
                For j As Integer = 0 To fnts.Items.Count - 1
                    If CType(fnts.Items(j), AnsiFont).ID = DrawFont.ID Then
                        i = j
                        Exit For
                    End If
                Next
                If i <> -1 Then
                    fnts.SelectedIndex = i
                    SelectFont(i, False)
                Else
                    fnts.SelectedIndex = 0
                    SelectFont(0, False)
                End If
                oMain.toolmnuStandardFont_Click(oMain.toolmnuStandardFont, System.EventArgs.Empty)
            Else
                fnts.SelectedIndex = 0
                SelectFont(0, False)
            End If

        End If

        ' The column buttons sit above the canvas's right edge but are kept left of pcs. For
        ' example, a canvas at left 135 and width 300 with a button 20 wide gives 415; if pcs.Left
        ' is 400, it is moved to 380.
        btnAddColumn.Top = charImage.Top - (btnAddColumn.Height + 4)
        btnAddColumn.Left = charImage.Left + charImage.Width - btnAddColumn.Width

        If btnAddColumn.Left > pcs.Left - btnAddColumn.Width Then
            btnAddColumn.Left = pcs.Left - btnAddColumn.Width
        End If

        ' The add-row button sits at the canvas's bottom-left corner. It is raised if needed so
        ' that both row buttons fit above the status bar, and the remove-row button goes 3 pixels
        ' above it.
        btnAddRow.Top = charImage.Top + charImage.Height - btnAddRow.Height
        btnAddRow.Left = charImage.Left - (btnAddRow.Width + 4)
        If btnAddRow.Top > pEdit.Height - Status.Height - btnAddRow.Height - btnRemoveRow.Height Then
            btnAddRow.Top = pEdit.Height - Status.Height - btnAddRow.Height - btnRemoveRow.Height
        End If
        btnRemoveRow.Left = btnAddRow.Left
        btnRemoveRow.Top = btnAddRow.Top - btnRemoveRow.Height - 3
        btnRemoveColumn.Top = btnAddColumn.Top
        btnRemoveColumn.Left = btnAddColumn.Left - btnRemoveColumn.Width - 3

        ' Brings the buttons in front of the canvas, which may overlap them.
        btnAddRow.BringToFront()
        btnAddColumn.BringToFront()
        btnRemoveColumn.BringToFront()
        btnRemoveRow.BringToFront()

        AddHandler btnSaveCharacter.VisibleChanged, AddressOf CharEditButtonsVisibilityChanges
        AddHandler btnCopyCharacter.VisibleChanged, AddressOf CharEditButtonsVisibilityChanges
        AddHandler btnDeleteCharacter.VisibleChanged, AddressOf CharEditButtonsVisibilityChanges

        ' The character menu items share the button handlers, so both routes run the same code.
        AddHandler mnuSaveChar.Click, AddressOf btnSaveCharacter_Click
        AddHandler mnuCopyChar.Click, AddressOf btnCopyCharacter_Click
        AddHandler mnuDeleteChar.Click, AddressOf btnDeleteCharacter_Click
        ' These subscriptions keep the selectors here in step when the paint settings change
        ' elsewhere.
        AddHandler oPaintSettings.BackColorChanged, AddressOf SelBackColorChanged
        AddHandler oPaintSettings.CharSetChanged, AddressOf SelCharSetChanged
        AddHandler oPaintSettings.ForeColorChanged, AddressOf SelForeColorChanged

        ' Each control except the canvas and the preview sends GotFocus to FocusHandler. The
        ' preview and its panel use PreviewFocusHandler instead.
        AddHandler btnCopyCharacter.GotFocus, AddressOf FocusHandler
        AddHandler btnDeleteCharacter.GotFocus, AddressOf FocusHandler
        AddHandler btnSaveCharacter.GotFocus, AddressOf FocusHandler
        AddHandler btnEdit.GotFocus, AddressOf FocusHandler
        AddHandler btnCancelEdit.GotFocus, AddressOf FocusHandler
        AddHandler btnAddRow.GotFocus, AddressOf FocusHandler
        AddHandler btnAddColumn.GotFocus, AddressOf FocusHandler
        AddHandler btnRemoveColumn.GotFocus, AddressOf FocusHandler
        AddHandler btnRemoveRow.GotFocus, AddressOf FocusHandler
        AddHandler lblEditChar.GotFocus, AddressOf FocusHandler
        AddHandler lblBack2.GotFocus, AddressOf FocusHandler
        AddHandler lblFC2.GotFocus, AddressOf FocusHandler
        AddHandler lblCharSets.GotFocus, AddressOf FocusHandler
        AddHandler oFade.GotFocus, AddressOf FocusHandler
        AddHandler Status.GotFocus, AddressOf FocusHandler
        AddHandler topMenu.GotFocus, AddressOf FocusHandler
        AddHandler pPreview.GotFocus, AddressOf PreviewFocusHandler
        AddHandler preview.GotFocus, AddressOf PreviewFocusHandler

        For Each ctr As Control In pCharsets.Controls
            AddHandler ctr.GotFocus, AddressOf FocusHandler
        Next

        For Each ctr As Control In pchrs1.Controls
            AddHandler ctr.GotFocus, AddressOf FocusHandler
        Next

        For Each ctr As Control In pchrs2.Controls
            AddHandler ctr.GotFocus, AddressOf FocusHandler
        Next

        For Each ctr As Control In pFC.Controls
            AddHandler ctr.GotFocus, AddressOf FocusHandler
        Next

        For Each ctr As Control In pBC.Controls
            AddHandler ctr.GotFocus, AddressOf FocusHandler
        Next

        ' Starts with keyboard focus on the canvas when it is shown.
        If charImage.Visible AndAlso Not charImage.Focused Then
            charImage.Focus()
        End If
        AddHandler preview.Click, AddressOf preview_click
        AddHandler fnts.Click, AddressOf fnts_click

        AddHandler Me.MouseMove, AddressOf me_Mousemove
        AddHandler charImage.MouseMove, AddressOf me_Mousemove

        AddHandler Me.KeyUp, AddressOf me_keyup

        AddHandler btnEdit.Click, AddressOf btnEdit_Click
        AddHandler btnCancelEdit.Click, AddressOf btnCancelEdit_Click

        AddHandler mnuNewFont.Click, AddressOf mnuNewFont_Click
        AddHandler mnuFontProperties.Click, AddressOf mnuFontProperties_Click


        AddHandler fnts.SelectedIndexChanged, AddressOf fnts_SelectedIndexChanged
        AddHandler btnAddColumn.Click, AddressOf btnAddColumn_Click
        AddHandler btnAddRow.Click, AddressOf btnAddRow_Click
        AddHandler btnRemoveRow.Click, AddressOf btnRemoveRow_Click
        AddHandler btnRemoveColumn.Click, AddressOf btnRemoveColumn_Click

        AddHandler btnCopyCharacter.Click, AddressOf btnCopyCharacter_Click
        AddHandler btnDeleteCharacter.Click, AddressOf btnDeleteCharacter_Click
        AddHandler mnuImportTDF.Click, AddressOf mnuImportTDF_Click
        AddHandler mnuDeleteFont.Click, AddressOf mnuDeleteFont_Click
        AddHandler btnSaveCharacter.Click, AddressOf btnSaveCharacter_Click
        AddHandler mnuSaveFont.Click, AddressOf mnuSaveFont_Click
        AddHandler mnuLoadFont.Click, AddressOf mnuLoadFont_Click
        AddHandler mnuExportTDF.Click, AddressOf mnuExportTDF_Click
        ' Count changes on both the undo stack and the redo stack go to the same handler.
        AddHandler charImage.UndoStack.CountChanged, AddressOf UndoStackChanged
        AddHandler charImage.RedoStack.CountChanged, AddressOf UndoStackChanged

        ' The status bar starts with the font count, and the cursor, colour and canvas-size labels
        ' are hidden.
        lblChars.Visible = True
        lblChars.Text = Fonts.Count.ToString & " Fonts"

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
        ' The size labels start with the canvas's current size and are kept up to date by
        ' canvas_CanvasSizeChanged.
        lblCanvasWidth.Text = CStr(charImage.AnsiWidth)
        lblCanvasHeight.Text = CStr(charImage.AnsiHeight)
        AddHandler chkShowHardSpaces.CheckedChanged, AddressOf chkShowHardSpaces_CheckedChanged
        AddHandler charImage.AnsiResolutionChanged, AddressOf canvas_CanvasSizeChanged
        AddHandler fnts.DoubleClick, AddressOf fnts_doubleclick
        AddHandler cms_fnts.Closed, AddressOf SelectionMenu_closed
        AddHandler cms_fnts.Opening, AddressOf SelectionMenu_Opening
        ' All context-menu items share one handler, which receives the clicked item as sender.
        AddHandler cms_fnts_delete.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_properties.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_Refresh.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_SaveFont.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fnts_use.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_fonts_edit.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_savepreview.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_exporttdf.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_dupefont.Click, AddressOf SelectedChildMenu_OnClick
        AddHandler cms_font_remapcols.Click, AddressOf SelectedChildMenu_OnClick

        AddHandler mnuUseThisFont.Click, AddressOf mnuUseThisFont_Click
        AddHandler mnuFontRefreshPreview.Click, AddressOf mnuFontRefreshPreview_Click
        AddHandler mnuEditThisFont.Click, AddressOf mnuEditThisFont_Click
        AddHandler mnuFontRemapColors.Click, AddressOf mnuFontRemapColors_Click
        AddHandler mnuFontDuplicate.Click, AddressOf mnuFontDuplicate_Click
        AddHandler mnuSavePreviewImg.Click, AddressOf mnuSavePreviewImg_Click
        AddHandler mnuBackup.Click, AddressOf mnuBackup_Click

        ' Switches the application-wide wait cursor off, which affects every open form.
        Application.UseWaitCursor = False
        
    End Sub
    ''' <summary>
    ''' The labels always show the canvas' new size.
    ''' </summary>
    Private Sub canvas_CanvasSizeChanged(sender As Object, e As System.EventArgs)
        lblCanvasWidth.Text = CStr(charImage.AnsiWidth)
        lblCanvasHeight.Text = CStr(charImage.AnsiHeight)
    End Sub

    Private Sub SelectionMenu_closed(sender As Object, e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then

        End If
    End Sub

    ''' <summary>
    ''' Makes the font at list index idx the current font, shows its preview and checks the letters
    ''' it defines. -1 selects no font.
    ''' </summary>
    Private Sub SelectFont(ByVal idx As Integer, ByVal bForceUpdate As Boolean)
        If idx = -1 Then
            CurrFont = Nothing
            CurrFontIdx = -1
            preview.BackgroundImage = Nothing
            Exit Sub
        End If
        ' CurrFont comes from the list item. Its index in Fonts is looked up by ID because the
        ' preview cache is held on the Fonts entry.
        CurrFont = fnts.Items(idx)
        CurrFontIdx = Fonts.FindIndex(Function(oT As AnsiFont) oT.ID = CurrFont.ID)
        RefreshPreview(CurrFontIdx, bForceUpdate)
        ' Character codes 33 to 126 map to Characters(0) to Characters(93). For example, "A" (65)
        ' maps to Characters(32) and the box named "c65".
        For i As Integer = 33 To 126
            CType(ControlByName("c" & i, pLetters, 3), CheckBox).Checked = CurrFont.Characters(i - 33).Defined
        Next
    End Sub

    ''' <summary>
    ''' Shows the preview of Fonts(idx), drawing it anew when forced or when the font has changed.
    ''' </summary>
    Private Sub RefreshPreview(ByVal idx As Integer, ByVal bForceUpdate As Boolean)
        ' The preview is drawn again only when forced, when it is marked invalid
        ' (EditFontProperties does this), or when it has never been drawn. Otherwise the cached
        ' image is reused.
        If bForceUpdate OrElse Fonts(idx).PreviewInvalid OrElse Fonts(idx).PreviewImage Is Nothing Then
            Fonts(idx).PreviewImage = New ATEFont(Fonts(idx)).CreatePreviewImage("", 7, 0)
            Fonts(idx).PreviewInvalid = False
        End If
        preview.BackgroundImage = Fonts(idx).PreviewImage
    End Sub

    ''' <summary>
    ''' "Edit" starts editing the current font on a backup of its characters; "Save" saves the
    ''' edited font and ends edit mode.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrFont Is Nothing Then Exit Sub
        If Not bEditMode Then
            ' The clone is taken before any change, so Cancel has the characters the font had when
            ' editing began.
            BackupCurrentFont(CurrFont.Clone)
            bEditMode = True
            EnableEditModeControls()
        Else
            ' Pending canvas changes are stored in the font before the whole font is saved by its
            ' ID.
            If charImage.UnsavedChanges Then btnSaveCharacter_Click(btnSaveCharacter, EventArgs.Empty)
            Fonts.SaveSingleItem(CurrFont.ID)
            UnsavedFontChanges = False
            bEditMode = False
            DisableEditModeControls()
            RefreshPreview(CurrFontIdx, False)
        End If
    End Sub

    ''' <summary>
    ''' Ends edit mode and gives the font back the characters it had when editing began.
    ''' </summary>
    Private Sub btnCancelEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Copy-character mode is ended before the characters are replaced.
        If bCopyCharMode Then EndCopyCharacterMode()
        CurrFont.Characters = FontBackup.Characters
        charImage.UnsavedChanges = False
        UnsavedFontChanges = False
        bEditMode = False
        DisableEditModeControls()
        ' Re-selecting the list entry redraws the preview and resets the letter ticks to match the
        ' restored characters.
        SelectFont(fnts.SelectedIndex, False)
    End Sub

    Private Sub mnuNewFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The new font is kept only if the properties dialog returns OK.
        Dim [oF] As New AnsiFont("")
        If Not EditFontProperties([oF]) Then Exit Sub
        ' The font is added to both Fonts and the binding source, so the list and the collection
        ' keep the same order.
        Fonts.Add([oF])
        Fonts.SaveSingleItem([oF].ID)
        AnsiFontBindingSource.Add([oF])
        lblChars.Text = Fonts.Count.ToString & " Fonts"
        EnableFileMenuItems()
        ' Selecting the last entry raises SelectedIndexChanged, which calls SelectFont for the new
        ' font.
        fnts.SelectedIndex = fnts.Items.Count - 1
    End Sub

    Private Sub mnuFontProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' OrElse makes sure the dialog is never opened when no font is selected.
        If CurrFont Is Nothing OrElse Not EditFontProperties(CurrFont) Then Exit Sub
        Fonts.SaveSingleItem(CurrFont.ID)
        ' Passing False still redraws the preview, because EditFontProperties has just marked it
        ' invalid.
        RefreshPreview(CurrFontIdx, False)
        fnts.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the properties of f in the FontProperties dialog and, on OK, writes them to f.
    ''' </summary>
    Private Function EditFontProperties(ByVal f As AnsiFont) As Boolean
        ' If the dialog is not confirmed, the function returns False and f is left unchanged. The
        ' numeric fields are converted with CInt, which rounds to the nearest whole number.
        Dim frm As New FontProperties
        frm.txtFontName.Text = f.Name
        frm.txtCreatedBy.Text = f.CreatedBy
        frm.rASCII.Checked = (f.FontType = eAnsiFontTypes.AsciiFont)
        frm.txtLetterSpacing.Value = f.LetterSpacing
        frm.txtSpaceWidth.Value = f.SpaceWidth
        frm.txtEmptyLineHeight.Value = f.EmptyLineHeight
        frm.txtBaseLineHeight.Value = f.BaseLineHeight
        frm.txtLineSpacing.Value = f.LineSpacing
        frm.txtAllowOverLap.Checked = f.AllowOverLap
        frm.chkUpperEqLower.Checked = f.UpperEqLower
        frm.rLower.Checked = (f.AllCase = eLetterCase.LowerCase)
        frm.txtDateCreated.Text = f.DateCreated
        frm.txtLastChanged.Text = f.LastChanged
        frm.lblFontID.Text = f.ID
        If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
        f.Name = frm.txtFontName.Text
        f.CreatedBy = frm.txtCreatedBy.Text
        f.FontType = If(frm.rASCII.Checked, eAnsiFontTypes.AsciiFont, eAnsiFontTypes.AnsiFont)
        f.LetterSpacing = CInt(frm.txtLetterSpacing.Value)
        f.SpaceWidth = CInt(frm.txtSpaceWidth.Value)
        f.EmptyLineHeight = CInt(frm.txtEmptyLineHeight.Value)
        f.BaseLineHeight = CInt(frm.txtBaseLineHeight.Value)
        f.LineSpacing = CInt(frm.txtLineSpacing.Value)
        f.AllowOverLap = frm.txtAllowOverLap.Checked
        f.UpperEqLower = frm.chkUpperEqLower.Checked
        f.AllCase = If(frm.rLower.Checked, eLetterCase.LowerCase, eLetterCase.UpperCase)
        ' Marks the preview invalid so the next RefreshPreview call draws it again with the new
        ' properties.
        f.PreviewInvalid = True
        Return True
    End Function

    Private Sub fnts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFont(fnts.SelectedIndex, False)
    End Sub

    Private Sub fnts_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each click on the list scrolls the preview back to its top-left corner.
        pPreview.AutoScrollPosition = New Point(0, 0)
    End Sub

    Private Sub fnts_doubleclick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only starts editing, because a second btnEdit_Click while editing would save the font
        ' and end edit mode.
        If fnts.SelectedIndex <> -1 AndAlso Not bEditMode Then btnEdit_Click(btnEdit, EventArgs.Empty)
    End Sub

    Private Sub preview_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not pPreview.Focused Then pPreview.Focus()
    End Sub

    ''' <summary>
    ''' The checked button's Tag is the character set, fore colour or back colour it stands for.
    ''' Changes that come from the paint settings (bUpdFromCanvas) are not written back to them.
    ''' </summary>
    Private Sub ChrSetSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        ' CheckedChanged fires for the button being unchecked as well as the one being checked, so
        ' only the newly checked button acts. CByte turns its Tag, such as "3", into the value 3.
        If Not sender.Checked Then Exit Sub
        pcs.SelCharSet = CByte(sender.Tag)
        If Not bUpdFromCanvas Then oPaintSettings.CharSet = pcs.SelCharSet
    End Sub

    Private Sub FCColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not sender.Checked Then Exit Sub
        pcl.SelForeColor = CByte(sender.Tag)
        ' A fore-colour Tag of "12", for example, sets SelForeColor to 12 and colours the label
        ' with aColors(12).
        lblForeColor.BackColor = FntMgr.aColors(pcl.SelForeColor)
        If Not bUpdFromCanvas Then oPaintSettings.ForeColor = pcl.SelForeColor
    End Sub

    Private Sub BCColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not sender.Checked Then Exit Sub
        pcl.SelBackColor = CByte(sender.Tag)
        ' Works the same way as the fore-colour handler, using the back-colour buttons.
        lblBackColor.BackColor = FntMgr.aColors(pcl.SelBackColor)
        If Not bUpdFromCanvas Then oPaintSettings.BackColor = pcl.SelBackColor
    End Sub

End Class
