Namespace Global.TorvoNor

    ''' <summary>
    ''' A label whose text fades in, stays TimeWait ms and (with AutoFade) fades out again.
    ''' Messages given to EnqueMessage are shown one after the other.
    ''' </summary>
    Public Class FadingLabelPanel
        Inherits Control

        ''' <summary>
        ''' The four states of one message: IDLE has no message in progress, FADEIN raises _Alpha to
        ''' 255, PAUSE holds full opacity, and FADEOUT lowers _Alpha to 0 before the next queued
        ''' message is taken.
        ''' </summary>
        Public Enum FadeFlag
            IDLE
            FADEIN
            PAUSE
            FADEOUT
        End Enum

        ''' <summary>
        ''' Each Tick runs one Fade step. The timer is stopped when the queue runs empty in
        ''' NextMessage, by Abort, and at full opacity when AutoFade is off and nothing is queued.
        ''' </summary>
        Private WithEvents _Timer As New Timer
        Private ReadOnly _Queue As New Queue(Of FadeMessage)
        ''' <summary>
        ''' Opacity of the text, from 0 to 255. At 0, OnPaint draws no text.
        ''' </summary>
        Private _Alpha As Integer = 0
        ''' <summary>
        ''' Milliseconds spent in PAUSE so far, counted one timer interval per tick. It is reset
        ''' each time a fade-in reaches 255.
        ''' </summary>
        Private _Waited As Integer = 0

        ''' <summary>
        ''' When False, the pause only ends if another message is waiting. With an empty queue the
        ''' timer stops and the text stays at full opacity.
        ''' </summary>
        Public Property AutoFade As Boolean = True
        ''' <summary>Hides the label once its messages have faded out.</summary>
        Public Property AutoHide As Boolean = False
        ''' <summary>Brings the label in front of its siblings when a message starts.</summary>
        Public Property MakeMeTopMostFist As Boolean = False
        ''' <summary>
        ''' Each tick moves _Alpha by StepSize * 8. The default 4 gives 32 per tick, so a fade-in
        ''' takes 8 ticks (256 capped to 255), about 160 ms at the 20 ms interval.
        ''' </summary>
        Public Property StepSize As Integer = 4
        ''' <summary>
        ''' Pause length in milliseconds. With the 20 ms interval, 800 ms is 40 PAUSE ticks.
        ''' </summary>
        Public Property TimeWait As Integer = 800
        Public Property TextAlign As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property NormalMessageForeColor As Color = Color.Navy
        Public Property ErrorMessageForeColor As Color = Color.Red
        ''' <summary>
        ''' Read-only from outside. The class writes the backing field _Status directly.
        ''' </summary>
        Public ReadOnly Property Status As FadeFlag = FadeFlag.IDLE

        ''' <summary>
        ''' Also the amount added to _Waited on each PAUSE tick, so changing it keeps TimeWait in
        ''' milliseconds.
        ''' </summary>
        Public Property Interval As Integer
            Get
                Return _Timer.Interval
            End Get
            Set(value As Integer)
                _Timer.Interval = value
            End Set
        End Property

        Public Property Label As String
            Get
                Return Text
            End Get
            Set(value As String)
                ' The repaint draws the new text at the current _Alpha.
                Text = value
                Invalidate()
            End Set
        End Property

        Public Sub New()
            ' UserPaint with AllPaintingInWmPaint routes all drawing through OnPaintBackground and
            ' OnPaint. Double buffering covers the repaint on every tick.
            ' SupportsTransparentBackColor allows a BackColor with alpha below 255.
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
            _Timer.Interval = 20
        End Sub

        ''' <summary>
        ''' Queues a message; it is shown in the error colour when isError is set.
        ''' </summary>
        Public Sub EnqueMessage(m As String, isError As Boolean)
            _Queue.Enqueue(New FadeMessage(m, isError))
            ' A message only starts at once when idle. Otherwise it waits until the current one
            ' fades out to 0, which calls NextMessage.
            If _Status = FadeFlag.IDLE Then NextMessage()
        End Sub

        Private Sub NextMessage()
            ' An empty queue ends the sequence: back to IDLE, timer stopped and, with AutoHide,
            ' hidden.
            If _Queue.Count = 0 Then
                _Status = FadeFlag.IDLE
                _Timer.Stop()
                If AutoHide Then Visible = False
                Return
            End If
            Dim m As FadeMessage = _Queue.Dequeue
            ' The colour is set before Label, so the invalidate from Label already uses it.
            ForeColor = If(m.isError, ErrorMessageForeColor, NormalMessageForeColor)
            Label = m.Message
            FadeIn()
        End Sub

        Public Sub FadeIn()
            If AutoHide Then Visible = True
            If MakeMeTopMostFist Then BringToFront()
            ' Always restarts from 0, even over text that is currently visible.
            _Alpha = 0
            _Status = FadeFlag.FADEIN
            _Timer.Start()
        End Sub

        Public Sub FadeOut()
            ' Fades from whatever _Alpha is now, without resetting it.
            _Status = FadeFlag.FADEOUT
            _Timer.Start()
        End Sub

        Public Sub Abort()
            _Timer.Stop()
            ' Queued messages are dropped and the text disappears at once. Text and Visible are
            ' left as they are.
            _Queue.Clear()
            _Status = FadeFlag.IDLE
            _Alpha = 0
            Invalidate()
        End Sub

        ''' <summary>
        ''' One step of the fading (the timer calls it every Interval ms).
        ''' </summary>
        Public Sub Fade()
            ' Called directly, it advances only one step. In IDLE it only repaints.
            Select Case _Status
                Case FadeFlag.FADEIN
                    ' For example, 224 + 32 = 256 is capped to 255, which ends the fade-in.
                    _Alpha = System.Math.Min(255, _Alpha + StepSize * 8)
                    If _Alpha = 255 Then
                        _Waited = 0
                        _Status = FadeFlag.PAUSE
                        If Not AutoFade AndAlso _Queue.Count = 0 Then _Timer.Stop()
                    End If
                Case FadeFlag.PAUSE
                    _Waited += _Timer.Interval
                    ' For example, with TimeWait 800 and Interval 20 the switch comes on the 40th
                    ' PAUSE tick, provided AutoFade is on or a message is queued.
                    If _Waited >= TimeWait AndAlso (AutoFade OrElse _Queue.Count > 0) Then _Status = FadeFlag.FADEOUT
                Case FadeFlag.FADEOUT
                    _Alpha = System.Math.Max(0, _Alpha - StepSize * 8)
                    ' Reaching 0 starts the next queued message or goes back to IDLE.
                    If _Alpha = 0 Then NextMessage()
            End Select
            Invalidate()
        End Sub

        Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
            Fade()
        End Sub

        ''' <summary>
        ''' A transparent label shows the colour of what holds it.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            ' A partly transparent BackColor is not blended. The control is filled flat with the
            ' parent's BackColor instead.
            If BackColor.A < 255 AndAlso Parent IsNot Nothing Then
                e.Graphics.Clear(Parent.BackColor)
            Else
                MyBase.OnPaintBackground(e)
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Text = "" OrElse _Alpha = 0 Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
            ' Only the horizontal part of TextAlign is used, since VerticalCenter is always set.
            ' Left needs no flag.
            Select Case TextAlign
                Case ContentAlignment.MiddleCenter, ContentAlignment.TopCenter, ContentAlignment.BottomCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter
                Case ContentAlignment.MiddleRight, ContentAlignment.TopRight, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
            End Select
            ' The text colour is ForeColor's RGB with the current _Alpha as its alpha.
            Using b As New SolidBrush(Color.FromArgb(_Alpha, ForeColor))
                TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, b.Color, flags)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' A FadingLabelPanel as a tool strip item (the main window's status message).
    ''' </summary>
    Public Class FadingLabelPanelItem
        Inherits ToolStripControlHost

        Public Sub New()
            MyBase.New(New FadingLabelPanel)
        End Sub

        Public ReadOnly Property Panel As FadingLabelPanel
            Get
                ' The cast holds because the constructor always hosts a FadingLabelPanel.
                Return DirectCast(Control, FadingLabelPanel)
            End Get
        End Property

        ''' <summary>
        ''' The properties and methods of the item hold no state of their own. Each one reads,
        ''' writes or calls the hosted panel.
        ''' </summary>
        Public Property AutoFade As Boolean
            Get
                Return Panel.AutoFade
            End Get
            Set(value As Boolean)
                Panel.AutoFade = value
            End Set
        End Property
        Public Property StepSize As Integer
            Get
                Return Panel.StepSize
            End Get
            Set(value As Integer)
                Panel.StepSize = value
            End Set
        End Property
        Public Property TimeWait As Integer
            Get
                Return Panel.TimeWait
            End Get
            Set(value As Integer)
                Panel.TimeWait = value
            End Set
        End Property
        Public Property Interval As Integer
            Get
                Return Panel.Interval
            End Get
            Set(value As Integer)
                Panel.Interval = value
            End Set
        End Property
        Public Property Label As String
            Get
                Return Panel.Label
            End Get
            Set(value As String)
                Panel.Label = value
            End Set
        End Property
        Public Property NormalMessageForeColor As Color
            Get
                Return Panel.NormalMessageForeColor
            End Get
            Set(value As Color)
                Panel.NormalMessageForeColor = value
            End Set
        End Property
        Public Property ErrorMessageForeColor As Color
            Get
                Return Panel.ErrorMessageForeColor
            End Get
            Set(value As Color)
                Panel.ErrorMessageForeColor = value
            End Set
        End Property
        ''' <summary>
        ''' Overloads hides the host item's TextAlign, so this value changes how the panel draws.
        ''' </summary>
        Public Overloads Property TextAlign As ContentAlignment
            Get
                Return Panel.TextAlign
            End Get
            Set(value As ContentAlignment)
                Panel.TextAlign = value
            End Set
        End Property
        Public ReadOnly Property Status As FadingLabelPanel.FadeFlag
            Get
                Return Panel.Status
            End Get
        End Property

        Public Sub EnqueMessage(m As String, isError As Boolean)
            Panel.EnqueMessage(m, isError)
        End Sub
        Public Sub FadeIn()
            Panel.FadeIn()
        End Sub
        Public Sub FadeOut()
            Panel.FadeOut()
        End Sub
        Public Sub Fade()
            Panel.Fade()
        End Sub
        Public Sub Abort()
            Panel.Abort()
        End Sub

    End Class

End Namespace
