' Plays a sequence of timed bitmap frames, either decoded from an animated GIF or supplied
' directly, and can push each frame into a named property of a WinForms control. Constructors fill
' Frames and Repeat, with Initalize doing this for images, and may call Start. A 10 ms timer then
' drives MyTimerTick, which compares Environment.TickCount with FrameExpiration to advance
' ActiveFrameID and counts completed loops against Repeat. It then writes the frame into the
' control by reflection and invalidates the control. Pause, Stop and Reset share the isPaused,
' LoopCount and running flags with Start, so Start resumes rather than rewinds after a Pause.
Option Explicit On

Imports System.Drawing.Imaging
Imports System.IO
Imports System.ComponentModel

Namespace Media
Public Class Animation

    Public Class clsFrame
        ''' <summary>
        ''' Default duration in milliseconds; Initalize leaves it on the single frame of a still
        ''' image, so such a frame expires after ten seconds.
        ''' </summary>
        Public Property MilliSecondDuration As Integer = 10000
        Public Property Bitmap As Image = Nothing

        Public Sub New()

        End Sub

        Public Sub New(duration As Integer, img As Bitmap)
            MilliSecondDuration = duration
            Bitmap = img
        End Sub
    End Class

    Private LoopCount As Integer = 0
    ''' <summary>
    ''' Environment.TickCount value at which the active frame ends; set by Start and MyTimerTick but
    ''' not by Pause, so after resuming, a frame whose time ran out during the pause advances on the
    ''' first tick.
    ''' </summary>
    Private FrameExpiration As Long = 0
    ''' <summary>
    ''' Set by Pause and cleared only by Reset; while set, Start keeps the current frame and loop
    ''' count instead of rewinding to frame 0.
    ''' </summary>
    Private isPaused As Boolean = False

    Private WithEvents Ctrl As Control = Nothing
    Private CtrlProperty As String = ""
    Private WithEvents MyTimer As New Timer()

    Public Property ActiveFrameID As Integer = -1 'Defines the frame ID that is currently playing from the Animation
    Public Property ActiveFrame As clsFrame = Nothing 'Defines the frame that is currently playing from the Animation
    ''' <summary>
    ''' Frames built by Initalize always hold Bitmap instances, so the cast succeeds for them;
    ''' before any frame is selected this returns Nothing.
    ''' </summary>
    Public ReadOnly Property ActiveBitmap As Bitmap
        Get
            If ActiveFrame IsNot Nothing Then
                Return DirectCast(ActiveFrame.Bitmap, Bitmap)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property Frames() As clsFrame()

    ''' <summary>
    ''' 0 makes MyTimerTick loop without end; any other value stops playback after that many full
    ''' passes.
    ''' </summary>
    Public Property Repeat As Integer = 0 'If the Gif is set up to repeat definied number of times, this will be the retrieved value
    Public Property isRunning As Boolean = False

    ''' <summary>
    ''' The timer ticks every 10 ms regardless of frame durations, so a frame change lands up to
    ''' about one interval after FrameExpiration; it stays disabled until Start.
    ''' </summary>
    Public Sub New()
        MyTimer = New Timer()
        MyTimer.Enabled = False
        MyTimer.Interval = 10
        AddHandler MyTimer.Tick, AddressOf MyTimerTick
    End Sub

    Public Sub New(Frames() As clsFrame, bAutoStart As Boolean, Optional Repeat As Integer = 0)
        Me.New()
        Me._Frames = Frames
        Me._Repeat = Repeat
        If bAutoStart Then Start()
    End Sub

    ''' <summary>
    ''' If the file is missing, nothing is loaded, Frames stays Nothing and Start does nothing. The
    ''' Using block disposes the loaded image after Initalize, and the frames stay usable because
    ''' each is copied into its own Bitmap.
    ''' </summary>
    Public Sub New(AnimatedGifImagePath As String, Optional bAutoStart As Boolean = True)
        Me.New()

        If File.Exists(AnimatedGifImagePath) Then
            Using AnimatedGif As Image = Image.FromFile(AnimatedGifImagePath)
                Initalize(AnimatedGif, bAutoStart)
            End Using
        End If
    End Sub

    Public Sub New(AnimatedGif As Image, Optional bAutoStart As Boolean = True)
        Me.New()
        Initalize(AnimatedGif, bAutoStart)
    End Sub

    ''' <summary>
    ''' An empty property name falls back to "Image"; a name that is not a readable and writable
    ''' public property of the control throws before any frames are loaded.
    ''' </summary>
    Public Sub New(ByRef C As Control, ByRef Prop As String, AnimatedGif As Image, Optional bAutoStart As Boolean = True)

        Me.New()

        Me.Ctrl = C
        Me.CtrlProperty = Prop

        If CtrlProperty = "" Then CtrlProperty = "Image"
        If hasProperty(Me.CtrlProperty, Me.Ctrl) = False Then Throw New InvalidOperationException("Property : " & Me.CtrlProperty & " not found at control.")

        ' Removing first keeps the handler from being attached twice; errors here are ignored.
        Try
            RemoveHandler Me.Ctrl.Invalidated, AddressOf CtrlInvalidated
            AddHandler Me.Ctrl.Invalidated, AddressOf CtrlInvalidated
        Catch ex As Exception
        End Try

        Initalize(AnimatedGif, bAutoStart)
    End Sub

    Public Sub New(ByRef C As Control, ByRef Prop As String, Frames() As clsFrame, Optional bAutoStart As Boolean = True, Optional Repeat As Integer = 0)

        Me.New()

        Me.Ctrl = C
        Me.CtrlProperty = Prop

        If CtrlProperty = "" Then CtrlProperty = "Image"
        If hasProperty(Me.CtrlProperty, Me.Ctrl) = False Then Throw New InvalidOperationException("Property : " & Me.CtrlProperty & " not found at control.")

        Try
            RemoveHandler Me.Ctrl.Invalidated, AddressOf CtrlInvalidated
            AddHandler Me.Ctrl.Invalidated, AddressOf CtrlInvalidated
        Catch ex As Exception
        End Try

        Me._Frames = Frames
        Me._Repeat = Repeat
        If bAutoStart Then Start()
    End Sub

    ''' <summary>
    ''' Unlike the constructors, this neither defaults an empty Prop to "Image" nor validates it;
    ''' MyTimerTick skips the property write while CtrlProperty is empty and rechecks hasProperty on
    ''' each frame change.
    ''' </summary>
    Public Sub SetRenderControl(ByRef C As Control, ByRef Prop As String)
        Me.Ctrl = C

        Try
            RemoveHandler Me.Ctrl.Invalidated, AddressOf CtrlInvalidated
            AddHandler Me.Ctrl.Invalidated, AddressOf CtrlInvalidated
        Catch ex As Exception
        End Try

        Me.CtrlProperty = Prop
    End Sub

    ''' <summary>
    ''' Does nothing when there are no frames. A fresh start rewinds to frame 0, clears LoopCount
    ''' and times the first frame from now; after Pause it only re-enables the timer.
    ''' </summary>
    Public Sub Start()
        If _Frames IsNot Nothing Then
            If _Frames.Count > 0 Then
                If isPaused = False Then
                    Me.LoopCount = 0
                    Me._ActiveFrameID = 0
                    Me._ActiveFrame = Me._Frames(Me._ActiveFrameID)
                    FrameExpiration = Environment.TickCount + Me._ActiveFrame.MilliSecondDuration
                End If

                Me._isRunning = True
                Me.MyTimer.Enabled = True
            End If
        End If
    End Sub

    Public Sub Pause()
        Me.MyTimer.Enabled = False
        Me.isPaused = True
        Me._isRunning = False
    End Sub

    Public Sub [Stop]()
        Reset()
    End Sub

    ''' <summary>
    ''' Rewinds to frame 0, or to -1 and Nothing when there are no frames; the control is not
    ''' updated until the next frame change during playback.
    ''' </summary>
    Public Sub Reset()
        Me.MyTimer.Enabled = False
        Me.LoopCount = 0
        Me._isRunning = False
        Me.isPaused = False

        If _Frames IsNot Nothing Then
            If _Frames.Count > 0 Then
                Me._ActiveFrameID = 0
                Me._ActiveFrame = Me._Frames(Me._ActiveFrameID)
            Else
                Me._ActiveFrameID = -1
                Me._ActiveFrame = Nothing
            End If
        Else
            Me._ActiveFrameID = -1
            Me._ActiveFrame = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Uses the first frame dimension of the image for the frame count; a count of 0 gives an empty
    ''' array.
    ''' </summary>
    Private Sub Initalize(AnimatedGif As Image, Optional bAutoStart As Boolean = True)
        Dim numberOfFrames As Integer = 0
        Dim dimension As New FrameDimension(AnimatedGif.FrameDimensionsList(0))
        numberOfFrames = AnimatedGif.GetFrameCount(dimension)
        ' One slot per frame; a single-frame image gets one frame with the default duration.
        ReDim _Frames(numberOfFrames - 1)

        Dim frame As Integer

        'Gather Animation Information
        If (numberOfFrames > 1) Then
            ' The value is read as one 32-bit integer per frame at byte offset 4*i and multiplied
            ' by 10 to give MilliSecondDuration; a stored 5 for a frame gives 50 ms.
            Dim frameDelay As Byte() = AnimatedGif.GetPropertyItem(&H5100).Value
            For i As Integer = 0 To numberOfFrames - 1 Step 1
                ' New Bitmap(AnimatedGif) copies whichever frame is active, so the frame must be
                ' selected before the copy.
                AnimatedGif.SelectActiveFrame(dimension, i)
                frame = BitConverter.ToInt32(frameDelay, 4 * i) * 10

                _Frames(i) = New clsFrame(frame, New Bitmap(AnimatedGif))
            Next
        ElseIf numberOfFrames = 1 Then
            _Frames(0) = New clsFrame() With {.Bitmap = New Bitmap(AnimatedGif)}
        End If

        ' The image is re-encoded as GIF into memory, and Repeat is taken from two bytes at a
        ' fixed offset: the byte at position 11 selects offset 221 when it is 39 and 797
        ' otherwise.
        Dim mStream As MemoryStream = New MemoryStream()
        AnimatedGif.Save(mStream, ImageFormat.Gif)
        Dim encoding As Integer = 797
        mStream.Position = 11
        Dim b As Integer = mStream.ReadByte
        Select Case b
            Case 0
                encoding = 797
            Case 39
                encoding = 221
        End Select

        mStream.Position = encoding
        ' Bytes {3, 0} give Repeat 3; bytes {0, 0} give 0, so the animation loops without end.
        Dim bFileFactor(1) As Byte : mStream.Read(bFileFactor, 0, bFileFactor.Length)
        Me._Repeat = ConvertByteArrayToShort(bFileFactor)
        mStream.Close()
        mStream.Dispose()

        If bAutoStart Then Start()
    End Sub

    ''' <summary>
    ''' Combines two bytes low-first into 0..65535 and reinterprets the result as signed; any other
    ''' array length, or an error, returns 0. For example, {16, 1} gives 16 + 256 = 272.
    ''' </summary>
    Private Function ConvertByteArrayToShort(A2B As Byte()) As Short
        Dim intValue As Integer
        ConvertByteArrayToShort = Nothing

        Try
            If A2B.Length <> 2 Then Return Nothing

            intValue = A2B(0) + A2B(1) * 256
            Return ConvertUnsignedInt16ToShort(intValue)
        Catch ex As Exception
        End Try
    End Function

    Private Function ConvertUnsignedInt16ToShort(Value As Integer) As Short
        Dim lRange As Integer = 65536
        Dim lMax As Integer = 32767

        ' Error 6 raises the Visual Basic overflow error for values outside 0..65535; values above
        ' 32767 wrap to negative, so 65535 becomes -1.
        If (Value < 0 OrElse Value >= lRange) Then Error 6
        If (Value <= lMax) Then
            Return CType(Value, Short)
        Else
            Return CType(Value - lRange, Short)
        End If

    End Function

    ''' <summary>
    ''' True only for a public property with both a getter and a setter; a Nothing control gives
    ''' False.
    ''' </summary>
    Private Function hasProperty(ByVal PropertyName As String, ByVal obj As Control, Optional ByVal FullTypeName As String = "") As Boolean
        If obj Is Nothing Then Return False
        Dim PI As Reflection.PropertyInfo = Nothing

        PI = obj.GetType().GetProperty(PropertyName)

        If PI IsNot Nothing Then
            If (PI.CanRead = True) And (PI.CanWrite = True) Then
                Return True
            End If

            Return False
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Controls are written through TypeDescriptor with a case-insensitive name lookup, and other
    ''' objects through Type.InvokeMember. For a non-Control object the DirectCast throws, which is
    ''' caught and leaves isControl False.
    ''' </summary>
    Private Sub SetPropertyFromPropertyName(ByVal PropertyName As String, PropertyValue As Object, ByRef Obj As Object, Optional ByVal FullTypeName As String = "")
        If Obj Is Nothing Then Exit Sub
        Dim isControl As Boolean = False
        Try
            If DirectCast(Obj, Control) IsNot Nothing Then isControl = True
        Catch ex As Exception
        End Try
        Dim PropDesc As PropertyDescriptor
        If isControl = False Then
            Dim ObjType As Type = Obj.GetType()
            ObjType.InvokeMember(PropertyName, System.Reflection.BindingFlags.SetProperty, Nothing, Obj, New Object() {PropertyValue})
        Else
            PropDesc = TypeDescriptor.GetProperties(Obj).Find(PropertyName, True)
            PropDesc.SetValue(Obj, PropertyValue)
        End If
    End Sub
    ''' <summary>
    ''' Skips work while the owning form is minimized, and a control with no form exits at the
    ''' Nothing check. When the form has an active MDI child, the timer is disposed and replaced by
    ''' a new 10 ms timer, re-enabled only if playback is running. Because MyTimerTick invalidates
    ''' the control itself, this rebuild follows every frame change in that situation.
    ''' </summary>
    Private Sub CtrlInvalidated(sender As Object, e As InvalidateEventArgs)
        Try
            If DirectCast(sender, Control).FindForm.WindowState = FormWindowState.Minimized Then Exit Sub
        Catch ex As Exception
        End Try

        Dim frm As Form = DirectCast(sender, Control).FindForm
        If frm Is Nothing Then Exit Sub
        Dim f As Form = frm.ActiveMdiChild
        If f IsNot Nothing Then
            Try
                MyTimer.Enabled = False
                RemoveHandler MyTimer.Tick, AddressOf MyTimerTick
                MyTimer.Dispose()
                MyTimer = New Timer()
                MyTimer.Interval = 10
                AddHandler MyTimer.Tick, AddressOf MyTimerTick

                If Me._isRunning Then Me.MyTimer.Enabled = True
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Advances only once the current frame has expired, and LoopCount grows on the last frame.
    ''' With Repeat 2, the first pass wraps to frame 0 and the second stops the timer with the last
    ''' frame still active. That frame is still written to the control and the control invalidated.
    ''' </summary>
    Private Sub MyTimerTick(sender As Object, e As EventArgs)

        If Me._isRunning = True Then
            If Environment.TickCount >= FrameExpiration Then
                If Me._ActiveFrameID = _Frames.Count - 1 Then
                    Me.LoopCount += 1
                    If (Me.LoopCount < Me._Repeat) Or Me._Repeat = 0 Then
                        Me._ActiveFrameID = 0
                    Else
                        Me._isRunning = False
                        Me.MyTimer.Enabled = False
                    End If
                Else
                    Me._ActiveFrameID += 1
                End If

                Me._ActiveFrame = Me._Frames(Me._ActiveFrameID)
                Me.FrameExpiration = Environment.TickCount + Me._ActiveFrame.MilliSecondDuration


                If CtrlProperty = "" = False And Ctrl Is Nothing = False Then
                    If hasProperty(Me.CtrlProperty, Me.Ctrl) = True Then
                        Me.SetPropertyFromPropertyName(Me.CtrlProperty, Me._ActiveFrame.Bitmap, Me.Ctrl)
                        Ctrl.Invalidate()
                    End If
                End If
            End If
        End If

    End Sub

End Class
End Namespace
