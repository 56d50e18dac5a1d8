' Previews files picked in a shell folder tree and list. ANSI/ASCII art and related text formats
' are rendered to bitmaps; other files go to XBin, tracker-music, FreeImage, GDI+, media-control
' and font previews. A selection first stops the previous preview through ResetCanvas, then runs
' LaunchItemViewer on a worker thread. The worker sends every picture back through FireAsync to
' UpdatePicView on the UI thread. Animated ANSI is producer/consumer: FrameUpd queues frames from
' the loader and FrameTimer_Tick plays them at FPS, pausing the loader when the queue grows too
' long. View, speed, video-size and window choices are written to oSettings when they change.
Imports ANSI_Viewer.Fonts
Imports System.Runtime.InteropServices
Imports DirectShowLib
Imports System.Runtime.CompilerServices
Imports System.IO

Public Class ANSIViewer
    ''' <summary>
    ''' Set while no list-icon pass is pending. LoadLV1Images resets it, ExecDoLoadLv sets it again,
    ''' and AfterNodeSelect tests it to decide whether to run a waiting pass itself.
    ''' </summary>
    Private Shared EventIcons As New Threading.ManualResetEvent(True)
    ''' <summary>
    ''' Reset just before each LaunchItemViewer thread starts. That thread sets it at its end and on
    ''' its UTF text path.
    ''' </summary>
    Private Shared EventView As New Threading.ManualResetEvent(True)
    ''' <summary>
    ''' isMainThread compares this with the current thread's hash code. It must hold the UI thread's
    ''' value for FireAsync to marshal correctly.
    ''' </summary>
    Public MainThreadID As Integer
    Public WithEvents oMRU As clsMRU
    ''' <summary>
    ''' True until the first activation. While it is true, LaunchItemViewer returns at once.
    ''' </summary>
    Public isLoading As Boolean
    ''' <summary>
    ''' One-shot flag for FrameTimer_Tick: it makes the next tick send an empty picture, then is
    ''' cleared.
    ''' </summary>
    Public clearCanvas As Boolean
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_export_ico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_export_jpg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_export_gif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_export_bmp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_export_png As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_export_txt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_export_web As System.Windows.Forms.ToolStripMenuItem
    Public GlobalCursor As Cursor
    Dim NormalFont As Font
    Dim BoldFont As Font
    Private WithEvents BlinkAns As BlinkingAnsi
    Private sw As Stopwatch
    ''' <summary>
    ''' Bytes per second for the animated loader. speedclick derives it from the chosen speed's enum
    ''' name.
    ''' </summary>
    Private iAnimSpeed As Integer
    Private oExclExt As ExclExt
    Private WithEvents oBass As BassModNet
    Private m_TrackID As Integer
    Private m_Volume As Integer
    Private oMusic() As Byte
    ''' <summary>
    ''' Module handle from LoadModule. ResetCanvas sets it back to -1.
    ''' </summary>
    Private NFOModHandle As Integer
    ''' <summary>
    ''' When true, FrameUpd detaches itself from the loader instead of queuing the frame.
    ''' </summary>
    Private bCancelAll As Boolean
    Private bAnimMode As Boolean
    Private bMute As Boolean
    ''' <summary>
    ''' Shared between the loader thread, which fills it through FrameUpd, and the timer thread,
    ''' which empties it in FrameTimer_Tick. A concurrent queue lets both work without locks.
    ''' </summary>
    Private FramesQueue As Concurrent.ConcurrentQueue(Of Bitmap)
    ''' <summary>
    ''' The frame most recently taken for display, or the blink image on screen. Loads of a still
    ''' picture set it to Nothing first.
    ''' </summary>
    Private CurrentFrame As Bitmap
    ''' <summary>
    ''' Frame rate for playback. The frame timer period is Round(1000 / FPS) ms; for example, 25
    ''' gives 40 ms.
    ''' </summary>
    Private FPS As Single
    Private BlinkTimerCallBack As Threading.TimerCallback
    Private FrameTimerCallBack As Threading.TimerCallback
    Private FrameTimer As Threading.Timer
    Private BlinkTimer As Threading.Timer
    ''' <summary>
    ''' Back-pressure threshold: above this many queued frames the loader is paused, and below it
    ''' the loader resumes.
    ''' </summary>
    Private iAnsiFramesBufferSize As Integer
    ''' <summary>
    ''' Speed menu items. Each Tag holds an eAnimSpeeds value.
    ''' </summary>
    Private lstSpeed As List(Of ToolStripMenuItem)
    Private lstView As List(Of ToolStripMenuItem)
    ''' <summary>
    ''' Path of the native FreeImage library: the application folder if the file is there, otherwise
    ''' the temp folder, where ANSIViewer_Load writes the embedded copy.
    ''' </summary>
    Private sFreeImageDll As String
    Private sFreeImageNetDll As String
    Private asmFreeImageNet As System.Reflection.Assembly
    Private bFreeImageNetLoaded As Boolean
    Private WithEvents oFreeImageNet As Object
    ''' <summary>
    ''' Found by reflection on FreeImageAPI.FreeImage. The OldBitmap preview runs only when both
    ''' this and mmGetBitmap are set.
    ''' </summary>
    Private mmLoadFromStream As System.Reflection.MethodInfo
    Private mmGetBitmap As System.Reflection.MethodInfo
    Private oParams() As Object
    ''' <summary>
    ''' Current text-art loader (FileTypeANS, BIN, PCB, AVT, WC2 or WC3). It is typed Object, so
    ''' Load, Screen, BPS and FPS are bound late.
    ''' </summary>
    Private WithEvents oAns As Object
    ''' <summary>
    ''' Default Date value. A file whose LastWriteTime equals it gets a blank date column.
    ''' </summary>
    Dim EmptyDate As Date
    Private WithEvents oTDFList As TDFList
    ''' <summary>
    ''' The current LaunchItemViewer worker. ResetCanvas aborts it, and so does UpdatePicView once a
    ''' still picture has arrived.
    ''' </summary>
    Private oThread As Threading.Thread
    ''' <summary>
    ''' FireAsync posts to this from worker threads.
    ''' </summary>
    Public ReadOnly Property Target As ComponentModel.ISynchronizeInvoke
    Dim _SelForeColor As Byte
        Public Property SelForeColor() As Byte
            Get
                Return _SelForeColor
            End Get
            Set(value As Byte)
                _SelForeColor = value
            End Set
        End Property
    Dim _SelBackColor As Byte
        Public Property SelBackColor() As Byte
            Get
                Return _SelBackColor
            End Get
            Set(value As Byte)
                _SelBackColor = value
            End Set
        End Property
    Dim _SelCharSet As Byte
    Public Property SelCharSet() As Byte
        Get
            Return _SelCharSet
        End Get
        Set(value As Byte)
            _SelCharSet = value
        End Set
    End Property
    Dim _ActiveTool As eTools
    Public Property ActiveTool() As eTools
        Get
            Return _ActiveTool
        End Get
        Set(value As eTools)
            _ActiveTool = value
        End Set
    End Property
    Dim _PaintCharacter As Byte

    Public Property PaintCharacter() As Byte
        Get
            Return _PaintCharacter
        End Get
        Set(value As Byte)
            _PaintCharacter = value
        End Set
    End Property
    ''' <summary>
    ''' Paused
    ''' </summary>
    Dim _PauseTimer As Boolean
    Public Property PauseTimer() As Boolean
        Get
            Return _PauseTimer
        End Get
        Set(value As Boolean)
            _PauseTimer = value
        End Set
    End Property


    ''' <summary>
    ''' FCLst
    ''' </summary>
    Public FCLst As List(Of SpecialButton)
    Public BCLst As List(Of SpecialButton)
    Public CSLst As List(Of RadioButton)
    Public bFillCursorBackColor As Boolean
    Public Event ColorSelected(Col As Byte, isBack As Boolean)
    Public Event CharsetSelected(ChrSet As Byte)
    Public Event SelCharSetChanged(sender As Object, SelCharSet As Byte)
    Public Event SelForeColorChanged(Sender As Object, SelForeColor As Byte)
    Public Event SelBackColorChanged(Sender As Object, SelBackColor As Byte)
    Public Event SelFontTypeChanged(Sender As Object, SelFontType As eDosFont)
    Public Event SelShowGridChanged(Sender As Object, SelShowGrid As Boolean)
    Public Event SelALtColorsChanged(Sender As Object, SelALtColors As Boolean)
    Public Event SelInsertModeChanged(Sender As Object, InsertMode As Boolean)
    Public WithEvents AnsiColDropDown As AnsiColorDropDownBox
    Public WithEvents PreDefinedGradients As ComboBox
    Public WithEvents FCMaskColDropDown As AnsiColorDropDownBox
    Public WithEvents BCMaskColDropDown As AnsiColorDropDownBox
    ''' <summary>
    ''' Runs when the native list view is created, since image lists belong to that handle. The two
    ''' calls differ only in the second argument.
    ''' </summary>
    Private Sub lv1_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs)
        SystemImageListManager.SetListViewImageList(Me.lv1, False, False)
        SystemImageListManager.SetListViewImageList(Me.lv1, True, False)
    End Sub

    ''' <summary>
    ''' Repeats the image-list binding each time visibility changes.
    ''' </summary>
    Private Sub ANSIViewer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SystemImageListManager.SetListViewImageList(Me.lv1, False, False)
        SystemImageListManager.SetListViewImageList(Me.lv1, True, False)
    End Sub

    ''' <summary>
    ''' Readies FreeImage first, then restores window placement, list view mode, animation speed,
    ''' ice colors and video size from settings. Menu handlers are called directly, so their check
    ''' marks and fonts end up as if clicked.
    ''' </summary>
    Private Sub ANSIViewer_Load(sender As Object, e As EventArgs)

        If File.Exists(Path.Combine(App_Path, "FreeImage.dll")) Then
            sFreeImageDll = Path.Combine(App_Path, "FreeImage.dll")
        Else
            sFreeImageDll = Path.Combine(Path.GetTempPath, "FreeImage.dll")
        End If

        If File.Exists(Path.Combine(App_Path, "FreeImageNet.dll")) Then
            sFreeImageNetDll = Path.Combine(App_Path, "FreeImageNet.dll")
        Else
            sFreeImageNetDll = Path.Combine(Path.GetTempPath, "FreeImageNet.dll")
        End If

        Dim fs As FileStream = Nothing

        ' Extracts the embedded library. The buffer is sized to the resource stream's length and
        ' written to a new file; CreateNew throws if a file with that name already exists.
        If File.Exists(sFreeImageDll) = False Then
            Dim sf As String = "ANSI-Viewer.FreeImage.dll"
            Dim asmMe As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim rs As Stream = asmMe.GetManifestResourceStream(sf)
            Dim ib As Long = rs.Length
            Dim abImage As Byte() = New Byte(ib - 1) {}
            rs.Position = 0
            rs.Read(abImage, 0, CInt(ib))
            fs = New FileStream(sFreeImageDll, FileMode.CreateNew, FileAccess.Write)
            fs.Write(abImage, 0, CInt(ib))
            fs.Close()
            fs = Nothing
        End If

        If File.Exists(sFreeImageNetDll) = False Then
            Dim sf As String = "ANSI-Viewer.FreeImageNet.dll"
            Dim asmMe As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim rs As Stream = asmMe.GetManifestResourceStream(sf)
            Dim ib As Long = rs.Length
            Dim abImage As Byte() = New Byte(ib - 1) {}
            rs.Position = 0
            rs.Read(abImage, 0, CInt(ib))
            fs = New FileStream(sFreeImageNetDll, FileMode.CreateNew, FileAccess.Write)
            fs.Write(abImage, 0, CInt(ib))
            fs.Close()
            fs = Nothing
        End If

        ' When the file is absent, asmFreeImageNet stays Nothing, so the TypeOf test below gives
        ' False and no reflection lookup runs.
        If File.Exists(sFreeImageNetDll) Then
            asmFreeImageNet = Reflection.Assembly.LoadFrom(sFreeImageNetDll)
        End If

        If TypeOf asmFreeImageNet Is System.Reflection.Assembly Then
            bFreeImageNetLoaded = True
        Else
            bFreeImageNetLoaded = False
        End If

        Dim sClassname As String = "FreeImageAPI.FreeImage"
        Dim tCls As Type = Nothing
        Dim mi As Reflection.MethodInfo = Nothing
        If bFreeImageNetLoaded Then
            Dim alltypes As Type() = asmFreeImageNet.GetTypes()

            ' Takes the first type whose full name matches exactly.
            For l As Integer = 0 To alltypes.Count - 1

                If alltypes(l).FullName = sClassname Then
                    tCls = alltypes(l)
                    Exit For
                End If
            Next
            Dim m As Reflection.MethodInfo() = tCls.GetMethods
            Dim i As Integer

            ' Scans every public method of that type. LoadFromStream is kept only in its overload
            ' with one Stream parameter; for GetBitmap, any one-parameter overload is taken, and a
            ' later match replaces an earlier one.
            For i = 0 To m.Count - 1
                mi = m(i)
                If mi.Name = "LoadFromStream" Or mi.Name = "GetBitmap" Then
                    Dim p As Reflection.ParameterInfo() = mi.GetParameters
                    If p.Length = 1 Then
                        If mi.Name = "LoadFromStream" AndAlso p(0).ParameterType Is GetType(Stream) Then
                            mmLoadFromStream = mi
                        End If
                        If mi.Name = "GetBitmap" Then
                            mmGetBitmap = mi
                        End If
                    End If
                End If
            Next

        End If


        ' -1 means no screen was saved, so the form keeps its designer start position.
        If oSettings.DefaultViewerScreen <> -1 Then

            Dim v As Windows.Forms.Screen
            ' A saved index that no longer exists falls back to the primary list entry; for
            ' example, index 2 with two monitors uses screen 0.
            If Windows.Forms.Screen.AllScreens.Length < (oSettings.DefaultViewerScreen + 1) Then
                v = Windows.Forms.Screen.AllScreens(0)
            Else
                v = Windows.Forms.Screen.AllScreens(oSettings.DefaultViewerScreen)
            End If

            Dim prevLocation As New Point(oSettings.DefaultViewerPosX, oSettings.DefaultViewerPosY)

            ' The saved point is in desktop coordinates, as me_FormClosing stores Location. It
            ' becomes an offset from the screen origin, and the origin is added back below. For
            ' example, a screen at X 1920 with a saved point of 2000,100 gives an offset of 80,100
            ' and a location of 2000,100. A point off that screen places the form at the screen's
            ' top-left corner.
            If v.Bounds.Contains(prevLocation) Then
                prevLocation.X -= v.Bounds.X
                prevLocation.Y -= v.Bounds.Y
            Else
                prevLocation.X = 0
                prevLocation.Y = 0
            End If


            Me.StartPosition = FormStartPosition.Manual
            Me.Location = v.Bounds.Location + prevLocation
            If oSettings.DefaultViewerWindowMode = eWindowMode.FullScreen Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.Size = New Point(oSettings.DefaultViewerWidth, oSettings.DefaultViewerHeight)
            End If

        End If

        SplitContainer1.SplitterDistance = oSettings.DefaultViewerSpliter1Distance
        SplitContainer2.SplitterDistance = oSettings.DefaultViewerSpliter2Distance

        ' Details is the starting mode, so only the other modes are applied. Each handler also
        ' saves the mode again.
        If oSettings.DefaultviewerViewMode <> eViewMode.Details Then
            ResetViewMenu()
            Select Case oSettings.DefaultviewerViewMode
                Case eViewMode.LargeIcons
                    mnuViewLargeIcons_Click(mnuViewLargeIcons, EventArgs.Empty)
                Case eViewMode.SmallIcons
                    mnuViewSmallIcons_Click(mnuViewSmallIcons, EventArgs.Empty)
                Case eViewMode.List
                    mnuViewList_Click(mnuViewList, EventArgs.Empty)
            End Select
        End If

        ' Finds the speed item whose Tag matches the saved speed. speedclick, which also computes
        ' iAnimSpeed, runs only if that item is not already checked.
        For i As Integer = 0 To lstSpeed.Count - 1
            If CInt(lstSpeed(i).Tag) = oSettings.DefaultAnimSpeed Then
                If lstSpeed(i).Checked Then
                Else
                    speedclick(lstSpeed(i), EventArgs.Empty)
                End If
                Exit For
            End If
        Next

        SelIceColors = oSettings.DefaultIceColors
        toolmnuIceColors.Checked = oSettings.DefaultIceColors

        ' Each size handler does nothing when its item is already checked, so these checks only
        ' avoid a redundant call.
        Select Case oSettings.DefaultViewerVideoSize
            Case eVideoSize.Auto
                If toolmnuAutoSize.Checked = False Then
                    toolmnuAutoSize_Click(toolmnuAutoSize, EventArgs.Empty)
                End If
            Case eVideoSize.Fill
                If toolmnuFill.Checked = False Then
                    toolmnuFill_Click(toolmnuFill, EventArgs.Empty)
                End If
        End Select

        ' The check box handler is bound to Click, which setting Checked does not raise. bAnimMode
        ' is therefore copied by hand.
        chkAnimationMode.Checked = oSettings.DefaultAnimMode
        bAnimMode = oSettings.DefaultAnimMode

    End Sub

    ''' <summary>
    ''' Persists size on every resize in normal state. Minimizing is ignored, so the stored mode is
    ''' not overwritten. Maximizing records only the mode, which keeps the last normal size for the
    ''' next start.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        If Me.WindowState = FormWindowState.Normal Then
            oSettings.DefaultViewerWindowMode = eWindowMode.Window
            oSettings.DefaultViewerWidth = Me.Width
            oSettings.DefaultViewerHeight = Me.Height
            oSettings.Save()
        ElseIf Me.WindowState = FormWindowState.Maximized Then
            oSettings.DefaultViewerWindowMode = eWindowMode.FullScreen
            oSettings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Does its work only on the first activation, gated by isLoading. The initial folder is
    ''' selected through direct calls before the tree and list handlers are attached, so expanding
    ''' it does not raise a second AfterNodeSelect. Any error while opening that folder is ignored.
    ''' </summary>
    Public Sub me_Activate(ByVal sender As Object, ByVal e As EventArgs)
        If isLoading Then
            isLoading = False
            If sInitialFolder <> "" Then
                Try
                    Dim _CSI As CShItem = CheckSelectSpecialFoler(sInitialFolder)
                    ExpTree1.ExpandANode(_CSI)
                    AfterNodeSelect(sInitialFolder, _CSI)
                Catch ex As Exception
                End Try
            End If
            AddHandler ExpTree1.ExpTreeNodeSelected, AddressOf AfterNodeSelect
            AddHandler lv1.MouseClick, AddressOf lv1_Click
            AddHandler lv1.DoubleClick, AddressOf lv1_DoubleClick

            ' Runs the viewer on the UI thread itself. isLoading is already False, so it does not
            ' return early, and FireAsync invokes directly here.
            If bLoadItem And Not sInitialFile = "" Then
                Dim CSI As New CShItem(sInitialFile)
                LaunchItemViewer(CSI)
            End If
        End If

    End Sub
    Private Sub me_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Any answer but Yes cancels the close. The screen and position below are saved either
        ' way.
        Select Case MsgBox("Are you sure that you want to quit?", MsgBoxStyle.YesNo, "Quit Ansi Editor")
            Case MsgBoxResult.Yes
                Try
                    ' ResetCanvas changes controls, so a separate thread hands it to the UI thread
                    ' through Invoke. DoEvents keeps the UI pumping meanwhile, so the reset and the
                    ' calls it makes through FireAsync can run. The wait lasts while that thread is
                    ' alive (it blocks in Invoke until the reset is done); one that is still waiting
                    ' for the reset to start after 5 seconds (TickCount is in ms) is aborted.
                    Dim UiThread As New System.Threading.Thread(Sub() Me.Invoke(New MethodInvoker(AddressOf ResetCanvas)))
                    Dim e0 As Long = Environment.TickCount + 5000 '5 seconds
                    UiThread.Start()
                    Do While UiThread.IsAlive
                        If Environment.TickCount > e0 Then
                            UiThread.Abort()
                        End If
                        System.Threading.Thread.Sleep(50)
                        Application.DoEvents()
                    Loop
                Catch ex As Exception
                End Try
            Case Else
                e.Cancel = True
        End Select

        ' Stores the index of the screen showing the form, matched by device name. ANSIViewer_Load
        ' uses it together with the absolute position saved next.
        For s As Integer = 0 To Windows.Forms.Screen.AllScreens.Length - 1
            If Windows.Forms.Screen.AllScreens(s).DeviceName.ToString = Windows.Forms.Screen.FromControl(Me).DeviceName.ToString Then
                oSettings.DefaultViewerScreen = s
                Exit For
            End If
        Next
        oSettings.DefaultViewerPosX = Me.Location.X
        oSettings.DefaultViewerPosY = Me.Location.Y
        oSettings.Save()
    End Sub

    Private Sub mnuRegisterExtensions_Click(sender As Object, e As EventArgs)
        Dim rGe As New RegisterExtensions
        rGe.ShowDialog()
    End Sub

    Public Sub mnuQuit_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Toggles ice colors in the settings and in the shared SelIceColors. LaunchItemViewer builds
    ''' blink images only while SelIceColors is False, so the change applies from the next load.
    ''' </summary>
    Private Sub toolmnuIceColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oSettings.DefaultIceColors = Not oSettings.DefaultIceColors
        oSettings.Save()
        SelIceColors = oSettings.DefaultIceColors
        If oSettings.DefaultIceColors Then
            toolmnuIceColors.Checked = True
        Else
            toolmnuIceColors.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the check mark and bold font on all view items. Each view handler then marks its own
    ''' item.
    ''' </summary>
    Private Sub ResetViewMenu()
        For i As Integer = 0 To lstView.Count - 1
            lstView(i).Checked = False
            lstView(i).Font = NormalFont
        Next
    End Sub
    ''' <summary>
    ''' Each of the four view handlers follows the same pattern: reset the menu, mark its item,
    ''' switch lv1 and save the mode.
    ''' </summary>
    Private Sub mnuViewLargeIcons_Click(ByVal sender As Object, ByVal e As EventArgs)
        ResetViewMenu()
        mnuViewLargeIcons.Checked = True
        mnuViewLargeIcons.Font = BoldFont
        lv1.View = View.LargeIcon
        oSettings.DefaultviewerViewMode = eViewMode.LargeIcons
        oSettings.Save()
    End Sub

    Private Sub mnuViewSmallIcons_Click(ByVal sender As Object, ByVal e As EventArgs)
        ResetViewMenu()
        mnuViewSmallIcons.Checked = True
        mnuViewSmallIcons.Font = BoldFont
        lv1.View = View.SmallIcon
        oSettings.DefaultviewerViewMode = eViewMode.SmallIcons
        oSettings.Save()

    End Sub

    Private Sub mnuViewList_Click(ByVal sender As Object, ByVal e As EventArgs)
        ResetViewMenu()
        mnuViewList.Checked = True
        mnuViewList.Font = BoldFont
        lv1.View = View.List
        oSettings.DefaultviewerViewMode = eViewMode.List
        oSettings.Save()

    End Sub

    Private Sub mnuViewDetails_Click(ByVal sender As Object, ByVal e As EventArgs)
        ResetViewMenu()
        mnuViewDetails.Checked = True
        mnuViewDetails.Font = BoldFont
        lv1.View = View.Details
        oSettings.DefaultviewerViewMode = eViewMode.Details
        oSettings.Save()
    End Sub

    ''' <summary>
    ''' Drops the current file before the tree rebuilds, so Refresh and Export have no stale item.
    ''' </summary>
    Friend Sub mnuRefreshTree_Click(ByVal sender As Object, ByVal e As EventArgs)
        sCurrFile = ""
        oCurrCSI = Nothing
        ExpTree1.RefreshTree(Nothing)
    End Sub

    Friend Sub mnuChangeRoot_Click(ByVal sender As Object, ByVal e As EventArgs)
        sCurrFile = ""
        oCurrCSI = Nothing
        ' The node selected in the tree becomes the new root.
        ExpTree1.RootItem = ExpTree1.SelectedItem
    End Sub

    Friend Sub mnuSetToDesktop_Click(ByVal sender As Object, ByVal e As EventArgs)
        sCurrFile = ""
        oCurrCSI = Nothing
        ExpTree1.RootItem = CShItem.GetDeskTop()
    End Sub

    Public Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolmnuAbout.Click
        With New frmAbout
            .BringToFront()
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Reloads the current item in the same order as SelectionChange. The old preview is stopped,
    ''' the loading picture is painted by DoEvents, and EventView is reset before the STA worker
    ''' starts. Unlike SelectionChange, it does not check that the file still exists.
    ''' </summary>
    Friend Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not oCurrCSI Is Nothing Then
            ResetCanvas()
            sw.Reset()
            sw.Start()
            Me.picView.Image = My.Resources.Loading
            picView.Invalidate()
            Application.DoEvents()

            oThread = New System.Threading.Thread(AddressOf LaunchItemViewer)
            oThread.TrySetApartmentState(Threading.ApartmentState.STA)
            EventView.Reset()
            oThread.Start(oCurrCSI)
        End If
    End Sub

    ''' <summary>
    ''' Opens the help file's table of contents through a temporary HelpProvider, which is disposed
    ''' straight after.
    ''' </summary>
    Public Sub toolmnuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolmnuHelp.Click
        If File.Exists(HelpFile) Then
            Dim hp As New HelpProvider With {.HelpNamespace = HelpFile}
            hp.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
            hp.SetHelpKeyword(Me, "/index.html")
            Help.ShowHelp(Me, hp.HelpNamespace)
            hp.ResetShowHelp(Me)
            hp.HelpNamespace = ""
            hp.Dispose()
            hp = Nothing
        Else
            MsgBox("Help File '" & HelpFile & "' Not Found.", MsgBoxStyle.Exclamation, "Help Not Found")
        End If
    End Sub
    ''' <summary>
    ''' Checks and bolds the item whose Tag matches the sender's Tag and unchecks the others. It
    ''' builds the label from the enum name: the first character is dropped, "___" becomes ".", "__"
    ''' becomes "," and "_" becomes a space. For example, a member named _14___4K_BPS would read
    ''' "14.4K BPS".
    ''' </summary>
    Private Sub speedclick(ByVal sender As Object, ByVal e As EventArgs)
        Dim sp As eAnimSpeeds = CInt(sender.tag)
        Dim s As String
        For i As Integer = 0 To lstSpeed.Count - 1
            If CInt(lstSpeed(i).Tag) = sp Then
                oSettings.DefaultAnimSpeed = sp
                oSettings.Save()
                lstSpeed(i).Checked = True
                lstSpeed(i).Font = BoldFont

                s = sp.ToString
                s = s.Substring(1).Replace("___", ".").Replace("__", ",").Replace("_", " ")
                toolmnuAnimSpeed.Text = "Animation Speed (" & s & ")"
                ' A "K BPS" value is scaled by 1000: Val reads 14.4 from "14.4", giving 14400.
                ' Plain " BPS" values are converted as they stand; "2400 BPS" gives 2400.
                If InStr(s, "K BPS") > 0 Then
                    iAnimSpeed = CInt(Val(s.Replace("K BPS", "")) * 1000)
                Else
                    iAnimSpeed = CInt(s.Replace(" BPS", ""))
                End If
            Else
                lstSpeed(i).Checked = False
                lstSpeed(i).Font = NormalFont
            End If
        Next
    End Sub
    ''' <summary>
    ''' The start folder is set only while InitialDirectory is empty. It is the saved open folder if
    ''' that still exists, otherwise the Documents shell folder. After that the dialog keeps its own
    ''' last folder. The chosen file is previewed through SelectionChange.
    ''' </summary>
    Public Sub mnuOpenFile_Click(ByVal sender As Object, ByVal e As EventArgs)

        OpenFileDialog1.Filter = "Supported Files (*.ANS, *.ASC, *.PCB, *.TXT, *.DIZ, *.NFO, *.AVT, *.WC2, *.WC3, *.BIN)|*.ANS;*.ASC;*.TXT;*.DIZ;*.NFO;*.PCB;*.AVT;*.WC2;*.WC2;*.BIN|All Files(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 0
        OpenFileDialog1.RestoreDirectory = False
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.InitialDirectory = "" Then
            If oSettings.DefaultOpenDirectory <> "" And Directory.Exists(oSettings.DefaultOpenDirectory) Then
                OpenFileDialog1.InitialDirectory = oSettings.DefaultOpenDirectory
            Else
                OpenFileDialog1.InitialDirectory = "shell:personal"
            End If
        End If
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SelectionChange(New CShItem(OpenFileDialog1.FileName))
        End If
    End Sub

    ''' <summary>
    ''' T is both the file extension and the format key. Image exports save the picture currently
    ''' shown. The other types export the current file's text through ExportText. s(0) holds "0" on
    ''' success or "-4" when there was nothing to export, and s(1) holds the path. Only a success
    ''' updates the default export folder.
    ''' </summary>
    Public Sub ExportFile(ByVal T As String, Optional ByVal typ As sExportType = sExportType.Image)
        ExportFileDialog1.RestoreDirectory = False
        If ExportFileDialog1.InitialDirectory = "" Then
            If oSettings.DefaultExportDirectory <> "" And Directory.Exists(oSettings.DefaultExportDirectory) Then
                ExportFileDialog1.InitialDirectory = oSettings.DefaultExportDirectory
            Else
                ExportFileDialog1.InitialDirectory = "shell:personal"
            End If
        End If

        ExportFileDialog1.AddExtension = True
        ExportFileDialog1.DefaultExt = "." & T
        ExportFileDialog1.Filter = "*." & T & "|*." & T

        If ExportFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim f As String = ExportFileDialog1.FileName
            Dim s(2) As String
            If typ = sExportType.Image Then
                If Me.picView.Image IsNot Nothing Then
                    Select Case T
                        Case "BMP"
                            Me.picView.Image.Save(f, Imaging.ImageFormat.Bmp)
                        Case "GIF"
                            Me.picView.Image.Save(f, Imaging.ImageFormat.Gif)
                        Case "ICO"
                            ' GDI+ has no icon encoder: the file gets the icon header and one 32-bit
                            ' entry (a side of 256 px or more counts as 0) whose image, at offset 22,
                            ' is the picture as PNG.
                            Using ms As New MemoryStream, bw As New BinaryWriter(File.Create(f))
                                Me.picView.Image.Save(ms, Imaging.ImageFormat.Png)
                                bw.Write(New Byte() {0, 0, 1, 0, 1, 0, CByte(If(Me.picView.Image.Width > 255, 0, Me.picView.Image.Width)), CByte(If(Me.picView.Image.Height > 255, 0, Me.picView.Image.Height)), 0, 0, 1, 0, 32, 0})
                                ' The size field is the PNG byte count. Offset 22 is the 6-byte
                                ' header plus the single 16-byte directory entry, so the image
                                ' data follows directly. For example, a 640 × 200 picture stores 0
                                ' and 200 as its width and height bytes.
                                bw.Write(CInt(ms.Length)) : bw.Write(22) : bw.Write(ms.ToArray())
                            End Using
                        Case "JPG"
                            Me.picView.Image.Save(f, Imaging.ImageFormat.Jpeg)
                        Case "PNG"
                            Me.picView.Image.Save(f, Imaging.ImageFormat.Png)
                    End Select
                    s(0) = "0"
                    s(1) = f
                Else
                    s(0) = "-4"
                End If
            ElseIf Not oCurrCSI Is Nothing Then
                ' ExportText returns Nothing when it cannot convert, which is reported as "-4".
                Dim aText As Byte() = ExportText(oCurrCSI.Path, typ)
                If aText Is Nothing Then
                    s(0) = "-4"
                Else
                    File.WriteAllBytes(f, aText)
                    s(0) = "0"
                    s(1) = f
                End If
            Else
                s(0) = "-4"
            End If
            If s(0) <> "-4" Then
                oSettings.DefaultExportDirectory = Path.GetDirectoryName(s(1))
                oSettings.Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches sLoc, ignoring case, against the names of ExpTree.StartDir and opens the matching
    ''' special folder. Names and values are read in two arrays that .NET orders the same way, by
    ''' underlying value, so index i pairs them. Anything that matches no name is treated as a path.
    ''' A failure while building one special item just moves to the next name.
    ''' </summary>
    Public Function CheckSelectSpecialFoler(ByVal sLoc As String) As CShItem
        Dim sFav As String() = [Enum].GetNames(GetType(ExpTree.StartDir))
        Dim csFavs() As ShellDll.CSIDL = [Enum].GetValues(GetType(ExpTree.StartDir))
        Dim CSI As CShItem = Nothing
        Dim bFound As Boolean = False
        For i As Integer = 0 To sFav.Length - 1
            Try
                If LCase(sFav(i)) = LCase(sLoc) Then
                    CSI = New CShItem(csFavs(i))
                    bFound = True
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next
        If bFound = False Then
            CSI = New CShItem(sLoc)
        End If
        Return CSI
    End Function
    ''' <summary>
    ''' Lists the selected folder's files in lv1 and saves it as the last browsed folder. My
    ''' Computer is not listed, so it ends in the empty-folder branch. Items are sorted with the
    ''' list's current sort column and order, and each row gets exactly twelve columns: name, size,
    ''' date, type, attributes and seven SAUCE fields.
    ''' </summary>
    Friend Sub AfterNodeSelect(ByVal pathName As String, ByVal CSI As CShItem)
        Dim lstCodes As New ArrayList
        Dim lstCSI As New ArrayList
        LastSelectedCSI = CSI
        oSettings.sLastBrowsedFolder = pathName
        oSettings.Save()
        If CSI.DisplayName.Equals(CShItem.strMyComputer) Then
        Else

            lv1.BeginUpdate()
            lv1.Items.Clear()
            lv1.BackgroundImage = My.Resources.LoadingGray
            lv1.BackgroundImageTiled = False
            lv1.Refresh()
            lv1.EndUpdate()
            lstCSI = CSI.GetFiles
        End If

        ' A previous icon pass from LoadLV1Images that still waits in the queue runs here: it runs on
        ' this thread, so waiting for it to set EventIcons would never end.
        If Not EventIcons.WaitOne(0) Then ExecDoLoadLv()
        Dim Cnt As Integer = lstCSI.Count
        If Cnt > 0 Then
            Dim FileLi As New FileListItemComparer(Me.lv1.sortColumn, Me.lv1.Sorting)
            lstCSI.Sort(FileLi)
            ' Window title and status bar show the folder and its file count.
            Me.Text = My.Application.Info.ProductName & " - " & My.Application.Info.Version.ToString & " - " & pathName
            sbr1.Text = pathName & "                 " & lstCSI.Count & " Files"

            Dim oList As New ArrayList(Cnt)
            oList.AddRange(lstCSI)

            lv1.BeginUpdate()
            lv1.Items.Clear()
            lv1.BackgroundImage = Nothing
            lv1.Refresh()
            Dim li As ListViewItem

            For Each i As CShItem In oList

                li = New ListViewItem(i.DisplayName)
                With li
                    If Not i.IsDisk And i.IsFileSystem() And Not i.IsFolder Then
                        ' Size in KB; for example, 3584 bytes gives 3.5 KB and 1,536,000 bytes
                        ' gives 1,500 KB. Disks, folders and non-filesystem items get a blank
                        ' size.
                        .SubItems.Add(Format(i.Length / 1024, "#,##0.# KB"))
                    Else
                        .SubItems.Add("")
                    End If
                    If i.IsDisk Then
                        .SubItems.Add("")
                    ElseIf i.LastWriteTime = EmptyDate Then
                        .SubItems.Add("")
                    Else
                        ' Written in the sortable "u" pattern, so text order matches date order.
                        .SubItems.Add(i.LastWriteTime.ToString("u"))
                    End If
                    ' Shows the detected type and subtype when detection found one, otherwise the
                    ' shell's type name.
                    If Not i.FileObject Is Nothing Then
                        If Not i.FileObject.SubType Is Nothing Then
                            .SubItems.Add(i.FileObject.SubType.Typ.ToString & " / " & i.FileObject.SubType.SubType.ToString)
                        Else
                            .SubItems.Add(i.TypeName)
                        End If
                    Else
                        .SubItems.Add(i.TypeName)
                    End If

                    If Not i.IsDisk And i.IsFileSystem() Then
                        ' Attribute letters always come in the order S, H, R, A; for example, a
                        ' hidden read-only file shows "HR".
                        Dim fa As System.IO.FileAttributes = GetAttr(i.Path)
                        Dim fas As New Text.StringBuilder
                        If (fa And System.IO.FileAttributes.System) = System.IO.FileAttributes.System Then
                            fas.Append("S")
                        End If
                        If (fa And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden Then
                            fas.Append("H")
                        End If
                        If (fa And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            fas.Append("R")
                        End If
                        If (fa And System.IO.FileAttributes.Archive) = System.IO.FileAttributes.Archive Then
                            fas.Append("A")
                        End If
                        .SubItems.Add(fas.ToString)
                    Else
                        .SubItems.Add("")
                    End If
                    ' The seven SAUCE columns are filled only for filesystem files with SAUCE
                    ' metadata. Otherwise seven blanks keep the column count the same on every
                    ' row.
                    Dim bAdd As Boolean = True
                    If Not i.IsDisk And i.IsFileSystem() Then
                        If Not (i.FileObject Is Nothing) Then
                            If i.FileObject.bHasSauce Then
                                bAdd = False
                            End If
                        End If
                    End If

                    If (bAdd) Then
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                    Else
                        .SubItems.Add(Trim(i.FileObject.SauceMetaData.Title))
                        .SubItems.Add(Trim(i.FileObject.SauceMetaData.Author))
                        .SubItems.Add(Trim(i.FileObject.SauceMetaData.Group))
                        .SubItems.Add(Trim(i.FileObject.SauceMetaData.FileTypeName))
                        .SubItems.Add(Trim(i.FileObject.SauceMetaData.DataTypeName))
                        .SubItems.Add(i.FileObject.SauceMetaData.TInfo1.ToString)
                        .SubItems.Add(i.FileObject.SauceMetaData.TInfo2.ToString)
                    End If
                    ' The CShItem in Tag is what the click handlers and the icon pass read back.
                    .Tag = i
                End With
                lv1.Items.Add(li)
                ' Keeps the window responsive while large folders are listed. A folder selected
                ' meanwhile clears the list, this item with it, and lists itself: this one stops.
                Application.DoEvents()
                If li.ListView Is Nothing Then Exit For
            Next
            lv1.EndUpdate()
            ' Icons are filled in a later pass, so the names show first.
            LoadLV1Images()
        Else
            lv1.BackgroundImage = My.Resources.NoFilesGray
            lv1.Items.Clear()
            sbr1.Text = pathName & " Has No Items"
        End If
        ' Restores the cursor that lv1_DoubleClick sets to wait when it opens a folder.
        Me.Cursor = Cursors.Default


    End Sub
    ''' <summary>
    ''' EventIcons is reset before the icon thread starts and set again by ExecDoLoadLv once every item
    ''' has an icon index.
    ''' </summary>
    Friend Sub LoadLV1Images()
        Dim LoadThread As System.Threading.Thread
        Dim LoadThreadStart As New System.Threading.ThreadStart(AddressOf DoLoadLv)
        LoadThread = New System.Threading.Thread(LoadThreadStart)
        ' The thread does no icon work itself: DoLoadLv only posts ExecDoLoadLv to the UI thread.
        LoadThread.TrySetApartmentState(System.Threading.ApartmentState.STA)
        EventIcons.Reset()

        LoadThread.Start()
    End Sub
    Private Delegate Sub delDoLoadLv()
    ''' <summary>
    ''' Runs on the short-lived icon thread. FireAsync uses BeginInvoke there, so this returns at
    ''' once and ExecDoLoadLv runs later on the UI thread.
    ''' </summary>
    Private Sub DoLoadLv()
        Dim rst As New delDoLoadLv(AddressOf ExecDoLoadLv)
        Me.FireAsync(rst, Nothing)
    End Sub
    ''' <summary>
    ''' Gives each row the system icon of the CShItem in its Tag. It runs either from the queued
    ''' post or directly from AfterNodeSelect, and ends by setting EventIcons.
    ''' </summary>
    Private Sub ExecDoLoadLv()
        For Each li As ListViewItem In lv1.Items
            li.ImageIndex = SystemImageListManager.GetIconIndex(li.Tag, False, False)
        Next
        EventIcons.Set()
    End Sub

    Public Sub navclick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Only an existing file that is not a disk or folder starts a preview; other items just clear
    ''' sCurrFile. The old preview is stopped before the new thread starts, so loaders, timers and
    ''' workers do not overlap. The stopwatch times the load for console output.
    ''' </summary>
    Public Sub SelectionChange(ByVal csi As CShItem)
        Dim FaCsi As Object = Nothing
        If Not oCurrCSI Is Nothing Then
            FaCsi = oCurrCSI.FileObject
        End If

        ' The new item is kept even for folders, and Refresh and Export read it.
        oCurrCSI = csi
        If csi.IsDisk = False And csi.IsFileSystem And Not csi.IsFolder Then

            If IO.File.Exists(csi.Path) Then
                ResetCanvas()
                sw.Reset()
                sw.Start()

                Me.picView.Image = My.Resources.Loading
                picView.Invalidate()
                Application.DoEvents()
                oThread = New System.Threading.Thread(AddressOf LaunchItemViewer)
                oThread.TrySetApartmentState(Threading.ApartmentState.STA)
                EventView.Reset()
                oThread.Start(csi)
            End If
        Else
            sCurrFile = ""
        End If
    End Sub
    ''' <summary>
    ''' Relists the last folder, so the comparer picks up the clicked column. Needs a folder to have
    ''' been selected before.
    ''' </summary>
    Private Sub ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        AfterNodeSelect(LastSelectedCSI.Path, LastSelectedCSI)
    End Sub
    ''' <summary>
    ''' Stops everything the previous preview started, in order: blinking, the ANS loader and its
    ''' frames, music, media, the font list and the worker thread. Last it clears the picture. The
    ''' frame handlers are detached before the queue is drained, so no new frame arrives meanwhile.
    ''' </summary>
    Public Sub ResetCanvas()
        toolmnuVideoSize.Visible = False
        BlinkAns.Enabled = False
        ' A due time of -1 stops the timer without disposing it.
        BlinkTimer.Change(-1, 500)
        If Not oAns Is Nothing Then
            If TypeOf oAns Is FileTypeANS Then
                RemoveHandler CType(oAns, FileTypeANS).FrameCreated, AddressOf FrameUpd
                RemoveHandler CType(oAns, FileTypeANS).LoadFinished, AddressOf LoadFinished
                CType(oAns, FileTypeANS).CancelAnimation()
                ' Waits for the cancelled loader to reach Idle or ImportCompleted. DoEvents keeps
                ' the UI thread handling posts meanwhile.
                Do Until CType(oAns, FileTypeANS).State = FileTypeANS.eStatus.Idle Or CType(oAns, FileTypeANS).State = FileTypeANS.eStatus.ImportCompleted
                    System.Threading.Thread.Sleep(10)
                    Application.DoEvents()
                Loop
                If Not FrameTimer Is Nothing Then
                    FrameTimer.Change(-1, 300)
                End If
                ' Drains every queued frame, retrying each TryDequeue until it succeeds.
                ' CurrentFrame is cleared afterwards.
                Do While FramesQueue.Count > 0
                    Do Until FramesQueue.TryDequeue(CurrentFrame)
                    Loop
                    Threading.Thread.Sleep(10)
                    Application.DoEvents()
                Loop

                CType(oAns, FileTypeANS).Dispose()
            End If
            oAns = Nothing
        End If
        ' -1 marks no track and no module handle.
        If Not oBass Is Nothing Then
            oBass.Stop(True)
            oBass = Nothing
            m_TrackID = -1
            NFOModHandle = -1
            oMusic = Nothing
            chkAudioOn.Visible = False
        End If
        ' Errors while clearing the media control are ignored, so the control is hidden in any
        ' case.
        If MediaControl1.Visible Then
            Try
                MediaControl1.State = MediaControlBar.MediaControlState.None
                MediaControl1.FileName = ""
            Catch ex As Exception
            End Try
            Try
                MediaControl1.Invalidate()
            Catch ex As Exception

            End Try
            MediaControl1.Visible = False
        End If
        If Not oTDFList Is Nothing Then
            ' Sets the cancel flag first, so preview work still in progress can stop before the
            ' control is removed and disposed.
            oTDFList.bCancelPreviews = True
            SplitContainer1.Panel2.Controls.Remove(oTDFList)
            oTDFList.Dispose()
            oTDFList = Nothing
            SplitContainer1.Panel2.Invalidate()

        End If
        If Not oThread Is Nothing Then
            ' Aborts a running worker and waits until it leaves the Running state.
            If oThread.ThreadState = Threading.ThreadState.Running Then
                oThread.Abort()
                Do Until oThread.ThreadState <> Threading.ThreadState.Running
                    System.Threading.Thread.Sleep(10)
                Loop
            End If
            oThread = Nothing
        End If
        CurrentFrame = Nothing
        ' With clearCanvas set, this direct tick posts an empty picture. UpdatePicView then
        ' empties picView and disposes the old image.
        clearCanvas = True
        FrameTimer_Tick(Nothing)

    End Sub
    ''' <summary>
    ''' Expects at least one selected item. The first is previewed.
    ''' </summary>
    Public Sub lv1_selch(ByVal sender As Object, ByVal e As EventArgs)
        Dim csi As CShItem = lv1.SelectedItems(0).Tag
        SelectionChange(csi)

    End Sub
    ''' <summary>
    ''' Only a left click previews. The right-button branch does nothing.
    ''' </summary>
    Public Sub lv1_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim csi As CShItem = lv1.SelectedItems(0).Tag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            SelectionChange(csi)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If (csi.IsDisk Or csi.IsFolder Or csi.IsFileSystem) Then

            End If
        End If
    End Sub
    ''' <summary>
    ''' A folder is expanded in the tree, which selects it and relists through AfterNodeSelect. A
    ''' file is opened with its default shell program, and a start failure is ignored.
    ''' </summary>
    Friend Sub lv1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim csi As CShItem = lv1.SelectedItems(0).Tag
        If csi.IsFolder Then
            Me.Cursor = Cursors.WaitCursor
            ExpTree1.ExpandANode(csi)

            oSettings.sLastBrowsedFolder = csi.Path
        Else
            Try
                sCurrFile = csi.Path
                Process.Start(csi.Path)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Lets the export menu open only for a file with a visible picture and neither tracker music
    ''' nor the media control active. Every other case cancels the opening.
    ''' </summary>
    Private Sub SelectionMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim mnuSelection As ContextMenuStrip = TryCast(sender, ContextMenuStrip)
        If mnuSelection IsNot Nothing Then
            If oCurrCSI IsNot Nothing Then
                If Not oCurrCSI.IsDisk And oCurrCSI.IsFileSystem() And Not oCurrCSI.IsFolder Then
                    If picView.Visible And Not (picView.Image Is Nothing) Then
                        If Not oBass Is Nothing Then
                            e.Cancel = True
                        Else
                            If MediaControl1.Visible Then
                                e.Cancel = True
                            End If
                        End If
                    Else
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If
        End If

    End Sub
    Private Sub SelectionMenu_closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then

        End If
    End Sub
    Private Sub SelectedChildMenu_OnClick(sender As Object, e As EventArgs)

        ' Dispatches on the clicked item's Name, compared in lower case and bound late. Image
        ' items export the picture; TXT and HTML export the file's text as Unicode or HTML.
        Select Case sender.name.ToLower
            Case "cms_export_ico".ToLower
                ExportFile("ICO", sExportType.Image)
            Case "cms_export_jpg".ToLower
                ExportFile("JPG", sExportType.Image)
            Case "cms_export_gif".ToLower
                ExportFile("GIF", sExportType.Image)
            Case "cms_export_bmp".ToLower
                ExportFile("BMP", sExportType.Image)
            Case "cms_export_png".ToLower
                ExportFile("PNG", sExportType.Image)
            Case "cms_export_txt".ToLower
                ExportFile("TXT", sExportType.Unicode)
            Case "cms_export_web".ToLower
                ExportFile("HTML", sExportType.HTML)
        End Select
    End Sub

    ''' <summary>
    ''' Auto size and Fill exclude each other. Each handler acts only when its item is unchecked,
    ''' resizes the media control only while the video size menu is visible (which happens during
    ''' media playback), and saves the choice.
    ''' </summary>
    Private Sub toolmnuAutoSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolmnuAutoSize.Click
        If toolmnuAutoSize.Checked = False Then
            toolmnuFill.Checked = False
            toolmnuFill.Font = NormalFont
            toolmnuAutoSize.Checked = True
            toolmnuAutoSize.Font = BoldFont
            MediaControl1.Dock = DockStyle.None
            MediaControl1.AutoSize = True
            toolmnuVideoSize.Text = "Video Size (Auto)"
            If toolmnuVideoSize.Visible Then
                MediaControl1.Me_Resize(Nothing, EventArgs.Empty)
            End If
            oSettings.DefaultViewerVideoSize = eVideoSize.Auto
            oSettings.Save()
        End If
    End Sub
    Private Sub toolmnuFill_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolmnuFill.Click
        If toolmnuFill.Checked = False Then
            toolmnuFill.Checked = True
            toolmnuFill.Font = BoldFont
            toolmnuAutoSize.Font = NormalFont
            toolmnuAutoSize.Checked = False
            MediaControl1.AutoSize = False
            MediaControl1.Dock = DockStyle.Fill
            toolmnuVideoSize.Text = "Video Size (Fill)"
            If toolmnuVideoSize.Visible Then
                MediaControl1.Me_Resize(Nothing, EventArgs.Empty)
            End If
            oSettings.DefaultViewerVideoSize = eVideoSize.Fill
            oSettings.Save()
        End If
    End Sub
    Public Delegate Sub UpdatePic(ByVal pic As Bitmap, ByVal isAnim As Boolean)

    ''' <summary>
    ''' Always runs on the UI thread through FireAsync. Callers pass a clone and dispose their own
    ''' bitmap straight after queuing, so the bitmap received here is a separate copy; the blink images
    ''' of BlinkTimer_Tick come as they are. It is cloned again before it goes into picView; then the
    ''' copy and the picture it replaces are disposed, the blink images are kept for the next swap.
    ''' </summary>
    Private Sub UpdatePicView(ByVal img As Bitmap, ByVal isAnim As Boolean)
        Try
            ' Locking on picView keeps image swaps posted at the same time from interleaving.
            SyncLock (picView)
                Dim old As Image = picView.Image
                If img IsNot Nothing Then
                    picView.Image = img.Clone
                Else
                    picView.Image = Nothing
                End If
                If old IsNot Nothing Then old.Dispose()
                If img IsNot Nothing And img IsNot BlinkAns.NormalImage And img IsNot BlinkAns.BlinkingImage Then img.Dispose()
            End SyncLock
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        If Not isAnim Then
            SplitContainer1.Panel2.AutoScrollPosition = New Point(0, 0)

            ' A still picture also ends the worker thread, unless tracker music is playing. The
            ' worker's abort handlers treat that as normal.
            If oBass Is Nothing Then
                If Not oThread Is Nothing Then
                    oThread.Abort()
                    oThread = Nothing
                End If
            End If
            ' Focus goes to the picture when it is taller than its client area.
            If picView.DisplayRectangle.Height > (picView.ClientRectangle.Height) Then

                picView.Focus()
            End If
        Else
            If bAnimMode And Not picView.Image Is Nothing And img IsNot BlinkAns.NormalImage And img IsNot BlinkAns.BlinkingImage Then
                ' During playback the view follows the newest lines. For example, an image 2000 px
                ' high in a 585 px panel scrolls to 2000 - 585 + 100 = 1515. Images shorter than
                ' the panel stay at 0. A blink swap is no new frame and leaves the scroll as it is.
                SplitContainer1.Panel2.AutoScrollPosition = New Point(0, Math.Max(0, picView.Image.Height - picView.Parent.Height + 100))
            End If
            picView.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Worker entry point; the parameter hides the field of the same name. The file type comes from
    ''' the detected subtype, then from oExclExt by lower-case extension, and falls back to
    ''' AnsiAscii. Each branch renders on this thread and posts a clone to UpdatePicView through
    ''' FireAsync. It then disposes its own copy, so the two threads never share a bitmap.
    ''' </summary>
    Private Sub LaunchItemViewer(ByVal oCurrCSI As CShItem)
        Dim sFile As String = oCurrCSI.Path
        If isLoading Then
            Exit Sub
        End If
        Dim update As New UpdatePic(AddressOf UpdatePicView)
        Dim sExt As String = Path.GetExtension(sFile).ToLower
        Dim bMod As Boolean = False
        Dim bAudio As Boolean
        Dim isImg As Boolean = True
        Dim FTyp As FileTyp = FileTyp.AnsiAscii
        Dim FTypSub As FTDetector.FTypes_Sub = FTDetector.FTypes_Sub.ANSI
        ' Waits until file detection on the item has finished, so FileObject and its subtype are
        ' final.
        If oCurrCSI.FileObjectRunning Then
            Do Until oCurrCSI.FileObjectRunning = False
                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
            Loop
        End If

        If Not oCurrCSI.FileObject Is Nothing Then
            If oCurrCSI.HasSubType Then
                FTypSub = oCurrCSI.FileObject.SubType.SubType
            End If
        End If

        Select Case FTypSub
            Case FTDetector.FTypes_Sub.ATEF
                FTyp = FileTyp.ATEFont
            Case FTDetector.FTypes_Sub.TDF
                FTyp = FileTyp.TheDrawFont
            Case FTDetector.FTypes_Sub.AVT
                FTyp = FileTyp.AnsiAscii
            Case FTDetector.FTypes_Sub.MP3, FTDetector.FTypes_Sub.OGG, FTDetector.FTypes_Sub.OGA, FTDetector.FTypes_Sub.AAC, FTDetector.FTypes_Sub.M4A, FTDetector.FTypes_Sub.F4A
                FTyp = FileTyp.Audio
            Case FTDetector.FTypes_Sub.WAV
                FTyp = FileTyp.Audio
            Case FTDetector.FTypes_Sub.AVI, FTDetector.FTypes_Sub.WMV, FTDetector.FTypes_Sub.MPG, FTDetector.FTypes_Sub.MKV, FTDetector.FTypes_Sub.MP4, FTDetector.FTypes_Sub.MOV, FTDetector.FTypes_Sub.VOB, FTDetector.FTypes_Sub.i3PG, FTDetector.FTypes_Sub.OGV, FTDetector.FTypes_Sub.M4V
                FTyp = FileTyp.Video

            Case Else
                ' Consulted only when detection gave none of the subtypes above. Keys are compared
                ' with the lower-case extension including its dot.
                If oExclExt.ContainsKey(sExt) Then
                    FTyp = oExclExt(sExt)
                Else
                    FTyp = FileTyp.AnsiAscii
                End If

        End Select
        bAudio = False
        If sFile <> "" Then
            Select Case FTyp

                Case FileTyp.XBIN
                    'Discard Audio
                    Dim oXBin As FileTypeXBIN = Nothing
                    Try
                        oXBin = New FileTypeXBIN
                        oXBin.Load(sFile)
                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                        Exit Sub
                    End Try
                    If Not oXBin Is Nothing Then
                        Dim ioXbin As Bitmap = Nothing
                        Try
                            ' Renders the used lines of the XBin screen, with its own font and
                            ' palette when the file carries them.
                            ioXbin = oFntMgr.ScreenToImage(oXBin.Screen, 0, oXBin.LinesUsed, False, If(oXBin.bHasCustomFnt, oXBin.CustomFont, Nothing), If(oXBin.bHasCustomPal, oXBin.CustomPal, Nothing))
                            If Not ioXbin Is Nothing Then
                                CurrentFrame = Nothing
                                Me.FireAsync(update, ioXbin.Clone, False)
                                ioXbin.Dispose()
                                ioXbin = Nothing
                            End If
                            oXBin = Nothing
                        Catch ex As Threading.ThreadAbortException
                            ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                        Catch ex As Exception
                            Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                            Exit Sub
                        End Try
                    End If
                Case FileTyp.AnsiAscii
                    Dim abyFile() As Byte = Nothing
                    Dim bAnim As Boolean = False
                    Try
                        abyFile = File.ReadAllBytes(sFile)
                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                        Exit Sub
                    End Try
                    ' Animation is planned only in animation mode, for a non-empty file detected
                    ' as plain ANSI. The PCB, AVT, WC2 and WC3 branches below switch it off again.
                    If bAnimMode And abyFile.Length > 0 Then
                        If FTypSub = FTDetector.FTypes_Sub.ANSI Then
                            bAnim = True
                        Else
                            bAnim = False
                        End If
                    End If

                    Try
                        Dim b As Bitmap = Nothing

                        If sExt = ".bin" Then
                            ' BIN files get a width of 160, the other formats 80.
                            oAns = New FileTypeBIN(160)
                        ElseIf sExt = ".pcb" Or FTypSub = FTDetector.FTypes_Sub.PCB Then
                            oAns = New FileTypePCB(80)
                            bAnim = False
                        ElseIf sExt = ".avt" Then
                            oAns = New FileTypeAVT(80)
                            bAnim = False
                        ElseIf FTypSub = FTDetector.FTypes_Sub.WC3 Then
                            oAns = New FileTypeWC3(80)
                            bAnim = False
                        ElseIf FTypSub = FTDetector.FTypes_Sub.WC2 Then
                            oAns = New FileTypeWC2(80)
                            bAnim = False

                        Else

                            ' Strips the byte-order mark (2 bytes for UTF-16, 3 for UTF-8),
                            ' decodes the text and re-encodes it in code page 437, so the DOS font
                            ' draws it. For example, a 10-byte UTF-8 file decodes its last 7
                            ' bytes. This path sets EventView itself because it exits before the
                            ' end.
                            If FTypSub = FTDetector.FTypes_Sub.UTF8 Or FTypSub = FTDetector.FTypes_Sub.UTF16 Then
                                Dim abImage As Byte() = IO.File.ReadAllBytes(sFile)
                                Dim enc As Text.Encoding = System.Text.Encoding.GetEncoding(437)
                                Dim s As String = ""
                                Dim enUTF8 As String = "utf8"
                                Dim sUtf As String = ""
                                If FTypSub = FTDetector.FTypes_Sub.UTF16 Then
                                    Dim x(abImage.Length - 3) As Byte
                                    Array.ConstrainedCopy(abImage, 2, x, 0, abImage.Length - 2)
                                    Dim utf16 As New System.Text.UnicodeEncoding()
                                    sUtf = utf16.GetString(x)
                                    abImage = enc.GetBytes(sUtf)
                                    enUTF8 = "utf16"
                                Else
                                    Dim x(abImage.Length - 4) As Byte
                                    Array.ConstrainedCopy(abImage, 3, x, 0, abImage.Length - 3)
                                    Dim utf8 As New System.Text.UTF8Encoding()
                                    sUtf = utf8.GetString(x)
                                    abImage = enc.GetBytes(sUtf)
                                End If
                                ' Chr gives each byte the character that Asc in StringToImage turns back into it.
                                s = String.Concat(abImage.Select(Function(by) Chr(by)))
                                Dim bmp As Bitmap = oFntMgr.StringToImage(s, 7, 0, TextHeader.eFonts.DOS_Default)
                                CurrentFrame = Nothing
                                Me.FireAsync(update, bmp.Clone, False)
                                bmp.Dispose()
                                bmp = Nothing
                                bAnim = False
                                EventView.Set()
                                Exit Sub
                            Else
                                ' For animation, the loader gets the speed and frame rate, and its
                                ' events feed the frame queue. The frame timer starts after 100 ms
                                ' with a period of Round(1000 / FPS) ms; for example, FPS 30 gives
                                ' 33 ms.
                                oAns = New FileTypeANS(80)
                                If bAnimMode And bAnim Then
                                    CType(oAns, FileTypeANS).CreateFrames = True
                                    oAns.BPS = iAnimSpeed
                                    oAns.FPS = FPS
                                    AddHandler CType(oAns, FileTypeANS).FrameCreated, AddressOf FrameUpd
                                    AddHandler CType(oAns, FileTypeANS).LoadFinished, AddressOf LoadFinished
                                    CurrentFrame = Nothing
                                    FrameTimer = New Threading.Timer(FrameTimerCallBack, Nothing, 100, CInt(Math.Round(1000 / FPS, 0)))
                                End If
                            End If
                        End If
                        If bAnimMode And bAnim And TypeOf oAns Is FileTypeANS Then
                            ' Load runs on this thread and sends frames through FrameUpd while it
                            ' works. The blink images are built only after it returns, from the
                            ' loader's last frame.
                            oAns.Load(abyFile)
                            If CType(oAns, FileTypeANS).hasBlinking And Not SelIceColors Then
                                BlinkAns.Enabled = True
                                BlinkAns.bBlinkingOn = False
                                BlinkAns.NormalImage = CType(oAns, FileTypeANS).LastFrame
                                Dim a As ArrayList = CType(oAns, FileTypeANS).Screen
                                BlinkAns.BlinkingImage = BlinkAns.NormalImage.Clone
                                Dim g As Graphics = Graphics.FromImage(BlinkAns.BlinkingImage)
                                ' The blinking phase image paints each blinking cell with its own
                                ' background color, so blinking characters vanish in that phase.
                                ' The cell rectangle is the column and row times the font size.
                                ' For example, with an 8 × 16 font, column 10 of row 3 covers (80,
                                ' 48, 8, 16).
                                For y As Integer = 0 To a.Count - 1
                                    For x As Integer = 0 To a(y).length - 1
                                        If CType(a(y)(x), ScreenChar).Blink Then
                                            Dim r As New Rectangle(x * FntMgr.CurrFont.Width, y * FntMgr.CurrFont.Height, FntMgr.CurrFont.Width, FntMgr.CurrFont.Height)
                                            Using br As New SolidBrush(FntMgr.aColors(CType(a(y)(x), ScreenChar).BackColor))
                                                g.FillRectangle(br, r)
                                            End Using
                                        End If
                                    Next
                                Next
                                g.Dispose()

                                Dim bo = From sc As ScreenChar() In a Select New ScreenChar() With {.Blink = True}
                                ' Swaps the two images every 500 ms, starting after 500 ms.
                                BlinkTimer = New Threading.Timer(BlinkTimerCallBack, Nothing, 500, 500)
                            End If
                            Console.WriteLine("Ani After Load:" & sw.ElapsedMilliseconds)
                        Else
                            oAns.Load(abyFile)
                            b = CType(oFntMgr.ScreenToImage(oAns.Screen, 0, -1, False, Nothing, Nothing), Bitmap)
                            If TypeOf oAns Is FileTypeANS Then
                                If CType(oAns, FileTypeANS).hasBlinking And Not SelIceColors Then
                                    BlinkAns.Enabled = True
                                    BlinkAns.bBlinkingOn = False
                                    ' A clone, because b is disposed once its own clone has been
                                    ' posted.
                                    BlinkAns.NormalImage = CType(b.Clone, Bitmap)
                                    Dim a As ArrayList = CType(oAns, FileTypeANS).Screen
                                    BlinkAns.BlinkingImage = BlinkAns.NormalImage.Clone
                                    Dim g As Graphics = Graphics.FromImage(BlinkAns.BlinkingImage)
                                    For y As Integer = 0 To a.Count - 1
                                        For x As Integer = 0 To a(y).length - 1
                                            If CType(a(y)(x), ScreenChar).Blink Then
                                                Dim r As New Rectangle(x * FntMgr.CurrFont.Width, y * FntMgr.CurrFont.Height, FntMgr.CurrFont.Width, FntMgr.CurrFont.Height)
                                                Using br As New SolidBrush(FntMgr.aColors(CType(a(y)(x), ScreenChar).BackColor))
                                                    g.FillRectangle(br, r)
                                                End Using
                                            End If
                                        Next
                                    Next
                                    g.Dispose()
                                    BlinkTimer = New Threading.Timer(BlinkTimerCallBack, Nothing, 500, 500)
                                End If
                            End If
                            CurrentFrame = Nothing
                            Me.FireAsync(update, b.Clone, False)
                            b.Dispose()
                            b = Nothing
                            ' oAns is dropped only for still pictures. In the animated path it
                            ' stays set, so FrameUpd, FrameTimer_Tick and ResetCanvas can pause,
                            ' resume or cancel it.
                            oAns = Nothing

                        End If

                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        CurrentFrame = Nothing
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                    End Try
                Case FileTyp.BassMusic
                    Try
                        Dim abyFile() As Byte = Nothing
                        Try
                            abyFile = File.ReadAllBytes(sFile)
                        Catch ex As Threading.ThreadAbortException
                            ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                        Catch ex As Exception
                            CurrentFrame = Nothing
                            Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                            Exit Sub
                        End Try
                        ' The BASS wrapper is created once and reused; a failure while exporting
                        ' its assembly is ignored here.
                        If oBass Is Nothing Then
                            oBass = New BassModNet
                            Try
                                oBass.ExportAndLoadAssembly()
                            Catch ex As Exception
                            End Try
                        End If

                        ' The module bytes stay in a field until ResetCanvas clears them.
                        oMusic = abyFile
                        oBass.Init(-1, 44100, BassModNet.e_BASSInit.BASS_DEVICE_DEFAULT)

                        NFOModHandle = oBass.LoadModule(oMusic, 0, oMusic.Length, BassModNet.e_BASSMusic.BASS_MUSIC_FT2MOD)

                        oBass.Play(0)
                        Dim delAudio As New delToogleMute(AddressOf ToogleMuteVisibility)
                        Me.FireAsync(delAudio, True)
                        CurrentFrame = Nothing
                        Me.FireAsync(update, My.Resources.PlayingTrackerMusic, False)
                        ' A muted viewer starts at volume 0, otherwise the music fades in.
                        If bMute Then
                            oBass.Volume = 0

                        Else

                            oBass.FadeInMusic(100)
                        End If

                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        CurrentFrame = Nothing
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                    End Try
                Case FileTyp.Bitmap
                    Try
                        ' Image.FromFile keeps the file open until the bitmap is disposed. Posting
                        ' a clone and disposing the original releases the file straight away.
                        Dim CurrBMP As System.Drawing.Bitmap = Image.FromFile(sFile)
                        CurrentFrame = Nothing
                        Me.FireAsync(update, CurrBMP.Clone, False)
                        CurrBMP.Dispose()
                        CurrBMP = Nothing
                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        CurrentFrame = Nothing
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                    End Try

                Case FileTyp.OldBitmap
                    Try
                        Dim oStream As System.IO.Stream = Nothing
                        Dim mRet As Object = Nothing

                        ' Both FreeImage methods are static, so Invoke gets Nothing as its target.
                        ' LoadFromStream's result is passed to GetBitmap, and the Bitmap it
                        ' returns is cloned, posted and disposed. When either method was not
                        ' found, nothing is posted and the loading picture stays.
                        If mmLoadFromStream Is Nothing = False And mmGetBitmap Is Nothing = False Then
                            oStream = System.IO.File.OpenRead(sFile)
                            oParams = New Object() {oStream}
                            mRet = mmLoadFromStream.Invoke(Nothing, oParams)
                            If mRet Is Nothing = False Then
                                oParams = New Object() {mRet}
                                mRet = mmGetBitmap.Invoke(Nothing, oParams)
                                If mRet Is Nothing = False Then
                                    CurrentFrame = Nothing
                                    Me.FireAsync(update, mRet.Clone, False)
                                    mRet.dispose()
                                    mRet = Nothing
                                End If
                            End If
                            oStream.Close()
                            oStream.Dispose()
                        End If
                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                    End Try
                Case FileTyp.Audio, FileTyp.Video
                    ' The media control must be changed on the UI thread, so it is posted.
                    Dim delVideo As New delShowMediaControl(AddressOf ShowMediaControl)
                    Me.FireAsync(delVideo, True, sFile)
                Case FileTyp.TheDrawFont
                    CurrentFrame = Nothing
                    Try
                        ' Reads the font file with its dialogs and messages switched off. Read
                        ' errors post the error picture through TDFReadError. A file with at least
                        ' one importable font gets a TDFList control on the UI thread.
                        Dim oTDFLIstFile As New TDFFontFile(sFile)
                        oTDFLIstFile.ShoWDialogMessages = False
                        oTDFLIstFile.ShowErrorMessages = False
                        AddHandler oTDFLIstFile.ReadError, AddressOf TDFReadError
                        Dim lstTDF As List(Of TDFFont) = oTDFLIstFile.TDFList
                        Dim lstAnsiFonts As AnsiFonts = oTDFLIstFile.ImportTDF("")

                        If lstAnsiFonts.Count > 0 Then
                            Dim delTDFList As New delTDFListCreate(AddressOf TDFListCreate)
                            Me.FireAsync(delTDFList, oTDFLIstFile)
                        Else
                            Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                        End If
                        RemoveHandler oTDFLIstFile.ReadError, AddressOf TDFReadError
                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                    End Try

                Case FileTyp.ATEFont
                    CurrentFrame = Nothing
                    ' Reads the font and builds its preview image;
                    ' MediaFiles.PrepareATEFontPreview reworks it before it is posted.
                    Dim oATEF As New Fonts.ATEFont
                    Try
                        oATEF.ReadFontFile(sFile)
                        Dim img As Bitmap = oATEF.CreatePreviewImage("")
                        If Not img Is Nothing Then
                            CurrentFrame = Nothing
                            img = MediaFiles.PrepareATEFontPreview(oATEF, img)
                            Me.FireAsync(update, img.Clone, False)
                            img.Dispose()
                            img = Nothing
                        End If
                    Catch ex As Threading.ThreadAbortException
                        ' UpdatePicView ends this thread once the picture has arrived: not a loading error.
                    Catch ex As Exception
                        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
                    End Try

                Case FileTyp.Unsuported
                    Me.FireAsync(update, My.Resources.UnsupportedFileType, False)
            End Select
        Else
            Me.FireAsync(update, My.Resources.FileNotExist, False)
        End If
        EventView.Set()

    End Sub

    ''' <summary>
    ''' May be raised on the worker thread, so the error picture goes through FireAsync.
    ''' </summary>
    Private Sub TDFReadError(errnum As Integer, errmsg As String)
        Dim update As New UpdatePic(AddressOf UpdatePicView)
        Me.FireAsync(update, My.Resources.ErrorLoadingFile, False)
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. The picture is disposed and replaced by a TDFList filling the preview
    ''' panel, with its splitter 5 px below the height of its first panel. ResetCanvas removes and
    ''' disposes it.
    ''' </summary>
    Private Sub TDFListCreate(ByVal tdfs As TDFFontFile)
        If picView.Image IsNot Nothing Then picView.Image.Dispose()
        picView.Image = Nothing
        oTDFList = New TDFList(tdfs)
        oTDFList.Name = "TDFList1"
        SplitContainer1.Panel2.Controls.Add(oTDFList)
        oTDFList.Dock = DockStyle.Fill
        oTDFList.BringToFront()
        oTDFList.SplitterDistance = oTDFList.Panel1.Height + 5
        SplitContainer1.Panel2.Invalidate()
    End Sub
    Private Delegate Sub delTDFListCreate(ByVal tdfs As TDFFontFile)
    Private Delegate Sub delShowMediaControl(ByVal bVisible As Boolean, ByVal sFile As String)
    Private Delegate Sub delToogleMute(ByVal bVisible As Boolean)
    Public Delegate Sub delRest()
    Private Sub ToogleMuteVisibility(ByVal bVisible As Boolean)
        chkAudioOn.Visible = bVisible
    End Sub
    ''' <summary>
    ''' Makes the video size menu visible. ResetCanvas hides it again, and the size handlers check
    ''' it before resizing.
    ''' </summary>
    Private Sub ShowMediaControl(ByVal bVisible As Boolean, ByVal sFile As String)
        toolmnuVideoSize.Visible = True
        MediaControl1.ShowMenuBar = False

        MediaControl1.FileName = sFile
        MediaControl1.Visible = bVisible
    End Sub
    ''' <summary>
    ''' Runs on the loader thread for each new frame, which goes into the queue.
    ''' </summary>
    Private Sub FrameUpd(ByVal Sender As Object, ByVal frame As Bitmap)
        If bCancelAll Then
            Try
                RemoveHandler CType(Sender, FileTypeANS).FrameCreated, AddressOf FrameUpd
                Sender = Nothing
            Catch ex As Exception

            End Try
        Else
            If Not frame Is Nothing Then
                FramesQueue.Enqueue(frame)
                ' Back-pressure: once more than iAnsiFramesBufferSize frames wait, the loader is
                ' paused. FrameTimer_Tick resumes it when the queue drops below that size again.
                If FramesQueue.Count > iAnsiFramesBufferSize Then
                    ' Here the sender is oAns, the loader producing these frames.
                    CType(oAns, FileTypeANS).Pause = True
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Consumer side of the animation queue. It runs on a thread-pool timer every 1000 / FPS ms, so
    ''' the picture update goes through FireAsync. ResetCanvas also calls it directly to clear the
    ''' view. A tick with an empty queue sends nothing, so the last frame stays on screen as it is.
    ''' </summary>
    Private Sub FrameTimer_Tick(state As Object)
        Dim bNewFrame As Boolean = False
        If FramesQueue.Count > 0 Then

            ' Retries until the dequeue succeeds.
            Do Until FramesQueue.TryDequeue(CurrentFrame) = True
            Loop
            bNewFrame = True
            ' For example, with a buffer of 50, FrameUpd pauses the loader when 51 frames wait,
            ' and a tick resumes it once fewer than 50 remain. At exactly 50 nothing changes.
            If FramesQueue.Count < iAnsiFramesBufferSize Then
                If oAns IsNot Nothing AndAlso CType(oAns, FileTypeANS).Pause Then
                    CType(oAns, FileTypeANS).Pause = False
                End If
            End If
        End If
        If bNewFrame Or clearCanvas Then
            If clearCanvas Then
                CurrentFrame = Nothing
                clearCanvas = False
            End If
            ' The array is passed as the ParamArray itself, so UpdatePicView gets the frame and
            ' True. A frame from the queue is cloned there and then disposed.
            Me.FireAsync(New UpdatePic(AddressOf UpdatePicView), New Object() {CurrentFrame, True})
        End If
    End Sub
    ''' <summary>
    ''' Raised when the loader finishes. FrameUpd is detached, and frames already queued still play
    ''' out through the timer.
    ''' </summary>
    Private Sub LoadFinished(ByVal Sender As Object, ByVal e As EventArgs)


        RemoveHandler CType(Sender, FileTypeANS).FrameCreated, AddressOf FrameUpd

        If Not oThread Is Nothing Then
        End If
        Sender = Nothing
    End Sub

    ''' <summary>
    ''' Handles Click and flips Checked itself. Checked means muted: the music fades out, and
    ''' unchecking fades it back in. bMute also decides the starting volume of the next module.
    ''' </summary>
    Private Sub chkAudioOn_CheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAudioOn.Click
        chkAudioOn.Checked = Not chkAudioOn.Checked
        bMute = chkAudioOn.Checked
        If Not oBass Is Nothing Then
            If chkAudioOn.Checked Then
                oBass.FadeOutMusic(False)
            Else
                oBass.FadeInMusic(100)
            End If
        End If
    End Sub
#Region "Timer Tick"
    ''' <summary>
    ''' Saved at once; it applies from the next load, as LaunchItemViewer reads bAnimMode.
    ''' </summary>
    Private Sub chkAnimationMode_CheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAnimationMode.Click
        bAnimMode = chkAnimationMode.Checked
        oSettings.DefaultAnimMode = bAnimMode
        oSettings.Save()
    End Sub
#End Region
    ''' <summary>
    ''' Posts the unsupported-type picture through FireAsync.
    ''' </summary>
    Private Sub onMediaNotSupported(ByVal name As String)
        Me.FireAsync(New UpdatePic(AddressOf UpdatePicView), My.Resources.UnsupportedFileType, False)

    End Sub
    ''' <summary>
    ''' Thread-pool callback that swaps the two blink images. CurrentFrame tracks the image
    ''' currently on screen. The swap is sent as an animation update, so it keeps the scroll.
    ''' </summary>
    Private Sub BlinkTimer_Tick(ByVal state As Object)
        If BlinkAns.Enabled = True Then
            ' Flips the phase and posts the matching image without cloning. UpdatePicView clones
            ' it and keeps both originals for the next swap.
            BlinkAns.bBlinkingOn = Not BlinkAns.bBlinkingOn
            Dim updt As New UpdatePic(AddressOf UpdatePicView)
            If BlinkAns.bBlinkingOn Then
                CurrentFrame = CType(BlinkAns.BlinkingImage, Bitmap)
                Me.FireAsync(updt, BlinkAns.BlinkingImage, True)
            Else
                CurrentFrame = CType(BlinkAns.NormalImage, Bitmap)
                Me.FireAsync(updt, BlinkAns.NormalImage, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Holds the two blink images and the current phase. The loader, the blink timer and
    ''' UpdatePicView's identity checks share it.
    ''' </summary>
    Public Class BlinkingAnsi
        Dim _Enabled As Boolean = False
        Public Property Enabled() As Boolean
            Get
                Return _Enabled
            End Get
            Set(ByVal value As Boolean)
                _Enabled = value
            End Set
        End Property


        Dim _NormalImage As Image = Nothing
        Public Property NormalImage() As Image
            Get
                Return _NormalImage
            End Get
            Set(ByVal value As Image)
                _NormalImage = value
            End Set
        End Property
        Dim _BlinkingImage As Image = Nothing
        Public Property BlinkingImage() As Image
            Get
                Return _BlinkingImage
            End Get
            Set(ByVal value As Image)
                _BlinkingImage = value
            End Set
        End Property
        Dim _bBlinkingOn As Boolean = False

        Public Property bBlinkingOn() As Boolean
            Get
                Return _bBlinkingOn
            End Get
            Set(ByVal value As Boolean)
                _bBlinkingOn = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Matches FireAsync's own signature, so a worker can post FireAsync back to itself on the UI
    ''' thread.
    ''' </summary>
    Public Delegate Sub HandleCall(ByVal dlg As [Delegate], ByVal plist() As Object)

    ''' <summary>
    ''' From a worker, it posts itself with the same delegate and arguments through BeginInvoke and
    ''' returns without waiting. On the UI thread it runs the delegate at once. An exception thrown
    ''' inside the delegate arrives wrapped in TargetInvocationException, an ApplicationException,
    ''' and is dropped. SystemExceptions, such as a failed BeginInvoke, are rethrown.
    ''' </summary>
    Public Sub FireAsync(ByVal dlg As [Delegate], ByVal ParamArray pList() As Object)
        If Not dlg Is Nothing Then
            Try
                If Me.isMainThread = False Then
                    Me.Target.BeginInvoke(New HandleCall(AddressOf Me.FireAsync), New Object() {dlg, pList})
                Else
                    dlg.DynamicInvoke(pList)
                End If
            Catch ex As Exception
                If TypeOf ex Is System.SystemException Then Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Compares the current thread's hash code with MainThreadID. FireAsync relies on this to
    ''' choose between a direct call and BeginInvoke.
    ''' </summary>
    Public Function isMainThread() As Boolean
        If System.Threading.Thread.CurrentThread.GetHashCode = Me.MainThreadID Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
