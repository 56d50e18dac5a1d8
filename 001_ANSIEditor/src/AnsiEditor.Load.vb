' Runs once when the editor form loads and connects the form to its menus, child controls, shared
' paint settings and font manager before any editing starts. It builds two recently-used menus,
' one for files and one for fonts, and attaches a mouse-move handler to menu items down to four
' levels. It subscribes many event handlers, shows a modal splash dialog on first load, enables
' drag-and-drop, and restores the saved screen, position and size. It then matches insert mode to
' the keyboard's Insert toggle and replays the current paint settings through their change
' handlers so the menus and controls show them. Handlers are attached before that replay, and
' bLoading is cleared only after window placement.
Imports System.IO, System.Runtime.InteropServices
#If AnsiScape = 1 Then
Imports NorviVio
#End If
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Partial Public Class AnsiEditor
    Inherits KeyboardAndMouseV3

#Region "Form Load"

    ''' <summary>
    ''' The order of steps matters: every AddHandler runs before the Handler_ calls near the end, so
    ''' changes raised during that replay reach the form. Each AddHandler stays attached for the
    ''' form's lifetime.
    ''' </summary>
    Private Sub AnsiEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'read what amount to show in the most recently used files
        oMRU = New clsMRU(Me, Me.toolmnuRecent, oSettings.RecentFile, oSettings.MruSize)
        ' The size from settings goes to both the constructor and MaxEntries, so the file list is
        ' capped by the user's MruSize.
        oMRU.ShowPath = True
        oMRU.MaxEntries = oSettings.MruSize
        'call this to add the menu items to the list. Cannot load them sooner.
        oMRU.LoadEntries()

        ' The font list is fixed at 10 entries whatever the settings say, and its items come from
        ' oSettings.RecentFont.
        oFntMRU = New clsMRU(Me, Me.toolmnuRecentFnts, oSettings.RecentFont, 10)
        oFntMRU.ShowPath = True
        oFntMRU.MaxEntries = 10
        'call this to add the menu items to the list. Cannot load them sooner.
        oFntMRU.LoadEntries()

        'set all tooltips to the form
        Dim o As Object
        ' The variables o and i are Object, so DropDownItems is resolved by late binding at run
        ' time. Only ToolStripDropDownButton entries at the top level are walked, and separators
        ' are skipped at the second level only.
        For Each o In toolmnuMain.Items
            If TypeOf o Is ToolStripDropDownButton Then
                If o.DropDownItems.Count > 0 Then
                    For Each i As Object In o.DropDownItems
                        If Not TypeOf i Is ToolStripSeparator Then
                            If i.DropDownItems.Count > 0 Then
                                For Each mni As ToolStripMenuItem In i.DropDownItems
                                    If mni.DropDownItems.Count > 0 Then
                                        For Each mni2 As ToolStripMenuItem In mni.DropDownItems
                                            ' Items on the fourth level get mnu_Selection here.
                                            ' Anything nested deeper gets no MouseMove handler.
                                            AddHandler mni2.MouseMove, AddressOf mnu_Selection
                                        Next
                                    End If
                                    AddHandler mni.MouseMove, AddressOf mnu_Selection
                                Next
                            End If
                            ' Each second-level item gets the handler after its own children. The
                            ' top-level button gets it last.
                            AddHandler CType(i, ToolStripMenuItem).MouseMove, AddressOf mnu_Selection
                        End If
                    Next
                End If
                AddHandler CType(o, ToolStripDropDownButton).MouseMove, AddressOf mnu_Selection
            End If
        Next

        _DummyCanvas = New Page(80, 25)

        ' Color and character-set changes made in the two selector controls are routed to this
        ' form's handlers.
        AddHandler ColorSelection1.SelectedForeColorChanged, AddressOf FCColorChanged
        AddHandler ColorSelection1.SelectedBackColorChanged, AddressOf BCColorChanged
        AddHandler ColorSelection1.IceColorsChanged, AddressOf IceColorChanged
        AddHandler ColorSelection1.BlinkOnChanged, AddressOf BlinkChkStateChanged
        AddHandler CharSetSelection1.SelectedCharSetChanged, AddressOf ChrSetSelected

        ' Menu clicks are wired in code rather than with Handles clauses. Running this method a
        ' second time on the same form would attach each handler twice.
        AddHandler toolmnuQuit.Click, AddressOf mnuQuit_Click
        AddHandler toolmnuNewFile.Click, AddressOf mnuNew_Click
        AddHandler toolmnuInsert.Click, AddressOf mnuInsert_Click
        AddHandler toolmnuIceColors.Click, AddressOf toolmnuIceColors_Click
        AddHandler toolmnuViewCurrentSet.Click, AddressOf toolmnuViewCurrentSet_Click
        AddHandler toolmnuColorsUsed.Click, AddressOf toolmnuUsedColors_Click
        AddHandler toolmnuCharSetManager.Click, AddressOf toolmnuCharSetManager_Click
        AddHandler toolmnuOpenFile.Click, AddressOf mnuOpenFile_Click
        AddHandler toolMnuImport.Click, AddressOf mnuImport_Click
        ' oMRU and oFntMRU must already exist, which they do because they are built at the start.
        ' An AddHandler on Nothing would throw.
        AddHandler oMRU.Item_Clicked, AddressOf mruItem_Clicked
        AddHandler oFntMRU.Item_Clicked, AddressOf mruFntsItem_Clicked
        AddHandler toolmnuClose.Click, AddressOf mnuClose_Click
        AddHandler toolmnuGrid.Click, AddressOf mnuGrid_Click
        AddHandler toolmnuAbout.Click, AddressOf mnuAbout_Click
        AddHandler toolmnuSauce.Click, AddressOf mnuSauce_Click
        AddHandler toolmnuSaveAs.Click, AddressOf mnuSaveAs_Click
        AddHandler toolmnuSave.Click, AddressOf mnuSaveFile_Click
        AddHandler toolmnuExportPNG.Click, AddressOf mnuExportPNG_Click
        AddHandler toolmnuExportGIF.Click, AddressOf mnuExportGIF_Click
        AddHandler toolmnuExportBMP.Click, AddressOf mnuExportBMP_Click
        AddHandler toolmnuExportJPG.Click, AddressOf mnuExportJPG_Click
        AddHandler toolmnuExportICO.Click, AddressOf mnuExportICO_Click
        AddHandler toolmnuExportHTML.Click, AddressOf mnuExportHTML_Click
        AddHandler toolmnuExportUnicode.Click, AddressOf mnuExportUnicode_Click
        AddHandler toolMnuExportAVIVideo.Click, AddressOf mnuExportAVIVideo_Click
        AddHandler toolMnuExportAnimatedGif.Click, AddressOf mnuExportAnimatedGif_Click
        AddHandler toolMnuExportMP4Video.Click, AddressOf mnuExportMP4Video_Click
        AddHandler toolMnuExportMPGVideo.Click, AddressOf mnuExportMPGVideo_Click
        AddHandler toolMnuExportMKVVideo.Click, AddressOf mnuExportMKVVideo_Click
        AddHandler toolMnuExportFLVVideo.Click, AddressOf mnuExportFLVVideo_Click
        AddHandler toolMnuExportWMVVideo.Click, AddressOf mnuExportWMVVideo_Click
        AddHandler toolMnuExportVOBVideo.Click, AddressOf mnuExportVOBVideo_Click
        AddHandler toolmnuShortCuts.Click, AddressOf mnuShortcuts_Click
        AddHandler toolmnuRTFEditor.Click, AddressOf mnuRTFEditor_Click
        AddHandler toolmnuUndo.Click, AddressOf toolmnuUndo_Click
        AddHandler toolmnuRedo.Click, AddressOf toolmnuRedo_Click
        AddHandler toolmnuFontManager.Click, AddressOf toolmnuFontManager_Click
        AddHandler toolmnuSelectFont.Click, AddressOf toolmnuSelectFont_Click
        AddHandler toolmnuStandardFont.Click, AddressOf toolmnuStandardFont_Click
        AddHandler toolmnuSetWidth.Click, AddressOf toolmnuSetWidth_Click
        AddHandler toolMnuSetHeight.Click, AddressOf toolMnuSetHeight_Click
        AddHandler toolmnuRemoveSauce.Click, AddressOf toolmnuRemoveSauce_Click
        AddHandler toolmnuRemapColors.Click, AddressOf toolmnuRemapColors_Click
        AddHandler toolmnuClearScr.Click, AddressOf toolmnuClearScr_Click
        AddHandler toolmnuTransparency.Click, AddressOf toolmnuTransparency_Click
        AddHandler SixteenColorsnetBrowserToolStripMenuItem.Click, AddressOf SixteenColorsnetBrowserToolStripMenuItem_Click
        AddHandler LaunchATEViewerToolStripMenuItem.Click, AddressOf LaunchATEViewerToolStripMenuItem_Click
        AddHandler TDFFontsToolToolStripMenuItem.Click, AddressOf TDFFontsToolToolStripMenuItem_Click
        AddHandler SystemFontsToolToolStripMenuItem.Click, AddressOf SystemFontsToolToolStripMenuItem_Click
        AddHandler toolMnuSettings.Click, AddressOf toolMnuSettings_Click
        AddHandler toolmnuListOfChanges.Click, AddressOf toolmnuListOfChanges_Click
        AddHandler toolmnu_NewFont.Click, AddressOf toolmnu_NewFont_Click
        AddHandler toolmnu_ImportFont.Click, AddressOf toolmnu_ImportFont_Click
        AddHandler toolmnu_BackupFontCollection.Click, AddressOf toolmnu_BackupFontCollection_Click
        AddHandler toolmnu_refreshindex.Click, AddressOf toolmnu_refreshindex_Click
        AddHandler toolmnuRealTimePreview.Click, AddressOf toolmnuRealtimePreview_Click
        ' Activated and Deactivate are subscribed here, inside Load, so they do not fire for
        ' anything that happened before the form loaded.
        AddHandler MyBase.Activated, AddressOf AnsiEditor_Activated
        AddHandler MyBase.Deactivate, AddressOf AnsiEditor_DeActivated

        ' The RTF editor menu item is hidden even though its click handler is attached above.
        toolmnuRTFEditor.Visible = False

        ' The splash appears only on the initial load. ShowDialog is modal, so the rest of this
        ' method waits until the splash closes. Without a splash, the form's Opacity is set to 1
        ' here; with one, this method leaves Me.Opacity unchanged.
        If bLoading Then
            'show splash
            If oSettings.ShowSplash = True Then
                frmSplash = New SplashForm 'used SplashForm, DO NOT CHANGE WITHOUT KNOWING WHAT YOU ARE DOING!!!
                frmSplash.Opacity = 1
                frmSplash.BringToFront()
                frmSplash.ShowDialog()
            Else
                Me.Opacity = 1
                Me.BringToFront()
            End If
        End If
        ' Only direct children in Me.Controls get AllowDrop and the drag handlers. Controls nested
        ' inside containers do not. The form's own AllowDrop is not set here.
        AddHandler Me.DragDrop, AddressOf Me_DragDrop
        AddHandler Me.DragEnter, AddressOf Me_DragEnter
        Dim oCtrl As Control
        For Each oCtrl In Me.Controls
            oCtrl.AllowDrop = True
            AddHandler oCtrl.DragDrop, AddressOf Me_DragDrop
            AddHandler oCtrl.DragEnter, AddressOf Me_DragEnter
        Next
        AddHandler TPS.TabRemoved, AddressOf TabRemoved

        ' The delegate lets the paint settings object call back into this form's SetFocus.
        oPaintSettings.SetSetFocus = New PaintSettings.SetFocusDelegate(AddressOf SetFocus)
        ' These handlers also run directly near the end of this method, with old and new values,
        ' to bring the UI in line with the stored settings.
        AddHandler oPaintSettings.ForeColorChanged, New IPaintSettings.ForeColorChangedEventHandler(AddressOf Handler_ForeColorChanged)
        AddHandler oPaintSettings.BackColorChanged, New IPaintSettings.BackColorChangedEventHandler(AddressOf Handler_BackColorChanged)
        AddHandler oPaintSettings.CharSetChanged, New IPaintSettings.CharSetChangedEventHandler(AddressOf Handler_CharSetChanged)
        AddHandler oPaintSettings.EditToolChanged, New IPaintSettings.EditToolChangedEventHandler(AddressOf Handler_EditToolChanged)
        AddHandler oPaintSettings.UseIceColorsChanged, New IPaintSettings.UseIceColorsChangedEventHandler(AddressOf Handler_UseIceColorsChanged)
        AddHandler oPaintSettings.ShowGridChanged, New IPaintSettings.ShowGridChangedEventHandler(AddressOf Handler_ShowGridChanged)
        AddHandler oPaintSettings.InsertModeOnChanged, New IPaintSettings.InsertModeOnChangedEventHandler(AddressOf Handler_InsertModeOnChanged)
        AddHandler oPaintSettings.UseAltColorsChanged, New IPaintSettings.UseAltColorsChangedEventHandler(AddressOf Handler_UseAltColorsChanged)
        AddHandler oPaintSettings.BlinkOnChanged, New IPaintSettings.BlinkOnChangedEventHandler(AddressOf Handler_BlinkOnChanged)
        AddHandler oPaintSettings.PauseTimerChanged, New IPaintSettings.PauseTimerChangedEventHandler(AddressOf Handler_PauseTimerChanged)
        AddHandler oPaintSettings.GlobalCursorChanged, New IPaintSettings.GlobalCursorChangedEventHandler(AddressOf Handler_GlobalCursorChanged)
        AddHandler oPaintSettings.CtrlKeyHoldDownChanged, New IPaintSettings.CtrlKeyHoldDownChangedEventHandler(AddressOf Handler_CtrlKeyHoldDownChanged)
        AddHandler oPaintSettings.AltKeyHoldDownChanged, New IPaintSettings.AltKeyHoldDownChangedEventHandler(AddressOf Handler_AltKeyHoldDownChanged)
        AddHandler oPaintSettings.ShiftKeyHoldDownChanged, New IPaintSettings.ShiftKeyHoldDownChangedEventHandler(AddressOf Handler_ShiftKeyHoldDownChanged)
        AddHandler oPaintSettings.TransparencyChanged, New IPaintSettings.TransparencyChangedEventHandler(AddressOf Handler_TransparencyChanged)
        ' These two events use delegate types declared on PaintSettings rather than
        ' IPaintSettings.
        AddHandler oPaintSettings.FontManagerActiveChanged, New PaintSettings.FontManagerActiveChangedEventHandler(AddressOf Handler_FontManagerActiveChanged)
        AddHandler oPaintSettings.FontManagerEditModeChanged, New PaintSettings.FontManagerEditModeChangedEventHandler(AddressOf Handler_FontManagerEditModeChanged)
        AddHandler oPaintSettings.FontManagerCopyCharModeChanged, New IPaintSettings.FontManagerCopyCharModeChangedEventHandler(AddressOf Handler_FontManagerCopyCharModeChanged)
        AddHandler oFntMgr.SelectedFontChanged, New Fonts.FntMgr.SelectedFontChangedEventHandler(AddressOf SelectedFontChanged)

        ' The refresh events are reached through the type name, so they are Shared events. The
        ' handlers stay attached whichever FntMgr instance runs the refresh.
        AddHandler Fonts.FntMgr.DBRefresh_Started, New Fonts.FntMgr.DBRefresh_StartedEventHandler(AddressOf FontDBIndexUpdateStart)
        AddHandler Fonts.FntMgr.DBRefresh_Step1Finished, New Fonts.FntMgr.DBRefresh_Step1FinishedEventHandler(AddressOf FontDBIndexUpdateStep1Finished)
        AddHandler Fonts.FntMgr.DBRefresh_Finished, New Fonts.FntMgr.DBRefresh_FinishedEventHandler(AddressOf FontDBIndexUpdateFinished)

        AddHandler Fonts.FntMgr.DBRefresh_FileCheckProcess, New Fonts.FntMgr.DBRefresh_FileCheckProcessEventHandler(AddressOf FontDBIndexUpdate_FileCheckProcess)
        AddHandler Fonts.FntMgr.DBRefresh_FileCheckDeleteFont, New Fonts.FntMgr.DBRefresh_FileCheckDeleteFontEventHandler(AddressOf FontDBIndexUpdate_FileCheckDeleteFont)
        AddHandler Fonts.FntMgr.DBRefresh_FontCheckAddFont, New Fonts.FntMgr.DBRefresh_FontCheckAddFontEventHandler(AddressOf FontDBIndexUpdate_FontCheckAddFont)
        AddHandler Fonts.FntMgr.DBRefresh_FontCheckUpdateFont, New Fonts.FntMgr.DBRefresh_FontCheckUpdateFontEventHandler(AddressOf FontDBIndexUpdate_FontCheckUpdateFont)

        ' A value of -1 means no saved screen, and then the form keeps its designer start position
        ' and size. If the index is past the last screen, the first screen in AllScreens is used:
        ' with two screens and a saved index of 2, 2 + 1 > 2, so AllScreens(0) is picked.
        If oSettings.DefaultEditorScreen <> -1 Then
            Dim oScrn As Screen
            If (oSettings.DefaultEditorScreen + 1) > Screen.AllScreens.Length Then
                oScrn = Screen.AllScreens(0)
            Else
                oScrn = Screen.AllScreens(oSettings.DefaultEditorScreen)
            End If
            Dim oPoint As New Point(oSettings.DefaultEditorPosX, oSettings.DefaultEditorPosY)
            ' The saved point is in desktop coordinates. If it lies on the chosen screen, it
            ' becomes an offset from that screen and is added back below, so the form returns to
            ' the same spot. For a screen at X=1920, Y=0 and a saved point (2000, 100), the offset
            ' is (80, 100) and the location is (2000, 100). A saved point (100, 100) is not on
            ' that screen, so the form goes to (1920, 0).
            If oScrn.Bounds.Contains(oPoint) Then
                oPoint.X -= oScrn.Bounds.X
                oPoint.Y -= oScrn.Bounds.Y
            Else
                oPoint.X = 0
                oPoint.Y = 0
            End If
            ' Manual is needed, or the form would ignore the Location assigned next.
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = oScrn.Bounds.Location + oPoint
            If oSettings.DefaultEditorWindowMode = eWindowMode.Maximized Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' The saved width and height are applied only when the saved mode is not
                ' maximized.
                Me.Size = New Point(oSettings.DefaultEditorWidth, oSettings.DefaultEditorHeight)
            End If
        End If

        ' The flag is cleared here, after the splash and window placement, so code that checks
        ' bLoading treats the rest of this method as normal running.
        bLoading = False

        ' After this block, bFontIndexDBUpdated is True whatever its prior value.
        If Not bFontIndexDBUpdated Then
            bFontIndexDBUpdated = True
        End If

        ' GetKeyState returns a Short. Only the low bit (&H1), the toggle state, is tested. For
        ' example, -32767 (&H8001) widens to an Integer with the same bits, and And 1 gives 1,
        ' so bInsertState is True.
        Dim iInsertState As Short = Win32Imports.GetKeyState(MsgKbdMouseConstStructW32.VK_INSERT)
        Dim bInsertState As Boolean = ((iInsertState And &H1) <> 0)

        If oPaintSettings.InsertModeOn <> bInsertState Then
            ' WM_KEYDOWN is sent only when the stored insert mode and the key state
            ' disagree. SendMessage is synchronous, so it is handled before the Handler_ calls
            ' below read oPaintSettings.InsertModeOn.
            Win32Imports.SendMessage(oMain.Handle, MsgKbdMouseConstStructW32.WM_KEYDOWN, MsgKbdMouseConstStructW32.VK_INSERT, 0)
        End If

        ' The first argument is the old value. Fixed values (7, 0, 5, an empty string, False) or
        ' the current menu check states are passed, so each handler sees the stored setting as its
        ' new value and updates the matching menus and controls.
        Handler_ForeColorChanged(7, CByte(oPaintSettings.ForeColor))
        Handler_BackColorChanged(0, CByte(oPaintSettings.BackColor))
        Handler_CharSetChanged(5, oPaintSettings.CharSet)
        ' The menu's checked state serves as the old value, so the handler gets both the menu
        ' state and the stored mode.
        Handler_InsertModeOnChanged(Me.toolmnuInsert.Checked, oPaintSettings.InsertModeOn)
        Handler_EditToolChanged("", oPaintSettings.EditTool)
        Handler_UseIceColorsChanged(Me.toolmnuIceColors.Checked, oPaintSettings.UseIceColors)
        Handler_UseAltColorsChanged(False, oPaintSettings.UseAltColors)
        Handler_BlinkOnChanged(False, oPaintSettings.BlinkOn)
        Handler_TransparencyChanged(False, oPaintSettings.Transparency)


        ' Pending window messages are processed first, so RearrangeControls runs on the form's
        ' current layout. The application-wide wait cursor is turned off only once loading is
        ' done.
        Application.DoEvents()
        RearrangeControls()
        Windows.Forms.Application.UseWaitCursor = False

    End Sub

#End Region

End Class
