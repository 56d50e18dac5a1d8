' A label-like control that fades its text in and out. It paints the text into a bitmap, shows
' that bitmap on a borderless topmost form placed over the control's screen position, and steps
' the form's opacity from a timer. Fade or CrossFade builds the form and starts the timer; a
' cross-fade also builds a second form holding a snapshot of another control. fadetimer then moves
' Status through FADEIN, PAUSE and FADEOUT back to IDLE, raising the matching events along the
' way. FadeIn and FadeOut only restart the timer, so they do nothing until Fade or CrossFade has
' created the form and timer.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

<ToolboxBitmap(GetType(FadingLabel))> _
Public Class FadingLabel

    ''' <summary>
    ''' Control whose snapshot is cross-faded against the label; it is hidden once the label is
    ''' fully shown and made visible again when the fade-out ends.
    ''' </summary>
    Dim m_UnderObject As System.Windows.Forms.Control = Nothing

    Dim m_Text As String

    ''' <summary>
    ''' Topmost form carrying the rendered text bitmap; each InitForm disposes the previous instance
    ''' and its background image, then builds a new one.
    ''' </summary>
    Dim m_Form As myForm = Nothing

    ''' <summary>
    ''' Second form for cross-fades; it holds a picture of m_UnderObject and fades in the opposite
    ''' direction to m_Form.
    ''' </summary>
    Dim m_CrossForm As myForm = Nothing

    ''' <summary>
    ''' Created by the first InitForm and reused afterwards; its Tick handler is attached only at
    ''' creation, so repeated fades do not stack handlers.
    ''' </summary>
    Dim m_Timer As Timer = Nothing
    ''' <summary>
    ''' Filled from DisplayRectangle in Control_Paint and read by FormLoading to size the fading
    ''' form.
    ''' </summary>
    Dim pos_rect As RectangleF
    Dim m_Autofade As Boolean = True
    Dim Status As FadeFlag = FadeFlag.IDLE
    Dim intTransitionStep As Integer
    Dim bFadeEnabled As Boolean
    Dim iPause As Integer
    ''' <summary>
    ''' Tick count at which PAUSE ends; zero means no deadline is set, so PAUSE keeps waiting.
    ''' </summary>
    Dim EndTime As Long
    Dim m_Interval As Integer = 1

    ''' <summary>
    ''' Text drawn by Control_Paint; it holds m_Text only while InitForm takes its snapshot and is
    ''' emptied afterwards.
    ''' </summary>
    Dim RenderText As String = ""

    Dim m_CrossFade As Boolean = False

    Dim m_HideCtrlWhenDone As Boolean = True
    Dim m_BringCtrlToFront As Boolean = True

    ''' <summary>
    ''' Screen position of the label's top-left corner, recomputed before each fade and used to
    ''' place the fading form.
    ''' </summary>
    Friend p As Point

    ''' <summary>
    ''' Handler lists behind the four custom events below.
    ''' </summary>
    Private FaderStarteventshandlers As New ArrayList()
    Private FaderFinisheventshandlers As New ArrayList()
    Private FaderPauseeventshandlers As New ArrayList()
    Private FaderContinueeventshandlers As New ArrayList()

    Property ffHideCtrlWhenDone As Boolean
        Get
            Return m_HideCtrlWhenDone
        End Get
        Set(ByVal Value As Boolean)
            m_HideCtrlWhenDone = Value
        End Set
    End Property

    Property ffBringCtrlToFront As Boolean
        Get
            Return m_BringCtrlToFront
        End Get
        Set(ByVal Value As Boolean)
            m_BringCtrlToFront = Value
        End Set
    End Property

    Property ffText() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            m_Text = Value
        End Set
    End Property

    Property ffAutoFade() As Boolean
        Get
            Return m_Autofade
        End Get
        Set(ByVal Value As Boolean)
            m_Autofade = Value
        End Set
    End Property

    ReadOnly Property ffStatus() As FadeFlag
        Get
            Return Status
        End Get
    End Property

    Property ffDisplayPause() As Integer
        Get
            Return iPause
        End Get
        Set(ByVal Value As Integer)
            iPause = Value
        End Set
    End Property

    Property ffUnderObject() As System.Windows.Forms.Control
        Get
            Return m_UnderObject
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            m_UnderObject = Value
        End Set
    End Property

    ''' <summary>
    ''' This is a property that sets the value in Milliseconds for each fading step
    ''' </summary>
    Property ffTransitionTime() As Integer
        Get
            Return m_Interval
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values fall back to 1 ms rather than being clamped, so both 0 and 5000
            ' give 1.
            If Value <= 0 Or Value > 1000 Then m_Interval = 1 : Return
            m_Interval = Value
        End Set
    End Property

    Private Sub FadingLabel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
    End Sub

    ''' <summary>
    ''' Value in % that renders steps in transition effects.
    ''' </summary>
    Property ffTransitionStep() As Integer
        Get
            Return intTransitionStep
        End Get
        Set(ByVal Value As Integer)

            ' Out-of-range values reset to 10 rather than being clamped, while the constructor
            ' starts at 4; each tick moves opacity by Value/100, so a step of 4 needs about 25
            ' ticks to go from 0 to 1.
            If Value < 1 Or Value > 50 Then intTransitionStep = 10 : Return

            intTransitionStep = Value

        End Set

    End Property

    ''' <summary>
    ''' Remove - add mehtods of the FaderStarted event
    ''' </summary>
    Custom Event FaderStarted As FaderStart

        RemoveHandler(ByVal value As FaderStart)
            Me.FaderStarteventshandlers.Remove(value)
        End RemoveHandler
        AddHandler(ByVal value As FaderStart)
            Me.FaderStarteventshandlers.Add(value)
        End AddHandler
        RaiseEvent(ByVal myself As Object, ByVal CrossFade As Boolean)
            Dim eventhandler As FaderStart
            ' Handlers run from a copy of the list, so a handler may add or remove handlers while
            ' the event is raised; the sender passed is always Me, whatever myself holds.
            For Each eventhandler In Me.FaderStarteventshandlers.ToArray()
                eventhandler.Invoke(Me, CrossFade)
            Next
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Remove - add mehtods of the FaderFinished event
    ''' </summary>
    Custom Event FaderFinished As FaderFinish

        RemoveHandler(ByVal value As FaderFinish)
            Me.FaderFinisheventshandlers.Remove(value)
        End RemoveHandler

        AddHandler(ByVal value As FaderFinish)
            Me.FaderFinisheventshandlers.Add(value)
        End AddHandler

        RaiseEvent(ByVal myself As Object, ByVal CrossFade As Boolean)
            Dim eventhandler As FaderFinish
            For Each eventhandler In Me.FaderFinisheventshandlers.ToArray()
                eventhandler.Invoke(Me, CrossFade)
            Next
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Remove - add mehtods of the FaderPaused event
    ''' </summary>
    Custom Event FaderPaused As FaderPause

        RemoveHandler(ByVal value As FaderPause)
            Me.FaderPauseeventshandlers.Remove(value)

        End RemoveHandler

        AddHandler(ByVal value As FaderPause)
            Me.FaderPauseeventshandlers.Add(value)

        End AddHandler

        RaiseEvent(ByVal myself As Object, ByVal CrossFade As Boolean)
            Dim eventhandler As FaderPause
            For Each eventhandler In Me.FaderPauseeventshandlers.ToArray()

                eventhandler.Invoke(Me, CrossFade)

            Next
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Remove - add mehtods of the FaderContinued event
    ''' </summary>
    Custom Event FaderContinued As FaderContinue

        RemoveHandler(ByVal value As FaderContinue)
            Me.FaderContinueeventshandlers.Remove(value)

        End RemoveHandler

        AddHandler(ByVal value As FaderContinue)
            Me.FaderContinueeventshandlers.Add(value)

        End AddHandler

        RaiseEvent(ByVal myself As Object, ByVal CrossFade As Boolean)
            Dim eventhandler As FaderContinue
            For Each eventhandler In Me.FaderContinueeventshandlers.ToArray()

                eventhandler.Invoke(Me, CrossFade)

            Next
        End RaiseEvent
    End Event

    Sub Fade()
        ' Calls made while a fade is running are ignored; Parent must be set, because the form is
        ' placed at the label's screen position.
        If Me.Status = FadeFlag.IDLE Then
            p = Me.Parent.PointToScreen(Me.Location)

            If m_BringCtrlToFront Then

                Me.Visible = True
                Me.BringToFront()
            End If

            ' With ffAutoFade off, the form is built but left at zero opacity with the timer off,
            ' so Status stays IDLE until FadeIn is called; FaderStarted is raised in both cases.
            Me.InitForm()

            If m_Autofade Then
                m_CrossFade = False
                Me.Status = FadeFlag.FADEIN

                m_Timer.Enabled = True
                m_Form.Show()
            End If

            RaiseEvent FaderStarted(Me, False)

        End If

    End Sub

    Sub CrossFade(ByVal UnderObject As System.Windows.Forms.Control)
        ' The under control is stored even when the call is ignored because a fade is already
        ' running.
        m_UnderObject = UnderObject

        If Me.Status = FadeFlag.IDLE Then
            p = Me.Parent.PointToScreen(Me.Location)

            If m_BringCtrlToFront Then
                Me.Visible = True
                Me.BringToFront()
            End If

            ' InitForm must run first: showing m_Form fires its Load handler, which positions it,
            ' and InitCrossForm then copies that position.
            InitForm()
            InitCrossForm()

            If m_Autofade Then
                m_CrossFade = True
                Me.Status = FadeFlag.FADEIN

                m_Form.BringToFront()

                m_Timer.Enabled = True
                m_Form.Show()
            End If

            RaiseEvent FaderStarted(Me, True)

        End If

    End Sub

    Enum FadeFlag
        FADEIN
        FADEOUT
        PAUSE
        IDLE

    End Enum

    Sub New()
        InitializeComponent()

        ' Defaults are a 4 % step, 1 ms per tick, a 1000 ms pause and auto-fade on.
        Me.Status = FadeFlag.IDLE

        Me.intTransitionStep = 4

        m_Interval = 1

        Me.iPause = 1000
        Me.m_Autofade = True
    End Sub

    Private Sub FadingLabel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        p = Me.Parent.PointToScreen(Me.Location)
    End Sub

    ''' <summary>
    ''' Attached only during InitForm's snapshot; it also refreshes pos_rect and p, which
    ''' FormLoading reads when the new form loads.
    ''' </summary>
    Private Sub Control_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim cFont As Font = Me.Font
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        Dim r As RectangleF = Me.DisplayRectangle

        With Me
            pos_rect = Me.DisplayRectangle

            p = Me.Parent.PointToScreen(Me.Location)
        End With
        Dim sf As New StringFormat
        Dim br As New SolidBrush(Me.ForeColor)
        ' Text too long for the rectangle is trimmed with an ellipsis instead of overflowing.
        sf.Trimming = StringTrimming.EllipsisPath

        e.Graphics.DrawString(Me.RenderText, cFont, br, r, sf)
        br.Dispose()
        sf.Dispose()

    End Sub

    Sub AbortFader()
        ' Acts only while a fade is active; dropping opacity to 0 makes the next FADEOUT tick pass
        ' the 0.1 test and finish at once, still raising FaderFinished.
        If Status <> FadeFlag.IDLE Then

            Me.Status = FadeFlag.FADEOUT

            EndTime = Environment.TickCount

            m_Form.Opacity = 0.0

        End If
    End Sub

    Private Sub fadetimer(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case Me.Status
            Case FadeFlag.FADEIN
                EndTime = 0
                ' Opacity rises by the step until it reaches 1, then the text holds for iPause ms;
                ' the cross form and under control are hidden at that moment, leaving only the
                ' label's form.
                If m_Form.Opacity >= 1.0 Then
                    m_Form.Opacity = 1.0

                    Me.Status = FadeFlag.PAUSE
                    EndTime = Environment.TickCount + iPause

                    If m_CrossFade Then
                        m_CrossForm.Opacity = 0.0
                        m_CrossForm.Visible = False

                        If m_UnderObject IsNot Nothing Then
                            Try
                                m_UnderObject.Visible = False
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                    RaiseEvent FaderPaused(Me, m_CrossFade)

                Else
                    EndTime = 0
                    m_Form.Opacity = m_Form.Opacity + intTransitionStep / 100.0
                    If m_CrossFade Then
                        m_CrossForm.Opacity = m_CrossForm.Opacity - intTransitionStep / 100.0
                    End If
                End If
            Case FadeFlag.FADEOUT
                ' Fade-out ends once opacity is 0.1 or less, so the last partial step is skipped;
                ' the form is then closed, and for a cross-fade the under control is shown again
                ' before the snapshot form is closed.
                If m_Form.Opacity <= 0.1 Then
                    m_Timer.Enabled = False
                    m_Form.Opacity = 0.0
                    m_Form.Visible = False
                    m_Form.Close()
                    If m_CrossFade Then
                        m_CrossForm.Opacity = 1.0

                        If m_UnderObject IsNot Nothing Then
                            Try
                                m_UnderObject.Visible = True

                            Catch ex As Exception
                            End Try

                        End If

                        m_CrossForm.Visible = False
                        m_CrossForm.Close()
                    End If

                    ' With ffHideCtrlWhenDone set, the label itself is also sent back and hidden.
                    If m_HideCtrlWhenDone Then
                        Me.SendToBack()
                        Me.Visible = False
                    End If

                    ' Status returns to IDLE before FaderFinished is raised, so a handler can
                    ' start a new Fade straight away.
                    Me.Status = FadeFlag.IDLE

                    RaiseEvent FaderFinished(Me, m_CrossFade)
                Else
                    m_Form.Opacity = m_Form.Opacity - intTransitionStep / 100.0
                    If m_CrossFade Then
                        m_CrossForm.Opacity = m_CrossForm.Opacity + intTransitionStep / 100.0
                    End If
                End If
            Case FadeFlag.PAUSE
                ' The pause ends only when the deadline has passed, a deadline is set and
                ' auto-fade is on; with auto-fade off the text stays shown until FadeOut is
                ' called.
                If Environment.TickCount >= EndTime And EndTime <> 0 AndAlso m_Autofade Then
                    RaiseEvent FaderContinued(Me, m_CrossFade)
                    Me.Status = FadeFlag.FADEOUT
                End If
        End Select
    End Sub

    Private Sub FormLoading(ByVal sender As Object, ByVal e As System.EventArgs)

        ' sender is late-bound; the form is placed at the label's screen point and sized to its
        ' display rectangle.
        sender.top = p.Y
        sender.left = p.X
        sender.width = pos_rect.Width
        sender.height = pos_rect.Height
    End Sub

    Private Sub InitCrossForm()
        ' The previous cross form and its snapshot bitmap are disposed before a new one is made.
        If m_CrossForm IsNot Nothing Then
            Dim oldImage As Image = m_CrossForm.BackgroundImage
            m_CrossForm.Dispose()
            If oldImage IsNot Nothing Then oldImage.Dispose()
            m_CrossForm = Nothing
        End If
        m_CrossForm = New myForm()
        m_CrossForm.BackColor = Color.Black
        Dim b As Bitmap = Nothing
        Dim xwidth As Integer
        Dim xheight As Integer
        ' If the under control is Nothing, has zero size or cannot be drawn, the error is
        ' swallowed and the cross form stays plain black.
        Try
            xwidth = m_UnderObject.Width
            xheight = m_UnderObject.Height

            b = New Bitmap(xwidth, xheight)
            m_UnderObject.DrawToBitmap(b, New Rectangle(0, 0, xwidth, xheight))
        Catch ex As Exception
        End Try

        If b IsNot Nothing Then
            m_CrossForm.BackgroundImage = b
        End If

        ' Sized to the label, not to the under control, so a larger snapshot is cropped around its
        ' centre by the form's Center image layout.
        m_CrossForm.Width = Me.Width
        m_CrossForm.Height = Me.Height
        m_CrossForm.Opacity = 1.0
        m_CrossForm.Activate()
        m_CrossForm.Visible = True

        m_CrossForm.Top = m_Form.Top
        m_CrossForm.Left = m_Form.Left

    End Sub

    Private Sub InitForm()

        ' The old form's background bitmap is disposed separately, after the form itself.
        If m_Form IsNot Nothing Then
            RemoveHandler m_Form.Load, AddressOf FormLoading
            Dim oldImage As Image = m_Form.BackgroundImage
            m_Form.Dispose()
            If oldImage IsNot Nothing Then oldImage.Dispose()
            m_Form = Nothing
        End If
        m_Form = New myForm()

        ' A form cannot take a transparent back colour, so black is used in that case.
        If Me.BackColor = Color.Transparent Then
            m_Form.BackColor = Color.Black
        Else
            m_Form.BackColor = Me.BackColor
        End If

        AddHandler m_Form.Load, AddressOf FormLoading

        ' The label is hidden while its text is painted into the bitmap, then shown again with
        ' RenderText empty, so the text appears only on the fading form.
        Me.Visible = False

        Me.RenderText = Me.m_Text

        AddHandler Me.Paint, AddressOf Me.Control_Paint
        Me.Refresh()

        Dim bm As New Bitmap(Me.Width + 0, Me.Height + 0)
        Me.DrawToBitmap(bm, New Rectangle(0, 0, Me.Width + 0, Me.Height + 0))

        Me.RenderText = ""
        Me.Refresh()

        RemoveHandler Me.Paint, AddressOf Me.Control_Paint

        Me.Visible = True

        m_Form.BackgroundImage = bm

        m_Form.Activate()
        m_Form.Visible = True

        ' The timer is stopped and its interval reapplied on every InitForm, so a change to
        ' ffTransitionTime takes effect at the next fade.
        If m_Timer Is Nothing Then
            m_Timer = New Timer()
            m_Timer.Enabled = False
            AddHandler m_Timer.Tick, AddressOf fadetimer
        End If

        m_Timer.Enabled = False

        m_Timer.Interval = Me.m_Interval

    End Sub

    Sub FadeOut()
        ' Without a live form and timer from an earlier Fade or CrossFade there is nothing to
        ' animate, so the call is ignored.
        If m_Form Is Nothing OrElse m_Form.IsDisposed OrElse m_Timer Is Nothing Then Exit Sub

        Me.Status = FadeFlag.FADEOUT
        m_Timer.Enabled = True
        m_Form.Show()
    End Sub

    Sub FadeIn()
        ' Restarts fade-in on the existing form, for example after Fade with ffAutoFade off;
        ' m_CrossFade keeps its previous value.
        If m_Form Is Nothing OrElse m_Form.IsDisposed OrElse m_Timer Is Nothing Then Exit Sub
        Me.Status = FadeFlag.FADEIN

        m_Timer.Enabled = True
        m_Form.Show()

    End Sub

#Region "Raise Events"

    Delegate Sub FaderStart(ByVal myself As Object, ByVal CrossFade As Boolean)
    Delegate Sub FaderFinish(ByVal myself As Object, ByVal CrossFade As Boolean)
    Delegate Sub FaderPause(ByVal myself As Object, ByVal CrossFade As Boolean)
    Delegate Sub FaderContinue(ByVal myself As Object, ByVal CrossFade As Boolean)
#End Region

    Friend Class myForm
        Inherits Form

        ''' <summary>
        ''' Starts hidden, borderless, topmost, outside the taskbar and fully transparent, so it can
        ''' sit over the label unseen until the timer raises its opacity.
        ''' </summary>
        Public Sub New()
            Me.Visible = False
            Me.AutoScaleMode = Windows.Forms.AutoScaleMode.None

            Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
            Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Hide
            Me.BackgroundImageLayout = Windows.Forms.ImageLayout.Center
            Me.ClientSize = New System.Drawing.Size(Size)
            Me.ControlBox = False
            Me.ImeMode = Windows.Forms.ImeMode.Off
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.IsMdiContainer = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "Fader Form"
            Me.ShowIcon = False
            Me.ShowInTaskbar = False

            Me.Opacity = 0.0
            Me.TopMost = True

        End Sub

        ''' <summary>
        ''' Sets the form's Region to a figure inset by radius pixels from each edge, clipping the
        ''' outer border of the window on every paint.
        ''' </summary>
        Private Sub ExtendedDraw(ByVal e As PaintEventArgs)
            Dim radius As Integer = 2

            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim path As New GraphicsPath()
            path.StartFigure()
            path.AddLine(radius, radius, Me.Width - radius * 2, radius)
            path.AddLine(Me.Width - radius, radius, Me.Width - radius, _
                Me.Height - radius * 2)
            path.AddLine(Me.Width - radius, Me.Height - radius, radius, _
                Me.Height - radius)
            path.AddLine(radius, Me.Height - radius, radius, radius)
            path.CloseFigure()
            Me.Region = New Region(path)
            path.Dispose()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            ExtendedDraw(e)
        End Sub

    End Class


End Class
