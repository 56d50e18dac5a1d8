' Connects editor state changes to the form's menus, tool panel and canvases, and refreshes every
' open tab. It also reports font index rebuild progress and zips the fonts collection as a backup.
' Switching tools moves one IEditTool at a time through deselect, property save, event unhooking
' and then selection of the next tool. The font index and zip callbacks never touch controls
' themselves: each wraps its _Exec counterpart in a delegate and passes it with its arguments to
' FireAsync. The shared flag bDBUpdateFirst lets the first progress report of each pass reset the
' bar's maximum.
Imports System.ComponentModel
Imports System.IO
Imports ANSI_Editor.ANSIEditorSDK
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor.TorvoNor.Tools
Imports ANSI_Editor.ZendedexImages
Imports ANSI_Editor.ZendedexImages.Gradient
Imports ANSI_Editor.Fonts
Imports Ionic.Zip
Imports System.Threading

Partial Class AnsiEditor
    Inherits KeyboardAndMouseV3

    Private WithEvents oZip As ZipFile

#Region "Class settings"
#Region "Editor Tool Properties"
    ''' <summary>
    ''' Tears down the old tool, then picks the new one. The old tool's panel is cleared and the
    ''' panel height goes back to 75. The old tool is marked inactive, its properties are saved and
    ''' it is deselected from the active canvas. If newVal is empty or names no known tool, the
    ''' first registered tool is used instead. For example, with newVal "" and three tools loaded,
    ''' oEditTools(0).ID is selected.
    ''' </summary>
    Public Sub Handler_EditToolChanged(oldVal As String, newVal As String)
        If oEditTools Is Nothing Then Exit Sub
        If oldVal <> "" Then
            pToolSelection.ToolPanel.Controls.Clear()
            pToolSelection.ToolPanel.Height = 75
            oEditTools.ToolByID(oldVal).ToolActive = False
            oEditTools.SavePropertiesForTool(oldVal)
            oEditTools.ToolByID(oldVal).ToolDeSelected(ActiveCanvas, oPaintSettings)
            ' Unhooking here pairs with the AddHandler calls below. Without it, reselecting a tool
            ' would subscribe ToolCursorUpdate and ToolPropertiesUpdate a second time, and each
            ' event would then be handled twice.
            RemoveHandler oEditTools.ToolByID(oldVal).ToolCursorUpdated, AddressOf ToolCursorUpdate
            RemoveHandler oEditTools.ToolByID(oldVal).TrackedPropertiesUpdate, AddressOf ToolPropertiesUpdate
        End If

        Dim oNewTool As IEditTool = Nothing

        If newVal <> "" Then
            oNewTool = oEditTools.ToolByID(newVal)
            If oNewTool Is Nothing Then
                If oEditTools.Count > 0 Then
                    newVal = oEditTools(0).ID
                    oNewTool = oEditTools.ToolByID(newVal)
                End If
            End If
        Else
            If oEditTools.Count > 0 Then
                newVal = oEditTools(0).ID
                oNewTool = oEditTools.ToolByID(newVal)
            End If
        End If

        If oNewTool IsNot Nothing Then
            ' The tool is selected with the properties saved for it the last time it was
            ' deselected, so its settings survive switching away and back.
            oNewTool.ToolSelected(ActiveCanvas, oPaintSettings, oEditTools.GetSavedPropertiesForTool(oNewTool))
            oNewTool.ToolActive = True
            AddHandler oEditTools.ToolByID(newVal).ToolCursorUpdated, AddressOf ToolCursorUpdate
            AddHandler oEditTools.ToolByID(newVal).TrackedPropertiesUpdate, AddressOf ToolPropertiesUpdate
            ' GlobalCursor is always replaced. The canvas cursor is only overridden when the tool
            ' supplies a cursor of its own.
            oPaintSettings.GlobalCursor = oNewTool.DefaultToolCursor
            If oNewTool.DefaultToolCursor IsNot Nothing Then ActiveCanvas.Cursor = oNewTool.DefaultToolCursor
            pToolSelection.ToolPanel.Controls.Add(oNewTool)
            ' The panel is sized to the tool's control so the control is shown in full. The old
            ' panel height was reset to 75 above.
            pToolSelection.ToolPanel.Height = oNewTool.Height
            pToolSelection.ToolPanel.Visible = True
            pToolSelection.ToolPanel.BringToFront()
            pToolSelection.ToolPanel.Invalidate()
            pToolSelection.Refresh()
            ' The strip is only told about the selection when it differs and the strip is not
            ' already updating. This keeps a change that started in the strip from being pushed
            ' back into it.
            If pToolSelection.SelectedID <> newVal And pToolSelection.isUpdating = False Then
                pToolSelection.SelectedID = newVal
            End If
        End If

        ' Runs even when no tool could be resolved, so the strip is laid out again after the old
        ' tool's panel was cleared.
        pToolSelection.RearrangeControls()
    End Sub

    ''' <summary>
    ''' The cursor is applied to both the active canvas and the form, so it shows the same over
    ''' either.
    ''' </summary>
    Public Sub Handler_GlobalCursorChanged(oldVal As Cursor, newVal As Cursor)
        ActiveCanvas.Cursor = newVal
        Me.Cursor = newVal
    End Sub

    Public Sub Handler_CtrlKeyHoldDownChanged(oldVal As Boolean, newVal As Boolean)
    End Sub

    Public Sub Handler_AltKeyHoldDownChanged(oldVal As Boolean, newVal As Boolean)
    End Sub

    Public Sub Handler_ShiftKeyHoldDownChanged(oldVal As Boolean, newVal As Boolean)
    End Sub

    ''' <summary>
    ''' The menu check and the stored default are only written when they differ from the new value.
    ''' This avoids a settings save on every notification that repeats the current state.
    ''' </summary>
    Public Sub Handler_TransparencyChanged(oldTransparency As Boolean, newTransparency As Boolean)
        If toolmnuTransparency.Checked <> newTransparency Then toolmnuTransparency.Checked = newTransparency
        If oSettings.DefaultTransparency <> newTransparency Then
            oSettings.DefaultTransparency = newTransparency
            oSettings.Save()
        End If
    End Sub
#End Region
#End Region

#Region "Refresh Canvases"
    ''' <summary>
    ''' Walks every Tab in the tab strip, invalidating and redrawing its canvas. When bInit is True,
    ''' each canvas is re-initialised first. Font manager pages also redraw the font editor's
    ''' preview page and glyph canvas. Their preview list is rebuilt only while bLoading is False.
    ''' </summary>
    Public Sub RefreshCanvases(Optional ByVal bInit As Boolean = False)
        For Each oItem As Object In TPS.TabStrip.Items
            If Not oItem Is Nothing Then
                If TypeOf oItem Is Tab Then
                    If Not CType(oItem, Tab).TabStripPage Is Nothing Then
                        If Not CType(oItem, Tab).TabStripPage.Canvas Is Nothing Then
                            If bInit = True Then CType(oItem, Tab).TabStripPage.Canvas.Init()
                            CType(oItem, Tab).TabStripPage.Canvas.Invalidate()
                            CType(oItem, Tab).TabStripPage.Canvas.RedrawImage()
                        End If
                        If CType(oItem, Tab).TabStripPage.TabPageType = TabStripPage.eTabPageType.FontManager Then
                            If CType(oItem, Tab).TabStripPage.pFontEditor IsNot Nothing Then
                                If CType(oItem, Tab).TabStripPage.pFontEditor.pagePreview IsNot Nothing Then
                                    If bInit = True Then CType(oItem, Tab).TabStripPage.pFontEditor.pagePreview.Init()
                                    CType(oItem, Tab).TabStripPage.pFontEditor.pagePreview.Invalidate()
                                    CType(oItem, Tab).TabStripPage.pFontEditor.pagePreview.RedrawImage()
                                End If
                                If CType(oItem, Tab).TabStripPage.pFontEditor.canvas IsNot Nothing Then
                                    If bInit = True Then CType(oItem, Tab).TabStripPage.pFontEditor.canvas.Init()
                                    CType(oItem, Tab).TabStripPage.pFontEditor.canvas.Invalidate()
                                    CType(oItem, Tab).TabStripPage.pFontEditor.canvas.RedrawImage()
                                End If
                                CType(oItem, Tab).TabStripPage.pFontEditor.Refresh()
                            End If
                            If bLoading = False Then
                                CType(oItem, Tab).TabStripPage.RefreshPreview(-1, False)
                            End If
                        End If
                        CType(oItem, Tab).TabStripPage.Refresh()
                    End If
                End If
            End If
        Next

        Me.Invalidate()
        Application.DoEvents()  'Process queued mouse events here.
    End Sub

    ''' <summary>
    ''' Reapplies the current tool to ActiveCanvas by deselecting and reselecting it with its saved
    ''' properties. Unlike Handler_EditToolChanged, it leaves event handlers and panel contents
    ''' alone, so subscriptions stay single and only the panel's size and visibility are refreshed.
    ''' </summary>
    Public Sub EditToolRefresh()
        If oEditTools Is Nothing Then Exit Sub
        If oPaintSettings Is Nothing Then Exit Sub
        Dim oTool As IEditTool = oEditTools.ToolByID(oPaintSettings.EditTool)
        If oTool IsNot Nothing Then
            oTool.ToolDeSelected(ActiveCanvas, oPaintSettings)
            oTool.ToolSelected(ActiveCanvas, oPaintSettings, oEditTools.GetSavedPropertiesForTool(oTool))
            pToolSelection.ToolPanel.Height = oTool.Height
            pToolSelection.ToolPanel.Visible = True
            pToolSelection.ToolPanel.BringToFront()
            pToolSelection.ToolPanel.Invalidate()
            pToolSelection.Refresh()
        End If
    End Sub
#End Region

#Region "Font Manager Mode changes"
    ''' <summary>
    ''' Entering font manager mode disables the document menus, such as save, export, sauce, remap
    ''' and size. The main menu is only disabled as well when edit mode is already on. Leaving the
    ''' mode re-enables them.
    ''' </summary>
    Public Sub Handler_FontManagerActiveChanged(oldFontManagerActive As Boolean, newFontManagerActive As Boolean)
        If newFontManagerActive = True Then
            toolmnuSaveAs.Enabled = False
            toolmnuSave.Enabled = False
            toolmnuExport.Enabled = False
            toolmnuSauce.Enabled = False
            toolmnuRemapColors.Enabled = False
            toolmnuRemoveSauce.Enabled = False
            toolMnuSetHeight.Enabled = False
            toolmnuSetWidth.Enabled = False
            toolmnuFontManager.Enabled = False
            toolmnu_h_FontManager.Visible = True
            toolmnuSelectFont.Enabled = False
            If oPaintSettings.FontManagerEditMode = True Then
                toolmnuMain.Enabled = False
            Else
                toolmnuMain.Enabled = True
            End If
            ' Uses _ActiveTab directly, so a tab must be active whenever font manager mode is
            ' switched on.
            ColorSelection1.UpdateActiveCanvas(_ActiveTab.TabStripPage.Canvas)
        Else
            toolmnuMain.Enabled = True
            toolmnuSaveAs.Enabled = True
            toolmnuSave.Enabled = True
            toolmnuExport.Enabled = True
            toolmnu_h_FontManager.Visible = False
            toolmnuSelectFont.Enabled = True
            ColorSelection1.ToggleAsciiEditLabel(False)
            ' The sauce menu text and the remove option follow whether the active canvas carries
            ' sauce data. With no active canvas, the text is left as it was.
            If _ActiveCanvas IsNot Nothing Then
                If _ActiveCanvas.oSauce IsNot Nothing Then
                    toolmnuSauce.Text = "Edit &Sauce Meta"
                    toolmnuRemoveSauce.Enabled = True
                Else
                    toolmnuSauce.Text = "Add &Sauce Meta"
                    toolmnuRemoveSauce.Enabled = False
                End If
            End If
            toolmnuRemapColors.Enabled = True
            toolmnuSauce.Enabled = True
            toolMnuSetHeight.Enabled = True
            toolmnuSetWidth.Enabled = True
        End If
    End Sub

    Public Sub Handler_FontManagerEditModeChanged(oldFontManagerEditMode As Boolean, newFontManagerEditMode As Boolean)
        ' Entering font edit mode shows the font editor menu. Abort and save character stay
        ' disabled until an edit or copy action enables them.
        If newFontManagerEditMode = True Then
            toolmnu_h_FontEditor.Visible = True
            toolmnuAbortEditChar.Enabled = False
            toolmnuAbortCopyChar.Enabled = False
            toolmnuSaveCharacter.Enabled = False
        Else
            toolmnu_h_FontEditor.Visible = False
        End If
    End Sub

    Public Sub Handler_FontManagerCopyCharModeChanged(oldFontManagerCopyCharMode As Boolean, newFontManagerCopyCharMode As Boolean)
        ' In copy character mode, the only option left enabled among those listed is aborting the
        ' copy.
        If newFontManagerCopyCharMode = True Then
            'We are now in Copy Character mode
            toolmnuAbortCopyChar.Enabled = True
            toolmnuEndEditFont.Enabled = False
            toolmnuSaveCharacter.Enabled = False
            toolmnuSaveFont.Enabled = False
            toolmnuAddRow.Enabled = False
            toolmnuAddColumn.Enabled = False
            toolmnuDeleteRow.Enabled = False
            toolmnuDeleteColumn.Enabled = False
            toolmnuAbortEditChar.Enabled = False
            toolmnuShowHardspaces.Enabled = False
            toolmnuCopyCharacter.Enabled = False
            toolmnuDeleteCharacter.Enabled = False
        Else
            ' On leaving copy mode, abort and save character are re-enabled only when the font
            ' editor holds unsaved changes.
            If ActiveTab.TabStripPage.pFontEditor.HasChanges = True Then
                toolmnuAbortEditChar.Enabled = True
                toolmnuSaveCharacter.Enabled = True
            Else
                toolmnuAbortEditChar.Enabled = False
                toolmnuSaveCharacter.Enabled = False
            End If
            toolmnuDeleteCharacter.Enabled = True
            toolmnuSaveFont.Enabled = True
            toolmnuAbortCopyChar.Enabled = False
            toolmnuCopyCharacter.Enabled = True
            toolmnuAddRow.Enabled = True
            toolmnuAddColumn.Enabled = True
            toolmnuDeleteRow.Enabled = True
            toolmnuDeleteColumn.Enabled = True
            toolmnuEndEditFont.Enabled = True
            toolmnuShowHardspaces.Enabled = True
        End If
    End Sub
#End Region

#Region "FontDB update Background Worker"
    ''' <summary>
    ''' True means the next file-check progress report must set the bar's maximum. The flag is
    ''' Shared, so all AnsiEditor instances use one value. It is set back to True after step one and
    ''' at the end, so each pass rescales the bar.
    ''' </summary>
    Private Shared bDBUpdateFirst As Boolean = True

    ''' <summary>
    ''' The index rebuild runs on its own thread. IsBackground keeps that thread from holding the
    ''' process open when the application exits.
    ''' </summary>
    Public Sub RefreshFontsIndex()
        Dim obThread As New Threading.Thread(AddressOf FntMgr.RefreshFontsIndexDB)
        obThread.IsBackground = True
        obThread.Priority = Threading.ThreadPriority.AboveNormal
        obThread.Start()
    End Sub

    Private Sub FontDBIndexUpdateStart()
        Dim obj As New delFontDBIndexUpdateStart(AddressOf FontDBIndexUpdateStart_Exec)
        FireAsync(obj, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the progress bar, and disables the font manager, font selection and settings menus
    ''' while the index is rebuilt. Overflow Never keeps the bar on the strip instead of in the
    ''' overflow menu.
    ''' </summary>
    Private Sub FontDBIndexUpdateStart_Exec()
        MainMenuProgressBar.Value = 0
        MainMenuProgressBar.Maximum = 100
        MainMenuProgressBar.Overflow = ToolStripItemOverflow.Never
        MainMenuProgressBar.Visible = True
        toolmnuFontManager.Enabled = False
        toolmnuSelectFont.Enabled = False
        toolMnuSettings.Enabled = False
        toolmnuMain.Refresh()
    End Sub

    Private Sub FontDBIndexUpdate_FileCheckProcess(curr As Integer, total As Integer)
        Dim obj As New delFontDBIndexUpdate_FileCheckProcess(AddressOf FontDBIndexUpdate_FileCheckProcess_Exec)
        ' bDBUpdateFirst is passed as an argument, and the _Exec side receives it ByRef.
        FireAsync(obj, curr, total, bDBUpdateFirst)
    End Sub

    Private Sub FontDBIndexUpdate_FileCheckProcess_Exec(curr As Integer, total As Integer, ByRef bFirst As Boolean)
        If bFirst = True Then
            bFirst = False
            ' Both the parameter and the shared field are cleared. The ByRef argument travels
            ' through FireAsync, so only the direct field write is certain to reach
            ' bDBUpdateFirst.
            bDBUpdateFirst = False
            ' For example, a first report of curr=1, total=250 sets Maximum to 250 and Value to 1;
            ' later reports only move Value. curr has to stay between 0 and total, because a
            ' progress bar rejects a Value outside Minimum..Maximum.
            MainMenuProgressBar.Maximum = total
        End If
        MainMenuProgressBar.Value = curr
        MainMenuProgressBar.Invalidate()
    End Sub

    Private Sub FontDBIndexUpdate_FileCheckDeleteFont(curr As Integer, total As Integer, sID As String)
        Dim obj As New delFontDBIndexUpdate_FileCheckDeleteFont(AddressOf FontDBIndexUpdate_FileCheckDeleteFont_Exec)
        FireAsync(obj, curr, total, sID)
    End Sub

    Private Sub FontDBIndexUpdate_FileCheckDeleteFont_Exec(curr As Integer, total As Integer, sID As String)
        SendFadeMessage("Font " & sID & " removed from the fonts index: its file is missing", False)
    End Sub

    Private Sub FontDBIndexUpdate_FontCheckAddFont(curr As Integer, total As Integer, sID As String, sName As String)
        Dim obj As New delFontDBIndexUpdate_FontCheckAddFont(AddressOf FontDBIndexUpdate_FontCheckAddFont_Exec)
        FireAsync(obj, curr, total, sID, sName)
    End Sub

    Private Sub FontDBIndexUpdate_FontCheckAddFont_Exec(curr As Integer, total As Integer, sID As String, sName As String)
        SendFadeMessage("Font '" & sName & "' added to the fonts index", False)
    End Sub

    Private Sub FontDBIndexUpdate_FontCheckUpdateFont(curr As Integer, total As Integer, sID As String, sName As String)
        Dim obj As New delFontDBIndexUpdate_FontCheckUpdateFont(AddressOf FontDBIndexUpdate_FontCheckUpdateFont_Exec)
        FireAsync(obj, curr, total, sID, sName)
    End Sub

    Private Sub FontDBIndexUpdate_FontCheckUpdateFont_Exec(curr As Integer, total As Integer, sID As String, sName As String)
        SendFadeMessage("Font '" & sName & "' updated in the fonts index", False)
    End Sub

    Private Sub FontDBIndexUpdateStep1Finished()
        Dim obj As New delFontDBIndexUpdateStep1Finished(AddressOf FontDBIndexUpdateStep1Finished_Exec)
        FireAsync(obj, Nothing)
    End Sub

    ''' <summary>
    ''' Resets the bar and the first-report flag between the two passes, so the next pass can set
    ''' its own maximum.
    ''' </summary>
    Private Sub FontDBIndexUpdateStep1Finished_Exec()
        bDBUpdateFirst = True
        MainMenuProgressBar.Maximum = 100
        MainMenuProgressBar.Value = 0
    End Sub

    Private Sub FontDBIndexUpdateFinished()
        Dim obj As New delFontDBIndexUpdateFinished(AddressOf FontDBIndexUpdateFinished_Exec)
        FireAsync(obj, Nothing)
    End Sub

    ''' <summary>
    ''' Hides the bar and returns it to the overflow setting it had before the rebuild. Re-enables
    ''' the menus that FontDBIndexUpdateStart_Exec disabled.
    ''' </summary>
    Private Sub FontDBIndexUpdateFinished_Exec()
        MainMenuProgressBar.Maximum = 100
        MainMenuProgressBar.Value = 100
        MainMenuProgressBar.Visible = False
        MainMenuProgressBar.Overflow = ToolStripItemOverflow.Always
        bDBUpdateFirst = True
        toolmnuFontManager.Enabled = True
        toolmnuSelectFont.Enabled = True
        toolMnuSettings.Enabled = True
        toolmnuMain.Refresh()
    End Sub
#End Region

#Region "Font Collection Backup/Zip Functions"
    ''' <summary>
    ''' param must be a String array whose element 0 is the archive path and element 1 is the folder
    ''' to add. Taking it as Object gives the method the signature of a parameterized thread start.
    ''' </summary>
    Public Sub ZIPFolder(param As Object)
        Dim sZipPath As String = ""
        Dim sInputFolder As String = ""

        sZipPath = CType(param, String())(0)
        sInputFolder = CType(param, String())(1)

        'check for existing Zip and remove if nessesary
        Try
            ' An existing archive is deleted before a new one is built. If the delete fails, the
            ' error is queued and no archive is created.
            If File.Exists(sZipPath) Then
                File.Delete(sZipPath)
            End If
        Catch ex As Exception
            EnqueMessage(String.Format("Error accessing Backup File {0}.", sZipPath), True)
            Exit Sub
        End Try

        Try
            Using zip As New ZipFile
                zip.AddDirectory(sInputFolder)
                ' The handler is attached after the folder is added and before Save, so only save
                ' progress reaches ZipEvent.
                AddHandler zip.SaveProgress, AddressOf ZipEvent
                zip.Save(sZipPath)
            End Using
        Catch ex As Exception
            EnqueMessage(String.Format("Error Creating Backup File {0}.", sZipPath), True)
            ' On failure the progress bar is finished anyway, so it does not stay on screen after
            ' an aborted save.
            Proxy_MainProgressBarFinish()
        End Try

    End Sub

    ''' <summary>
    ''' Translates save progress into progress bar updates and messages. Event types without a
    ''' branch are ignored.
    ''' </summary>
    Private Sub ZipEvent(sender As Object, e As SaveProgressEventArgs)
        Select Case e.EventType
            Case ZipProgressEventType.Saving_Started
                Dim fontsDir As New DirectoryInfo(oSettings.FontsCollectionPath)
                ' Counts only the files directly inside oSettings.FontsCollectionPath, not those
                ' in subfolders. That count becomes the bar's maximum; when it is zero, the save
                ' is flagged for cancellation instead.
                Dim fileCount As Integer = fontsDir.GetFiles().Count()
                If fileCount = 0 Then
                    bCancelZip = True
                    EnqueMessage("No Files to archive found.", True)
                Else
                    MainProgressBarStart(fileCount)
                End If
            Case ZipProgressEventType.Saving_AfterWriteEntry
                ' EntriesSaved is the number of entries written so far, so the bar advances by one
                ' per archived entry.
                MainProgressBarUpdate(e.EntriesSaved)
            Case ZipProgressEventType.Saving_Completed
                EnqueMessage(String.Format("Fonts Collection Backup Created at {0}.", e.ArchiveName), False)
                Proxy_MainProgressBarFinish()
            Case ZipProgressEventType.Saving_AfterSaveTempArchive
            Case ZipProgressEventType.Saving_BeforeRenameTempArchive
            Case ZipProgressEventType.Saving_AfterRenameTempArchive
            Case ZipProgressEventType.Saving_AfterCompileSelfExtractor
            Case ZipProgressEventType.Saving_EntryBytesRead
            Case Else
        End Select
        ' The flag is checked after every event type, so a cancellation set here or elsewhere
        ' stops the save at the next progress callback.
        If bCancelZip = True Then
            e.Cancel = True
            EnqueMessage("Backup Process Cancelled by User.", True)
        End If
    End Sub

    ''' <summary>
    ''' These proxies let ZipEvent, which runs during Save, reach the progress bar and message queue
    ''' only through FireAsync.
    ''' </summary>
    Private Sub MainProgressBarStart(total As Integer)
        Dim obj As New del_MainProgressBarStart(AddressOf MainProgressBarStart_Exec)
        FireAsync(obj, total)
    End Sub

    Private Sub MainProgressBarUpdate(curr As Integer)
        Dim obj As New del_MainProgressBarUpdate(AddressOf MainProgressBarUpdate_Exec)
        FireAsync(obj, curr)
    End Sub

    Private Sub Proxy_MainProgressBarFinish()
        Dim obj As New del_MainProgressBarFinish(AddressOf MainProgressBarFinish_Exec)
        FireAsync(obj, Nothing)
    End Sub

    Private Sub EnqueMessage(msg As String, isError As Boolean)
        Dim obj As New del_EnqueMessage(AddressOf EnqueMessage_Exec)
        FireAsync(obj, msg, isError)
    End Sub

#End Region

#Region "Class Variables"
    ''' <summary>
    ''' Stands in for the active canvas while none is set (see ActiveCanvas).
    ''' </summary>
    Private WithEvents _DummyCanvas As ICanvas
    Private WithEvents _ActiveCanvas As ICanvas
    Private WithEvents _ActiveTab As Tab
    Private WithEvents _InActiveCanvas As ICanvas

    Public WithEvents oMRU As clsMRU
    Public WithEvents oFntMRU As clsMRU

    Public WithEvents AnsiColDropDown As AnsiColorDropDownBox
    Public WithEvents PreDefinedGradients As Windows.Forms.ComboBox
    Public WithEvents FCMaskColDropDown As AnsiColorDropDownBox
    Public WithEvents BCMaskColDropDown As AnsiColorDropDownBox

    Public WithEvents FadeTimer As Windows.Forms.Timer
#End Region

#Region "Class Properties"
    ''' <summary>
    ''' Returns _DummyCanvas when no canvas is active, so tool selection and refresh code can pass
    ''' ActiveCanvas along without checking for Nothing first.
    ''' </summary>
    Public ReadOnly Property ActiveCanvas As ICanvas
        Get
            If _ActiveCanvas Is Nothing Then Return _DummyCanvas
            Return _ActiveCanvas
        End Get
    End Property

    Public ReadOnly Property ActiveTab As Tab
        Get
            Return _ActiveTab
        End Get
    End Property
#End Region
End Class
