' Sets up the viewer form. After the designer controls exist, the constructor creates the font
' manager, the menu lists, the frame queue, the timers and the picture's export menu. It then
' wires the form's event handlers in code, so Load and the other handlers find this state already
' built.
Partial Public Class ANSIViewer

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Keeps the hash code of the thread that builds the form as MainThreadID.
        MainThreadID = Threading.Thread.CurrentThread.GetHashCode
        _Target = Me
        isLoading = True

        ' FntMgr receives toolmnu_h_View for its Code Page menu, so it is built after
        ' InitializeComponent has created that button.
        MainModule.oFntMgr = New Fonts.FntMgr(toolmnu_h_View, oSettings.SelFont)

        NormalFont = New Font(toolmnu_h_View.Font, FontStyle.Regular)
        BoldFont = New Font(toolmnu_h_View.Font, FontStyle.Bold)
        ' The eight speed items in index order 0 to 7, and the four list-view modes, so each group
        ' can be walked as one list.
        lstSpeed = New List(Of ToolStripMenuItem) From {toolmnuSpeed0, toolmnuSpeed1, toolmnuSpeed2, toolmnuSpeed3, toolmnuSpeed4, toolmnuSpeed5, toolmnuSpeed6, toolmnuSpeed7}
        lstView = New List(Of ToolStripMenuItem) From {mnuViewLargeIcons, mnuViewSmallIcons, mnuViewList, mnuViewDetails}
        BlinkAns = New BlinkingAnsi
        sw = New Stopwatch
        oExclExt = New ExclExt
        ' A concurrent queue of frame bitmaps, which more than one thread may use at once.
        FramesQueue = New Concurrent.ConcurrentQueue(Of Bitmap)
        FPS = 25
        ' The speed of the item the designer checks, 14.4K BPS; ANSIViewer_Load sets any other.
        iAnimSpeed = 14400
        iAnsiFramesBufferSize = 25
        BlinkTimerCallBack = New Threading.TimerCallback(AddressOf BlinkTimer_Tick)
        FrameTimerCallBack = New Threading.TimerCallback(AddressOf FrameTimer_Tick)
        ' A due time of -1 creates the blink timer stopped. Once started, it calls BlinkTimer_Tick
        ' every 500 ms on a pool thread.
        BlinkTimer = New Threading.Timer(BlinkTimerCallBack, Nothing, -1, 500)

        ' The export menu of the picture.
        cms = New ContextMenuStrip
        cms_export_ico = New ToolStripMenuItem("Export as ICO") With {.Name = "cms_export_ico"}
        cms_export_jpg = New ToolStripMenuItem("Export as JPG") With {.Name = "cms_export_jpg"}
        cms_export_gif = New ToolStripMenuItem("Export as GIF") With {.Name = "cms_export_gif"}
        cms_export_bmp = New ToolStripMenuItem("Export as BMP") With {.Name = "cms_export_bmp"}
        cms_export_png = New ToolStripMenuItem("Export as PNG") With {.Name = "cms_export_png"}
        cms_export_txt = New ToolStripMenuItem("Export as TXT (Unicode)") With {.Name = "cms_export_txt"}
        cms_export_web = New ToolStripMenuItem("Export as HTML") With {.Name = "cms_export_web"}
        cms.Items.AddRange(New ToolStripItem() {cms_export_ico, cms_export_jpg, cms_export_gif, cms_export_bmp, cms_export_png, cms_export_txt, cms_export_web})
        ' All seven export items share SelectedChildMenu_OnClick; each item carries its own Name.
        For Each mi As ToolStripMenuItem In cms.Items
            AddHandler mi.Click, AddressOf SelectedChildMenu_OnClick
        Next
        AddHandler cms.Opening, AddressOf SelectionMenu_Opening
        AddHandler cms.Closed, AddressOf SelectionMenu_closed
        ' The menu opens on a right click of the picture, with SelectionMenu_Opening and
        ' SelectionMenu_closed around it.
        picView.ContextMenuStrip = cms

        AddHandler Load, AddressOf ANSIViewer_Load
        ' Tied to both Activated and Shown, so on a desktop where the form gets activated,
        ' me_Activate runs more than once.
        AddHandler Activated, AddressOf me_Activate
        ' A form on an X server without a window manager is never activated; me_Activate runs once.
        AddHandler Shown, AddressOf me_Activate
        AddHandler FormClosing, AddressOf me_FormClosing
        AddHandler VisibleChanged, AddressOf ANSIViewer_VisibleChanged
        AddHandler lv1.HandleCreated, AddressOf lv1_HandleCreated
        AddHandler lv1.ColumnClick, AddressOf ColumnClick
        AddHandler mnuRefreshTree.Click, AddressOf mnuRefreshTree_Click
        AddHandler mnuChangeRoot.Click, AddressOf mnuChangeRoot_Click
        AddHandler mnuSetToDesktop.Click, AddressOf mnuSetToDesktop_Click
        AddHandler toolmnuOpenFile.Click, AddressOf mnuOpenFile_Click
        AddHandler toolmnuQuit.Click, AddressOf mnuQuit_Click
        AddHandler mnuRefresh.Click, AddressOf mnuRefresh_Click
        AddHandler toolmnuIceColors.Click, AddressOf toolmnuIceColors_Click
        ' Every speed item shares speedclick.
        For Each mi As ToolStripMenuItem In lstSpeed
            AddHandler mi.Click, AddressOf speedclick
        Next
        AddHandler mnuViewLargeIcons.Click, AddressOf mnuViewLargeIcons_Click
        AddHandler mnuViewSmallIcons.Click, AddressOf mnuViewSmallIcons_Click
        AddHandler mnuViewList.Click, AddressOf mnuViewList_Click
        AddHandler mnuViewDetails.Click, AddressOf mnuViewDetails_Click
        AddHandler mnuRegisterExtensions.Click, AddressOf mnuRegisterExtensions_Click
        AddHandler MediaControl1.MediaFormatNotSupported, AddressOf onMediaNotSupported
    End Sub
End Class
