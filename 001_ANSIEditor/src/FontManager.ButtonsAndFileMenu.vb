' Handles the font editor's buttons and file menu: resizing the character canvas, entering and
' leaving copy-character mode, saving or deleting the current character, and importing, exporting,
' loading, saving and deleting whole fonts. Most handlers act on the current character or font,
' selected by CurrFontIdx and CurrCharIdx in the Fonts collection, and mirror each change in the
' font's checkbox, the AnsiFontBindingSource list and the oFade status label. Collection changes
' are wrapped in SuspendBinding/ResumeBinding, and afterwards the list is reselected at index 0.
' Colour, character-set, grid and insert-mode changes from the canvas are passed on to the
' matching radio buttons or main-window menu handlers.
Imports ANSI_Editor.Fonts
Imports TorvoNor
Imports ANSI_Editor.GlobalSupport
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Widens the canvas by one column and moves the cursor into the new last column, keeping its
    ''' row. The remove button reappears once the width is above the canvas minimum; for example,
    ''' with a minimum width of 1, going from 1 to 2 columns shows it again.
    ''' </summary>
    Private Sub btnAddColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iNewWidth As Integer = charImage.AnsiWidth + 1
        charImage.ResizeAnsi(iNewWidth, charImage.AnsiHeight, True, True)
        If iNewWidth > charImage.MinCanvasSize.Width And Not btnRemoveColumn.Visible Then btnRemoveColumn.Visible = True
        charImage.CursorLocation = New Point(iNewWidth - 1, charImage.CursorLocation.Y)
        charImage.Invalidate()
        If Not charImage.Focused Then charImage.Focus()
    End Sub

    ''' <summary>
    ''' Same as adding a column, but on the vertical axis: one more line, with the cursor moved to
    ''' the new bottom line.
    ''' </summary>
    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iNewHeight As Integer = charImage.AnsiHeight + 1
        charImage.ResizeAnsi(charImage.AnsiWidth, iNewHeight, True, True)
        If iNewHeight > charImage.MinCanvasSize.Height And Not btnRemoveRow.Visible Then btnRemoveRow.Visible = True
        charImage.CursorLocation = New Point(charImage.CursorLocation.X, iNewHeight - 1)
        charImage.Invalidate()
        If Not charImage.Focused Then charImage.Focus()
    End Sub

    ''' <summary>
    ''' The width is never shrunk below 1. The remove button is hidden when the new width equals the
    ''' minimum, and the cursor is clamped inside the canvas: width 5 with the cursor at X=4 becomes
    ''' width 4 with X=3.
    ''' </summary>
    Private Sub btnRemoveColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If charImage.AnsiWidth > 1 Then
            Dim iNewWidth As Integer = charImage.AnsiWidth - 1
            charImage.ResizeAnsi(iNewWidth, charImage.AnsiHeight, True, True)
            If iNewWidth = charImage.MinCanvasSize.Width Then btnRemoveColumn.Visible = False
            If charImage.CursorLocation.X > iNewWidth - 1 Then charImage.CursorLocation = New Point(iNewWidth - 1, charImage.CursorLocation.Y)
            charImage.Invalidate()
            If Not charImage.Focused Then charImage.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Row counterpart of btnRemoveColumn_Click: the height stays at least 1, the button hides at
    ''' the minimum height, and a cursor below the new last line is pulled up onto it.
    ''' </summary>
    Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If charImage.AnsiHeight > 1 Then
            Dim iNewHeight As Integer = charImage.AnsiHeight - 1
            charImage.ResizeAnsi(charImage.AnsiWidth, iNewHeight, True, True)
            If iNewHeight = charImage.MinCanvasSize.Height Then btnRemoveRow.Visible = False
            If charImage.CursorLocation.Y > iNewHeight - 1 Then charImage.CursorLocation = New Point(charImage.CursorLocation.X, iNewHeight - 1)
            charImage.Invalidate()
            If Not charImage.Focused Then charImage.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Raised when the canvas can shrink on both axes, so both remove buttons are shown.
    ''' </summary>
    Private Sub canvas_CanvasFullScalable(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not btnRemoveColumn.Visible Then btnRemoveColumn.Visible = True
        If Not btnRemoveRow.Visible Then btnRemoveRow.Visible = True
    End Sub

    ''' <summary>
    ''' Each flag controls only its own axis: a true wlimit hides the remove-column button and a
    ''' false one shows it, and hlimit does the same for the remove-row button.
    ''' </summary>
    Private Sub canvas_CanvasScaleLimitReached(ByVal sender As Object, ByVal wlimit As Boolean, ByVal hlimit As Boolean)
        If wlimit Then
            If btnRemoveColumn.Visible Then btnRemoveColumn.Visible = False
        Else
            If Not btnRemoveColumn.Visible Then btnRemoveColumn.Visible = True
        End If
        If hlimit Then
            If btnRemoveRow.Visible Then btnRemoveRow.Visible = False
        Else
            If Not btnRemoveRow.Visible Then btnRemoveRow.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Toggles copy-character mode. Leaving it also fades out the prompt label that entering it
    ''' left on screen.
    ''' </summary>
    Private Sub btnCopyCharacter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bCopyCharMode Then       'If in CopyChar Mode Exit CopyChar Mode
            EndCopyCharacterMode()
            oFade.FadeOut()
        Else        'Else Enter CopyChar Mode
            ' The used-line count is the test for whether the current character has any content to
            ' copy; zero lines means there is nothing to copy.
            Dim Lines As Integer = CType(charImage.LinesUsed(True), Integer)
            If Lines = 0 Then
                MsgBox("There is no definition for the current character to copy.", MsgBoxStyle.OkOnly, "No Definition to Copy")
            Else
                bCopyCharMode = True
                ' The key handler is attached to both the form and the canvas.
                ' EndCopyCharacterMode removes both, so every entry has to be matched by exactly
                ' one exit, or the handlers would pile up and fire more than once.
                AddHandler Me.KeyDown, AddressOf me_keydown
                AddHandler charImage.KeyDown, AddressOf me_keydown
                charImage.PauseTimer = True
                oMain.StopKeyInput()
                BeginCopyCharacterMode()
                If Not charImage.Focused Then charImage.Focus()
                If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                    oFade.Abort()
                End If
                ' AutoFade is off, so the prompt stays visible for the whole mode until the exit
                ' path calls FadeOut.
                oFade.AutoFade = False
                oFade.ForeColor = Color.Navy
                oFade.Label = "Select Target Character from the List above"
                oFade.FadeIn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes what entering copy mode set up: it detaches both key handlers, lets
    ''' FinalizeCopyCharacterMode run, then restarts the canvas timer and key input. Any exception
    ''' is caught and dropped, so this call never throws to its callers.
    ''' </summary>
    Private Sub EndCopyCharacterMode()
        Try
            bCopyCharMode = False
            RemoveHandler Me.KeyDown, AddressOf me_keydown
            RemoveHandler charImage.KeyDown, AddressOf me_keydown
            FinalizeCopyCharacterMode()
            ' Key input is stopped before it is resumed, so ResumeKeyInput always starts from the
            ' stopped state, whatever the main window was doing.
            oMain.StopKeyInput()
            charImage.PauseTimer = False
            oMain.ResumeKeyInput()
            If Not charImage.Focused Then charImage.Focus()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for a defined character, and only after the user confirms with Yes. Otherwise
    ''' nothing changes and focus goes back to the canvas.
    ''' </summary>
    Private Sub btnDeleteCharacter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bDel As Boolean = False
        If Fonts(CurrFontIdx).Characters(CurrCharIdx).Defined Then
            If MsgBox("Are you sure that you want to remove the definition for character '" & CurrChar & "'?", MsgBoxStyle.YesNo, "Clear/Delete Character") = MsgBoxResult.Yes Then bDel = True
        End If
        If bDel Then
            Fonts(CurrFontIdx).Characters(CurrCharIdx).DeleteChar()
            UnsavedFontChanges = True
            ' The cleared canvas gets a new 25 x 15 screen.
            charImage.Reset(New ScreenCharPage(Page.CreateNewScreen(25, 15)))
            ' Checkboxes are named "c" plus the character code, so 'A' maps to "c65" in pLetters.
            ' Unchecking it marks the character as undefined in the letter list.
            CType(InterfaceRoutines.ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).Checked = False
            ' With no definition left there is nothing to save, copy or delete, so all three
            ' buttons are hidden.
            btnSaveCharacter.Visible = False
            btnCopyCharacter.Visible = False
            btnDeleteCharacter.Visible = False
            If Not charImage.Focused Then charImage.Focus()
            If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                oFade.Abort()
            End If
            oFade.AutoFade = True
            oFade.ForeColor = Color.Navy
            oFade.Label = "Character Definition for '" & CurrChar & "' deleted."
            oFade.Fade()
        End If
        If Not charImage.Focused Then charImage.Focus()
    End Sub

    ''' <summary>
    ''' Imports every font from a chosen TDF file, adds each one to the collection, stores it and
    ''' adds it to the list. Files with a .TDFX extension make the handler return without importing
    ''' anything, even though the filter lists them.
    ''' </summary>
    Private Sub mnuImportTDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Locate and Select TDF Font File for Import
        OpenFileDialog1.DefaultExt = ".TDF"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Filter = "TheDraw Fonts File/Collection (*.TDF, *.TDFX)|*.TDF;*.TDFX|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 0
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select TheDraw Fonts File to Import"
        Dim FileName As String = ""
        OpenFileDialog1.FileName = FileName
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Attempt to Load Fnt, Build View and Enable Character Editing and Saving of Font if successful
            FileName = OpenFileDialog1.FileName
            If Not File.Exists(FileName) Then Exit Sub
            If Path.GetExtension(FileName).ToUpper = ".TDFX" Then
                Exit Sub
            End If
            Application.UseWaitCursor = True
            Dim tdf As New TDFFontFile
            Dim newfonts As AnsiFonts
            Dim clen As Integer = Fonts.Count
            AnsiFontBindingSource.SuspendBinding()
            newfonts = tdf.ImportTDF(FileName)
            If newfonts.Count > 0 Then
                For x As Integer = 0 To newfonts.Count - 1
                    ' Each font is added and stored on its own. Because it was just appended,
                    ' Fonts.Count - 1 is its index when its preview is rebuilt.
                    Fonts.Add(newfonts(x))
                    Fonts.SaveSingleItem(newfonts(x).ID)
                    RefreshPreview(Fonts.Count - 1, False)
                    AnsiFontBindingSource.Add(newfonts(x))
                Next
            End If
            AnsiFontBindingSource.ResumeBinding()
            ' Whatever was imported, the selection returns to the first font in the list.
            fnts.SelectedIndex = 0
            SelectFont(fnts.SelectedIndex, False)
            fnts.Refresh()
            Application.UseWaitCursor = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the current font from the list and the collection after the user confirms, then
    ''' selects the first font and updates the font count.
    ''' </summary>
    Private Sub mnuDeleteFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Are you sure that you want to delete the font '" & CurrFont.Name & "'?", MsgBoxStyle.YesNo, "Delete Font") = MsgBoxResult.Yes Then
            Application.UseWaitCursor = True
            ' The name is kept before removal, because SelectFont(0) changes CurrFont and the
            ' message shown later still needs the deleted font's name.
            Dim tname As String = CurrFont.Name
            Application.DoEvents()
            AnsiFontBindingSource.SuspendBinding()
            ' The binding-source entry is removed first, while Fonts(CurrFontIdx) still refers to
            ' the font, and only then is the item deleted at that index.
            AnsiFontBindingSource.Remove(Fonts(CurrFontIdx))
            Fonts.DeleteSingleItem(CurrFontIdx)
            AnsiFontBindingSource.ResumeBinding()
            fnts.SelectedIndex = 0
            SelectFont(0, False)
            fnts.Refresh()
            lblChars.Text = Fonts.Count.ToString & " Fonts"
            Me.Invalidate()
            If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                oFade.Abort()
            End If
            oFade.AutoFade = True
            oFade.ForeColor = Color.Green
            oFade.Label = "Font '" & tname & "' Deleted."
            oFade.Fade()
            If Not charImage.Focused Then charImage.Focus()
            Application.UseWaitCursor = False
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the current character's definition from the used area of the canvas. The old data
    ''' is always deleted first, so a canvas with no used lines leaves the character undefined.
    ''' </summary>
    Private Sub btnSaveCharacter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.UseWaitCursor = True
        Application.DoEvents()
        ' Record Screen Dimensions
        Dim W As Integer = charImage.ColumnsUsed(True)
        Dim H As Integer = CType(charImage.LinesUsed(True), Integer)
        ' The canvas change flag is carried over into the font-level unsaved flag before it is
        ' cleared further down.
        If charImage.UnsavedChanges Then UnsavedFontChanges = True
        'Delete Chracter 
        Fonts(CurrFontIdx).Characters(CurrCharIdx).DeleteChar()
        If H = 0 Then       'Empty Character, we are marking Undefined
            CType(InterfaceRoutines.ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).Checked = False
        Else        'Character is being set and flagged as defined
            Fonts(CurrFontIdx).Characters(CurrCharIdx).Defined = True
            Fonts(CurrFontIdx).Characters(CurrCharIdx).MaxHeight = H
            Fonts(CurrFontIdx).Characters(CurrCharIdx).MaxWidth = W
            ' H is only the initial capacity. Rows are added one by one in the loop below.
            Fonts(CurrFontIdx).Characters(CurrCharIdx).CharData = New ArrayList(H)
            Dim y, x As Integer
            Dim FC, BC, DC As Byte
            Dim line() As ScreenChar
            For y = 0 To H - 1
                ' ReDim without Preserve creates a new array for each row. This matters because
                ' CharData keeps a reference to each row, and reusing a single array would make
                ' every stored row the same.
                ReDim line(W - 1)
                For x = 0 To W - 1
                    FC = charImage.Scr(x, y).ForeColor
                    BC = charImage.Scr(x, y).BackColor
                    DC = charImage.Scr(x, y).DosChar
                    ' Blank cells, code 32 or 255 on background 0, get foreground 7 whatever
                    ' colour they had before. For example, DC=32, BC=0, FC=12 is stored as FC=7,
                    ' so blank cells are stored the same way no matter what was painted before.
                    If (DC = 32 Or DC = 255) And BC = 0 And FC <> 7 Then FC = 7
                    line(x) = New ScreenChar(DC, FC, BC, False, False)
                Next
                Fonts(CurrFontIdx).Characters(CurrCharIdx).CharData.Add(line)
            Next
            'Update SmushPoints on Character
            Fonts(CurrFontIdx).Characters(CurrCharIdx).UpdateSmushPoints()
            CType(InterfaceRoutines.ControlByName("c" & Asc(CurrChar), pLetters, 3), CheckBox).Checked = True
        End If
        charImage.UnsavedChanges = False
        Application.UseWaitCursor = False
        If Not charImage.Focused Then charImage.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The matching "rFC" radio is checked while bUpdFromCanvas is true, and the flag is cleared as
    ''' soon as that is done. FCColorChanged is then called directly with that button to apply the
    ''' colour.
    ''' </summary>
    Private Sub SelForeColorChanged(ByVal oldFC As Short, ByVal SelFC As Short)
        bUpdFromCanvas = True
        CType(InterfaceRoutines.ControlByName("rFC" & SelFC, pcl, 3), SpecialButton).Checked = True
        bUpdFromCanvas = False
        FCColorChanged(CType(InterfaceRoutines.ControlByName("rFC" & SelFC, pcl, 3), SpecialButton), System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Background version of the same pattern, using the "rBC" buttons and BCColorChanged.
    ''' </summary>
    Private Sub SelBackColorChanged(ByVal oldBC As Short, ByVal SelBC As Short)
        bUpdFromCanvas = True
        CType(InterfaceRoutines.ControlByName("rBC" & SelBC, pcl, 3), SpecialButton).Checked = True
        bUpdFromCanvas = False
        BCColorChanged(CType(InterfaceRoutines.ControlByName("rBC" & SelBC, pcl, 3), SpecialButton), System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Character-set version of the same pattern, using the "rCS" radio buttons in pcs and
    ''' ChrSetSelected.
    ''' </summary>
    Private Sub SelCharSetChanged(ByVal oldCS As Byte, ByVal SelCS As Byte)
        bUpdFromCanvas = True
        CType(InterfaceRoutines.ControlByName("rCS" & SelCS, pcs, 3), RadioButton).Checked = True
        bUpdFromCanvas = False
        ChrSetSelected(CType(InterfaceRoutines.ControlByName("rCS" & SelCS, pcs, 3), RadioButton), System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The showG value is ignored. The change goes through the main window's grid menu handler.
    ''' </summary>
    Private Sub SelShowGridChanged(ByVal sender As Object, ByVal showG As Boolean)
        oMain.mnuGrid_Click(oMain.toolmnuGrid, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Insert mode is toggled through the main window's menu handler. The label then reads the
    ''' resulting oPaintSettings.InsertModeOn instead of the insmode argument.
    ''' </summary>
    Private Sub SelInsertModeChanged(ByVal sender As Object, ByVal insmode As Boolean)
        oMain.mnuInsert_Click(oMain.toolmnuInsert, System.EventArgs.Empty)
        If oPaintSettings.InsertModeOn Then
            lblIns.Text = "INS"
        Else
            lblIns.Text = "OVR"
        End If
    End Sub

    ''' <summary>
    ''' Sends focus back to the canvas, but only while the canvas is visible.
    ''' </summary>
    Private Sub FocusHandler(ByVal Sender As Object, ByVal e As EventArgs)
        If charImage.Visible Then
            If Not charImage.Focused Then charImage.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the visible canvas only when the preview panel is hidden.
    ''' </summary>
    Private Sub PreviewFocusHandler(ByVal Sender As Object, ByVal e As EventArgs)
        If Not pPreview.Visible And charImage.Visible Then charImage.Focus()
    End Sub

    ''' <summary>
    ''' Saves the current font to an .afnt file, with a default name built from the cleaned font
    ''' name.
    ''' </summary>
    Private Sub mnuSaveFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.Title = "Save Single Font"
        SaveFileDialog1.FileName = FileNameCleaner(CurrFont.Name) & ".afnt"
        SaveFileDialog1.Filter = "Font File (*.afnt)|*.afnt|All Files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 0
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Attempt to Save Font, and Enable Saving of Font if successful
            Dim FileName As String = SaveFileDialog1.FileName
            Application.UseWaitCursor = True
            Try
                ' An existing file is deleted first, in its own Try block, so that a delete
                ' failure and a save failure give different messages. Each failure path also turns
                ' the wait cursor off before exiting.
                If File.Exists(FileName) Then File.Delete(FileName)
            Catch ex As Exception
                MsgBox("Unable to Delete File " & FileName, MsgBoxStyle.OkOnly, "Error")
                Application.UseWaitCursor = False
                Exit Sub
            End Try
            Try
                Fonts.SaveSingleItem(FileName, CurrFontIdx)
            Catch ex As Exception
                MsgBox("Unable to Save Font File " & FileName, MsgBoxStyle.OkOnly, "Error")
                Application.UseWaitCursor = False
                Exit Sub
            End Try
            Application.UseWaitCursor = False
            If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                oFade.Abort()
            End If
            oFade.Label = FileName & " Saved."
            oFade.AutoFade = True
            oFade.Fade()
        End If
    End Sub

    ''' <summary>
    ''' Writes the current font's preview image as a PNG. This handler has no error handling around
    ''' the delete or the save.
    ''' </summary>
    Private Sub mnuSaveFontPreview_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.Title = "Save Font Preview"
        SaveFileDialog1.FileName = FileNameCleaner(CurrFont.Name) & ".png"
        SaveFileDialog1.Filter = "Font File (*.png)|*.png|All Files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 0
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = SaveFileDialog1.FileName
            Application.UseWaitCursor = True
            If File.Exists(FileName) Then File.Delete(FileName)
            CurrFont.PreviewImage.Save(FileName, ImageFormat.Png)
            If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                oFade.Abort()
            End If
            Application.UseWaitCursor = False
            oFade.Label = FileName & " Saved."
            oFade.AutoFade = True
            oFade.Fade()
        End If
    End Sub

    ''' <summary>
    ''' Loads one font from an .afnt file. If LoadSingleItem returns Nothing, nothing is added, but
    ''' the list is still reselected and the imported message is still shown.
    ''' </summary>
    Private Sub mnuLoadFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Locate and Select Font File for LoadSingleItem
        OpenFileDialog2.FileName = ""
        OpenFileDialog2.Filter = "Font File (*.afnt)|*.afnt|All Files (*.*)|*.*"
        OpenFileDialog2.FilterIndex = 0
        OpenFileDialog2.RestoreDirectory = True
        OpenFileDialog2.Multiselect = False
        OpenFileDialog2.CheckFileExists = True
        If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = OpenFileDialog2.FileName
            'Attempt to Load Fnt, Build View and Enable Character Editing and Saving of Font if successful
            Try
                Application.UseWaitCursor = True
                AnsiFontBindingSource.SuspendBinding()
                Dim oFont As AnsiFont = Fonts.LoadSingleItem(FileName)
                If oFont IsNot Nothing Then
                    ' The preview is rebuilt for the last index in Fonts, and the loaded font is
                    ' then added to the list and stored under its ID.
                    RefreshPreview(Fonts.Count - 1, False)
                    AnsiFontBindingSource.Add(oFont)
                    Fonts.SaveSingleItem(oFont.ID)
                    pPreview.AutoScrollPosition = New Point(0, 0)
                    pPreview.Focus()
                End If
                AnsiFontBindingSource.ResumeBinding()
                fnts.SelectedIndex = 0
                SelectFont(fnts.SelectedIndex, False)
                fnts.Refresh()
                Application.UseWaitCursor = False
                If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                    oFade.Abort()
                End If
                oFade.Label = FileName & " Imported."
                oFade.AutoFade = True
                oFade.Fade()
            Catch ex As Exception
                ' Binding is resumed on the error path too, so a failed load does not leave the
                ' list suspended.
                AnsiFontBindingSource.ResumeBinding()
                Application.UseWaitCursor = False
                MsgBox("Unable to Load File " & FileName, MsgBoxStyle.OkOnly, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports the current font as a TDF file. An existing file at that path is deleted first, and
    ''' failing to delete it ends the export with a message.
    ''' </summary>
    Private Sub mnuExportTDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveFileDialog2.CheckPathExists = True
        SaveFileDialog2.RestoreDirectory = True
        SaveFileDialog2.OverwritePrompt = True
        SaveFileDialog2.Title = "Export TheDraw Font File (.TDF)"
        SaveFileDialog2.FileName = FileNameCleaner(CurrFont.Name) & ".tdf"
        SaveFileDialog2.Filter = "TheDraw Font File (*.tdf)|*.tdf|All Files (*.*)|*.*"
        SaveFileDialog2.FilterIndex = 0
        If SaveFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Attempt to Save Font, and Enable Saving of Font if successful
            Dim FileName As String = SaveFileDialog2.FileName
            Try
                If File.Exists(FileName) Then File.Delete(FileName)
            Catch ex As Exception
                MsgBox("Unable to Delete File " & FileName, MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End Try
            Try
                Application.UseWaitCursor = True
                Dim tdf As New TDFFont(CurrFont)
                Dim data As Byte() = tdf.toByteArray()
                ' WriteFile returns a string array. "-4" in its first element is treated as
                ' failure. Otherwise its second element replaces FileName, so the saved message
                ' shows the path WriteFile reports.
                Dim ret() As String = WriteFile(FileName, data, True, 0, False, True, False, 0, 100, 1, 1)
                If ret(0) = "-4" Then
                    Application.UseWaitCursor = False
                    MsgBox("Unable to Save Font File " & FileName, MsgBoxStyle.OkOnly, "Error")
                    Exit Sub
                Else
                    FileName = ret(1)
                End If
                Application.UseWaitCursor = False
            Catch ex As Exception
                MsgBox("Unable to Save Font File " & FileName, MsgBoxStyle.OkOnly, "Error")
                Application.UseWaitCursor = False
                Exit Sub
            End Try
            If oFade.Status <> FadingLabelPanel.FadeFlag.IDLE Then
                oFade.Abort()
            End If
            oFade.Label = FileName & " Saved."
            oFade.AutoFade = True
            oFade.Fade()
        End If
    End Sub

End Class
