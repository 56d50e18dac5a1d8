''' <summary>
''' A media transport bar that holds the play state, speed step, volume, mute flag, position, length
''' and title, shows them on its child controls VOL, PROG, Title and five state buttons, and reports
''' changes through events. Host writes through the public properties and user input from the
''' buttons, VOL and PROG go through the same private setters, which skip unchanged values before
''' raising the matching event. The table aStates gives, for each state, the ImageIndex of each
''' button, and Control_Click ignores a button whose index is 0. Mouse movement or hover over the
''' child controls present at construction raises ControlActive.
''' </summary>
<System.Serializable()> _
Public Class MediaControlBar

#Region "FIELDS AND DECLARATIONS"
    <Flags()> _
    Public Enum MediaControlState As Integer
        Rewinding = 0
        Stopped = 1
        Paused = 2
        Playing = 3
        FastForwarding = 4
        None = 5
    End Enum
    ''' <summary>
    ''' Rows are indexed by MediaControlState value (0 to 5) and columns by position in m_Controls;
    ''' each cell is the ImageIndex SetState gives that button.
    ''' </summary>
    Private aStates(,) As Integer
    ''' <summary>
    ''' The order RW, SP, PS, PL, FF must match the columns of aStates.
    ''' </summary>
    Private m_Controls As List(Of TorvoNor.SpecialButton)
    Private m_Buttons As List(Of Object)
    Private imgMute As Image
    Private imgNoMute As Image
    Private m_Mute As Boolean = False
    Private m_State As MediaControlState = MediaControlState.None
    Private m_Volume As Int32 = 100
    Private m_Title As String = ""
    Private m_Length As Long = 100
    Private m_Position As Long = 50
    Private m_SpeedFactor As Int32 = 1
#End Region

#Region "EVENTS"
    Public Event MuteChanged(isMute As Boolean)
    Public Event PositionChanged(newPosition As Long)
    Public Event StateChanged(newState As MediaControlState)
    Public Event MediaLengthChanged(newLength As Long)
    Public Event VolumeChanged(newVolume As Int32)
    Public Event ControlActive()
#End Region

#Region "PROPERTIES"
    Public Property SpeedFactor As Int32
        Get
            Return m_SpeedFactor
        End Get
        Set(value As Int32)
            If value.Equals(m_SpeedFactor) Then Return
            m_SpeedFactor = value
        End Set
    End Property
    Public Property State As MediaControlState
        Get
            Return m_State
        End Get
        Set(value As MediaControlState)
            ' Equal values return here, so the speed-increment branch of SetState is reached only
            ' through Control_Click.
            If value.Equals(m_State) Then Return
            SetState(value)
        End Set
    End Property
    Public Property isMute() As Boolean
        Get
            Return m_Mute
        End Get
        Set(value As Boolean)
            If value.Equals(m_Mute) Then Return
            SetMute(value)
        End Set
    End Property
    Public Property Volume() As Int32
        Get
            Return m_Volume
        End Get
        Set(value As Int32)
            If value.Equals(m_Volume) Then Return
            Vol_Changed(value)
        End Set
    End Property
    Public Property Length As Int64
        Get
            Return m_Length
        End Get
        Set(value As Int64)
            If value.Equals(m_Length) Then Return
            m_Length = value
            ' Keeps the progress bar's maximum in step with the media length before notifying
            ' listeners.
            PROG.MaxValue = value
            RaiseEvent MediaLengthChanged(m_Length)
        End Set
    End Property
    Public Property Position() As Int64
        Get
            Return m_Position
        End Get
        Set(value As Int64)
            If value.Equals(m_Position) Then Return
            Pos_Changed(value)
        End Set
    End Property
    Public Property MediaTitle() As String
        Get
            Return m_Title
        End Get
        Set(value As String)
            m_Title = value
            Title.Text = (m_Title & " ")
        End Set
    End Property
#End Region

    Public Sub New()
        InitializeComponent()
        ' Example: Stopped is row 1, {0,0,0,1,0}, so only PL gets a nonzero index and is the only
        ' button Control_Click acts on; in Rewinding (row 0) RW gets index 2 and PL gets 0.
        Me.aStates = {{2, 1, 1, 0, 1}, {0, 0, 0, 1, 0}, {0, 1, 0, 1, 0}, _
                      {1, 1, 1, 0, 1}, {1, 1, 1, 0, 2}, {1, 1, 1, 1, 1}}
        m_Controls = New List(Of TorvoNor.SpecialButton)
        m_Controls.Add(RW) : m_Controls.Add(SP)
        m_Controls.Add(PS) : m_Controls.Add(PL)
        m_Controls.Add(FF)

        ' User changes in VOL and PROG land in the same private setters that the public properties
        ' use.
        AddHandler VOL.VolumeChangedEventHandler, AddressOf VolChanged
        AddHandler VOL.MuteToggledEventHandler, AddressOf MuteToggledChanged
        AddHandler PROG.ValueChanged, AddressOf Pos_Changed
        Dim ctrl As Object
        For Each ctrl In Me.Controls
            ' Removing before adding keeps each handler attached once even if this registration
            ' runs again.
            RemoveHandler CType(ctrl, Control).MouseMove, AddressOf Me.ctrl_mouseover
            RemoveHandler CType(ctrl, Control).MouseHover, AddressOf Me.ctrl_mousehover
            AddHandler CType(ctrl, Control).MouseMove, AddressOf Me.ctrl_mouseover
            AddHandler CType(ctrl, Control).MouseHover, AddressOf Me.ctrl_mousehover
        Next

        VOL.Volume = m_Volume
        ' m_State starts as None, so this call takes the full branch of SetState, setting all five
        ' button images and raising StateChanged during construction.
        SetState(MediaControlState.Stopped)

    End Sub

    Private Sub ctrl_mouseover(sender As Object, e As MouseEventArgs)

        RaiseEvent ControlActive()

    End Sub

    Private Sub ctrl_mousehover(sender As Object, e As EventArgs)

        RaiseEvent ControlActive()

    End Sub

#Region "PRIVATE METHODE STATE/MUTE/VOLUME"

    Private Sub SetState(stState As MediaControlState)
        Dim idx As Int32 = CInt(stState)

        If Not m_State = stState Then
            ' Leaving a state resets the speed step and clears the RW or FF caption so an old
            ' speed label does not stay visible.
            m_SpeedFactor = 1
            If m_State = MediaControlState.Rewinding Then RW.Text = ""

            If m_State = MediaControlState.FastForwarding Then FF.Text = ""

            For j = 0 To 4
                m_Controls(j).ImageIndex = aStates(idx, j)

            Next

            m_State = stState

            RaiseEvent StateChanged(m_State)


        ElseIf stState = MediaControlState.Rewinding Or stState = MediaControlState.FastForwarding Then
            ' Repeating Rewinding or FastForwarding raises the step: from 1 a second click gives 2
            ' and the caption "2x", a third gives "3x", with no upper limit in this code.
            m_SpeedFactor += 1
            If stState = MediaControlState.Rewinding Then RW.Text = m_SpeedFactor & "x"

            If stState = MediaControlState.FastForwarding Then FF.Text = m_SpeedFactor & "x"
        End If


    End Sub
    Private Sub SetMute(newMute As Boolean)
        If Not newMute = m_Mute Then
            m_Mute = newMute
            VOL.isMuted = m_Mute

            RaiseEvent MuteChanged(m_Mute)

        End If


    End Sub
    Private Sub Vol_Changed(newVol As Int32)
        If newVol = m_Volume Then Return
        m_Volume = newVol

        ' Writing back only when the values differ means a value that came from VOL is not pushed
        ' back into it.
        If Not VOL.Volume = newVol Then
            VOL.Volume = newVol
            VOL.Invalidate()
        End If

        RaiseEvent VolumeChanged(m_Volume)


    End Sub
    Private Sub Pos_Changed(newpos As Int64)
        If newpos = m_Position Then Return

        ' While the state is None a new position is refused, PROG is set back to the stored
        ' position, and no PositionChanged is raised.
        If Not m_State = MediaControlState.None Then
            m_Position = newpos
            If Not PROG.Value = newpos Then PROG.Value = newpos

            RaiseEvent PositionChanged(m_Position)

        ElseIf Not PROG.Value = m_Position Then
            PROG.Value = m_Position
        End If


    End Sub

    Private Sub VolChanged(sender As Object, newvol As Int32)
        Vol_Changed(newvol)
    End Sub
    Private Sub MuteToggledChanged(sender As Object, muted As Boolean)
        If muted Then
            SetMute(True)
        Else
            SetMute(False)
        End If
    End Sub
#End Region

#Region "CONTROL_CLICK"

    Private Sub Control_Click(sender As Object, e As EventArgs) Handles PS.Click, PL.Click, SP.Click, RW.Click, FF.Click
        ' sender is late bound; a button at ImageIndex 0 in the current aStates row does nothing
        ' when clicked.
        If sender.imageindex <> 0 Then
            ' Tag is read as the button's target state number; a click on the current state only
            ' matters for RW and FF, where SetState raises the speed step.
            If Not CInt(sender.tag) = m_State Then
                SetState(sender.tag)
            ElseIf m_State = MediaControlState.FastForwarding Or m_State = MediaControlState.Rewinding Then
                SetState(sender.tag)
            End If
        End If


    End Sub
#End Region

End Class
