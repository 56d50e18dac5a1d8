' A form that reads the keyboard itself through Win32 raw input, keeps its own Shift/Alt/Ctrl and
' lock-key state, and raises KeyBoardInputNotification with a KeyboardEvent holding the key, its
' character and that state. RawInput hooks the form's handle as a NativeWindow and installs an
' application message filter. WM_INPUT goes to the nested RawKeybd driver, which maps the sending
' device and corrects left/right modifier codes. Plain key messages go through ProcessKeyMessage
' under the zero-handle global keyboard entry. Both paths raise RawKeybd.KeyPressed, which
' OnKeyPressed consumes to update modifiers, throttle auto-repeat with a shrinking interval and
' translate keys to characters; FireAsync marshals delegate calls back to the thread that built
' the form.
#Region "Imports Statements"
Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Threading
Imports ANSIEditorSDK
#End Region

''' <summary>
''' The keyboard state lives in plain fields. OnKeyPressed, the resync methods and the public
''' setters change them. Subscribers therefore see the state as of the event being raised, not the
''' live hardware state.
''' </summary>
Public Class KeyboardAndMouseV3
#Region " KeyBoard Definitions "

#Region "Public Defines"
    'Used by isMainThread to find out wether a call runs on the UI thread
    Public MainThreadID As Integer = 0
    'Target is used by FireAsync to marshal calls to the UI thread
    Private _Target As System.ComponentModel.ISynchronizeInvoke
#End Region

#Region " Custom Keyboard Enabled Property  "
    ''' <summary>
    ''' Starts True because the constructor installs the filter and subscribes OnKeyPressed without
    ''' consulting this flag. Keeping the two in step lets the setter's change check below stay
    ''' correct.
    ''' </summary>
    Private _CustomKeybEnabled As Boolean = True
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.DefaultValueAttribute(True)> _
    <System.ComponentModel.DisplayName("Custom KeyBoard")> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Description("Enable/Disable Custom Keyboard Input Handler")> _
    Public Property CustomKeybEnabled() As Boolean
        Get
            'Setting this to False will prevent all keyboard input
            Return _CustomKeybEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change does any work. Setting the same value again touches nothing, so
            ' repeated sets cannot add a second filter or a second handler.
            If Value <> _CustomKeybEnabled Then 'No need to do all the work only if neccessary
                _CustomKeybEnabled = Value
                If Value = True Then
                    ' AddMessageFilter returns early when a filter is already installed, so this
                    ' call cannot stack filters.
                    _rawinput.AddMessageFilter()
                    ' Removing before adding keeps OnKeyPressed subscribed exactly once, because
                    ' removing a handler that is not attached does nothing. The pair works whether
                    ' or not OnActivated already attached it.
                    RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
                    AddHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
                Else
                    ' After this, WM_INPUT still reaches RawInput.WndProc through the hooked
                    ' handle. With OnKeyPressed detached on the next line, no notification comes
                    ' out of it.
                    _rawinput.RemoveMessageFilter()
                    RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
                End If
            End If
        End Set
    End Property
#End Region

#Region " Legacy Properties, Variables and Methods "
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property Target() As System.ComponentModel.ISynchronizeInvoke
        Get
            ' The form itself, set in the constructor; FireAsync posts calls through it.
            Return _Target
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property IsForegroundWindow() As Boolean
        'Will determine if this window is the active window at the time this property is invoked
        Get
            ' GetForegroundWindow may return a window of another process, in which case none of
            ' the handles collected below match.
            Dim hWnd As IntPtr = Win32Imports.GetForegroundWindow()
            IsForegroundWindow = False
            Try
                ' The result is True when the foreground handle equals this form's handle or the
                ' handle of any MDI child or owned form. A focused child or an owned dialog
                ' therefore still counts as this window.
                Dim mdiHandles = (From chWnd In MdiChildren Select chWnd.Handle).Union(From owndWnd In OwnedForms Select owndWnd.Handle)
                IsForegroundWindow = mdiHandles.Union({Me.Handle}).Contains(hWnd)
            Catch ex As Exception
                Throw
            End Try
            Return IsForegroundWindow
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.BrowsableAttribute(False)> _
    Public ReadOnly Property AppStillIdle() As Boolean
        'Determine app responds as CPU Idle Loop
        Get
            Dim msg As New Win32Imports.tagMSG
            ' PeekMessage with a flag value of 0 (PM_NOREMOVE) only looks at the thread's queue
            ' and leaves the message there. It returns nonzero when any message waits, so the
            ' property is True exactly when the queue is empty.
            Return Not Win32Imports.PeekMessage(msg, IntPtr.Zero, 0, 0, 0)
        End Get
    End Property
#End Region

#End Region

#Region " Global KeyBoard Delcarations "
    ''' <summary>
    ''' Created in the constructor from the form's handle. Every attach and detach of OnKeyPressed,
    ''' and every filter install and removal, goes through it.
    ''' </summary>
    Private ReadOnly _rawinput As RawInput
    ''' <summary>
    ''' Counts the auto-repeat notifications raised for the held key. It is reset to 0 on any key-up
    ''' and on each new key-down, and copied into KeyboardEvent.RepeatCount.
    ''' </summary>
    Private _repeatcount As Long = 0
    ''' <summary>
    ''' Amount taken off RepeatTimerIntervall to get the next repeat wait. It grows through
    ''' AdjustTimeIndex while a key is held and is reset to 0 on each new key-down.
    ''' </summary>
    Private TimeIndex As Integer = 1
    ''' <summary>
    ''' RepeatTimer is an Environment.TickCount deadline in milliseconds; a repeat is passed on only
    ''' after it. RepeatTimerIntervall is the base wait of 400 ms.
    ''' </summary>
    Private RepeatTimer As Long = Environment.TickCount, RepeatTimerIntervall As Integer = 400
    ''' <summary>
    ''' Raised once for each new key-down or key-up, and for held keys at the throttled repeat rate.
    ''' The argument carries the driver's KeyPressEvent together with the filled KeyboardEvent.
    ''' </summary>
    Public Event KeyBoardInputNotification(ByVal Sender As Object, ByVal e As InputEventArg)
#End Region

#Region " Custom Keyboard States "
    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property CapsLockOn() As Boolean
        Get
            Return _CapsLockOn
        End Get
        Set(value As Boolean)
            _CapsLockOn = value
        End Set
    End Property
    Private _CapsLockOn As Boolean

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property NumLockOn() As Boolean
        Get
            Return _NumLockOn
        End Get
        Set(value As Boolean)
            _NumLockOn = value
        End Set
    End Property
    Private _NumLockOn As Boolean

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property InsertOn() As Boolean
        Get
            Return _InsertOn
        End Get
        Set(value As Boolean)
            _InsertOn = value
        End Set
    End Property
    Private _InsertOn As Boolean

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property ScrollLockOn() As Boolean
        Get
            Return _ScrollLockOn
        End Get
        Set(value As Boolean)
            _ScrollLockOn = value
        End Set
    End Property
    Private _ScrollLockOn As Boolean
#End Region

#Region " Custom Virtual Key Defacto Properties, These Actually Reflect Key Status "
    ''' <summary>
    ''' Each side is tracked separately, so releasing one Shift while the other is still held keeps
    ''' ShiftDown True. OnKeyPressed sets these from the corrected left/right virtual keys.
    ''' </summary>
    Private _LeftShiftDown As Boolean
    Private _RightShiftDown As Boolean
    Private _LeftAltDown As Boolean
    Private _RightAltDown As Boolean
    Private _LeftCtrlDown As Boolean
    Private _RightCtrlDown As Boolean
    ''' <summary>
    ''' State and key of the last event seen. The initial empty string and -1 match no real event,
    ''' so the first key always counts as new.
    ''' </summary>
    Private OldState As String = ""
    Private OldKey As Integer = -1

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public ReadOnly Property isLowerCase() As Boolean
        'applies to alpha characters only. ShiftUp and CapsLock True
        'or ShiftDown and CapsLock False will both set this variable False.
        Get
            ' Example: Shift up with Caps Lock off gives True, meaning lower case. Shift down with
            ' Caps Lock on also gives True, since the two cancel. Either one alone gives False.
            Return ((Not ShiftDown And Not CapsLockOn) Or (ShiftDown And CapsLockOn))
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property LeftShiftDown() As Boolean
        Get
            Return _LeftShiftDown
        End Get
        Set(value As Boolean)
            _LeftShiftDown = value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property RightShiftDown() As Boolean
        Get
            Return _RightShiftDown
        End Get
        Set(value As Boolean)
            _RightShiftDown = value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public ReadOnly Property ShiftDown() As Boolean
        Get
            ' Either side being down counts. The combined properties have no setter and are always
            ' derived from the two side fields.
            Return _LeftShiftDown Or _RightShiftDown
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property LeftAltDown() As Boolean
        Get
            Return _LeftAltDown
        End Get
        Set(value As Boolean)
            _LeftAltDown = value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property RightAltDown() As Boolean
        Get
            Return _RightAltDown
        End Get
        Set(value As Boolean)
            _RightAltDown = value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public ReadOnly Property AltDown() As Boolean
        Get
            Return _LeftAltDown Or _RightAltDown
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property LeftCtrlDown() As Boolean
        Get
            Return _LeftCtrlDown
        End Get
        Set(value As Boolean)
            _LeftCtrlDown = value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public Property RightCtrlDown() As Boolean
        Get
            Return _RightCtrlDown
        End Get
        Set(value As Boolean)
            _RightCtrlDown = value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.ReadOnlyAttribute(True)> _
    Public ReadOnly Property CtrlDown() As Boolean
        Get
            Return _LeftCtrlDown Or _RightCtrlDown
        End Get
    End Property
#End Region

#Region "CreacyKey Keyboard Input Handlers"

    ''' <summary>
    ''' Raises TimeIndex in steps of 20, 30, 40 and then 50 as it passes 100, 200 and 300, and near
    ''' the limit it settles at limit - 5. With limit 400 and TimeIndex starting at 0, the values
    ''' run 20, 40, 60, 80, 100, 130, 160, 190, 220, 260, 300, 350, 395 and then 395 again. The
    ''' waits therefore shrink from 380 ms down to a floor of 5 ms.
    ''' </summary>
    Private Sub AdjustTimeIndex(ByVal limit As Long)
        'The longer a key is held, the shorter the repeat interval gets
        If TimeIndex < 100 Then
            TimeIndex = TimeIndex + 20
        ElseIf TimeIndex < 200 Then
            TimeIndex = TimeIndex + 30
        ElseIf TimeIndex < 300 Then
            TimeIndex = TimeIndex + 40
        ElseIf limit - TimeIndex > 50 Then
            TimeIndex = TimeIndex + 50
        Else
            ' Equivalent to limit - 5, so the next wait the caller computes is exactly 5 ms. It
            ' stays there on every later call.
            TimeIndex = CInt(TimeIndex + (limit - TimeIndex - 5))
        End If
    End Sub

    ''' <summary>
    ''' Key-ups that arrive while the form is inactive never reach OnKeyPressed, so without this
    ''' resync the flags could stay stuck. Any exception is swallowed, so an activation never fails
    ''' here.
    ''' </summary>
    Public Sub CtrlKeysStateInit()
        'Resyncs the lock key states with GetKeyState and resets
        'the Shift, Alt and Ctrl keys to their up state.
        'This code can be called at anytime to resync your ctrl keys.
        Try
            ' GetKeyState's low bit is the toggle and its high bit is the pressed state. Comparing
            ' to exactly 1 requires the toggle to be set while the key is not being held.
            _CapsLockOn = (Win32Imports.GetKeyState(MsgKbdMouseConstStructW32.VK_CAPITAL) = 1)
            _NumLockOn = (Win32Imports.GetKeyState(MsgKbdMouseConstStructW32.VK_NUMLOCK) = 1)
            _InsertOn = (Win32Imports.GetKeyState(MsgKbdMouseConstStructW32.VK_INSERT) = 1)
            _ScrollLockOn = (Win32Imports.GetKeyState(MsgKbdMouseConstStructW32.VK_SCROLL) = 1)
            ModifierKeysUp()
            ' With Num Lock off, a synthetic Insert press and release is injected through
            ' keybd_event. It enters the system input queue like a real key, so it can come back
            ' through raw input and OnKeyPressed.
            If _NumLockOn = False Then
                SimulateKeyPressEvent(MsgKbdMouseConstStructW32.VK_INSERT)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears only the six Shift/Alt/Ctrl flags and leaves the lock flags alone. Activation and
    ''' ResumeKeyInput call it because key-ups delivered elsewhere never reach this form.
    ''' </summary>
    Private Sub ModifierKeysUp()
        _LeftShiftDown = False
        _RightShiftDown = False
        _LeftAltDown = False
        _RightAltDown = False
        _LeftCtrlDown = False
        _RightCtrlDown = False
    End Sub
#End Region

#Region " New and Destroy "
    Public Sub New()
        components = New System.ComponentModel.Container()
        ' The form itself is the ISynchronizeInvoke target, so FireAsync marshals onto the thread
        ' that owns this form's handle.
        _Target = Me
        ' Records the constructing thread, which isMainThread compares against. The form must
        ' therefore be constructed on its UI thread.
        MainThreadID = Thread.CurrentThread.GetHashCode
        ' Runs before _rawinput exists. It only touches GetKeyState, the flag fields and
        ' keybd_event, so nothing here needs the driver yet.
        CtrlKeysStateInit()
        ' KeyPreview lets the form see key events before its child controls do.
        KeyPreview = True
        ' Reading Handle forces the window handle to be created. RawInput hooks that handle and
        ' registers raw keyboard input aimed at it, and it must exist before the filter and
        ' handler lines below.
        _rawinput = New RawInput(Handle)
        ' Keys are taken from the start, before the window is first activated (a window system
        ' without a window manager never activates it).
        _rawinput.AddMessageFilter()
        AddHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
    End Sub

    ''' <summary>
    ''' Pauses the key notifications, for instance while a modal dialog is open.
    ''' </summary>
    Public Sub StopKeyInput()
        ' Only the subscription is dropped; the message filter stays installed. WM_INPUT therefore
        ' keeps being consumed and processed by the driver while no notification is raised.
        RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
    End Sub
    ''' <summary>
    ''' The key-ups that went to the dialog are lost, so Shift, Alt and Ctrl start up again, as on
    ''' activation, which Mono does not raise when a modal dialog closes.
    ''' </summary>
    Public Sub ResumeKeyInput()
        ' Removing before adding keeps a single subscription even when ResumeKeyInput is called
        ' without a matching StopKeyInput.
        RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
        AddHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
        ModifierKeysUp()
    End Sub
    ''' <summary>
    ''' While the custom keyboard is enabled, each activation reinstalls the message filter and
    ''' reattaches OnKeyPressed once; every activation resyncs the modifier and lock states.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        ' The base call runs first, so Activated subscribers get the event before the state below
        ' is resynced.
        MyBase.OnActivated(e)
        If Me.CustomKeybEnabled Then
            _rawinput.AddMessageFilter()
            RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
            AddHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
        End If
        ' The resync also injects an Insert press when Num Lock is off, as CtrlKeysStateInit does.
        CtrlKeysStateInit()
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        ' Detaches regardless of CustomKeybEnabled. A deactivated form gets no notifications until
        ' OnActivated reattaches, and it reattaches only if the custom keyboard is enabled by
        ' then.
        RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
        _rawinput.RemoveMessageFilter()
    End Sub

    ' Handle keyboard events...
    Public Function InitKeyboardEventArgs() As KeyboardEvent
        ' Builds a fresh snapshot of all lock and modifier properties; OnKeyPressed fills
        ' EventStep, VKey, KeyChar and RepeatCount afterwards. Callers can also use it to read the
        ' current state without a key event.
        Dim keyboardstate As New KeyboardEvent
        keyboardstate.EventType = eControlType.Keyboard
        keyboardstate.InsertOn = Me.InsertOn
        keyboardstate.NumLockOn = Me.NumLockOn
        keyboardstate.ScrollLockOn = Me.ScrollLockOn
        keyboardstate.CapsLockOn = Me.CapsLockOn
        keyboardstate.ShiftDown = Me.ShiftDown
        keyboardstate.LShiftDown = Me.LeftShiftDown
        keyboardstate.RShiftDown = Me.RightShiftDown
        keyboardstate.AltDown = Me.AltDown
        keyboardstate.LAltDown = Me.LeftAltDown
        keyboardstate.RAltDown = Me.RightAltDown
        keyboardstate.CtrlDown = Me.CtrlDown
        keyboardstate.LCtrlDown = Me.LeftCtrlDown
        keyboardstate.RCtrlDown = Me.RightCtrlDown
        Return keyboardstate
    End Function

#End Region

#Region " Main Raw Input KeyBoard KeyPress Event Handler "

    ''' <summary>
    ''' Receives every KeyPressed from the driver. First it updates the modifier flags and marks
    ''' keys whose auto-repeat must not be passed on (ignorelist). Next it decides whether the event
    ''' is new or a throttled repeat. Finally, for an event that passes, it builds the KeyboardEvent
    ''' and raises KeyBoardInputNotification.
    ''' </summary>
    Private Sub OnKeyPressed(sender As Object, e As InputEventArg)
        'We look only for KeyBoard Messages to continue processing
        'We pass a filtered keyboardstate as "KeyboardEvent" to the calling program
        Dim ignorelist As Boolean = False
        Dim keyboardstate As KeyboardEvent
        Dim inputevarg As InputEventArg

        ' Message is the window message the driver recorded. Any other value skips both branches
        ' and only goes through the repeat logic.
        Select Case e.KeyPressEvent.Message
            Case MsgKbdMouseConstStructW32.WM_KEYDOWN, MsgKbdMouseConstStructW32.WM_SYSKEYDOWN
                Debug.WriteLine("keyDown " & e.KeyPressEvent.VKey)
                ' A modifier key-down sets its side flag and is marked in ignorelist. A held
                ' Shift, Alt or Ctrl therefore raises one notification, not a stream of repeats.
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LSHIFT Then
                    Me.LeftShiftDown = True
                    ignorelist = True
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RSHIFT Then
                    Me.RightShiftDown = True
                    ignorelist = True
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LMENU Then
                    Me.LeftAltDown = True
                    ignorelist = True
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RMENU Then
                    Me.RightAltDown = True
                    ignorelist = True
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LCONTROL Then
                    Me.LeftCtrlDown = True
                    ignorelist = True
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RCONTROL Then
                    Me.RightCtrlDown = True
                    ignorelist = True
                End If
                ' Lock, navigation, Escape, Pause, Print and Windows keys never auto-repeat into
                ' notifications. Their first key-down still passes as a new event.
                If (e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_CAPITAL _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_INSERT _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_NUMLOCK _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_SCROLL _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_ESCAPE _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_HOME _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_END _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_PAUSE _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_PRINT _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RWIN _
                    Or e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LWIN) Then
                    ignorelist = True
                End If
            ' Every key-up is in ignorelist, so a repeated key-up of the same key is dropped. The
            ' first key-up still passes, because its state differs from the key-down before it.
            Case MsgKbdMouseConstStructW32.WM_KEYUP, MsgKbdMouseConstStructW32.WM_SYSKEYUP
                Debug.WriteLine("keyUp " & e.KeyPressEvent.VKey)
                ignorelist = True
                _repeatcount = 0
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LSHIFT Then
                    Me.LeftShiftDown = False
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RSHIFT Then
                    Me.RightShiftDown = False
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LMENU Then
                    Me.LeftAltDown = False
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RMENU Then
                    Me.RightAltDown = False
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_LCONTROL Then
                    Me.LeftCtrlDown = False
                End If
                If e.KeyPressEvent.VKey = MsgKbdMouseConstStructW32.VK_RCONTROL Then
                    Me.RightCtrlDown = False
                End If
        End Select

        Dim repeatentryEvent As Boolean = False
        ' An event is new when either the MAKE/BREAK state or the key differs from the last one
        ' seen. Example: A down, A down, A up gives a new event, a possible repeat, then a new
        ' event. A down then B down gives two new events, so the second key starts its own repeat
        ' timing.
        If (OldState <> e.KeyPressEvent.KeyPressState) Or (OldKey <> e.KeyPressEvent.VKey) Then
            'not a repeat entry always generates a call to keyboard handler
            repeatentryEvent = True
            OldState = e.KeyPressEvent.KeyPressState
            OldKey = e.KeyPressEvent.VKey
            If e.KeyPressEvent.KeyPressState = "MAKE" Then
                ' TimeIndex is reset to 0 before the wait is computed, so the first wait of a
                ' new key is always the full RepeatTimerIntervall.
                TimeIndex = 0
                ' With TimeIndex at 0 the deadline is now + 400 ms, so a held key repeats only
                ' after that initial delay.
                RepeatTimer = Environment.TickCount + (RepeatTimerIntervall - TimeIndex)
                _repeatcount = 0
            End If
        ElseIf OldState = "MAKE" AndAlso OldKey = e.KeyPressEvent.VKey AndAlso Not ignorelist Then
            'repeat Entry Filter Here, Ignore Repeats for Navigation, Just Process Char Input
            If Environment.TickCount > RepeatTimer Then
                ' Shortens the next wait: the first repeat sets TimeIndex to 20 and the next
                ' deadline to now + 380 ms. AdjustTimeIndex shows the full sequence.
                AdjustTimeIndex(RepeatTimerIntervall)
                RepeatTimer = Environment.TickCount + (RepeatTimerIntervall - TimeIndex)
                _repeatcount = _repeatcount + 1
                repeatentryEvent = True
            End If 'repeatEntry > thresholdTime
        End If
        ' Reached by a new event or by a repeat that passed the deadline.
        If repeatentryEvent Then
            'Initialize Keyboard Event from its current state
            keyboardstate = InitKeyboardEventArgs()
            'Set the Event State
            Select Case e.KeyPressEvent.Message
                ' Only these four key messages set EventStep. Any other message leaves it at
                ' KeyboardEvent's default.
                Case MsgKbdMouseConstStructW32.WM_KEYDOWN
                    keyboardstate.EventStep = eControlStep.Down
                Case MsgKbdMouseConstStructW32.WM_KEYUP
                    keyboardstate.EventStep = eControlStep.Up
                Case MsgKbdMouseConstStructW32.WM_SYSKEYUP
                    keyboardstate.EventStep = eControlStep.Up
                Case MsgKbdMouseConstStructW32.WM_SYSKEYDOWN
                    keyboardstate.EventStep = eControlStep.Down
            End Select
            keyboardstate.VKey = e.KeyPressEvent.VKey
            ' Letters follow isLowerCase; digits and punctuation follow Shift only, so CapsLock
            ' does not turn them into the shifted symbols.
            Dim isLetterKey As Boolean = (keyboardstate.VKey >= MsgKbdMouseConstStructW32.VK_KEYA AndAlso keyboardstate.VKey <= MsgKbdMouseConstStructW32.VK_KEYZ)
            ' Example: with Caps Lock on and no Shift, VK_KEYA gives "A" and VK_KEY1 gives "1".
            ' With Shift held as well, VK_KEYA gives "a" and VK_KEY1 gives "!".
            If (isLetterKey AndAlso Me.isLowerCase) OrElse (Not isLetterKey AndAlso Not Me.ShiftDown) Then
                ' Keys with no mapping, such as function or arrow keys, yield an empty KeyChar in
                ' both branches. Subscribers must rely on VKey for those.
                keyboardstate.KeyChar = toLowChar(keyboardstate.VKey)
            Else
                keyboardstate.KeyChar = toHighChar(keyboardstate.VKey)
            End If
            keyboardstate.RepeatCount = _repeatcount
            ' The driver's KeyPressEvent travels along with the snapshot, so subscribers get both
            ' the device data and the translated state.
            inputevarg = New InputEventArg(e.KeyPressEvent, keyboardstate)
            RaiseEvent KeyBoardInputNotification(Me, inputevarg)
        End If
    End Sub

    ''' <summary>
    ''' Maps a virtual key to the unshifted character of a US layout: digits, lower-case letters,
    ''' OEM punctuation and space. Any other code returns an empty string, which PreMessageFilter
    ''' also uses to tell character keys from the rest.
    ''' </summary>
    Public Function toLowChar(ByVal k As Integer) As String

        Dim retval As String = ""
        Select Case k
            Case MsgKbdMouseConstStructW32.VK_KEY0
                retval = "0"
            Case MsgKbdMouseConstStructW32.VK_KEY1
                retval = "1"
            Case MsgKbdMouseConstStructW32.VK_KEY2
                retval = "2"
            Case MsgKbdMouseConstStructW32.VK_KEY3
                retval = "3"
            Case MsgKbdMouseConstStructW32.VK_KEY4
                retval = "4"
            Case MsgKbdMouseConstStructW32.VK_KEY5
                retval = "5"
            Case MsgKbdMouseConstStructW32.VK_KEY6
                retval = "6"
            Case MsgKbdMouseConstStructW32.VK_KEY7
                retval = "7"
            Case MsgKbdMouseConstStructW32.VK_KEY8
                retval = "8"
            Case MsgKbdMouseConstStructW32.VK_KEY9
                retval = "9"
            Case MsgKbdMouseConstStructW32.VK_KEYA
                retval = "a"
            Case MsgKbdMouseConstStructW32.VK_KEYB
                retval = "b"
            Case MsgKbdMouseConstStructW32.VK_KEYC
                retval = "c"
            Case MsgKbdMouseConstStructW32.VK_KEYD
                retval = "d"
            Case MsgKbdMouseConstStructW32.VK_KEYE
                retval = "e"
            Case MsgKbdMouseConstStructW32.VK_KEYF
                retval = "f"
            Case MsgKbdMouseConstStructW32.VK_KEYG
                retval = "g"
            Case MsgKbdMouseConstStructW32.VK_KEYH
                retval = "h"
            Case MsgKbdMouseConstStructW32.VK_KEYI
                retval = "i"
            Case MsgKbdMouseConstStructW32.VK_KEYJ
                retval = "j"
            Case MsgKbdMouseConstStructW32.VK_KEYK
                retval = "k"
            Case MsgKbdMouseConstStructW32.VK_KEYL
                retval = "l"
            Case MsgKbdMouseConstStructW32.VK_KEYM
                retval = "m"
            Case MsgKbdMouseConstStructW32.VK_KEYN
                retval = "n"
            Case MsgKbdMouseConstStructW32.VK_KEYO
                retval = "o"
            Case MsgKbdMouseConstStructW32.VK_KEYP
                retval = "p"
            Case MsgKbdMouseConstStructW32.VK_KEYQ
                retval = "q"
            Case MsgKbdMouseConstStructW32.VK_KEYR
                retval = "r"
            Case MsgKbdMouseConstStructW32.VK_KEYS
                retval = "s"
            Case MsgKbdMouseConstStructW32.VK_KEYT
                retval = "t"
            Case MsgKbdMouseConstStructW32.VK_KEYU
                retval = "u"
            Case MsgKbdMouseConstStructW32.VK_KEYV
                retval = "v"
            Case MsgKbdMouseConstStructW32.VK_KEYW
                retval = "w"
            Case MsgKbdMouseConstStructW32.VK_KEYX
                retval = "x"
            Case MsgKbdMouseConstStructW32.VK_KEYY
                retval = "y"
            Case MsgKbdMouseConstStructW32.VK_KEYZ
                retval = "z"
            Case MsgKbdMouseConstStructW32.VK_OEM_PLUS
                retval = "="
            Case MsgKbdMouseConstStructW32.VK_OEM_PERIOD
                retval = "."
            Case MsgKbdMouseConstStructW32.VK_OEM_MINUS
                retval = "-"
            Case MsgKbdMouseConstStructW32.VK_OEM_COMMA
                retval = ","
            Case MsgKbdMouseConstStructW32.VK_OEM_3
                retval = "`"
            Case MsgKbdMouseConstStructW32.VK_OEM_5
                retval = "\"
            Case MsgKbdMouseConstStructW32.VK_OEM_1
                retval = ";"
            Case MsgKbdMouseConstStructW32.VK_OEM_2
                retval = "/"
            Case MsgKbdMouseConstStructW32.VK_OEM_4
                retval = "["
            Case MsgKbdMouseConstStructW32.VK_OEM_6
                retval = "]"
            Case MsgKbdMouseConstStructW32.VK_OEM_7
                retval = "'"
            Case MsgKbdMouseConstStructW32.VK_SPACE
                retval = " "
        End Select
        Return retval

    End Function

    ''' <summary>
    ''' Shifted counterpart of toLowChar over the same key set, in the same US-layout pairs; for
    ''' example VK_KEY2 gives "@" and VK_OEM_7 gives a double quote. Space maps to a space here too,
    ''' and unmapped codes return an empty string.
    ''' </summary>
    Public Function toHighChar(ByVal k As Integer) As String

        Dim retval As String = ""
        Select Case k
            Case MsgKbdMouseConstStructW32.VK_KEY0
                retval = ")"
            Case MsgKbdMouseConstStructW32.VK_KEY1
                retval = "!"
            Case MsgKbdMouseConstStructW32.VK_KEY2
                retval = "@"
            Case MsgKbdMouseConstStructW32.VK_KEY3
                retval = "#"
            Case MsgKbdMouseConstStructW32.VK_KEY4
                retval = "$"
            Case MsgKbdMouseConstStructW32.VK_KEY5
                retval = "%"
            Case MsgKbdMouseConstStructW32.VK_KEY6
                retval = "^"
            Case MsgKbdMouseConstStructW32.VK_KEY7
                retval = "&"
            Case MsgKbdMouseConstStructW32.VK_KEY8
                retval = "*"
            Case MsgKbdMouseConstStructW32.VK_KEY9
                retval = "("
            Case MsgKbdMouseConstStructW32.VK_KEYA
                retval = "A"
            Case MsgKbdMouseConstStructW32.VK_KEYB
                retval = "B"
            Case MsgKbdMouseConstStructW32.VK_KEYC
                retval = "C"
            Case MsgKbdMouseConstStructW32.VK_KEYD
                retval = "D"
            Case MsgKbdMouseConstStructW32.VK_KEYE
                retval = "E"
            Case MsgKbdMouseConstStructW32.VK_KEYF
                retval = "F"
            Case MsgKbdMouseConstStructW32.VK_KEYG
                retval = "G"
            Case MsgKbdMouseConstStructW32.VK_KEYH
                retval = "H"
            Case MsgKbdMouseConstStructW32.VK_KEYI
                retval = "I"
            Case MsgKbdMouseConstStructW32.VK_KEYJ
                retval = "J"
            Case MsgKbdMouseConstStructW32.VK_KEYK
                retval = "K"
            Case MsgKbdMouseConstStructW32.VK_KEYL
                retval = "L"
            Case MsgKbdMouseConstStructW32.VK_KEYM
                retval = "M"
            Case MsgKbdMouseConstStructW32.VK_KEYN
                retval = "N"
            Case MsgKbdMouseConstStructW32.VK_KEYO
                retval = "O"
            Case MsgKbdMouseConstStructW32.VK_KEYP
                retval = "P"
            Case MsgKbdMouseConstStructW32.VK_KEYQ
                retval = "Q"
            Case MsgKbdMouseConstStructW32.VK_KEYR
                retval = "R"
            Case MsgKbdMouseConstStructW32.VK_KEYS
                retval = "S"
            Case MsgKbdMouseConstStructW32.VK_KEYT
                retval = "T"
            Case MsgKbdMouseConstStructW32.VK_KEYU
                retval = "U"
            Case MsgKbdMouseConstStructW32.VK_KEYV
                retval = "V"
            Case MsgKbdMouseConstStructW32.VK_KEYW
                retval = "W"
            Case MsgKbdMouseConstStructW32.VK_KEYX
                retval = "X"
            Case MsgKbdMouseConstStructW32.VK_KEYY
                retval = "Y"
            Case MsgKbdMouseConstStructW32.VK_KEYZ
                retval = "Z"
            Case MsgKbdMouseConstStructW32.VK_OEM_PLUS
                retval = "+"
            Case MsgKbdMouseConstStructW32.VK_OEM_PERIOD
                retval = ">"
            Case MsgKbdMouseConstStructW32.VK_OEM_MINUS
                retval = "_"
            Case MsgKbdMouseConstStructW32.VK_OEM_COMMA
                retval = "<"
            Case MsgKbdMouseConstStructW32.VK_OEM_3
                retval = "~"
            Case MsgKbdMouseConstStructW32.VK_OEM_5
                retval = "|"
            Case MsgKbdMouseConstStructW32.VK_OEM_1
                retval = ":"
            Case MsgKbdMouseConstStructW32.VK_OEM_2
                retval = "?"
            Case MsgKbdMouseConstStructW32.VK_OEM_4
                retval = "{"
            Case MsgKbdMouseConstStructW32.VK_OEM_6
                retval = "}"
            Case MsgKbdMouseConstStructW32.VK_OEM_7
                retval = """"
            Case MsgKbdMouseConstStructW32.VK_SPACE
                retval = " "
        End Select
        Return retval

    End Function


#End Region

#Region "Application Error Handler and Keyboard Support Methods & Subroutines"

    Private Sub Keyboard_FormClosing(ByVal sender As Object, _
        ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Detaches OnKeyPressed as soon as closing starts, so no notification is raised to a
        ' closing form.
        RemoveHandler _rawinput.KeyPressed, AddressOf OnKeyPressed
    End Sub

    ''' <summary>
    ''' Shows the message of an unhandled exception and ignores an ExceptionObject that is not an
    ''' Exception. Being Shared, it needs no form instance.
    ''' </summary>
    Private Shared Sub CurrentDomain_UnhandledException( _
        ByVal sender As Object, _
        ByVal e As UnhandledExceptionEventArgs)
        Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
        If ex Is Nothing Then
            Return
        End If
        MessageBox.Show(ex.Message)
    End Sub


    ''' <summary>
    ''' CByte requires the key code to fit in a byte. Keys values that carry modifier bits exceed
    ''' 255, so CByte throws an OverflowException for them.
    ''' </summary>
    Public Sub SimulateKeyPressEvent(ByVal k As Keys)
        'Press the key, then release it (KEYEVENTF_KEYUP = 2)
        Win32Imports.keybd_event(CByte(k), &H0, 0, &H0)
        Win32Imports.keybd_event(CByte(k), &H0, MsgKbdMouseConstStructW32.KEYEVENTF_KEYUP, &H0)
    End Sub

    ''' <summary>
    ''' Runs for command keys before normal dispatch. Returning True reports the key as handled, so
    ''' neither the base class nor the menus process it. With the custom keyboard disabled, every
    ''' key falls through to the base.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
        keyData As Keys) As Boolean

        'Command keys are swallowed while the custom keyboard handler is enabled
        If Me.CustomKeybEnabled = True Then
            If keyData = Keys.F10 Then
                Return True
            ElseIf keyData = Keys.Alt Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad0 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad1 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad2 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad3 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad4 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad5 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad6 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad7 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad8 Then
                Return True
            ElseIf keyData = Keys.LMenu Or Keys.NumPad9 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad0 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad1 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad2 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad3 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad4 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad5 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad6 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad7 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad8 Then
                Return True
            ElseIf keyData = Keys.RMenu Or Keys.NumPad9 Then
                Return True
            ElseIf keyData = Keys.Control Or Keys.F4 Then
                Return True
            ElseIf keyData = Keys.Control Or Keys.D1 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F1 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F2 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F3 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F4 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F5 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F6 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F7 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F8 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F9 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F10 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F11 Then
                Return True
            ElseIf keyData = Keys.Shift Or Keys.F12 Then
                Return True
            End If
        End If
        ' Anything not matched goes through normal command-key handling, including menu shortcuts.
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
#End Region

#Region " Asynchronous or Synchronous Invocators Timers Error Handlers etc.. "
    ''' <summary>
    ''' Runs dlg with pList on the thread that built the form. Off that thread it posts FireAsync
    ''' itself through BeginInvoke, so the second call finds itself on the UI thread and invokes
    ''' directly. The caller never waits and never sees exceptions, which go to Debug output. A
    ''' Nothing delegate does nothing.
    ''' </summary>
    Public Sub FireAsync(ByVal dlg As [Delegate], ByVal ParamArray pList As Object())
        If dlg Is Nothing Then Return

        Try
            If isMainThread() = False Then
                'Marshal the call to the UI thread
                _Target.BeginInvoke(New HandleCall(AddressOf FireAsync), {dlg, pList})
            Else
                ' DynamicInvoke takes pList as the argument array. Its length and types must match
                ' dlg's signature, or the call throws into the Catch below.
                dlg.DynamicInvoke(pList)
            End If

        Catch ex As Exception
            Debug.WriteLine(DateTime.Now.ToString & " FireAsync exception " & ex.ToString)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Thread.GetHashCode identifies the managed thread. Equality with the value saved in the
    ''' constructor means the caller runs on the constructing thread.
    ''' </summary>
    Public Function isMainThread() As Boolean
        'Is the current thread the original UI thread?
        'Used to optimize FireAsync
        If Thread.CurrentThread.GetHashCode = Me.MainThreadID Then
            Return True
        End If
        Return False
    End Function

#Region " Raw Input Events .net only Class "
    'Raw Input object that reads keyboard input from the devices
    Public NotInheritable Class RawKeybd

        ' Key press event.
        Public Event KeyPressed As DeviceEventHandler

        'Number of devices...
        Public Property NumberOfKeyboards As Integer
            Get
                Return privateNumberOfKeyboards
            End Get
            Private Set(value As Integer)
                privateNumberOfKeyboards = value
            End Set
        End Property

        ''' <summary>
        ''' When True, ProcessRawInput drops input for which InputInForeground, given the raw
        ''' header's wParam, returns False.
        ''' </summary>
        Public Property CaptureOnlyIfTopMostWindow As Boolean

        Private privateNumberOfKeyboards As Integer

        '<summary>
        'Constructor.
        '</summary>
        Public Sub New(ByVal hwnd As IntPtr)
            ' A single device entry for the generic keyboard usage. INPUTSINK makes the system
            ' deliver keyboard input to hwnd even when it is not in the foreground, so
            ' CaptureOnlyIfTopMostWindow is the only foreground filter.
            Dim rid As MsgKbdMouseConstStructW32.RawInputDevice() = New MsgKbdMouseConstStructW32.RawInputDevice(0) {}
            ' Register to receive keyboard events.
            rid(0).UsagePage = MsgKbdMouseConstStructW32.HidUsagePage.GENERIC
            rid(0).Usage = MsgKbdMouseConstStructW32.HidUsage.Keyboard
            rid(0).Flags = MsgKbdMouseConstStructW32.RawInputDeviceFlags.INPUTSINK
            rid(0).Target = hwnd

            ' A failed registration throws, so a RawInput cannot be built without a working
            ' registration.
            If Win32Imports.RegisterRawInputDevices(rid, CUInt(rid.Length), CUInt(Marshal.SizeOf(rid(0)))) = False Then
                Throw New ApplicationException("Failed to register raw input device(s).")
            End If
        End Sub

        '<summary>
        'Enumerates the raw input devices attached to the system.
        '</summary>
        Public Sub EnumerateDevices()
            Dim devicecount As UInteger
            Dim dwSize As Integer
            Dim keyid As Integer = 0

            ' The whole rebuild runs under _padLock so that ProcessKeyMessage and the locked
            ' lookup in ProcessRawInput never read a half-built list. The ids in Source count up
            ' from 0, starting with the global keyboard, in enumeration order. A rebuild after
            ' WM_DEVICECHANGE can therefore assign different ids.
            SyncLock _padLock
                ' Clear existing devices.
                _deviceList.Clear()
                keyid = 0

                ' Add the fake keyboard.
                Dim keyDeviceA As New KeyPressEvent With {
                    .DeviceName = "Global Keyboard",
                    .DeviceHandle = IntPtr.Zero,
                    .DeviceType = Win32Imports.GetDeviceType(MsgKbdMouseConstStructW32.DeviceType.RimTypekeyboard),
                    .Name = "Fake Keyboard. Some keys (ZOOM, MUTE, VOLUMEUP, VOLUMEDOWN) are sent to rawinput with a handle of zero.",
                    .Source = keyid.ToString(CultureInfo.InvariantCulture)
                }
                keyid += 1
                ' ProcessKeyMessage works only if this zero-handle entry exists, and raw input
                ' that arrives with a zero device handle is looked up under it.
                _deviceList.Add(keyDeviceA.DeviceHandle, keyDeviceA)
                ' Enumerate the devices attached to the system
                Dim numDevices = 0
                devicecount = 0
                dwSize = Marshal.SizeOf(GetType(MsgKbdMouseConstStructW32.Rawinputdevicelist))
                ' The first call, with a null buffer, only fills devicecount. A zero return means
                ' success, after which a buffer for devicecount entries is allocated and filled by
                ' the second call. A nonzero return leaves the lock and throws the last Win32
                ' error below.
                If Win32Imports.GetRawInputDeviceList(IntPtr.Zero, devicecount, CUInt(dwSize)) = 0 Then
                    Dim pRawInputDeviceList As IntPtr = Marshal.AllocHGlobal(CInt(dwSize * devicecount))
                    Win32Imports.GetRawInputDeviceList(pRawInputDeviceList, devicecount, CUInt(dwSize))

                    For i As Long = 0 To devicecount - 1
                        Dim s As UInteger = 0

                        ' The entries lie back to back, so entry i starts dwSize * i bytes into
                        ' the buffer.
                        Dim lpData As New IntPtr(pRawInputDeviceList.ToInt64() + (dwSize * i))
                        Dim rid As MsgKbdMouseConstStructW32.Rawinputdevicelist = CType(Marshal.PtrToStructure(lpData, GetType(MsgKbdMouseConstStructW32.Rawinputdevicelist)), MsgKbdMouseConstStructW32.Rawinputdevicelist)
                        ' how much memory is needed to receive the name of the device specified by the RID.hDevice handle
                        Win32Imports.GetRawInputDeviceInfo(rid.hDevice, MsgKbdMouseConstStructW32.RawInputDeviceInfo.RIDI_DEVICENAME, IntPtr.Zero, s)

                        ' s is the name size reported by the first GetRawInputDeviceInfo call. A
                        ' size of zero skips the device entirely, including its id.
                        If s > 0 Then
                            Dim deviceName As IntPtr = Marshal.AllocHGlobal(CInt(s))

                            Win32Imports.GetRawInputDeviceInfo(rid.hDevice, MsgKbdMouseConstStructW32.RawInputDeviceInfo.RIDI_DEVICENAME, deviceName, s)
                            Dim deviceselector As String = Marshal.PtrToStringAnsi(deviceName)

                            ' We are only interested in keyboard (1) or other input devices (2) that are likeley to support multiple keyboards.
                            If rid.dwType = MsgKbdMouseConstStructW32.DeviceType.RimTypekeyboard OrElse rid.dwType = MsgKbdMouseConstStructW32.DeviceType.RimTypeHid Then
                                Dim deviceDescription As String = Win32Imports.GetDeviceDescription(deviceselector)
                                Dim keyDevice As New KeyPressEvent With {
                                    .DeviceName = Marshal.PtrToStringAnsi(deviceName),
                                    .DeviceHandle = rid.hDevice,
                                    .DeviceType = Win32Imports.GetDeviceType(rid.dwType),
                                    .Name = deviceDescription,
                                    .Source = keyid.ToString(CultureInfo.InvariantCulture)
                                }
                                ' keyid advances for every keyboard or HID device, even one that
                                ' is skipped below as a duplicate handle.
                                keyid += 1
                                ' Don't overwrite the fake keyboard.
                                If Not _deviceList.ContainsKey(rid.hDevice) Then
                                    ' Only newly added devices are counted, so NumberOfKeyboards
                                    ' excludes the global keyboard entry and any duplicates.
                                    numDevices += 1
                                    _deviceList.Add(rid.hDevice, keyDevice)
                                End If
                            End If
                            ' Each name buffer is freed per device; the list buffer is freed after
                            ' the loop.
                            Marshal.FreeHGlobal(deviceName)
                        End If
                    Next
                    Marshal.FreeHGlobal(pRawInputDeviceList)

                    ' Return inside SyncLock releases the lock, and success never reaches the
                    ' throw.
                    Me.NumberOfKeyboards = numDevices
                    Return
                End If
            End SyncLock
            ' Reached only when the first GetRawInputDeviceList call failed.
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End Sub

        '<summary>
        'Processes a WM_INPUT message.
        '</summary>
        '<param name="hdevice"></param>
        Public Function ProcessRawInput(ByVal hdevice As IntPtr) As Boolean
            ' Reads the WM_INPUT data into the shared _rawBuffer, maps the sending device to its
            ' KeyPressEvent, fills in the key, the MAKE/BREAK state and the message, and raises
            ' KeyPressed. The return value tells PreMessageFilter whether the message was handled.
            ' It is False for an empty device list, a size mismatch, background input when that is
            ' filtered, the &HFF key code, or an unknown device.
            Const VK_OVERFLOW As Integer = &HFF
            Const RI_KEY_BREAK As Integer = 1
            Const RI_KEY_E0 As Integer = 2

            ' Don't do any work if there are no keyboard devices attached.
            If _deviceList.Count = 0 Then
                Return False
            End If
            Dim dwSize As Integer = 0
            ' The first call, with a null buffer, only reports the needed size in dwSize. The
            ' second call fills _rawBuffer and must return that same size.
            Win32Imports.GetRawInputData(hdevice, MsgKbdMouseConstStructW32.DataCommand.RID_INPUT, IntPtr.Zero, dwSize, Marshal.SizeOf(GetType(MsgKbdMouseConstStructW32.Rawinputheader)))
            If dwSize <> Win32Imports.GetRawInputData(hdevice, MsgKbdMouseConstStructW32.DataCommand.RID_INPUT, _rawBuffer, dwSize, Marshal.SizeOf(GetType(MsgKbdMouseConstStructW32.Rawinputheader))) Then
                Return False
            End If
            ' Bail out if not the forground application.
            If Me.CaptureOnlyIfTopMostWindow AndAlso Not Win32Imports.InputInForeground(_rawBuffer.header.wParam) Then
                Return False
            End If

            Dim key As Integer = _rawBuffer.data.keyboard.VKey
            Dim scanCode As Integer = _rawBuffer.data.keyboard.Makecode
            Dim Flags As Integer = _rawBuffer.data.keyboard.Flags

            If key = VK_OVERFLOW Then
                Return False
            End If

            ' The E0 prefix flag is what separates right Ctrl and right Alt from the left keys in
            ' VirtualKeyCorrection.
            Dim isE0BitSet As Boolean = ((Flags And RI_KEY_E0) <> 0)

            Dim keydevice As KeyPressEvent
            ' Input from a handle that is not in the list is dropped until the next enumeration
            ' adds it.
            If _deviceList.ContainsKey(_rawBuffer.header.hDevice) Then
                SyncLock _padLock
                    keydevice = _deviceList(_rawBuffer.header.hDevice)
                End SyncLock
            Else
                Return False
            End If

            ' The value 1 in Flags marks a key release (BREAK); without it the input is a press
            ' (MAKE). OnKeyPressed's repeat logic compares these exact strings.
            Dim isBreakBitSet As Boolean = ((Flags And RI_KEY_BREAK) <> 0)
            ' Must run after the second GetRawInputData call, because VirtualKeyCorrection reads
            ' the shared _rawBuffer header.
            Dim correctkey As Integer = VirtualKeyCorrection(key, isE0BitSet, scanCode)

            keydevice.KeyPressState = If(isBreakBitSet, "BREAK", "MAKE")
            keydevice.Message = _rawBuffer.data.keyboard.Message
            keydevice.VKeyName = KeyMapper.GetKeyName(correctkey).ToUpper()
            keydevice.VKey = correctkey
            RaiseEvent KeyPressed(Me, New InputEventArg(keydevice))
            Return True
        End Function

        '<summary>
        ' Handles VK_SHIFT, VK_CONTROL and VK_MENU virtual keycodes received by Rawinput.
        ' We need to correctly translate them to the left/right
        ' keycodes i.e. VK_LSHIFT, VK_RSHIFT, VK_LCONTROL and so on.
        '</summary>
        '<param name="virtualKey"></param>
        '<param name="isE0BitSet"></param>
        '<param name="makeCode"></param>
        ''' <summary>
        ''' A key message of the window system, where no raw input device reports (the global
        ''' keyboard stands for it): handed on like raw input. Shift, Ctrl and Alt count as the left
        ''' keys.
        ''' </summary>
        Public Function ProcessKeyMessage(ByVal m As Message) As Boolean
            Dim keydevice As KeyPressEvent
            SyncLock _padLock
                ' Without the global keyboard entry there is nowhere to record the key.
                ' EnumerateDevices adds that entry before it lists any real device.
                If Not _deviceList.ContainsKey(IntPtr.Zero) Then Return False
                keydevice = _deviceList(IntPtr.Zero)
            End SyncLock
            ' Masking to the low byte keeps the value within the virtual-key range that KeyMapper
            ' and OnKeyPressed work with.
            Dim key As Integer = m.WParam.ToInt32 And &HFF
            Select Case key
                Case MsgKbdMouseConstStructW32.VK_SHIFT : key = MsgKbdMouseConstStructW32.VK_LSHIFT
                Case MsgKbdMouseConstStructW32.VK_CONTROL : key = MsgKbdMouseConstStructW32.VK_LCONTROL
                Case MsgKbdMouseConstStructW32.VK_MENU : key = MsgKbdMouseConstStructW32.VK_LMENU
            End Select
            ' Key-up and sys-key-up become BREAK and every other message becomes MAKE. These are
            ' the same strings ProcessRawInput sets, so OnKeyPressed treats both paths alike.
            keydevice.KeyPressState = If(m.Msg = MsgKbdMouseConstStructW32.WM_KEYUP OrElse m.Msg = MsgKbdMouseConstStructW32.WM_SYSKEYUP, "BREAK", "MAKE")
            keydevice.Message = m.Msg
            keydevice.VKeyName = KeyMapper.GetKeyName(key).ToUpper()
            keydevice.VKey = key
            RaiseEvent KeyPressed(Me, New InputEventArg(keydevice))
            Return True
        End Function

        ''' <summary>
        ''' Turns the generic VK_SHIFT, VK_CONTROL and VK_MENU into left/right codes, relying on
        ''' _rawBuffer still holding the input ProcessRawInput just read. Example: right Ctrl
        ''' arrives as VK_CONTROL with E0 set and becomes VK_RCONTROL. Right Shift has no E0 flag,
        ''' so its scan code &amp;H36 decides instead.
        ''' </summary>
        Private Shared Function VirtualKeyCorrection(ByVal virtualKey As Integer, _
            ByVal isE0BitSet As Boolean, _
            ByVal makeCode As Integer) As Integer
            Const SCANCODE_RSHIFT As Integer = &H36
            Dim correctedVKey As Integer = virtualKey

            ' Input from the zero device handle belongs to the global keyboard. Its VK_CONTROL is
            ' reported as VK_ZOOM, and no other key is corrected.
            If _rawBuffer.header.hDevice = IntPtr.Zero Then
                If _rawBuffer.data.keyboard.VKey = MsgKbdMouseConstStructW32.VK_CONTROL Then
                    correctedVKey = CInt(MsgKbdMouseConstStructW32.VK_ZOOM)
                End If
                Return correctedVKey
            End If

            ' Check for a V_KEY that needs correcting.
            Select Case virtualKey
                Case MsgKbdMouseConstStructW32.VK_CONTROL
                    ' Correct left-right control
                    correctedVKey = CInt(If(isE0BitSet, MsgKbdMouseConstStructW32.VK_RCONTROL, MsgKbdMouseConstStructW32.VK_LCONTROL))
                Case MsgKbdMouseConstStructW32.VK_MENU
                    ' Correct left-right alt
                    correctedVKey = CInt(If(isE0BitSet, MsgKbdMouseConstStructW32.VK_RMENU, MsgKbdMouseConstStructW32.VK_LMENU))
                Case MsgKbdMouseConstStructW32.VK_SHIFT
                    ' correct left-right shift
                    correctedVKey = CInt(If(makeCode = SCANCODE_RSHIFT, MsgKbdMouseConstStructW32.VK_RSHIFT, MsgKbdMouseConstStructW32.VK_LSHIFT))
                Case Else
                    ' No change.
                    correctedVKey = virtualKey
            End Select
            Return correctedVKey
        End Function

        ''' <summary>
        ''' Signature shared by RawKeybd.KeyPressed and RawInput.KeyPressed.
        ''' </summary>
        Public Delegate Sub DeviceEventHandler(ByVal sender As Object, ByVal e As InputEventArg)

#Region "Class Scope Privates"
        ' Stores a map of keyboard device handles to KeyPressEvent objects.
        Private ReadOnly _deviceList As New Dictionary(Of IntPtr, KeyPressEvent)()
        ''' <summary>
        ''' Guards _deviceList between EnumerateDevices and the readers that take the lock.
        ''' </summary>
        Private ReadOnly _padLock As New Object()
        ' Buffer used when retrieving data.
        Private Shared _rawBuffer As MsgKbdMouseConstStructW32.InputData
#End Region

    End Class
#End Region


#Region " Configure RawInput "
    ''' <summary>
    ''' Hooked onto the form's handle. It owns the message filter and forwards key events from the
    ''' shared keyboard driver.
    ''' </summary>
    Public Class RawInput : Inherits NativeWindow
        ''' <summary>
        ''' Shared across all RawInput instances. Each constructor replaces it, so every instance's
        ''' KeyPressed, NumberOfKeyboards and filter go to the most recently built driver.
        ''' </summary>
        Private Shared _keyboardDriver As RawKeybd
        ''' <summary>
        ''' Handle returned by RegisterDeviceNotification, or IntPtr.Zero if registration failed.
        ''' </summary>
        Private ReadOnly _devNotifyHandle As IntPtr
        ''' <summary>
        ''' Interface class passed to RegisterDeviceNotification, so that WM_DEVICECHANGE arrives
        ''' for devices of that class.
        ''' </summary>
        Private Shared ReadOnly DeviceInterfaceHid As New Guid("4D1E55B2-F16F-11CF-88CB-001111000030")

        ' Event triggered on keyboard input, forwarded to the keyboard driver.
        Public Custom Event KeyPressed As RawKeybd.DeviceEventHandler
            AddHandler(ByVal value As RawKeybd.DeviceEventHandler)
                ' Subscriptions go straight to the driver's event, so RemoveHandler here detaches
                ' from that same event. Only RawKeybd raises it, which is why RaiseEvent is empty.
                AddHandler _keyboardDriver.KeyPressed, value
            End AddHandler
            RemoveHandler(ByVal value As RawKeybd.DeviceEventHandler)
                RemoveHandler _keyboardDriver.KeyPressed, value
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As InputEventArg)
            End RaiseEvent
        End Event

        ' <summary>
        'Number of devices...
        ' </summary>
        Public ReadOnly Property NumberOfKeyboards() As Integer
            Get
                Return _keyboardDriver.NumberOfKeyboards
            End Get
        End Property

        ' <summary>
        'Capture input only if a topmost window.
        ' </summary>
        Public Property CaptureOnlyIfTopMostWindow() As Boolean
            Get
                Return _keyboardDriver.CaptureOnlyIfTopMostWindow
            End Get
            Set(ByVal value As Boolean)
                _keyboardDriver.CaptureOnlyIfTopMostWindow = value
            End Set
        End Property

        Public Sub AddMessageFilter()
            ' A non-Nothing _filter means a filter is installed. Repeated calls from the
            ' constructor, the setter and OnActivated therefore install only one.
            If _filter IsNot Nothing Then
                Return
            End If
            _filter = New PreMessageFilter()
            Application.AddMessageFilter(_filter)
        End Sub

        Public Sub RemoveMessageFilter()
            If _filter Is Nothing Then
                Return
            End If
            ' Clearing the field lets a later AddMessageFilter install a new filter.
            Application.RemoveMessageFilter(_filter)
            _filter = Nothing
        End Sub

        Public Sub New()
            ' Blocks construction without a handle, because the driver registration needs one.
            Throw New NotSupportedException("Call the overloaded contructor with a Window handle.")
        End Sub

        '<summary>
        'Constructor - pass in the window handle to hook into.
        '</summary>
        '<param name="parentHandle"></param>
        Public Sub New(ByVal parentHandle As IntPtr)
            ' Hook into the Window events for the supplied window.
            AssignHandle(parentHandle)
            ' Set up the keyboard driver.
            _keyboardDriver = New RawKeybd(parentHandle)
            ' Builds the first device list before any input arrives; ProcessRawInput drops
            ' everything while the list is empty.
            _keyboardDriver.EnumerateDevices()
            _devNotifyHandle = RegisterForDeviceNotifications(parentHandle)
        End Sub

        ''' <summary>
        ''' Registers parent for device-interface arrival and removal broadcasts of the class in
        ''' DeviceInterfaceHid. Any exception is swallowed and IntPtr.Zero is returned. Either way,
        ''' the unmanaged copy of the structure is freed in Finally.
        ''' </summary>
        Private Shared Function RegisterForDeviceNotifications(ByVal parent As IntPtr) As IntPtr
            Dim result As IntPtr = IntPtr.Zero
            Dim usbNotify As New MsgKbdMouseConstStructW32.BroadcastDeviceInterface()
            ' dbcc_size must hold the structure's size for the call to accept the structure.
            usbNotify.dbcc_size = Marshal.SizeOf(usbNotify)
            usbNotify.BroadcastDeviceType = MsgKbdMouseConstStructW32.BroadcastDeviceType.DBT_DEVTYP_DEVICEINTERFACE
            usbNotify.dbcc_classguid = DeviceInterfaceHid
            Dim mem As IntPtr = IntPtr.Zero
            Try
                mem = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(MsgKbdMouseConstStructW32.BroadcastDeviceInterface)))
                Marshal.StructureToPtr(usbNotify, mem, False)
                result = Win32Imports.RegisterDeviceNotification(parent, mem, MsgKbdMouseConstStructW32.DeviceNotification.DEVICE_NOTIFY_WINDOW_HANDLE)
            Catch ex As Exception
            Finally
                Marshal.FreeHGlobal(mem)
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Also processes any WM_INPUT that reaches the window, either because the filter did not
        ''' consume it or because no filter is installed. WM_DEVICECHANGE rebuilds the device list.
        ''' Every message goes on to the base, so the form still handles it.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef message As Message)
            Const WM_INPUT As Integer = &HFF
            Const WM_DEVICECHANGE As Integer = &H219
            Select Case message.Msg
                Case WM_INPUT
                    _keyboardDriver.ProcessRawInput(message.LParam)
                Case WM_DEVICECHANGE
                    ' Device may have been added or removed.
                    _keyboardDriver.EnumerateDevices()
            End Select
            MyBase.WndProc(message)
        End Sub

        '<summary>
        'Pre-filter to handle WM_INPUT messages
        '</summary>
        Private _filter As PreMessageFilter
        Private Class PreMessageFilter : Implements IMessageFilter
            ''' <summary>
            ''' Runs for every message in the thread's loop before dispatch, and returning True
            ''' consumes the message. WM_INPUT is consumed whenever ProcessRawInput handled it, so
            ''' WndProc then never sees it. All other messages pass through.
            ''' </summary>
            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Const WM_INPUT As Integer = &HFF
                ' Without raw input the keys come as the window system's key messages; they go on
                ' to the window as well, except a menu shortcut on a character key of the custom
                ' keyboard's form: KeyProcessing has just acted on it, and the menu would act again
                ' (Mono's containers run menu shortcuts before the form's ProcessCmdKey is reached).
                Select Case m.Msg
                    Case MsgKbdMouseConstStructW32.WM_KEYDOWN, MsgKbdMouseConstStructW32.WM_KEYUP,
                         MsgKbdMouseConstStructW32.WM_SYSKEYDOWN, MsgKbdMouseConstStructW32.WM_SYSKEYUP
                        _keyboardDriver.ProcessKeyMessage(m)
                        ' The virtual key from wParam combined with the modifiers currently held,
                        ' which is the form menu shortcut lookup uses.
                        Dim keyData As Keys = CType(m.WParam.ToInt32, Keys) Or Control.ModifierKeys
                        ' Finds the form that owns the target window. Messages for other forms, or
                        ' for windows no control owns, give Nothing and pass through.
                        Dim frm As KeyboardAndMouseV3 = TryCast(Control.FromChildHandle(m.HWnd)?.FindForm, KeyboardAndMouseV3)
                        ' A defined shortcut on a key that toLowChar maps, such as a letter, is
                        ' consumed. One on a key toLowChar does not map, such as F4, goes on to
                        ' the window.
                        Return frm IsNot Nothing AndAlso frm.CustomKeybEnabled AndAlso ToolStripManager.IsShortcutDefined(keyData) AndAlso frm.toLowChar(keyData And Keys.KeyCode) <> ""
                End Select
                If m.Msg <> WM_INPUT Then
                    Return False
                End If
                Return _keyboardDriver.ProcessRawInput(m.LParam)
            End Function
        End Class
    End Class
#End Region

    ''' <summary>
    ''' Signature FireAsync posts itself through: the target delegate and its argument array.
    ''' </summary>
    Public Delegate Sub HandleCall(ByVal dlg As [Delegate], ByVal plist As Object())
End Class
