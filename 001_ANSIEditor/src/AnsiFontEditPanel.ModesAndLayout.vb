' Turns a Panel into a font editor screen with two modes, View and Edit. The constructor wires
' every character checkbox to charselected. It also routes every text button, every icon button
' and a set of main-form menu items to the one PerformAction handler, then picks the icon toolbar
' or the text button panels from oSettings.FontEditorIconMode. SetMode is the one place shown that
' switches modes. It swaps which buttons of both sets are visible, re-docks the preview and edit
' panes, restyles the character checkboxes and sets the shared oPaintSettings.FontManagerEditMode
' flag. ReFreshMode re-syncs the toolbar choice later, and the resize and layout helpers keep the
' preview filling its space.
Imports ANSI_Editor.GlobalSupport

Partial Public Class AnsiFontEditPanel
    Inherits Panel

    ''' <summary>
    ''' Current mode; starts as View and is written by SetMode, which the constructor calls last.
    ''' </summary>
    Private _mode As AnsiFontEditPanel.eMode = AnsiFontEditPanel.eMode.View
    ''' <summary>
    ''' -1 means no character is selected; SetMode(View) skips restyling a checkbox while it is -1.
    ''' </summary>
    Private _SelectedChar As Integer = -1
    Private _CopyFontMode As Boolean = False
    ''' <summary>
    ''' Like _SelectedChar, these character indices start at -1.
    ''' </summary>
    Private _PreviousChar As Integer = -1
    Private _PreviousPreviousChar As Integer = -1
    Private _HasChanges As Boolean = False
    Private _HasFontChanges As Boolean = False
    Private _SelectedCharIdx As Integer = -1
    Private _FirstDefinedChar As Integer = -1

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class receive the canvas's events once it is
    ''' assigned; until then it is Nothing.
    ''' </summary>
    Public WithEvents canvas As ANSI_Editor.ICanvas = Nothing

    Public Sub New()

        CreateControls()

        ' Icon mode shows only the icon toolbar, text mode shows pActions and pEdit; pEdit is
        ' hidden again anyway by SetMode(View) at the end of the constructor.
        If oSettings.FontEditorIconMode Then
            pIconsAction.Visible = True
            pActions.Visible = False
            pEdit.Visible = False
        Else
            pIconsAction.Visible = False
            pActions.Visible = True
            pEdit.Visible = True
        End If

        btnFntUse.Left = btnEditFont.Left   'needed because designer keeps changing it, to big might clear font.
        ' The export button sits 10 px left of the edit button, e.g. btnEditFont.Left 300 and
        ' btnFntExport.Width 80 give 210, and the TDF export button shares that left edge.
        btnFntExport.Left = btnEditFont.Left - btnFntExport.Width - 10
        btnFntExportTDF.Left = btnFntExport.Left

        ' AutoCheck is off so a click never toggles Checked by itself; charselected on MouseDown
        ' decides selection. Checked boxes hover in their own checked colour so hovering does not
        ' change their look, while unchecked ones hover navy.
        For Each cb As CheckBox In pchrs1.Controls
            cb.AutoCheck = False
            cb.Cursor = Cursors.Default
            cb.FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)
            If cb.Checked Then
                cb.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)
            Else
                cb.FlatAppearance.MouseOverBackColor = Color.Navy
            End If
            cb.TabStop = False
            AddHandler cb.MouseDown, AddressOf Me.charselected
        Next cb

        ' Same setup for the second character panel; keep it in step with the first loop and with
        ' the View branch of SetMode, which re-applies these hover colours.
        For Each cb As CheckBox In pchrs2.Controls
            cb.AutoCheck = False
            cb.Cursor = Cursors.Default
            cb.FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)
            If cb.Checked Then
                cb.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)
            Else
                cb.FlatAppearance.MouseOverBackColor = Color.Navy
            End If
            cb.TabStop = False
            AddHandler cb.MouseDown, AddressOf Me.charselected
        Next cb

        ' All text buttons go to one dispatcher on MouseDown rather than Click; PerformAction
        ' receives the button as sender.
        AddHandler Me.btnEditFont.MouseDown, AddressOf PerformAction
        AddHandler Me.btnEndEdit.MouseDown, AddressOf PerformAction
        AddHandler Me.btnSaveFont.MouseDown, AddressOf PerformAction
        AddHandler Me.btnSaveChar.MouseDown, AddressOf PerformAction
        AddHandler Me.btnAbortChar.MouseDown, AddressOf PerformAction
        AddHandler Me.btnCopyChar.MouseDown, AddressOf PerformAction
        AddHandler Me.btnAbortCopy.MouseDown, AddressOf PerformAction
        AddHandler Me.btnAddRow.MouseDown, AddressOf PerformAction
        AddHandler Me.btnDelRow.MouseDown, AddressOf PerformAction
        AddHandler Me.btnAddCol.MouseDown, AddressOf PerformAction
        AddHandler Me.btnDelCol.MouseDown, AddressOf PerformAction
        AddHandler Me.btnDeleteChar.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntRemapCols.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntDuplicate.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntSavePrev.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntDelete.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntExport.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntExportTDF.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntProperties.MouseDown, AddressOf PerformAction
        AddHandler Me.btnFntUse.MouseDown, AddressOf PerformAction

        ' Main-form menu items reach the same PerformAction through Click, so a menu command and
        ' its button take the same path.
        AddHandler MainModule.oMain.toolmnuEndEditFont.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuSaveFont.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuSaveCharacter.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuDeleteCharacter.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuCopyCharacter.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuShowHardspaces.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuAbortEditChar.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuDeleteColumn.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuDeleteRow.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuAddColumn.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuAddRow.Click, AddressOf PerformAction
        AddHandler MainModule.oMain.toolmnuAbortCopyChar.Click, AddressOf PerformAction

        ' Only Button children of the icon panel get the image swap, the yellow/navy hover,
        ' PerformAction and a hand cursor; other controls in it are left alone.
        For Each ctrl As Control In pIconsAction.Controls
            If TypeOf ctrl Is Button Then
                AddHandler ctrl.EnabledChanged, AddressOf IconButtonsEnabledChanged
                AddHandler ctrl.MouseHover, AddressOf IconButtonsMouseOver
                AddHandler ctrl.MouseEnter, AddressOf IconButtonsMouseOver
                AddHandler ctrl.MouseLeave, AddressOf IconButtonsMouseLeave
                AddHandler ctrl.MouseDown, AddressOf PerformAction
                ctrl.Cursor = Cursors.Hand
            End If
        Next ctrl

        AddHandler picPreview.MouseDown, AddressOf picPreviewClicked

        ' Ends construction in View mode with pEdit hidden, whichever toolbar was chosen above.
        ReFreshMode()
        SetMode(eMode.View)

    End Sub

    Public Sub PreviewSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Zero-size client areas are skipped so pagePreview is never shrunk to an empty size.
        If pPreview.ClientSize.Width > 0 And pPreview.ClientSize.Height > 0 Then
            pagePreview.Size = pPreview.ClientSize
        End If
    End Sub

    ''' <summary>
    ''' Undocking, giving an interim height and docking Fill again makes WinForms recompute the fill
    ''' against the current parent size. It sets Fill even while Edit mode has pPreview docked Top.
    ''' </summary>
    Public Sub AdjustPanelLayouts()
        pPreview.Dock = DockStyle.None
        pPreview.Height = 1000
        pPreview.Dock = DockStyle.Fill
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal eventargs As EventArgs)
        MyBase.OnResize(eventargs)
        ' Resize can fire before the child controls exist, so the layout pass waits until pLetters
        ' is set.
        If Me.pLetters IsNot Nothing Then
            AdjustPanelLayouts()
            Me.Invalidate()
        End If
    End Sub

    Private Sub picPreviewClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicking the preview gives it keyboard focus.
        picPreview.Focus()
    End Sub

    Private Sub IconButtonsEnabledChanged(ByVal Sender As Object, ByVal e As EventArgs)
        ' The image resource key comes from the button name, e.g. btnIconSaveFont gives
        ' btnIconSaveFont_sml. That becomes btnSaveFont_sml when enabled and btnOffSaveFont_sml
        ' when disabled. Only the first match is replaced, compared case-insensitively.
        Dim ikey As String = Sender.Name & "_sml"
        If CType(Sender, Button).Enabled Then
            ikey = Replace(ikey, "btnIcon", "btn", 1, 1, CompareMethod.Text)
            ' If no resource has that key, GetObject returns Nothing and the button shows no
            ' image.
            CType(Sender, Button).Image = My.Resources.ResourceManager.GetObject(ikey)
        Else
            ikey = Replace(ikey, "btnIcon", "btnOff", 1, 1, CompareMethod.Text)
            CType(Sender, Button).Image = My.Resources.ResourceManager.GetObject(ikey)
        End If
        CType(Sender, Button).Invalidate()
    End Sub

    Private Sub IconButtonsMouseOver(ByVal Sender As Object, ByVal e As EventArgs)
        ' Hover highlight; IconButtonsMouseLeave restores navy.
        CType(Sender, Button).BackColor = Color.Yellow
    End Sub

    Private Sub IconButtonsMouseLeave(ByVal Sender As Object, ByVal e As EventArgs)
        CType(Sender, Button).BackColor = Color.Navy
    End Sub

    Public Sub ReFreshMode()
        ' Acts only when the visible toolbar disagrees with the setting, so repeated calls with no
        ' setting change do nothing. Unlike the constructor it never touches pEdit.
        If (pIconsAction.Visible = True And oSettings.FontEditorIconMode = False) Or (pActions.Visible = True And oSettings.FontEditorIconMode = True) Then

            If oSettings.FontEditorIconMode Then

                pActions.Visible = False
                pIconsAction.Visible = True

            Else

                pIconsAction.Visible = False
                pActions.Visible = True

            End If

        End If

    End Sub

    Private Sub SetMode(ByVal m As eMode)

        ' Mode is stored before the controls change, so handlers fired by these visibility changes
        ' already see the new mode.
        _mode = m
        ' Layout is suspended so the many visibility and dock changes below reflow once at the
        ' end.
        Me.SuspendLayout()

        Select Case m
            Case eMode.View
                pEdit.Visible = False
                pPreview.Dock = DockStyle.Fill
                ' Restores the previously selected character's checkbox to unselected colours;
                ' e.g. _SelectedChar 65 looks up the control named c65 inside pLetters.
                If Me._SelectedChar <> -1 Then
                    CType(InterfaceRoutines.ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.BorderColor = Color.Gray
                    CType(InterfaceRoutines.ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).ForeColor = Color.White
                    CType(InterfaceRoutines.ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).BackColor = Color.Navy
                    CType(InterfaceRoutines.ControlByName("c" & _SelectedChar.ToString, pLetters, 3), CheckBox).FlatAppearance.CheckedBackColor = Color.FromArgb(64, 64, 225)
                End If
                ' Re-applies the constructor's View hover colours, undoing the uniform Edit-mode
                ' hover set in the Edit branch.
                For Each cb As CheckBox In pchrs1.Controls
                    cb.Cursor = Cursors.Default
                    If cb.Checked Then
                        cb.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)
                    Else
                        cb.FlatAppearance.MouseOverBackColor = Color.Navy
                    End If
                Next cb
                For Each cb As CheckBox In pchrs2.Controls
                    cb.Cursor = Cursors.Default
                    If cb.Checked Then
                        cb.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 225)
                    Else
                        cb.FlatAppearance.MouseOverBackColor = Color.Navy
                    End If
                Next cb

                ' Hides every character-editing command in both the text and icon sets and shows
                ' the font-level commands in their place.
                Me.btnEndEdit.Visible = False
                Me.btnSaveFont.Visible = False
                Me.btnSaveChar.Visible = False
                Me.btnAbortChar.Visible = False
                Me.btnCopyChar.Visible = False
                Me.btnAbortCopy.Visible = False
                Me.btnAddCol.Visible = False
                Me.btnAddRow.Visible = False
                Me.btnDelCol.Visible = False
                Me.btnDelRow.Visible = False
                Me.btnDeleteChar.Visible = False

                btnIconEndEdit.Visible = False
                btnIconSaveFont.Visible = False
                btnIconSaveChar.Visible = False
                btnIconAbortChar.Visible = False
                btnIconCopyChar.Visible = False
                btnIconAbortCopy.Visible = False
                btnIconAddCol.Visible = False
                btnIconAddRow.Visible = False
                btnIconDelCol.Visible = False
                btnIconDelRow.Visible = False
                btnIconDeleteChar.Visible = False

                btnIconEditFont.Visible = True
                btnIconReMapColors.Visible = True
                btnIconDuplicateFont.Visible = True
                btnIconExportPreview.Visible = True
                btnIconDeleteFont.Visible = True
                btnIconExportFont.Visible = True
                btnIconExportTDF.Visible = True
                btnIconProperties.Visible = True
                btnIconUseFont.Visible = True

                Me.btnEditFont.Visible = True
                Me.lblFontName.Visible = True
                Me.btnFntRemapCols.Visible = True
                Me.btnFntDuplicate.Visible = True
                Me.btnFntSavePrev.Visible = True
                Me.btnFntDelete.Visible = True
                Me.btnFntExport.Visible = True
                Me.btnFntExportTDF.Visible = True
                Me.btnFntProperties.Visible = True
                Me.btnFntUse.Visible = True
                ' Shared paint setting that tells other code the font manager is no longer
                ' editing.
                oPaintSettings.FontManagerEditMode = False

            Case eMode.Edit
                ' Preview is docked to the top and the edit pane gets the canvas height plus 40;
                ' the preview takes the rest. E.g. pDetail 600 and pCanvas 300 give pEdit 340 and
                ' pPreview 260.
                pPreview.Dock = DockStyle.Top
                pEdit.Visible = True
                pEdit.Height = pCanvas.Height + 40
                pPreview.Height = pDetail.Height - pEdit.Height
                ' WinForms docks controls from the back of the z-order first; pEdit is sent back
                ' last so it ends up behind pPreview.
                pPreview.SendToBack()
                pEdit.SendToBack()
                ' In Edit mode every character shows a hand cursor and the same lighter hover,
                ' checked or not.
                For Each cb As CheckBox In pchrs1.Controls
                    cb.Cursor = Cursors.Hand
                    cb.FlatAppearance.MouseOverBackColor = Color.FromArgb(92, 92, 225)
                Next cb
                For Each cb As CheckBox In pchrs2.Controls
                    cb.Cursor = Cursors.Hand
                    cb.FlatAppearance.MouseOverBackColor = Color.FromArgb(92, 92, 225)
                Next cb
                Me.btnEditFont.Visible = False
                ' Save and abort commands appear but start disabled until an edit or copy enables
                ' them.
                Me.btnAbortChar.Enabled = False
                Me.btnAbortCopy.Enabled = False
                Me.btnSaveChar.Enabled = False
                Me.lblFontName.Visible = True
                Me.btnFntRemapCols.Visible = False
                Me.btnFntDuplicate.Visible = False
                Me.btnFntSavePrev.Visible = False
                Me.btnFntDelete.Visible = False
                Me.btnFntExport.Visible = False
                Me.btnFntExportTDF.Visible = False
                Me.btnFntProperties.Visible = False
                Me.btnFntUse.Visible = False

                btnIconEditFont.Visible = False
                btnIconReMapColors.Visible = False
                btnIconDuplicateFont.Visible = False
                btnIconExportPreview.Visible = False
                btnIconDeleteFont.Visible = False
                btnIconExportFont.Visible = False
                btnIconExportTDF.Visible = False
                btnIconProperties.Visible = False
                btnIconUseFont.Visible = False

                Me.btnEndEdit.Visible = True
                Me.btnSaveFont.Visible = True
                Me.btnSaveChar.Visible = True
                Me.btnAbortChar.Visible = True
                Me.btnCopyChar.Visible = True
                Me.btnAbortCopy.Visible = True
                Me.btnAddCol.Visible = True
                Me.btnAddRow.Visible = True
                Me.btnDelCol.Visible = True
                Me.btnDelRow.Visible = True
                Me.btnDeleteChar.Visible = True

                btnIconEndEdit.Visible = True
                btnIconSaveFont.Visible = True
                btnIconSaveChar.Visible = True
                btnIconAbortChar.Visible = True
                btnIconCopyChar.Visible = True
                btnIconAbortCopy.Visible = True
                btnIconAddCol.Visible = True
                btnIconAddRow.Visible = True
                btnIconDelCol.Visible = True
                btnIconDelRow.Visible = True
                btnIconDeleteChar.Visible = True

                ' Disabling the icon counterparts also fires IconButtonsEnabledChanged, which
                ' swaps in their btnOff images.
                btnIconAbortCopy.Enabled = False
                btnIconSaveChar.Enabled = False
                btnIconAbortChar.Enabled = False

                ' Shared paint setting now reports that the font manager is editing.
                oPaintSettings.FontManagerEditMode = True

        End Select

        ' Layout resumes without an immediate pass, then one explicit PerformLayout applies all
        ' the changes together.
        Me.ResumeLayout(performlayout:=False)
        Me.PerformLayout()

    End Sub

End Class
