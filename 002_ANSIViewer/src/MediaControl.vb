' Wraps a media player in a WinForms user control that plays a file either through the
' mMediaControl calls (when m_UseMCI is True, the default) or through DirectShow interfaces held
' in fields. A file reaches OpenFile from the FileName property, a drag-and-drop or the open
' dialog. After that, the control bar MC drives playback: its state, position, volume and mute
' changes go to the MC_* handlers, which apply them to the active backend and raise them again as
' public events. Timer1 polls the playing position back into MC and detects the end of the media,
' while AnimTimer slides the menu strip and the control bar in and out of view using shared offset
' and deadline fields. currentState, m_filename and the MCI position and length fields are shared
' by all of these paths, so CloseClip and OpenFile must leave them consistent.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Interop
Imports System.Threading
Imports DirectShowLib

Public Class MediaControl
    Inherits System.Windows.Forms.UserControl

#Region "Public Methods"
    Public Event MediaChanged(ByVal newFile As String)
    Public Event MediaStateChanged(ByVal newState As MediaControlBar.MediaControlState)
    Public Event MediaVolumeChanged(ByVal newVol As Integer)
    Public Event MediaPositionChanged(ByVal newPos As Long)
    Public Event MediaMuteChanged(ByVal isMute As Boolean)
    Public Event MediaEnded(ByVal file As String)
    Public Event MediaFormatNotSupported(ByVal file As String)
    Public Event MediaLoadInitated(ByVal file As String)
    Public Event MediaLoaded(ByVal file As String, ByVal length As Long)
    Public Event FullScreenSwitched(ByVal isFullScreen As Boolean)
    'Internal Only Use
    Private Event MedClose()
    ''' <summary>
    ''' True only while evMediaDrop runs; Me_DragDrop ignores any drop that arrives during that
    ''' time.
    ''' </summary>
    Friend bDropping As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.DoubleBuffer Or ControlStyles.UserMouse Or ControlStyles.SupportsTransparentBackColor, True)

        ' Heights are rounded up to an even number because the animations move in steps of 2
        ' pixels. A MenuStrip1 height of 25 gives MenuChanged 26, so the menu reaches Top 0 after
        ' exactly 13 steps instead of overshooting to Top 1.
        If MenuStrip1.Height Mod 2 <> 0 Then
            MenuChanged = MenuStrip1.Height + 1
        Else
            MenuChanged = MenuStrip1.Height
        End If
        If MC.Height Mod 2 <> 0 Then
            Me.ControlChanged = MC.Height + 1
        Else
            Me.ControlChanged = MC.Height
        End If
        ' The Max values record the fully hidden offsets; each slide-out animation stops once
        ' MenuChanged or ControlChanged climbs back to them.
        ControlAnimationMax = ControlChanged
        MenueAnimationMax = MenuChanged
        ' FindForm can return Nothing while the control is still being constructed; OpenFile tries
        ' again when mediaForm is still Nothing.
        mMediaControl.mediaForm = Me.FindForm
        Menu.Dock = DockStyle.None
        ' Menu is shifted up by MenuChanged so the menu strip sits above the visible area, and its
        ' height is stretched by MenuChanged plus ControlChanged so the control bar hangs below
        ' the bottom edge; the animations later shrink these overhangs to reveal each bar.
        Menu.Top = MenuChanged * (-1)
        Menu.Height = TAB.Height - 10 + (MenuChanged + Me.ControlChanged)
        Menu.Left = 0
        Menu.Width = TAB.Width
        ' useMCI's setter returns early when the value is unchanged, so assigning False and then
        ' True forces the True branch to run even though m_UseMCI already starts True. The False
        ' branch shows the DirectShow-only menu items and calls mediaCloseAll, then the True
        ' branch hides those items again and sets the alias.
        If m_UseMCI = True Then
            useMCI = False
            useMCI = True
            mMediaControl.mediaAlias("mediaControl")
        End If

        Me.VidScreenBox.SendToBack()
        Me.MC.BringToFront()
        Me.MenuStrip1.BringToFront()
        ' Removing each handler before adding it means this block never stacks a second copy of a
        ' handler that is already attached, such as VidScreenBox_MouseMove through its Handles
        ' clause.
        RemoveHandler VidScreenBox.MouseMove, AddressOf VidScreenBox_MouseMove
        RemoveHandler MC.StateChanged, AddressOf MC_StateChanged
        RemoveHandler MC.VolumeChanged, AddressOf MC_VolumeChanged
        RemoveHandler MC.PositionChanged, AddressOf MC_PositionChanged
        RemoveHandler MC.MuteChanged, AddressOf MC_MuteChanged
        RemoveHandler MC.MediaLengthChanged, AddressOf MC_MediaLengthChanged
        RemoveHandler MC.ControlActive, AddressOf MediaControl_Active

        AddHandler Me.VidScreenBox.MouseMove, AddressOf Me.VidScreenBox_MouseMove
        AddHandler MC.StateChanged, AddressOf MC_StateChanged
        AddHandler MC.VolumeChanged, AddressOf MC_VolumeChanged
        AddHandler MC.PositionChanged, AddressOf MC_PositionChanged
        AddHandler MC.MuteChanged, AddressOf MC_MuteChanged
        AddHandler MC.MediaLengthChanged, AddressOf MC_MediaLengthChanged
        AddHandler MC.ControlActive, AddressOf MediaControl_Active

    End Sub
    Public Sub SetForm(ByVal f As Form)
        m_ParentForm = f
    End Sub
    ''' <summary>
    ''' UseHand becomes the message drain for the video window in DirectShow full-screen mode;
    ''' OpenFile can also set it through its VidHand argument.
    ''' </summary>
    Public Sub SetMediaHandle(ByVal value As IntPtr)
        If value <> UseHand Then
            UseHand = value
        End If

    End Sub
    ''' <summary>
    ''' UseCtrl is the control that VideoWindowSize resizes to the scaled video size.
    ''' </summary>
    Public Sub SetMediaCtrl(ByRef value As Control)
        If Not value.Equals(UseCtrl) Then
            UseCtrl = value
        End If
    End Sub

    ''' <summary>
    ''' Joins the table's keys into a semicolon-separated wildcard list for a file dialog filter.
    ''' Keys ".MP3" and ".WAV" give "*.MP3;*.WAV", in the Hashtable's enumeration order, which is
    ''' unspecified; Nothing or an empty table gives an empty result.
    ''' </summary>
    Public Function oExtToString(Optional ByVal oVal As Hashtable = Nothing) As String
        Dim o As String = ""
        Dim k As Object
        If oVal Is Nothing Then
            oVal = New Hashtable
        End If
        For Each k In oVal.Keys
            If o <> "" Then
                o += ";"
            End If
            o &= "*" & k
        Next
        Return o
    End Function
    ''' <summary>
    ''' Passes the dropped paths to evMediaDrop unless an earlier drop is still being processed.
    ''' </summary>
    Public Sub Me_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If Not bDropping Then
            evMediaDrop(e.Data.GetData(DataFormats.FileDrop))
        End If
    End Sub
    ''' <summary>
    ''' Only the first dropped path is considered. Its extension is upper-cased before the lookup,
    ''' so _oValidExtensions must be keyed by upper-case extensions with the leading dot, such as
    ''' ".MP3". Assigning FileName then opens the file through the property setter. An empty array
    ''' does nothing, and an unknown extension only shows a message.
    ''' </summary>
    Public Sub evMediaDrop(ByVal dta As String())
        bDropping = True
        If dta.Length >= 1 Then
            Dim strExt As String
            Dim vOb As Object
            strExt = System.IO.Path.GetExtension(dta(0)).ToUpper
            vOb = _oValidExtensions.Item(strExt)
            If vOb IsNot Nothing Then
                FileName = dta(0)
            Else
                MsgBox("File Format '" + strExt + "' is not supported.", MsgBoxStyle.OkOnly, "Error")
            End If
        End If
        bDropping = False
    End Sub
    Public Sub Me_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop, True) = True Then
            e.Effect = DragDropEffects.Copy 'Multiple files can be dropped here
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>
    ''' Tears down any current media, re-enables the menu items that CloseClip disables, resets
    ''' state and volume, then opens fName on the active backend and starts playback by setting MC
    ''' to Playing. Order matters here: CloseClip clears m_filename and disables the menus, so both
    ''' are restored only after it runs. MediaLoadInitated is raised first, and MediaLoaded and
    ''' MediaChanged last. On the mMediaControl path, an open error raises MediaFormatNotSupported
    ''' and returns before the hook, Timer1 or the load events are reached.
    ''' </summary>
    Private Sub OpenFile(ByVal fName As String, Optional ByVal VidHand As Long = 0, Optional ByVal VidCtrl As Control = Nothing)
        RaiseEvent MediaLoadInitated(fName)
        If mMediaControl.mediaForm Is Nothing Then : mMediaControl.mediaForm = Me.FindForm : End If
        m_filename = ""
        If m_UseMCI = True Then
            Try
                mMediaControl.mediaCloseAll()
            Catch ex As Exception

            End Try
        End If
        Me.CloseClip()
        Me.MaxToolStripMenuItem.Enabled = True
        Me.MinToolStripMenuItem.Enabled = True
        Me.CustomToolStripMenuItem.Enabled = True
        Me.NormalPlaybackRateToolStripMenuItem.Enabled = True
        Me.DecreasePlaybackRateToolStripMenuItem.Enabled = True
        Me.IncreasePlaybackRateToolStripMenuItem.Enabled = True
        Me.HalfSpeedToolStripMenuItem.Enabled = True
        Me.DoubleSpeedToolStripMenuItem.Enabled = True
        Me.DoubleSize200ToolStripMenuItem.Enabled = True
        Me.NormalSize100ToolStripMenuItem.Enabled = True
        Me.HalfSize50ToolStripMenuItem.Enabled = True
        Me.Size75ToolStripMenuItem.Enabled = True
        Me.FullScreenToolStripMenuItem.Enabled = True
        ' VidHand 0 and VidCtrl Nothing keep the current UseHand and UseCtrl; FileName's setter
        ' calls this method with both defaults.
        If VidHand <> 0 Then
            Me.UseHand = VidHand
        End If
        If VidCtrl IsNot Nothing Then
            Me.UseCtrl = VidCtrl
        End If
        m_filename = fName

        ' currentState and currentVolume restart at Stopped and full volume for every file, so a
        ' volume set for a previous file is not carried over.
        Me.currentState = PlayState.Stopped
        Me.currentVolume = VolumeFull

        MC.State = MediaControlBar.MediaControlState.Stopped

        If m_UseMCI Then
            ' The video is rendered into VidScreenBox, whose window handle is passed as a string.
            ' mediaErrorCode is checked right after, and any non-zero value aborts the load.
            mMediaControl.mediaOpen(fName, VidScreenBox.Handle.ToString)
            If mMediaControl.mediaErrorCode <> 0 Then
                RaiseEvent MediaFormatNotSupported(fName)
                MC.State = MediaControlBar.MediaControlState.None
                Exit Sub
            End If
            MCIMediaLength = mMediaControl.mediaGetLength
            MC.Length = MCIMediaLength
            MCIMediaPosition = 0
            MC.Position = MCIMediaPosition
            ' Maps the DirectShow-style volume (0 loudest, -10000 silent) onto MC's 0–100 scale:
            ' currentVolume 0 gives 0/100 + 100 = 100, and -5000 would give 50.
            MC.Volume = Math.Round(currentVolume / 100, 0) + 100
            ' With AutoSize off, the video is stretched to VidScreenBox. With it on, VidScreenBox
            ' takes the media's own size, unless the reported width is 0, in which case the
            ' current box size is applied instead.
            If Not AutoSize Then
                mMediaControl.mediaSetDimentions(Val(0), Val(0), Val(VidScreenBox.Width), Val(VidScreenBox.Height))
            Else
                Dim VidBounds As Rectangle
                VidBounds = mMediaControl.mediaGetDimentions
                If VidBounds.Width > 0 Then
                    Me.VidScreenBox.Width = VidBounds.Width
                    Me.VidScreenBox.Height = VidBounds.Height
                Else
                    mMediaControl.mediaSetDimentions(Val(0), Val(0), Val(VidScreenBox.Width), Val(VidScreenBox.Height))
                End If

            End If

            ' Playback is started by setting MC.State, the same way the Play menu item does,
            ' rather than by calling the backend directly.
            MC.State = MediaControlBar.MediaControlState.Playing
            SetFormTitle()
        Else

            MC.State = MediaControlBar.MediaControlState.Playing

            MC.Volume = Math.Round(currentVolume / 100, 0) + 100

        End If
        ' Called again after both branches so the DirectShow path also gets a title; on the
        ' mMediaControl path the title is therefore set twice.
        SetFormTitle()

        ' A new UserActivityHook is created for every opened file. If creating it throws, the
        ' failure is only written to the console and loading continues.
        Try
            actHook = New UserActivityHook()

            actHook.OnMouseActivity = New MouseEventHandler(AddressOf MouseMoved)
            actHook.KeyDown = New KeyEventHandler(AddressOf MyKeyDown)
            actHook.KeyPress = New KeyPressEventHandler(AddressOf MyKeyPress)
            actHook.KeyUp = New KeyEventHandler(AddressOf MyKeyUp)
        Catch ex As Exception
            Console.WriteLine("UserHook Init Failed.")
        End Try
        ' Timer1 is enabled only after a file has been opened, so position polling starts with the
        ' first OpenFile that gets this far.
        Timer1.Enabled = True

        ' MediaLoaded reports MCIMediaLength, which is refreshed only on the mMediaControl path;
        ' on the DirectShow path it carries the previous value, 100 by default.
        RaiseEvent MediaLoaded(fName, MCIMediaLength)
        RaiseEvent MediaChanged(fName)

    End Sub

    ''' <summary>
    ''' Last state handled by MC_StateChanged; MediaStateChanged is raised only when a new state
    ''' differs from it.
    ''' </summary>
    Dim oldState As MediaControlBar.MediaControlState = MediaControlBar.MediaControlState.None
    ''' <summary>
    ''' Applies a state coming from MC to the active backend. A repeated state is ignored, except
    ''' FastForwarding and Rewinding, which are applied again on every call; Timer1_Tick re-sends
    ''' them on each tick, so each call moves the position by one step. currentState holds PlayState
    ''' numbers (0 Stopped, 1 Paused, 2 Running) and is compared against these raw numbers here, in
    ''' SetFormTitle and in Timer1_Tick.
    ''' </summary>
    Public Sub MC_StateChanged(ByVal newState As MediaControlBar.MediaControlState)
        If newState <> oldState Or newState = MediaControlBar.MediaControlState.Rewinding Or newState = MediaControlBar.MediaControlState.FastForwarding Then

            Select Case newState
                Case MediaControlBar.MediaControlState.FastForwarding
                    If m_UseMCI = True Then
                        ' One step jumps by 1000 times MC.SpeedFactor and is clamped to the
                        ' length. At position 5000 with SpeedFactor 2 the new position is 7000;
                        ' with a length of 6000 it becomes 6000. When paused (currentState 1), the
                        ' position moves without stopping and restarting playback. Only the
                        ' mMediaControl path takes this step.
                        Dim tmpPos As Long = MCIMediaPosition + (1000 * MC.SpeedFactor)
                        If tmpPos > Me.MCIMediaLength Then : tmpPos = MCIMediaLength : End If
                        If Me.currentState = 1 Then
                        Else
                            mMediaControl.mediaStop()
                        End If
                        MCIMediaPosition = tmpPos
                        mMediaControl.mediaSetPosition(Val(tmpPos))

                        If Me.currentState = 1 Then
                        Else
                            mMediaControl.mediaPlay(-1, -1)
                        End If
                    End If


                Case MediaControlBar.MediaControlState.Paused
                    If m_UseMCI Then
                        mMediaControl.mediaPause()
                    Else
                        graphControl.Pause()
                    End If
                    ' Stored as the number 1, which is PlayState.Paused.
                    currentState = 1

                Case MediaControlBar.MediaControlState.Playing
                    If m_UseMCI Then
                        mMediaControl.mediaResetSpeedFactor()
                        mMediaControl.mediaPlay(-1, -1)
                    Else
                        graphControl.Run()

                    End If
                    currentState = 2


                Case MediaControlBar.MediaControlState.Rewinding
                    If m_UseMCI = True Then
                        ' Mirror of fast-forward: position 5000 with SpeedFactor 2 steps back to
                        ' 3000, and any result below 0 is clamped to 0.
                        Dim tmpPos As Long = MCIMediaPosition - (1000 * MC.SpeedFactor)
                        If tmpPos < 0 Then : tmpPos = 0 : End If
                        If Me.currentState = 1 Then
                        Else
                            mMediaControl.mediaStop()
                        End If
                        MCIMediaPosition = tmpPos

                        mMediaControl.mediaSetPosition(Val(tmpPos))

                        If Me.currentState = 1 Then
                        Else
                            mMediaControl.mediaPlay(-1, -1)
                        End If
                    End If


                Case MediaControlBar.MediaControlState.Stopped
                    If m_UseMCI Then
                        mMediaControl.mediaResetSpeedFactor()
                        ' Stopping rewinds to the start. The position is set to 0 both in the
                        ' media and on MC before the stop, so the next Play begins from the
                        ' beginning.
                        Me.MCIMediaPosition = 0
                        mMediaControl.mediaSetPosition(Val(MCIMediaPosition))
                        MC.Position = MCIMediaPosition
                        mMediaControl.mediaStop()
                    Else
                        graphControl.Stop()
                        MC.Position = 0
                    End If

                    currentState = 0


                ' None means unloading. On the mMediaControl path everything is closed and the
                ' position reset; CloseClip then disables the menus and sets m_filename to an
                ' empty string.
                Case MediaControlBar.MediaControlState.None
                    If m_UseMCI Then
                        mMediaControl.mediaCloseAll()
                        MCIMediaPosition = 0
                        MC.Position = MCIMediaPosition

                    End If
                    m_filename = Nothing
                    CloseClip()
            End Select
        End If
        ' The public event fires only on a real change, so a run of fast-forward steps raises
        ' MediaStateChanged once.
        If newState <> oldState Then
            oldState = newState
            RaiseEvent MediaStateChanged(newState)
        End If
    End Sub

    ''' <summary>
    ''' Seeks to newPos. On the mMediaControl path, a seek to the current position is skipped; while
    ''' playing, the media is stopped, repositioned and restarted. MC is updated and
    ''' MediaPositionChanged raised afterwards. On the DirectShow path, newPos goes straight to
    ''' put_CurrentPosition and no event is raised. Any exception is swallowed.
    ''' </summary>
    Public Sub MC_PositionChanged(ByVal newPos As Long)
        Try

            If m_UseMCI Then
                If newPos <> MCIMediaPosition Then
                    If MC.State = MediaControlBar.MediaControlState.Playing Then : mMediaControl.mediaStop() : End If
                    MCIMediaPosition = newPos
                    mMediaControl.mediaSetPosition(Val(newPos))
                    If MC.State = MediaControlBar.MediaControlState.Playing Then : mMediaControl.mediaPlay(-1, -1) : End If
                    ' If MC raises PositionChanged again for this assignment, the equality check
                    ' above ends the round trip, because MCIMediaPosition already equals newPos.
                    MC.Position = newPos
                    RaiseEvent MediaPositionChanged(MCIMediaPosition)
                End If
            Else
                mediaPosition.put_CurrentPosition(newPos)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Muting sets silence on the backend but leaves currentVolume untouched, so unmuting can
    ''' restore it. With currentVolume -5000, the mMediaControl path gets ((-5000/100)+100)*10 =
    ''' 500, the same value MC_VolumeChanged sends for MC volume 50.
    ''' </summary>
    Public Sub MC_MuteChanged(ByVal isMute As Boolean)
        Dim hr As Integer = 0
        If isMute Then
            If m_UseMCI Then
                mMediaControl.mediaSetVolume(Val(0))
            Else
                ' Set the volume.
                hr = basicAudio.put_Volume(VolumeSilence)
                DsError.ThrowExceptionForHR(hr)
            End If
        Else
            If m_UseMCI Then
                mMediaControl.mediaSetVolume(Val(((currentVolume / 100) + 100) * 10))

            Else
                ' Set the volume.
                hr = basicAudio.put_Volume(currentVolume)
                DsError.ThrowExceptionForHR(hr)
            End If
        End If
        RaiseEvent MediaMuteChanged(isMute)
    End Sub
    ''' <summary>
    ''' Converts MC's 0–100 volume to DirectShow units in steps of 100 per point: newVol 100 gives 0
    ''' (full), 50 gives -5000, and 0 gives -10000 (VolumeSilence). The mMediaControl path instead
    ''' uses MC.Volume times 10, a 0–1000 range. The whole change is skipped while m_filename is
    ''' Nothing; an empty string still passes.
    ''' </summary>
    Public Sub MC_VolumeChanged(ByVal newVol As Integer)
        Dim hr As Integer = 0
        If m_filename IsNot Nothing Then
            Me.currentVolume = ((newVol - 100) * 100)

            If m_UseMCI Then
                mMediaControl.mediaSetVolume(Val(MC.Volume * 10))
            Else
                ' Set the volume.
                hr = basicAudio.put_Volume(currentVolume)
                DsError.ThrowExceptionForHR(hr)
            End If
            RaiseEvent MediaVolumeChanged(MC.Volume)
        End If

    End Sub
    ''' <summary>
    ''' Only the mMediaControl path keeps its own length; the DirectShow path reads the duration in
    ''' Timer1_Tick instead.
    ''' </summary>
    Public Sub MC_MediaLengthChanged(ByVal newLen As Long)
        If m_UseMCI Then
            MCIMediaLength = newLen
        End If

    End Sub

    ''' <summary>
    ''' These four handlers are assigned to actHook in OpenFile.
    ''' </summary>
    Public Sub MouseMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Clicks > 0 Then

        End If
    End Sub
    Public Sub MyKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub
    Public Sub MyKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Public Sub MyKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Builds the title from the media kind, the state and the file name, for example "Video -
    ''' Playing - " followed by the file name. currentState 3 adds no state part. MC.MediaTitle gets
    ''' only the file name.
    ''' </summary>
    Private Sub SetFormTitle()
        Dim hr As Integer = 0
        If m_filename = Nothing Then
            Me.Text = "Media Player"
            MC.MediaTitle = Me.Text
        Else
            Dim etitle As String = ""
            If Me.isAudioOnly Then
                etitle = "Audio"
            Else
                etitle = "Video"
            End If
            If currentState = 1 Then
                etitle += " - Paused - "
            End If
            If currentState = 2 Then
                etitle += " - Playing - "
            End If
            If currentState = 0 Then
                etitle += " - Stopped - "
            End If
            Me.Text = etitle + m_filename
            MC.MediaTitle = m_filename
            etitle = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Treats the media as audio only when either video interface is missing or reading the
    ''' window's visibility fails with a negative HRESULT. An exception shows a message and raises
    ''' MedClose.
    ''' </summary>
    Private Sub CheckType()
        ' Determine if this is audio only or audio/video.
        Try
            Dim hr As Integer = 0
            If (basicVideo Is Nothing Or videoWindow Is Nothing) Then
                isAudioOnly = True
            Else
                isAudioOnly = False
            End If
            Dim bVisible As OABool
            hr = videoWindow.get_Visible(bVisible)
            If (hr < 0) Then
                isAudioOnly = True
            End If
        Catch ex As Exception
            MsgBox("Errpr " + ex.Message, MsgBoxStyle.Critical, "Error")
            RaiseEvent MedClose()
        End Try
    End Sub

    ''' <summary>
    ''' Scales the native video size by nMultiplier/nDivider, resizes UseCtrl's client area to
    ''' match, and positions the video window to fill it: 640×480 with 3 and 4 gives 480×360. The
    ''' division yields a Double that is rounded when stored back in an Integer, so 641×3/4 = 480.75
    ''' becomes 481. Returns the SetWindowPosition HRESULT, or 0 when there is no video stream or on
    ''' error.
    ''' </summary>
    Private Function VideoWindowSize(ByVal nMultiplier As Integer, ByVal nDivider As Integer) As Integer
        ' Utility function for video window resize calculations.
        Try
            Dim nWidth As Integer
            Dim nHeight As Integer
            Dim hr As Integer = 0

            hr = basicVideo.GetVideoSize(nWidth, nHeight)
            If (hr = &H80040215) Then
                ' There is no video stream.
                Return 0
            End If

            nWidth = (nWidth * nMultiplier) / nDivider
            nHeight = (nHeight * nMultiplier) / nDivider
            UseCtrl.ClientSize = New Size(nWidth, nHeight)
            ' DoEvents lets the resize of UseCtrl be processed before the video window is
            ' positioned inside it.
            Application.DoEvents()

            hr = videoWindow.SetWindowPosition(0, 0, nWidth, nHeight)

            Return hr
        Catch ex As Exception
            MsgBox("Error " + ex.Message, MsgBoxStyle.Critical, "Error")
            RaiseEvent MedClose()
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Returns to the no-media state. The title is refreshed first, while m_filename still holds
    ''' the old name. Then the playback menu items are disabled, DirectShow interfaces are released
    ''' on that path, and currentState ends as 3 (PlayState.Init), which Timer1_Tick treats as not
    ''' playing. OpenFile re-enables the menu items after calling this.
    ''' </summary>
    Private Sub CloseClip()
        Try
            Dim hr As Integer = 0
            SetFormTitle()
            Me.currentState = 0
            Me.isFullScreen = False

            Me.MaxToolStripMenuItem.Enabled = False
            Me.MinToolStripMenuItem.Enabled = False
            Me.CustomToolStripMenuItem.Enabled = False
            Me.NormalPlaybackRateToolStripMenuItem.Enabled = False
            Me.DecreasePlaybackRateToolStripMenuItem.Enabled = False
            Me.IncreasePlaybackRateToolStripMenuItem.Enabled = False
            Me.HalfSpeedToolStripMenuItem.Enabled = False
            Me.DoubleSpeedToolStripMenuItem.Enabled = False
            Me.DoubleSize200ToolStripMenuItem.Enabled = False
            Me.NormalSize100ToolStripMenuItem.Enabled = False
            Me.HalfSize50ToolStripMenuItem.Enabled = False
            Me.Size75ToolStripMenuItem.Enabled = False
            Me.FullScreenToolStripMenuItem.Enabled = False
            m_filename = ""
            ' On the mMediaControl path nothing is released here; OpenFile and the Disposed
            ' handler call mediaCloseAll themselves before CloseClip.
            If m_UseMCI Then
            Else
                CloseInterfaces()
            End If
            ' isAudioOnly is set only after CloseInterfaces, which reads it to decide whether the
            ' video window must first be hidden and detached.
            Me.isAudioOnly = True

            Me.currentState = 3
        Catch ex As Exception
            MsgBox("Errpr " + ex.Message, MsgBoxStyle.Critical, "Error")
            RaiseEvent MedClose()
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: the video window is hidden and detached from its owner,
    ''' event notification is turned off, and only then are the references dropped and the graph
    ''' builder released. Any failure is swallowed, so the remaining steps are skipped once one call
    ''' throws.
    ''' </summary>
    Private Sub CloseInterfaces()
        ' Relinquish ownership (IMPORTANT!) 
        ' Or after closing the graph the child window
        ' could receive mesages and crash the app.
        Try
            Dim hr As Integer = 0
            If Not Me.isAudioOnly Then
                hr = videoWindow.put_Visible(OABool.False)
                DsError.ThrowExceptionForHR(hr)
                hr = videoWindow.put_Owner(IntPtr.Zero)
                DsError.ThrowExceptionForHR(hr)
            End If

            ' Disable event callbacks
            If Not (mediaEventEx Is Nothing) Then
                hr = mediaEventEx.SetNotifyWindow(IntPtr.Zero, 0, IntPtr.Zero)
                DsError.ThrowExceptionForHR(hr)
            End If
            mediaEventEx = Nothing
            mediaSeeking = Nothing
            mediaPosition = Nothing
            graphControl = Nothing
            basicAudio = Nothing
            basicVideo = Nothing
            videoWindow = Nothing
            frameStep = Nothing

            ' Release and zero DirectShow interfaces
            Marshal.ReleaseComObject(graphBuilder)
            graphBuilder = Nothing
            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Saves the form's caption buttons, border and title in the Save_* fields before changing
    ''' them, so UnSetFullScreen can restore them. When FormHandlesFullScreen is True, the form is
    ''' left alone and only this control changes. The DirectShow path stores the current message
    ''' drain in FsDrain, routes video window messages to UseHand and turns on full-screen mode.
    ''' Nothing happens without a parent form or when already in full screen.
    ''' </summary>
    Friend Sub SetFullScreen()
        Dim form1 As Form = Me.FindForm
        If form1 IsNot Nothing Then
            If Not isFullScreen Then
                ' Save current video state
                Save_max = form1.MaximizeBox
                Save_min = form1.MinimizeBox
                Save_control = form1.ControlBox
                Save_BorderStyle = form1.FormBorderStyle
                Save_Title = form1.Text

                If Not m_FormHandlesFS Then
                    form1.MaximizeBox = False
                    form1.MinimizeBox = False
                    form1.ControlBox = False
                    form1.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                    form1.Text = ""
                    form1.WindowState = System.Windows.Forms.FormWindowState.Maximized
                End If
                CloseFullScreen.Visible = True
                ' Doubling MC's height raises MC.Resize, whose handler updates ControlAnimationMax
                ' and starts hiding the bar if it is showing.
                MC.Height = MC.Height * 2
                ' Set FullScreen Mode
                If m_UseMCI Then

                Else
                    Dim hr As Integer = 0

                    hr = videoWindow.get_MessageDrain(Me.FsDrain)
                    DsError.ThrowExceptionForHR(hr)

                    hr = videoWindow.put_MessageDrain(UseHand)
                    DsError.ThrowExceptionForHR(hr)
                    hr = videoWindow.put_FullScreenMode(OABool.True)
                    DsError.ThrowExceptionForHR(hr)
                End If

                isFullScreen = True
                RaiseEvent FullScreenSwitched(isFullScreen)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses SetFullScreen from the Save_* fields; the window state is always set back to
    ''' Normal. On the DirectShow path, full-screen mode is turned off before the message drain is
    ''' restored from FsDrain.
    ''' </summary>
    Friend Sub UnSetFullScreen()
        Dim form1 As Form = Me.FindForm
        If form1 IsNot Nothing Then
            If isFullScreen Then
                If Not m_FormHandlesFS Then
                    form1.MaximizeBox = Save_max
                    form1.MinimizeBox = Save_min
                    form1.ControlBox = Save_control
                    form1.FormBorderStyle = Save_BorderStyle
                    form1.Text = Save_Title
                    form1.WindowState = System.Windows.Forms.FormWindowState.Normal
                End If
                ' Halving undoes the doubling from SetFullScreen: a bar of 76 goes to 152 and back
                ' to 76.
                MC.Height = MC.Height / 2
                CloseFullScreen.Visible = False
                If m_UseMCI Then

                Else
                    Dim hr As Integer = 0
                    hr = videoWindow.put_FullScreenMode(OABool.False)
                    DsError.ThrowExceptionForHR(hr)
                    hr = videoWindow.put_MessageDrain(Me.FsDrain)
                    DsError.ThrowExceptionForHR(hr)
                End If
                ' FullScreen Mode Off
                isFullScreen = False
                RaiseEvent FullScreenSwitched(isFullScreen)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Used by the Full Screen menu item and by the Esc key in mainApp1_KeyPress.
    ''' </summary>
    Friend Sub FullScreenSwitch()
        If isFullScreen Then
            UnSetFullScreen()
        Else
            SetFullScreen()
        End If
    End Sub

    Private Sub FSClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseFullScreen.Click
        If isFullScreen Then
            UnSetFullScreen()
        End If
    End Sub

    ''' <summary>
    ''' The rate is stored before it is applied, so currentPlaybackRate changes even when put_Rate
    ''' fails. A failure shows a message and raises MedClose. Only DirectShow-path menu handlers
    ''' call this.
    ''' </summary>
    Private Sub SetPlayRate(ByVal NewRate As Double)
        ' Set Playback Rate
        Try
            Dim hr As Integer = 0
            currentPlaybackRate = NewRate

            hr = mediaPosition.put_Rate(currentPlaybackRate)
            DsError.ThrowExceptionForHR(hr)
        Catch ex As Exception
            MsgBox("Errpr " + ex.Message, MsgBoxStyle.Critical, "Error")
            RaiseEvent MedClose()
        End Try
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Runs when the control is disposed. It closes the media so nothing
    ''' keeps playing afterwards.
    ''' </summary>
    Private Sub MediaControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Errors from mediaCloseAll are ignored so that CloseClip still runs.
        If m_UseMCI Then
            Try
                mMediaControl.mediaCloseAll()
            Catch ex As Exception

            End Try
        End If
        CloseClip()
    End Sub

    ''' <summary>
    ''' The file is not opened here; ShowDialog's result is ignored, and opening happens in
    ''' OpenFileDialog1_FileOk. The filter comes from m_TmpFileExt, so a filter set through
    ''' MediaExtensions or oValidExtensions applies.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ' Show the file open dialog box
        Dim dlg As OpenFileDialog
        dlg = OpenFileDialog1
        dlg.Filter = m_TmpFileExt
        dlg.Title = "Open Media File"
        dlg.Multiselect = False

        dlg.ShowDialog()
        dlg = Nothing

    End Sub

    ''' <summary>
    ''' Close is requested by setting MC to None, the state whose handling in MC_StateChanged
    ''' unloads the media.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        MC.State = MediaControlBar.MediaControlState.None
    End Sub

    ''' <summary>
    ''' The media is closed first, then the hosting form. When the control has no form, End
    ''' terminates the whole application. Exceptions while closing are ignored.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        If m_UseMCI Then
            Try
                mMediaControl.mediaCloseAll()
            Catch ex As Exception

            End Try
        Else
            CloseClip()
        End If

        Try
            If Me.FindForm IsNot Nothing Then
                Me.FindForm.Close()
            Else

                End
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PlayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayToolStripMenuItem.Click
        MC.State = MediaControlBar.MediaControlState.Playing
    End Sub

    Private Sub PauseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseToolStripMenuItem.Click
        MC.State = MediaControlBar.MediaControlState.Paused
    End Sub

    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        MC.State = MediaControlBar.MediaControlState.Stopped
    End Sub

    ''' <summary>
    ''' The size items act only on the DirectShow path, and useMCI = True hides them; the arguments
    ''' are the scale as multiplier and divider, so 1 and 2 gives half size.
    ''' </summary>
    Private Sub HalfSize50ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HalfSize50ToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            VideoWindowSize(1, 2)
        End If
    End Sub

    Private Sub DoubleSize200ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoubleSize200ToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            VideoWindowSize(2, 1)
        End If
    End Sub

    Private Sub NormalSize100ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalSize100ToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            VideoWindowSize(1, 1)
        End If
    End Sub

    Private Sub Size75ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size75ToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            VideoWindowSize(3, 4)
        End If
    End Sub

    Private Sub FullScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullScreenToolStripMenuItem.Click
        FullScreenSwitch()
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        If e.Cancel Then
            Return
        Else
            ' The video is tied to VidScreenBox, whose handle and control become UseHand and
            ' UseCtrl for this file.
            OpenFile(OpenFileDialog1.FileName, VidScreenBox.Handle, VidScreenBox)
        End If

    End Sub

    ''' <summary>
    ''' The rate items act only on the DirectShow path; useMCI = True hides their parent
    ''' RateToolStripMenuItem.
    ''' </summary>
    Private Sub NormalPlaybackRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalPlaybackRateToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            SetPlayRate(1)
        End If
    End Sub

    Private Sub DoubleSpeedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoubleSpeedToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            SetPlayRate(2)
        End If
    End Sub

    Private Sub HalfSpeedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HalfSpeedToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            SetPlayRate(0.5)
        End If
    End Sub

    Private Sub IncreasePlaybackRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreasePlaybackRateToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            ' Any rate below 2 is raised by 0.1, so 1.0 becomes 1.1, while a rate of 2 or more is
            ' left unchanged.
            If currentPlaybackRate >= 2 Then Return

            currentPlaybackRate = currentPlaybackRate + 0.1

            SetPlayRate(currentPlaybackRate)
        End If
    End Sub

    Private Sub DecreasePlaybackRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreasePlaybackRateToolStripMenuItem.Click
        If m_UseMCI Then
        Else
            ' Rounding to one decimal stops repeated 0.1 steps from drifting, and a result of 0 or
            ' less is refused, so 0.1 is the lowest rate: 0.2 steps down to 0.1, and 0.1 stays.
            If Math.Round(currentPlaybackRate - 0.1, 1) <= 0 Then Return

            currentPlaybackRate = Math.Round(currentPlaybackRate - 0.1, 1)

            SetPlayRate(currentPlaybackRate)
        End If
    End Sub

    ''' <summary>
    ''' Shared by the control, Menu, VidScreenBox and TAB, so Esc leaves full screen whichever of
    ''' them has focus.
    ''' </summary>
    Private Sub mainApp1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, Menu.KeyPress, VidScreenBox.KeyPress, TAB.KeyPress
        ' Only act in FullScreen mode.
        If Not isFullScreen Then Return
        ' If this is 'Esc' key then get out of FullScreen mode
        If e.KeyChar = ChrW(27) Then FullScreenSwitch()
    End Sub
    ''' <summary>
    ''' Max and Min set MC to the two ends of its 0–100 scale; the backend volume follows through
    ''' MC_VolumeChanged.
    ''' </summary>
    Private Sub MaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxToolStripMenuItem.Click
        MC.Volume = 100
    End Sub

    Private Sub MinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinToolStripMenuItem.Click
        MC.Volume = 0
    End Sub

    Private Sub CustomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomToolStripMenuItem.Click
        Dim hr As Integer = 0
        ' The prompt shows the current volume on the 0–100 scale (currentVolume -5000 shows 50).
        ' Non-numeric input and values outside 0–100 are ignored, and CInt rounds fractions, so
        ' 50.6 becomes 51.
        Dim Tmp As String = InputBox("Enter New Volume (0-100)", "Volume", Math.Round(currentVolume / 100, 0) + 100)
        If Not IsNumeric(Tmp) Then Exit Sub
        Dim vol As Integer = CInt(Tmp)
        If vol >= 0 And vol <= 100 Then
            MC.Volume = vol
        End If
    End Sub

    ''' <summary>
    ''' Polls playback. On the mMediaControl path, it copies a changed position into MC and the
    ''' position menu item. When the position equals a non-zero length, it stops and raises
    ''' MediaEnded. It also re-sends FastForwarding or Rewinding to MC_StateChanged, so each tick
    ''' advances one step. An exception on the DirectShow path raises MedClose; on the other path it
    ''' is ignored.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim hr As Integer = 0
            If m_filename = Nothing Then
                Me.Text = "Media Player"
            Else
                Dim ctime As Double
                Dim clength As Double
                If m_UseMCI = True Then
                    Dim tmpCTime As Long
                    If MC.State = MediaControlBar.MediaControlState.None Then Exit Sub
                    tmpCTime = mMediaControl.mediaGetPosition()
                    If tmpCTime <> MCIMediaPosition Then
                        MCIMediaPosition = tmpCTime
                        MC.Position = MCIMediaPosition
                        ' TimeSpan(0, 0, n) treats n as seconds, so a value of 125 is shown as
                        ' 00:02:05.
                        Dim time1 As New TimeSpan(0, 0, MCIMediaPosition)
                        Dim time2 As New TimeSpan(0, 0, MCIMediaLength)
                        Me.MediaPositionToolStripMenuItem.Text = time1.ToString + " " + "-" + " " + time2.ToString
                    End If
                    ' Once the Stopped state reaches MC_StateChanged, the position is reset to 0,
                    ' so this condition is not met again on the next tick.
                    If (Me.MCIMediaPosition = Me.MCIMediaLength) And (Me.MCIMediaLength > 0) Then
                        MC.State = MediaControlBar.MediaControlState.Stopped
                        RaiseEvent MediaEnded(m_filename)
                    End If
                    If MC.State = MediaControlBar.MediaControlState.FastForwarding Or MC.State = MediaControlBar.MediaControlState.Rewinding Then
                        MC_StateChanged(MC.State)
                    End If
                Else

                    ' Only Running (2) is polled; Stopped (0), Paused (1) and the closed state 3
                    ' left by CloseClip read nothing.
                    If Me.currentState = 0 Or Me.currentState = 1 Or Me.currentState = 3 Then
                    Else


                        ' Read current playing position
                        hr = mediaPosition.get_Duration(clength)
                        DsError.ThrowExceptionForHR(hr)
                        MC.Length = clength
                        hr = mediaPosition.get_CurrentPosition(ctime)
                        DsError.ThrowExceptionForHR(hr)
                        MC.Position = ctime

                        ' The seconds argument is an Integer, so the Double times are rounded on
                        ' the way in: 12.6 seconds is shown as 00:00:13.
                        Dim time1 As New TimeSpan(0, 0, ctime)
                        Dim time2 As New TimeSpan(0, 0, clength)
                        Me.MediaPositionToolStripMenuItem.Text = time1.ToString + " " + "-" + " " + time2.ToString
                        ctime = Nothing
                        clength = Nothing

                    End If
                End If
            End If
        Catch ex As Exception
            If m_UseMCI Then

            Else
                RaiseEvent MedClose()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Disables the same menu items that CloseClip disables and OpenFile enables; the media itself
    ''' is not closed here.
    ''' </summary>
    Private Sub mainApp1_MedClose() Handles Me.MedClose
        ' An error has occurred. Clean up and close the clip.
        Me.MaxToolStripMenuItem.Enabled = False
        Me.MinToolStripMenuItem.Enabled = False
        Me.CustomToolStripMenuItem.Enabled = False
        Me.NormalPlaybackRateToolStripMenuItem.Enabled = False
        Me.DecreasePlaybackRateToolStripMenuItem.Enabled = False
        Me.IncreasePlaybackRateToolStripMenuItem.Enabled = False
        Me.HalfSpeedToolStripMenuItem.Enabled = False
        Me.DoubleSpeedToolStripMenuItem.Enabled = False
        Me.DoubleSize200ToolStripMenuItem.Enabled = False
        Me.NormalSize100ToolStripMenuItem.Enabled = False
        Me.HalfSize50ToolStripMenuItem.Enabled = False
        Me.Size75ToolStripMenuItem.Enabled = False
        Me.FullScreenToolStripMenuItem.Enabled = False
    End Sub
    ''' <summary>
    ''' ControlAnimationMax follows MC's height, so the slide-out covers the bar's full height, and
    ''' a bar that is showing starts sliding out after any resize.
    ''' </summary>
    Private Sub MC_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MC.Resize
        ControlAnimationMax = MC.Height
        If ControlVisible = True Then
            ControlAnimation = -1
        End If
    End Sub

    ''' <summary>
    ''' Keeps TAB the size of the control, and Menu the size of Wrap plus whatever overhang
    ''' MenuChanged and ControlChanged currently hold, so a resize during an animation keeps the
    ''' current offsets. On the mMediaControl path, the video area is fitted the same way as in
    ''' OpenFile.
    ''' </summary>
    Friend Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        TAB.Width = Me.Width
        TAB.Height = Me.Height
        Menu.Width = Wrap.Width
        Menu.Height = Wrap.Height + MenuChanged + Me.ControlChanged
        If m_UseMCI Then
            If Not AutoSize Then
                mMediaControl.mediaSetDimentions(Val(0), Val(0), Val(VidScreenBox.Width), Val(VidScreenBox.Height))
            Else
                Dim VidBounds As Rectangle
                VidBounds = mMediaControl.mediaGetDimentions
                If VidBounds.Width > 0 Then
                    Me.VidScreenBox.Width = VidBounds.Width
                    Me.VidScreenBox.Height = VidBounds.Height
                Else
                    mMediaControl.mediaSetDimentions(Val(0), Val(0), Val(VidScreenBox.Width), Val(VidScreenBox.Height))
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts only when ShowMenuBar is True or in full screen. An idle hidden menu starts sliding in,
    ''' and a menu that is sliding out reverses from its current offset. A menu already sliding in,
    ''' or fully shown and waiting, is left alone.
    ''' </summary>
    Friend Sub MenuStripShow()
        If (m_ShowMenuBar Or isFullScreen) Then

            If MenueVisible = False Then
                If MenueAnimation = 0 Then
                    MenueAnimationTimer = Environment.TickCount + MenueAnimationDelay
                    MenueAnimation = 1
                End If
            Else
                If MenueAnimation = -1 Then
                    MenueAnimationTimer = Environment.TickCount + MenueAnimationDelay
                    MenueAnimation = 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as MenuStripShow, but the control bar has no ShowMenuBar-style switch.
    ''' </summary>
    Friend Sub ControlsShow()
        If ControlVisible = False Then
            If ControlAnimation = 0 Then
                ControlAnimationTimer = Environment.TickCount + ControlAnimationDelay
                ControlAnimation = 1
            End If
        Else
            If ControlAnimation = -1 Then
                ControlAnimationTimer = Environment.TickCount + ControlAnimationDelay
                ControlAnimation = 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' The hot zones depend on visibility. With the menu hidden, the top 30 pixels show it; once it
    ''' is visible, only the top 10 do. With the controls hidden, the bottom 60 pixels show them;
    ''' once visible, only the bottom 10. In a 400-pixel box, Y 350 shows a hidden bar, but once the
    ''' bar is shown only Y above 390 counts.
    ''' </summary>
    Private Sub VidScreenBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VidScreenBox.MouseMove
        Dim PosMenu As Integer = 10
        Dim PosCon As Integer
        If MenueVisible = False Then
            PosMenu = 30
        End If
        PosCon = VidScreenBox.Height - 60
        If ControlVisible = True Then
            PosCon = VidScreenBox.Height - 10
        End If

        If e.Y > PosCon Then
            ControlsShow()
        End If

        If e.Y < PosMenu Then
            MenuStripShow()
        End If

    End Sub

    ''' <summary>
    ''' Each bar has a state (1 sliding in, -1 sliding out, 0 idle) and a deadline in
    ''' Environment.TickCount milliseconds. While a bar is sliding, it moves 2 pixels once each 20
    ''' ms deadline passes; a 26-pixel menu needs 13 steps, so at least 260 ms. When a bar is fully
    ''' shown, its deadline becomes now plus 3000 ms, after which the idle-and-visible check below
    ''' starts sliding it out.
    ''' </summary>
    Private Sub AnimTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnimTimer.Tick
        If MenueAnimation = 1 Then
            ' Animating in
            If Environment.TickCount >= MenueAnimationTimer Then
                MenueAnimationTimer = Environment.TickCount + MenueAnimationDelay
                ' Moving Top down and shrinking Height by the same amount keeps Menu's bottom edge
                ' in place while the menu strip enters from above.
                Menu.Top += MenueAnimationIncr
                Menu.Height -= MenueAnimationIncr
                MenuChanged -= MenueAnimationIncr
                Menu.Invalidate()
                If MenuChanged <= MenueAnimationMin Then
                    MenueAnimation = 0
                    MenueVisible = True
                    MenueAnimationTimer = Environment.TickCount + MenueAnimationWait
                End If
            End If
        ElseIf MenueAnimation = -1 Then
            ' Animating out
            If Environment.TickCount >= MenueAnimationTimer Then
                MenueAnimationTimer = Environment.TickCount + MenueAnimationDelay
                Menu.Top -= MenueAnimationIncr
                Menu.Height += MenueAnimationIncr
                MenuChanged += MenueAnimationIncr
                Menu.Invalidate()
                If MenuChanged >= MenueAnimationMax Then
                    MenueAnimation = 0
                    MenueVisible = False
                End If
            End If
        End If

        ' A shown menu hides itself once its wait deadline passes; the mouse handlers keep pushing
        ' that deadline forward while the pointer is on the strip.
        If ((MenueAnimation = 0) And (MenueVisible = True)) Then
            If Environment.TickCount >= MenueAnimationTimer Then
                MenueAnimationTimer = Environment.TickCount + MenueAnimationDelay
                MenueAnimation = -1
            End If
        End If
        'Controls Code Section
        If ControlAnimation = 1 Then
            ' Animating in
            If Environment.TickCount >= ControlAnimationTimer Then
                ControlAnimationTimer = Environment.TickCount + ControlAnimationDelay
                ' The control bar only changes Menu's height, so Menu's bottom edge rises into
                ' view while Top stays where the menu animation left it.
                Menu.Height -= ControlAnimationIncr
                ControlChanged -= ControlAnimationIncr
                Menu.Invalidate()
                If ControlChanged <= ControlAnimationMin Then
                    ControlAnimation = 0
                    ControlVisible = True
                    ControlAnimationTimer = Environment.TickCount + ControlAnimationWait
                End If
            End If
        ElseIf ControlAnimation = -1 Then
            ' Animating out
            If Environment.TickCount >= ControlAnimationTimer Then
                ControlAnimationTimer = Environment.TickCount + ControlAnimationDelay
                Menu.Height += ControlAnimationIncr
                ControlChanged += ControlAnimationIncr
                Menu.Invalidate()
                If ControlChanged >= ControlAnimationMax Then
                    ControlAnimation = 0
                    ControlVisible = False
                End If
            End If
        End If

        If ((ControlAnimation = 0) And (ControlVisible = True)) Then
            If Environment.TickCount >= ControlAnimationTimer Then
                ControlAnimationTimer = Environment.TickCount + ControlAnimationDelay
                ControlAnimation = -1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Hovering over the menu strip restarts the 3000 ms wait, so the menu stays up while the
    ''' pointer is on it.
    ''' </summary>
    Private Sub MenuStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MenuStrip1.MouseMove
        MenuStrip1.Cursor = Cursors.Hand
        If ((MenueAnimation = 0) And (MenueVisible = True)) Then
            MenueAnimationTimer = Environment.TickCount + MenueAnimationWait
        End If
    End Sub
    Private Sub MediaControl_MouseMove(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MC.MouseMove, MC.MouseEnter, MC.MouseHover
        If ((ControlAnimation = 0) And (ControlVisible = True)) Then
            ControlAnimationTimer = Environment.TickCount + ControlAnimationWait
        End If
    End Sub
    ''' <summary>
    ''' Attached to MC.ControlActive in the constructor; like MC's mouse events, it restarts the
    ''' wait so the control bar stays shown while it is in use.
    ''' </summary>
    Private Sub MediaControl_Active()
        If ((ControlAnimation = 0) And (ControlVisible = True)) Then
            ControlAnimationTimer = Environment.TickCount + ControlAnimationWait
        End If
    End Sub

    ''' <summary>
    ''' Within TAB, Y below 10 shows the menu and Y above 10 shows the controls; exactly 10 triggers
    ''' neither.
    ''' </summary>
    Private Sub TAB_MouseOver(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TAB.MouseMove
        If e.Y < 10 Then
            MenuStripShow()
        End If
        If e.Y > 10 Then
            ControlsShow()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the layout from scratch on every invalidation of the control. The offsets are
    ''' reset to the full, even-rounded bar heights, which places both bars fully hidden again, even
    ''' during an animation; the animation itself invalidates only Menu. The video area is fitted
    ''' again as in Me_Resize.
    ''' </summary>
    Private Sub meInvalidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Invalidated
        If MenuStrip1.Height Mod 2 <> 0 Then
            MenuChanged = MenuStrip1.Height + 1
        Else
            MenuChanged = MenuStrip1.Height
        End If
        If MC.Height Mod 2 <> 0 Then
            Me.ControlChanged = MC.Height + 1
        Else
            Me.ControlChanged = MC.Height
        End If
        ControlAnimationMax = ControlChanged
        MenueAnimationMax = MenuChanged
        Menu.Top = MenuChanged * (-1)
        Menu.Height = TAB.Height - 10 + (MenuChanged + Me.ControlChanged)
        Menu.Left = 0
        Menu.Width = TAB.Width
        If m_UseMCI Then
            If Not AutoSize Then
                mMediaControl.mediaSetDimentions(Val(0), Val(0), Val(VidScreenBox.Width), Val(VidScreenBox.Height))
            Else
                Dim VidBounds As Rectangle
                VidBounds = mMediaControl.mediaGetDimentions
                If VidBounds.Width > 0 Then
                    Me.VidScreenBox.Width = VidBounds.Width
                    Me.VidScreenBox.Height = VidBounds.Height
                Else
                    mMediaControl.mediaSetDimentions(Val(0), Val(0), Val(VidScreenBox.Width), Val(VidScreenBox.Height))
                End If

            End If
        End If
    End Sub

#End Region

#Region "Public Members"
    <Flags()> _
    Public Enum MediaType As Integer
        Audio = 0
        Video = 1
    End Enum
    ''' <summary>
    ''' The numbering matters: currentState is compared with the raw numbers 0 to 3 throughout this
    ''' class.
    ''' </summary>
    <Flags()> _
    Public Enum PlayState As Integer
        Stopped = 0
        Paused = 1
        Running = 2
        Init = 3
    End Enum
    Private m_UseMCI As Boolean = True
    ''' <summary>
    ''' Setting True hides the rate and size menu items, which act only on the DirectShow path, and
    ''' sets the alias. Setting False shows those items and closes all mMediaControl media. Errors
    ''' from these calls are ignored, and the field is updated last; an unchanged value does
    ''' nothing.
    ''' </summary>
    Public Property useMCI() As Boolean
        Get
            Return m_UseMCI
        End Get
        Set(ByVal value As Boolean)

            If value.Equals(m_UseMCI) Then Return
            If value = True Then
                Me.RateToolStripMenuItem.Visible = False
                Me.HalfSize50ToolStripMenuItem.Visible = False
                Me.Size75ToolStripMenuItem.Visible = False
                Me.NormalSize100ToolStripMenuItem.Visible = False
                Me.DoubleSize200ToolStripMenuItem.Visible = False
                Me.ToolStripSeparator3.Visible = False
                Try
                    mMediaControl.mediaAlias("mediaControl")
                Catch ex As Exception

                End Try

            Else
                Me.RateToolStripMenuItem.Visible = True
                Me.HalfSize50ToolStripMenuItem.Visible = True
                Me.Size75ToolStripMenuItem.Visible = True
                Me.NormalSize100ToolStripMenuItem.Visible = True
                Me.DoubleSize200ToolStripMenuItem.Visible = True
                Me.ToolStripSeparator3.Visible = True
                Try
                    mMediaControl.mediaCloseAll()
                Catch ex As Exception

                End Try
            End If

            m_UseMCI = value
        End Set
    End Property
    ''' <summary>
    ''' Default open-dialog filter as "description|pattern" pairs; it is replaced whenever
    ''' oValidExtensions or MediaExtensions is set.
    ''' </summary>
    Private m_TmpFileExt As String = "Mp3 File(*.mp3)|*.mp3|Wav File(*.wav)|*.wav|Mpeg Video(*.mpg)|*.mpg|Windows Video(*.avi)|*.avi|Wmv Video(*.wmv)|*.wmv|All Files(*.*)|*.*"
    Public Property MediaExtensions() As String
        Get
            Return m_TmpFileExt
        End Get
        Set(ByVal value As String)
            If value.Equals(m_TmpFileExt) Then Return
            m_TmpFileExt = value

        End Set
    End Property
    ''' <summary>
    ''' A different, non-empty path to an existing file opens it with the current UseHand and
    ''' UseCtrl. Any other value, including a missing file, closes the current clip.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return m_filename
        End Get
        Set(ByVal value As String)
            If value.Equals(m_filename) Then Return
            If value <> "" And System.IO.File.Exists(value) Then
                OpenFile(value)
            Else
                Me.CloseClip()
            End If
        End Set
    End Property
    Private m_FormHandlesFS As Boolean = False
    Public Property FormHandlesFullScreen() As Boolean
        Get
            Return m_FormHandlesFS
        End Get
        Set(ByVal value As Boolean)
            m_FormHandlesFS = value
        End Set
    End Property
    ''' <summary>
    ''' Window that receives the video window's messages while in DirectShow full screen.
    ''' </summary>
    Private UseHand As IntPtr
    Public ReadOnly Property MediaHandle() As IntPtr
        Get
            Return UseHand
        End Get
    End Property
    ''' <summary>
    ''' Control resized by the size menu items on the DirectShow path.
    ''' </summary>
    Private UseCtrl As Control
    Public ReadOnly Property MediaCtrl() As Control
        Get
            Return UseCtrl
        End Get
    End Property
    ''' <summary>
    ''' Keys are matched against upper-cased extensions in evMediaDrop; the values only need to be
    ''' non-Nothing.
    ''' </summary>
    Private _oValidExtensions As New Hashtable
    Public Property oValidExtensions() As Hashtable
        Get
            Return _oValidExtensions
        End Get
        Set(ByVal value As Hashtable)
            _oValidExtensions = value
            ' Keys ".MP3" and ".WAV" give "Media Files(*.MP3;*.WAV)|*.MP3;*.WAV|All files
            ' (*.*)|*.* ".
            m_TmpFileExt = "Media Files(" + oExtToString(_oValidExtensions) + ")|" + oExtToString(_oValidExtensions) + "|All files (*.*)|*.* "
        End Set
    End Property
    Private m_ShowMenuBar As Boolean = True
    ''' <summary>
    ''' Hiding the bar hides the File, Video and Volume menus and starts sliding a visible menu out;
    ''' MenuStripShow still shows the strip in full screen.
    ''' </summary>
    Public Property ShowMenuBar() As Boolean
        Get
            Return m_ShowMenuBar
        End Get
        Set(ByVal value As Boolean)
            If value.Equals(m_ShowMenuBar) Then Return
            m_ShowMenuBar = value
            If m_ShowMenuBar = False Then
                Me.FileToolStripMenuItem.Visible = False
                Me.VideoToolStripMenuItem.Visible = False
                Me.VolumeToolStripMenuItem.Visible = False
                If MenueVisible = True And MenueAnimation <> -1 Then
                    MenueAnimation = -1
                End If
            Else
                Me.FileToolStripMenuItem.Visible = True
                Me.VideoToolStripMenuItem.Visible = True
                Me.VolumeToolStripMenuItem.Visible = True
            End If
        End Set
    End Property
    Private WithEvents m_ParentForm As Form = Nothing

    Private actHook As UserActivityHook
#End Region

#Region "Properties"
    ''' <summary>
    ''' Last known position on the mMediaControl path, in the units mMediaControl reports;
    ''' Timer1_Tick and the seek handlers keep it current.
    ''' </summary>
    Private MCIMediaPosition As Long = 0
    ''' <summary>
    ''' The setter seeks through MC_PositionChanged. The getter returns MCIMediaPosition, which the
    ''' DirectShow path does not update.
    ''' </summary>
    Public Property Position() As Long
        Get
            Return MCIMediaPosition
        End Get
        Set(ByVal value As Long)
            If value.Equals(MCIMediaPosition) Then Return
            MC_PositionChanged(value)
        End Set
    End Property
    ''' <summary>
    ''' The setter assigns MC.State, the same route the menu items use, so MC_StateChanged performs
    ''' the change.
    ''' </summary>
    Public Property State() As MediaControlBar.MediaControlState
        Get
            Return MC.State
        End Get
        Set(ByVal value As MediaControlBar.MediaControlState)
            If value.Equals(MC.State) Then Return
            MC.State = value
        End Set
    End Property
    Public Property Volume() As Integer
        Get
            Return MC.Volume
        End Get
        Set(ByVal value As Integer)
            If value.Equals(MC.Volume) Then Return
            MC.Volume = value
        End Set
    End Property
    ''' <summary>
    ''' The setter calls MC_MuteChanged directly, while the getter reads MC.isMute.
    ''' </summary>
    Public Property isMute() As Boolean
        Get
            Return MC.isMute
        End Get
        Set(ByVal value As Boolean)
            If value.Equals(MC.isMute) Then Return
            MC_MuteChanged(value)
        End Set
    End Property
    ''' <summary>
    ''' Length on the mMediaControl path; it stays 100 until a file is opened there.
    ''' </summary>
    Private MCIMediaLength As Long = 100
    Public ReadOnly Property Duration() As Long
        Get
            Return MCIMediaLength
        End Get
    End Property

    'Animation Variables
    'Visiblity Vars
    Private MenuChanged As Integer = 26
    ''' <summary>
    ''' Together with MenuChanged, these count the pixels of each bar that are still hidden: 0 when
    ''' fully shown, the matching Max value when fully hidden.
    ''' </summary>
    Private ControlChanged As Integer = 76
    ''' <summary>
    ''' Form settings captured by SetFullScreen and restored by UnSetFullScreen.
    ''' </summary>
    Private Save_max As Boolean
    Private Save_min As Boolean
    Private Save_control As Boolean
    Private Save_BorderStyle As FormBorderStyle
    Private Save_Title As String
    'Controls/Timer Vars
    Private Const WMGraphNotify As Integer = 13
    'Setup the volume constants.
    Private Const VolumeFull As Integer = 0
    ''' <summary>
    ''' Volumes follow IBasicAudio's scale, where 0 is full and -10000 is silent; MC's 0–100 maps
    ''' onto it in steps of 100.
    ''' </summary>
    Private Const VolumeSilence As Integer = -10000
    ' DirectShow interfaces...
    Private graphBuilder As IGraphBuilder = Nothing
    ''' <summary>
    ''' All of these are dropped together by CloseInterfaces, which releases only graphBuilder
    ''' explicitly.
    ''' </summary>
    Private graphControl As IMediaControl = Nothing
    Private mediaEventEx As IMediaEventEx = Nothing
    Private videoWindow As IVideoWindow = Nothing
    Private basicAudio As IBasicAudio = Nothing
    Private basicVideo As IBasicVideo = Nothing
    Private mediaSeeking As IMediaSeeking = Nothing
    Private mediaPosition As IMediaPosition = Nothing

    Private frameStep As IVideoFrameStep = Nothing

    Private m_filename As String = String.Empty
    Private isAudioOnly As Boolean = False
    Friend isFullScreen As Boolean = False
    ''' <summary>
    ''' Message drain saved on entering DirectShow full screen and restored on leaving it.
    ''' </summary>
    Private FsDrain As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Last volume in DirectShow units; it is left unchanged while muted, so unmuting can restore
    ''' it.
    ''' </summary>
    Private currentVolume As Integer = VolumeFull
    ''' <summary>
    ''' Besides the PlayState values set by MC_StateChanged, it becomes 3 after CloseClip.
    ''' </summary>
    Private currentState As PlayState = PlayState.Stopped
    Private currentPlaybackRate As Double = 1.0
#End Region

#Region "Menu Animation Variables"
    ''' <summary>
    ''' MenueAnimation is 1 while sliding in, -1 while sliding out and 0 when idle. The timer field
    ''' is a TickCount deadline, Delay is the step interval, Wait is how long a shown menu stays up,
    ''' and Incr is the step size in pixels.
    ''' </summary>
    Private MenueAnimation As Integer = 0
    Private MenueAnimationTimer As Long = 0
    Private MenueAnimationDelay As Long = 20
    Private MenueAnimationWait As Long = 3000
    Private MenueAnimationMax As Integer = 26
    Private MenueAnimationMin As Integer = 0
    Private MenueAnimationIncr As Integer = 2
    Private MenueVisible As Boolean = False
#End Region
#Region "Controls Animation Variables"
    ''' <summary>
    ''' Same scheme as the menu variables, applied to the control bar.
    ''' </summary>
    Private ControlAnimation As Integer = 0
    Private ControlAnimationTimer As Long = 0
    Private ControlAnimationDelay As Long = 20
    Private ControlAnimationWait As Long = 3000
    Private ControlAnimationMax As Integer = 76
    Private ControlAnimationMin As Integer = 0
    Private ControlAnimationIncr As Integer = 2
    Private ControlVisible As Boolean = False
#End Region


End Class
