' Menu and input handlers for the editor form: colour remapping, undo and redo, choosing the
' drawing font, the font manager tab and its backup, launching companion tools, help dialogs, and
' routing keyboard and mouse events. Most handlers act on the shared ActiveCanvas, ActiveTab,
' oPaintSettings and oSettings state, and save oSettings straight away when a user choice should
' persist. Handlers for font manager commands check that the active tab is a font manager page and
' do nothing otherwise. Keyboard events first go to the current edit tool, and only reach
' KeyProcessing when that tool lets them through.
Imports ANSI_Editor.GlobalSupport
Imports System.Threading

Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

    Public Sub toolmnuRemapColors_Click(sender As Object, e As EventArgs)

        Dim oReCol As New ReColorMap
        Dim colorRSTATUS As DialogResult = oReCol.ShowDialog()
        If colorRSTATUS = Windows.Forms.DialogResult.OK Then
            ' The wait cursor is set on both the application and this form, and pending input is
            ' pumped only when GetInputState reports some, so the cursor change shows before a
            ' possibly long remap blocks the UI thread.
            Application.UseWaitCursor = True
            If Win32Imports.GetInputState() Then Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ActiveCanvas.ColorReMap(oReCol.ColorMapps)
            Application.UseWaitCursor = False
            Cursor = Cursors.Default
            SendFadeMessage("Colors Remapped", False)
        End If

    End Sub

    Public Sub toolmnuUndo_Click(sender As Object, e As EventArgs)


        ' An undo always leaves something to redo, so Redo is enabled here, while Undo is disabled
        ' only once the canvas reports no steps left.
        If ActiveCanvas IsNot Nothing AndAlso ActiveCanvas.UndoCount > 0 Then
            ActiveCanvas.Undo()
            If ActiveCanvas.UndoCount = 0 Then toolmnuUndo.Enabled = False
            toolmnuRedo.Enabled = True
        End If

    End Sub

    Public Sub toolmnuRedo_Click(sender As Object, e As EventArgs)

        If ActiveCanvas IsNot Nothing AndAlso ActiveCanvas.RedoCount > 0 Then

            ActiveCanvas.ReDo()
            ' Mirrors the undo handler: a redo makes Undo available again, and Redo is greyed out
            ' when its stack is empty.
            If ActiveCanvas.RedoCount = 0 Then toolmnuRedo.Enabled = False
            toolmnuUndo.Enabled = True
        End If

    End Sub

    Public Sub toolmnuStandardFont_Click(sender As Object, e As EventArgs)

        ' Runs only when the standard font is not already checked. Clearing DrawFont and
        ' bFontDrawMode returns drawing to the system font, and the used-font item shows "..." and
        ' stays disabled until a font is chosen again.
        If toolmnuStandardFont.Checked = False Then
            toolsmnuUsedFont.Text = "..."
            toolsmnuUsedFont.Enabled = False
            toolsmnuUsedFont.Checked = False
            bFontDrawMode = False
            DrawFont = Nothing
            toolmnuStandardFont.Checked = True
            SendFadeMessage("Standard System Font Selected.", False)
        End If

    End Sub

    Public Sub toolmnuSelectFont_Click(sender As Object, e As EventArgs)

        Dim oFntSel As New FontSelection(DrawFont)
        ' The dialog takes the form's size but is capped at 1040 by 900, e.g. a 1200x800 form
        ' gives a 1040x800 dialog.
        oFntSel.Width = IIf(Me.Width < 1040, Me.Width, 1040)
        oFntSel.Height = IIf(Me.Height < 900, Me.Height, 900)
        Application.UseWaitCursor = False
        If Win32Imports.GetInputState() Then Application.DoEvents()
        Dim DialogResultSTAT As DialogResult = oFntSel.ShowDialog()
        If DialogResultSTAT = Windows.Forms.DialogResult.OK Then
            ' Cancelling, or confirming with no font selected, leaves the current font state
            ' untouched.
            If oFntSel.SelectedFont IsNot Nothing Then
                DrawFont = oFntSel.SelectedFont
                toolsmnuUsedFont.Enabled = True
                bFontDrawMode = True
                toolmnuStandardFont.Checked = False
                toolsmnuUsedFont.Text = DrawFont.Name
                toolsmnuUsedFont.Checked = True
                ' The chosen font goes to the front of the recent-fonts list, that list is saved
                ' into settings, and the recent-font menu entries are rebuilt so they match the
                ' saved list.
                oFntMRU.AddFile(DrawFont.ID, DrawFont.Name, True)
                oSettings.RecentFont = oFntMRU.Entries
                oSettings.Save()
                checkFntMRUItems()
                SendFadeMessage("ANSI/ASCII Font: " & DrawFont.Name & " Selected.", False)
            End If

        End If

    End Sub

    Public Sub toolmnuFontManager_Click(sender As Object, e As EventArgs)

        Application.UseWaitCursor = True
        If Win32Imports.GetInputState() Then Application.DoEvents()
        Cursor = Cursors.WaitCursor
        Dim sID As String = TPS.AddTab("Font Manager", TabStripPage.eTabPageType.FontManager)
        Dim oTab As Tab = TS.TabById(sID)
        ' The menu command is disabled once the tab opens, so a second font manager tab cannot be
        ' started from it.
        toolmnuFontManager.Enabled = False
        Dim oItem As ToolStripMenuItem = oMain.toolmnu_h_Window.DropDownItems.Add("Font Manager")
        ' The tab id stored in Tag is what lets ItemClickHandler bring this tab back when the
        ' Window menu entry is clicked.
        oItem.Tag = sID
        AddHandler oItem.Click, AddressOf ItemClickHandler
        ' The tab-change logic runs before the strip's selection is set, and the canvas for the
        ' new page is then initialised.
        SelectedTabChanged(TS, oTab, False)
        TS.SelectedTab = oTab
        SelectedCanvasInit(oTab.TabStripPage.Canvas, True, False)
        Application.UseWaitCursor = False
        ' The form cursor returns to the global paint cursor if one is set, rather than always the
        ' default arrow.
        If oPaintSettings.GlobalCursor IsNot Nothing Then
            Me.Cursor = oPaintSettings.GlobalCursor
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub toolmnuTransparency_Click(sender As Object, e As EventArgs)


        ' A plain toggle, with a fade message reporting the new state.
        oPaintSettings.Transparency = (Not oPaintSettings.Transparency)
        SendFadeMessage("ANSI/ASCII Font Transparency set to: " & If(oPaintSettings.Transparency, "On", "Off"), False)

    End Sub

    Private Sub toolmnuCharSetManager_Click(sender As Object, e As EventArgs)
        Dim oCharSetMan As New SystemFontsManager.CharSetsManager
        oCharSetMan.ShowDialog()
        oCharSetMan.Dispose()
        ' The dialog is disposed first. If the restart flag is set when it closes, the editor form
        ' then closes as well.
        If bRestartInvoked Then Me.Close()
    End Sub

    Public Sub toolmnuViewCurrentSet_Click(Sender As Object, e As EventArgs)
        ' The viewer is created on first use and kept in a field, so later openings reuse the same
        ' instance and its state.
        If oCharSetViewer Is Nothing Then
            oCharSetViewer = New SystemFontsManager.CharSelector(True, Nothing)
        End If

        oCharSetViewer.ShowDialog()
    End Sub

    Public Sub toolmnu_NewFont_Click(sender As Object, e As EventArgs)

        If ActiveTab.TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
            ActiveTab.TabStripPage.AddNewFont()
        End If

    End Sub

    Public Sub toolmnu_ImportFont_Click(sender As Object, e As EventArgs)

        ' Same guard as the other font manager commands: any other tab type ignores the command.
        If ActiveTab.TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then ActiveTab.TabStripPage.ImportFont()

    End Sub

    Public Sub toolmnu_BackupFontCollection_Click(sender As Object, e As EventArgs)

        If ActiveTab.TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
            Dim sZipPath As String = oSettings.FontsBackupLocation
            Dim saveDial As New SaveFileDialog
            ' An empty saved location triggers a save dialog, and the chosen path is stored so
            ' later backups skip the prompt. Cancelling aborts the backup.
            If sZipPath = "" Then
                saveDial.Filter = "Zip Files (*.ZIP)|*.ZIP"
                saveDial.FilterIndex = 0
                saveDial.FileName = "ATEFontsCollectionBackup.ZIP"
                saveDial.CheckFileExists = False
                saveDial.CheckPathExists = True
                saveDial.DefaultExt = ".ZIP"
                saveDial.Title = "Specify File Location for Fonts Collection Backup"
                If saveDial.ShowDialog = Windows.Forms.DialogResult.OK Then
                    sZipPath = saveDial.FileName
                    oSettings.FontsBackupLocation = saveDial.FileName
                    oSettings.Save()
                Else
                    Exit Sub
                End If
            End If

            ' The cancel flag is reset before the worker starts, so a cancel from an earlier run
            ' does not stop this one at once.
            bCancelZip = False
            If IO.Directory.Exists(oSettings.FontsCollectionPath) Then
                SendFadeMessage("Font Collection Backup Started ...", False)
                MainMenuProgressBar.ToolTipText = "Creating ANSI/ASCII Fonts Backup to ZIP Archive at: " & sZipPath
                MainMenuProgressCancel.ToolTipText = "Click to Cancel Fonts Backup Process."
                Dim oThread As New Thread(AddressOf ZIPFolder)
                ' As a background thread, the zip worker does not keep the process alive when the
                ' editor exits.
                oThread.IsBackground = True
                oThread.Priority = ThreadPriority.AboveNormal
                ' ZIPFolder receives a single object: a string array holding the archive path
                ' first and the source folder second.
                oThread.Start(New String() {sZipPath, oSettings.FontsCollectionPath})
            Else
                oMain.oFade.EnqueMessage("Fonts Collection Folder at " & oSettings.FontsCollectionPath & " does not exist", True)
            End If
        End If


    End Sub

    Public Sub toolmnu_refreshindex_Click(sender As Object, e As EventArgs)

        If ActiveTab.TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
            RefreshFontsIndex()
        End If

    End Sub

    Public Sub toolmnuRealtimePreview_Click(sender As Object, e As EventArgs)

        ' The preview setting toggles only while the font manager is active, and each change is
        ' saved at once.
        If oPaintSettings.FontManagerActive Then
            toolmnuRealTimePreview.Checked = Not toolmnuRealTimePreview.Checked
            oSettings.RealtimeFontsPreview = toolmnuRealTimePreview.Checked
            oSettings.Save()
        End If

    End Sub

    Public Sub ItemClickHandler(sender As Object, e As EventArgs)

        Dim sTabId As String = ""
        ' Only menu items carry a tab id in Tag. Other senders, or an empty Tag, leave sTabId
        ' empty and nothing happens.
        If TypeOf sender Is ToolStripMenuItem Then
            sTabId = sender.tag
        End If
        If sTabId <> "" Then
            TPS.SelectTabById(sTabId)
            ' After the tab is selected, the Window menu check marks are updated to the same id.
            CheckMnuListitem(sTabId)

        End If

    End Sub

    Public Sub SixteenColorsnetBrowserToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim oFrm As New SixTeenColors
        oFrm.ShowDialog()

    End Sub

    Public Sub LaunchATEViewerToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim sViewerProgram As String = IO.Path.Combine(App_Path(), "ANSI-Viewer.exe")
        ' If the viewer is missing beside the application, files from a fixed build folder are
        ' copied in when that folder has the viewer. Files that already exist here are not
        ' overwritten.
        If Not IO.File.Exists(sViewerProgram) Then
            If IO.File.Exists("C:\Documents\Visual Studio Projects\ANSI-Editor\ANSI-Editor\ANSI-Viewer\bin\Release\Ansi-Viewer.exe") Then
                Dim oDirInfo As New IO.DirectoryInfo("C:\Documents\Visual Studio Projects\ANSI-Editor\ANSI-Editor\ANSI-Viewer\bin\Release")
                For Each oFile As IO.FileInfo In oDirInfo.GetFiles
                    If Not IO.File.Exists(IO.Path.Combine(App_Path(), oFile.Name)) Then
                        oFile.CopyTo(IO.Path.Combine(App_Path(), oFile.Name), True)
                    End If
                Next
            End If

        End If
        If IO.File.Exists(sViewerProgram) Then
            Dim startInfo As New System.Diagnostics.ProcessStartInfo(sViewerProgram)
            ' The viewer starts directly, not through the shell, with no console window and the
            ' application folder as its working directory. Any launch exception is swallowed, so a
            ' failed start is silent.
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True
            startInfo.WorkingDirectory = App_Path()
            Try
                Process.Start(startInfo)
            Catch ex As Exception
            End Try

        Else
            MsgBox(sViewerProgram & " not found.", vbOKOnly, "Unable to Launch Viewer")
        End If

    End Sub

    Public Sub TDFFontsToolToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim sFontsTool As String = IO.Path.Combine(App_Path(), "TDF-Tool.exe")
        ' A missing tool is reported and the handler exits. The launch then uses the same direct,
        ' windowless start as the viewer, with errors swallowed.
        If Not IO.File.Exists(sFontsTool) Then
            MsgBox(sFontsTool & " not found.", vbOKOnly, "Unable to Launch TDF Fonts Tool")
            Exit Sub
        End If
        Dim startInfo As New System.Diagnostics.ProcessStartInfo(sFontsTool)
        startInfo.UseShellExecute = False
        startInfo.CreateNoWindow = True
        startInfo.WorkingDirectory = App_Path()
        Try
            Process.Start(startInfo)
        Catch ex As Exception
        End Try

    End Sub


    Public Sub SystemFontsToolToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim sFontsTool As String = IO.Path.Combine(App_Path(), "FontTool.exe")
        ' Same pattern as the TDF tool launcher, for the system fonts tool executable.
        If Not IO.File.Exists(sFontsTool) Then
            MsgBox(sFontsTool & " not found.", vbOKOnly, "Unable to Launch System Fonts Tool")
            Exit Sub
        End If
        Dim startInfo As New System.Diagnostics.ProcessStartInfo(sFontsTool)
        startInfo.UseShellExecute = False
        startInfo.CreateNoWindow = True
        startInfo.WorkingDirectory = App_Path()

        Try
            Process.Start(startInfo)
        Catch ex As Exception
        End Try

    End Sub


    Public Sub mnuAbout_Click(sender As Object, e As EventArgs)

        ' Key input is stopped around the modal dialog so keystrokes typed into it are not handled
        ' as editor input. Input then resumes and focus returns to the editor.
        StopKeyInput()
        Dim frm As New frmAbout
        frm.ShowDialog()
        frm.Dispose()
        ResumeKeyInput()
        SetFocus()

    End Sub

    Public Sub mnuShortcuts_Click(sender As Object, e As EventArgs)

        StopKeyInput()
        ' Uses the same stop, show, resume and refocus order as the About dialog.
        My.Forms.frmKeyboardShortCuts.ShowDialog()
        ResumeKeyInput()
        SetFocus()

    End Sub

    Public Sub toolmnuHelp_Click(sender As Object, e As EventArgs) Handles toolmnuHelp.Click

        If IO.File.Exists(HelpFile) Then
            Dim oHelpProv As New HelpProvider
            oHelpProv.HelpNamespace = HelpFile
            ' The provider is set to open the help file's table of contents at the index page.
            ' After ShowHelp returns, its settings are cleared and it is disposed.
            oHelpProv.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
            oHelpProv.SetHelpKeyword(Me, "/index.html")
            Help.ShowHelp(Me, oHelpProv.HelpNamespace)
            oHelpProv.ResetShowHelp(Me)
            oHelpProv.HelpNamespace = ""
            oHelpProv.Dispose()
            oHelpProv = Nothing
            Exit Sub
        End If
        MsgBox("Help File '" & HelpFile & "' Not Found.", MsgBoxStyle.Exclamation, "Help Not Found")

    End Sub

    Public Sub toolmnuListOfChanges_Click(sender As Object, e As EventArgs)

        ' The keyboard shortcuts form is reused as a text viewer. Selecting everything and
        ' applying the control's own font gives the whole resource text one font before the
        ' selection is cleared.
        Dim frm As New frmKeyboardShortCuts
        frm.rt.Text = My.Resources.ListOfChanges
        frm.rt.SelectAll()
        frm.rt.SelectionFont = frm.rt.Font
        frm.rt.DeselectAll()
        frm.lblHeader.Text = "List of Changes"
        frm.ShowDialog()
        frm = Nothing

    End Sub

    Public Sub mnuRTFEditor_Click(sender As Object, e As EventArgs)

        StopKeyInput()
        ' The RTF editor runs modally between StopKeyInput and ResumeKeyInput, like the other
        ' dialogs.
        My.Forms.RTFEditor.ShowDialog()
        ResumeKeyInput()
        SetFocus()
    End Sub

    Public Sub MouseWheelMoved_Handler(sender As System.Object, pos As System.Drawing.Point, delta As Integer, lbutton As Boolean, rbutton As Boolean, mbutton As Boolean)

        If delta <> 0 And 0 > 0 Then
            If oPaintSettings.FontManagerActive And Not oPaintSettings.FontManagerEditMode Then
                ' Each wheel notch moves the font list 26 pixels against the wheel's direction.
                ' AutoScrollPosition reads back as negative, so if Y reads -100 and delta is
                ' positive, the new position is 100 - 26 = 74.
                Dim scrollStep As Integer = 26 * Math.Sign(delta)
                ActiveTab.TabStripPage.FontList.items.AutoScrollPosition = New Drawing.Point(0, -ActiveTab.TabStripPage.FontList.items.AutoScrollPosition.Y - scrollStep)
                ActiveTab.TabStripPage.FontList.Invalidate()
            End If
        End If

    End Sub
    Public Sub FirstKeyPushed_Handler(sender As System.Object, k As Integer, c As String, Shift As Boolean, Alt As Boolean, Ctrl As Boolean, NumLock As Boolean)
        ' A first press is always processed, including with Alt or Ctrl held.
        KeyProcessing(k, c, Shift, Alt, Ctrl, NumLock)
    End Sub
    Public Sub KeyRepeated_Handler(sender As System.Object, k As Integer, c As String, Shift As Boolean, Alt As Boolean, Ctrl As Boolean, NumLock As Boolean)
        ' Auto-repeat is processed only without Alt and Ctrl, so held shortcut combinations fire
        ' once from the first press and not once per repeat.
        If Not Alt And Not Ctrl Then
            KeyProcessing(k, c, Shift, Alt, Ctrl, NumLock)
            Exit Sub
        End If
    End Sub

    Public Sub InsertKeyStatusChanged_Handler(sender As System.Object, isOn As Boolean)
        ' The insert menu's click handler is called only when its check mark disagrees with the
        ' reported key state, which keeps the two in step.
        If isOn <> toolmnuInsert.Checked Then
            mnuInsert_Click(toolmnuInsert, System.EventArgs.Empty)
        End If
    End Sub

    Public Sub Handle_KeyBoardInputNotification(ByVal Sender As Object, ByVal e As InputEventArg)
        ' Notifications are ignored unless this form is the foreground window, so typing in other
        ' applications never reaches the editor.
        If Win32Imports.GetForegroundWindow() <> Me.Handle Then Exit Sub

        Dim bProceedEvent As Boolean = True
        Try
            Dim bOverWriteMode As Boolean
            Dim eKeyboardAction As KeyboardAction
            If oEditTools IsNot Nothing AndAlso oPaintSettings IsNot Nothing Then
                Dim oTool As IEditTool = oEditTools.ToolByID(oPaintSettings.EditTool)
                If oTool IsNot Nothing Then
                    ' "MAKE" maps to key down and "BREAK" to key up. Any other state leaves
                    ' eKeyboardAction at its default value.
                    If e.KeyPressEvent.KeyPressState = "MAKE" Then
                        eKeyboardAction = KeyboardAction.KeyDown
                    End If
                    If e.KeyPressEvent.KeyPressState = "BREAK" Then
                        eKeyboardAction = KeyboardAction.KeyUp
                    End If
                    ' The tool's return value decides whether default processing goes ahead. If
                    ' anything in this block throws, bProceedEvent stays True and the key falls
                    ' through to default handling.
                    bOverWriteMode = oTool.KeyboardEventHandler(ActiveCanvas, eKeyboardAction, e, ActiveCanvas.Scr, oPaintSettings)
                    bProceedEvent = bOverWriteMode
                End If
            End If
        Catch ex As Exception
        End Try

        If bProceedEvent = True Then
            ' Key-up events stop here. Only "MAKE" events are passed on to KeyProcessing, with the
            ' key details taken from the keyboard event.
            If e.KeyPressEvent.KeyPressState = "BREAK" Then Exit Sub
            If e.KeyPressEvent.KeyPressState = "MAKE" Then KeyProcessing(e.KeyboardEvent.VKey, e.KeyboardEvent.KeyChar, e.KeyboardEvent.ShiftDown, e.KeyboardEvent.AltDown, e.KeyboardEvent.CtrlDown, e.KeyboardEvent.NumLockOn)
            Exit Sub
        End If

    End Sub

End Class
