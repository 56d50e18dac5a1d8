' Handles switching between editor tabs and opening files in the editor form. When the selected
' tab changes, SelectedTabChanged first unhooks the outgoing canvas and deselects its tool. It
' then makes the new tab's canvas active, sets the font manager flags in oPaintSettings, and
' usually calls SelectedCanvasInit to set menu states and hook canvas events. Those events then
' push undo/redo counts, cursor position and canvas size into the menu and status bar. Dropped
' files are sorted naturally and passed to OpenFile, which records the folder and the recent-file
' list in settings before adding a new tab.
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

#Region "Selected Canvas and Tabchanged"
    'Code to run for a selected canvas and to init every setting needed.
    Private Sub SelectedCanvasInit(c As ICanvas, Optional bisFntMgr As Boolean = False, Optional bFntMgrEditMode As Boolean = False)
        ' A null canvas takes the Else branch, which disables every file and edit command so none
        ' can run without a canvas.
        If c IsNot Nothing Then
            'Only execute the rest if it's an ansi tab.
            'This is optional on the fontmanager tab.
            If bisFntMgr = False Then
                ' Only non-font-manager tabs get their file menu entries set here; undo/redo,
                ' handlers and palettes below apply to both kinds of tab.
                toolmnuSaveAs.Enabled = True
                toolmnuExport.Enabled = True
                toolmnuClearScr.Enabled = True
                toolMnuSetHeight.Enabled = True
                toolmnuSetWidth.Enabled = True

                ' The Sauce entry reads "Edit" when the canvas already has Sauce metadata and
                ' "Add" otherwise; removing it is offered only when metadata exists.
                If c.oSauce IsNot Nothing Then
                    toolmnuSauce.Text = "Edit &Sauce Meta"
                    toolmnuRemoveSauce.Enabled = True
                Else
                    toolmnuSauce.Text = "Add &Sauce Meta"
                    toolmnuRemoveSauce.Enabled = False
                End If
                toolmnuSauce.Enabled = True

                ' Plain Save needs the canvas file name to exist on disk, so a new, never-saved
                ' canvas only gets Save As.
                If File.Exists(c.FileName) Then
                    toolmnuSave.Enabled = True
                Else
                    toolmnuSave.Enabled = False
                End If

                toolmnuRemapColors.Enabled = True

                ' Export entries tagged "1" are shown only for animation canvases; untagged
                ' entries or other tags keep their current visibility.
                For Each mnuitm In toolmnuExport.DropDownItems
                    If mnuitm.tag IsNot Nothing Then
                        If mnuitm.tag.ToString = "1" Then mnuitm.visible = c.isAnimation
                    End If
                Next
            End If
            ' The starting undo/redo state comes from the counts; later changes arrive through
            ' Canvas_UndoStackChanged.
            If c.UndoCount > 0 Then
                toolmnuUndo.Enabled = True
            Else
                toolmnuUndo.Enabled = False
            End If

            If c.RedoCount > 0 Then
                toolmnuRedo.Enabled = True
            Else
                toolmnuRedo.Enabled = False
            End If

            '-- Remove all handles before adding again to avoid duplicates
            RemoveHandler c.CursorUpdated, AddressOf Canvas_cursorupd
            RemoveHandler c.UndoRedoCountsChanged, AddressOf Canvas_UndoStackChanged
            RemoveHandler c.UndoRedoCountsChanged, AddressOf Canvas_UndoStackChanged
            RemoveHandler c.AnsiResolutionChanged, AddressOf AnsiResolutionChanged

            ' RemoveHandler on a delegate that was never attached does nothing, so the removals
            ' above also work on a canvas's first selection.
            AddHandler c.CursorUpdated, AddressOf Canvas_cursorupd
            AddHandler c.UndoRedoCountsChanged, AddressOf Canvas_UndoStackChanged
            AddHandler c.UndoRedoCountsChanged, AddressOf Canvas_UndoStackChanged
            AddHandler c.AnsiResolutionChanged, AddressOf AnsiResolutionChanged

            ' The size labels and both palettes are filled from the new canvas;
            ' AnsiResolutionChanged keeps the labels current afterwards.
            lblCanvasWidth.Text = c.AnsiWidth
            lblCanvasHeight.Text = c.AnsiHeight
            ColorSelection1.UpdateActiveCanvas(c)
            CharSetSelection1.UpdateActiveCanvas(c)
        Else
            toolmnuSaveAs.Enabled = False
            toolmnuSauce.Enabled = False
            toolmnuRemoveSauce.Enabled = False
            toolmnuSave.Enabled = False
            toolmnuExport.Enabled = False
            toolmnuUndo.Enabled = False
            toolmnuRedo.Enabled = False
            toolmnuClearScr.Enabled = False
            toolMnuSetHeight.Enabled = False
            toolmnuSetWidth.Enabled = False
            toolmnuRemapColors.Enabled = False
        End If
    End Sub

    'Code to switch from one selected tab to the other.
    Private Sub SelectedTabChanged(sender As Object, t As Tab, Optional bInitCanvas As Boolean = True)
        'The old one.
        If _ActiveCanvas IsNot Nothing Then
            ' Unhooking the outgoing canvas stops it from updating the menu and status bar while
            ' another canvas is active.
            RemoveHandler _ActiveCanvas.CursorUpdated, AddressOf Canvas_cursorupd
            RemoveHandler _ActiveCanvas.UndoRedoCountsChanged, AddressOf Canvas_UndoStackChanged
            RemoveHandler _ActiveCanvas.UndoRedoCountsChanged, AddressOf Canvas_UndoStackChanged
            RemoveHandler _ActiveCanvas.AnsiResolutionChanged, AddressOf AnsiResolutionChanged

            ' The current tool is deselected while _ActiveCanvas still points at the old canvas,
            ' so ToolDeSelected works on the canvas the tool was used on.
            _ActiveCanvas.isActiveCanvas = False
            'deselect current tool
            Dim Etool As IEditTool
            If oEditTools IsNot Nothing Then
                If oPaintSettings IsNot Nothing Then
                    Etool = oEditTools.ToolByID(oPaintSettings.EditTool)
                    If Etool IsNot Nothing Then
                        Etool.ToolDeSelected(_ActiveCanvas, oPaintSettings)
                    End If
                End If
            End If
        End If

        If t IsNot Nothing Then
            _ActiveCanvas = t.TabStripPage.Canvas
            _ActiveTab = t
            If _ActiveTab IsNot Nothing Then
                If _ActiveTab.TabStripPage IsNot Nothing Then
                    ' Font manager edit mode is only switched on here; any non-font-manager tab
                    ' resets all three font manager flags.
                    If _ActiveTab.TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
                        oPaintSettings.FontManagerActive = True
                        If _ActiveTab.TabStripPage.pFontEditor.Mode = AnsiFontEditPanel.eMode.Edit Then
                            oPaintSettings.FontManagerEditMode = True
                        End If
                    Else
                        oPaintSettings.FontManagerCopyCharMode = False
                        oPaintSettings.FontManagerEditMode = False
                        oPaintSettings.FontManagerActive = False
                    End If
                Else
                    oPaintSettings.FontManagerCopyCharMode = False
                    oPaintSettings.FontManagerEditMode = False
                    oPaintSettings.FontManagerActive = False
                End If
            Else
                oPaintSettings.FontManagerCopyCharMode = False
                oPaintSettings.FontManagerEditMode = False
                oPaintSettings.FontManagerActive = False
            End If
            ' Init runs before the canvas is marked active and before SelectedCanvasInit reads its
            ' counts, file name and size.
            _ActiveCanvas.Init()
            _ActiveCanvas.isActiveCanvas = True

            _ActiveCanvas.ShowGrid = oSettings.DefaultShowGrid

            CheckMnuListitem(t.ID)

            ' With bInitCanvas False, as TabRemoved passes, menu states and canvas event handlers
            ' are not set here; only the palettes follow the new canvas.
            If bInitCanvas = True Then
                SelectedCanvasInit(t.TabStripPage.Canvas, oPaintSettings.FontManagerActive, oPaintSettings.FontManagerEditMode)
            Else
                '-- Update only the values of palettes
                ColorSelection1.UpdateActiveCanvas(_ActiveCanvas)
                CharSetSelection1.UpdateActiveCanvas(_ActiveCanvas)
            End If

            ' Hard-space display from settings is applied only when the font manager tab is
            ' active.
            If oPaintSettings.FontManagerActive = True Then
                _ActiveCanvas.ShowHardSpaces = oSettings.ShowHardSpaces
            End If

            ' The same tool is reselected on the new canvas with its saved properties, and the
            ' tool panel is resized to the tool's height and redrawn.
            If oEditTools IsNot Nothing Then
                If oPaintSettings IsNot Nothing Then
                    Dim Etool As IEditTool
                    Etool = oEditTools.ToolByID(oPaintSettings.EditTool)
                    If Etool IsNot Nothing Then
                        Etool.ToolSelected(_ActiveCanvas, oPaintSettings, oEditTools.GetSavedPropertiesForTool(Etool))
                        pToolSelection.ToolPanel.Height = Etool.Height
                        pToolSelection.ToolPanel.Visible = True
                        pToolSelection.ToolPanel.BringToFront()
                        pToolSelection.ToolPanel.Invalidate()
                        pToolSelection.Refresh()
                    End If
                End If
            End If
        Else
            ' Without a tab, the flags are reset and the active canvas and tab cleared, so later
            ' handlers and tools do not work on a closed canvas.
            oPaintSettings.FontManagerCopyCharMode = False
            oPaintSettings.FontManagerEditMode = False
            oPaintSettings.FontManagerActive = False

            _ActiveCanvas = Nothing
            _ActiveTab = Nothing

            If bInitCanvas = True Then
                SelectedCanvasInit(Nothing, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when a tab is closed; the font manager button is re-enabled so that tab can be opened
    ''' again.
    ''' </summary>
    Public Sub TabRemoved(sender As Object, e As TabPageSwitcher.TabPageSwitcherEventArgs)
        'If the FontManager tab is closed then reactivate the FontManager tab enable button
        If e.TabPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
            toolmnuFontManager.Enabled = True
        End If
        If TS.Items.Count = 0 Then
            'All editor tabs were closed.
            'So open a default one.
            AddNewAnsiFile("New", False)
        End If
        ' Passes False, so after a close only the palettes are refreshed, not the menu states.
        SelectedTabChanged(Nothing, e.Tab, False)
    End Sub

#End Region

#Region "Undo and REdo, cursor need to update toolbar"
    'Activates/Deactivates event for buttons
    Private Sub Canvas_UndoStackChanged(sender As Object, ByVal undocount As Integer, ByVal redocount As Integer)
        If undocount > 0 Then
            toolmnuUndo.Enabled = True
        Else
            toolmnuUndo.Enabled = False
        End If

        If redocount > 0 Then
            toolmnuRedo.Enabled = True
        Else
            toolmnuRedo.Enabled = False
        End If
    End Sub

    'Display cursor coordinates on status bar
    Private Sub Canvas_cursorupd(sender As Object, pos As Point)
        ' Canvas positions are zero-based, but the status bar shows them one-based, so position
        ' (0,0) reads as 1, 1.
        lblCoordX.Text = pos.X + 1
        lblCoordY.Text = pos.Y + 1
    End Sub

    Private Sub AnsiResolutionChanged(sender As Object, e As EventArgs)
        ' Reads ActiveCanvas rather than sender, which matches only because the handler is
        ' attached to the active canvas alone.
        lblCanvasWidth.Text = ActiveCanvas.AnsiWidth
        lblCanvasHeight.Text = ActiveCanvas.AnsiHeight
    End Sub

#End Region

    Public Sub Me_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only file-drop data is accepted, as a copy; any other data is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Public Sub Me_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim strFiles() As String
        Dim fle As System.IO.FileInfo
        Dim lastFileOpened As String = ""
        'stop filedropspamming
        If bDropping = False Then
            ' The flag turns away a second drop while this one's files are opening, since OpenFile
            ' may call DoEvents and let new drop messages through.
            bDropping = True
            Try

            strFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If strFiles.Length > 0 Then
                'sort using a natural comparer
                Dim simpleFilenameComparer As New AlphanumComparator.AlphanumComparator()
                ' Natural sorting opens "file2" before "file10", which plain string order would
                ' reverse.
                Array.Sort(strFiles, simpleFilenameComparer)
                For Each s As String In strFiles
                    fle = New System.IO.FileInfo(s)
                    ' Only the previously opened path is compared, so a repeated path is skipped
                    ' only if it sits next to its twin after sorting.
                    If lastFileOpened <> fle.FullName Then 'stop double openings of files
                        lastFileOpened = fle.FullName
                        OpenFile(lastFileOpened)
                    End If
                Next s

            End If
            Finally
                ' Finally clears the flag and the wait cursor even if opening a file throws, so
                ' later drops are still accepted.
                bDropping = False
                Application.UseWaitCursor = False
            End Try
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub
    Public Sub OpenFile(ByVal sFile As String)
        Me.Focus()


        Application.UseWaitCursor = True ' turns the standard cursor to hourglass
        ' GetInputState is nonzero when mouse or keyboard input is queued; only then does DoEvents
        ' run so the wait cursor can appear.
        If Win32Imports.GetInputState() Then
            Application.DoEvents() 'to allow the hourglass to come up
        End If

        ' The file's folder becomes the default open folder and is saved at once, before the
        ' recent-file list is updated and saved again.
        oSettings.DefaultOpenDirectory = Path.GetDirectoryName(sFile)
        oSettings.Save()

        oMRU.AddFile(sFile, "", True)

        oSettings.RecentFile = oMRU.Entries
        oSettings.Save()

        ' The recent-file menu entries are refreshed after the list in settings has changed.
        checkMRUItems()

        ' The file is loaded into a new tab; False is the same flag passed when the default "New"
        ' tab is created.
        AddNewAnsiFile(sFile, False)

        Application.UseWaitCursor = False

        ' The wait cursor is cleared and focus returned only after the tab has been added.
        SetFocus()

    End Sub
End Class
