' Holds the editor's current painting state behind IPaintSettings: colours, character set, edit
' tool, modes, held modifier keys, saved area and cursor. Every change is announced through a
' matching event carrying the old and new value. Each property setter follows one pattern: it
' ignores a value equal to the stored one, stores the new value, copies persisted defaults into
' oSettings and calls Save, raises the event, then pumps pending input with DoEvents. Assigning
' PluginToolModeSettings is the exception; it tries to activate the mode and drives the enabled
' flag and the start and finish events. UpdatePaintSettingsFromProgramSettings loads persisted
' values in, and CopyInterface clones part of the state into a new instance.
Imports ANSI_Editor
Imports ANSI_Editor.GlobalSupport

Public Class PaintSettings
    Implements IPaintSettings

    ''' <summary>
    ''' Callback with no arguments and no result; SetSetFocus accepts only delegates of exactly this
    ''' type.
    ''' </summary>
    Public Delegate Sub SetFocusDelegate()

    Private _SetFocus As SetFocusDelegate

    ''' <summary>
    ''' Forwards a focus request to whatever callback was stored through SetSetFocus; with none
    ''' stored the call does nothing.
    ''' </summary>
    Public Sub SetFocus() Implements IPaintSettings.SetFocus
        If _SetFocus IsNot Nothing Then
            _SetFocus.Invoke()
        End If
    End Sub

    Public Property SetSetFocus As System.Delegate Implements IPaintSettings.SetSetFocus
        Get
            Return _SetFocus
        End Get
        Set(value As System.Delegate)
            ' DirectCast throws InvalidCastException for any other delegate type, even one with
            ' the same signature, while assigning Nothing clears the callback.
            _SetFocus = DirectCast(value, SetFocusDelegate)
        End Set
    End Property

    ''' <summary>
    ''' Backing flag shared by three paths: PluginToolModeSettings sets it from the activation
    ''' result, PlugInToolModeEnabledRestricted writes it directly without raising any event, and
    ''' PlugInToolModeEnabled only reads it.
    ''' </summary>
    Private _PlugInToolModeEnabled As Boolean
    'Most code really shouldn't check whether PlugInToolMode is enabled or not
    'almost all checks, SHOULD be checking whether a specific tool is enabled or not
    'or checking PaintSettings.PluginToolModeSettings IsNot Nothing to see
    'if any plugin is active
    Friend Property PlugInToolModeEnabledRestricted As Boolean
        Get
            Return _PlugInToolModeEnabled
        End Get
        Set(value As Boolean)
            _PlugInToolModeEnabled = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only view of the flag for interface callers; it can be False while
    ''' PluginToolModeSettings holds a mode that failed activation or was suspended.
    ''' </summary>
    ReadOnly Property PlugInToolModeEnabled As Boolean Implements IPaintSettings.PlugInToolModeEnabled
        Get
            Return _PlugInToolModeEnabled
        End Get
    End Property

    ''' <summary>
    ''' Only builds a mode around the tool; it is neither stored nor activated until the caller
    ''' assigns it to PluginToolModeSettings.
    ''' </summary>
    Public Function GetNewPluginToolModeSettings(t As ANSI_Editor.ISelectionTool) As ANSI_Editor.IPluginToolMode Implements IPaintSettings.GetNewPluginToolModeSettings
        Return New PlugInToolMode(t)
    End Function

    Private _PluginToolModeSettings As IPluginToolMode
    Public Property PluginToolModeSettings As IPluginToolMode Implements IPaintSettings.PluginToolModeSettings
        Get
            Return _PluginToolModeSettings
        End Get
        Set(value As IPluginToolMode)
            ' Reassigning the same mode is ignored, so activation and the events run once per
            ' actual change.
            If Object.Equals(_PluginToolModeSettings, value) = False Then
                Dim oldMode As IPluginToolMode = _PluginToolModeSettings
                _PluginToolModeSettings = value
                If value IsNot Nothing Then
                    ' AndAlso short-circuits, so isValid and Suspended are read only after
                    ' ValidateAndActivate(True) returns True. Example: going from no mode to a
                    ' valid, unsuspended mode gives enabled True, then PlugInToolModeNowEnabled,
                    ' then PluginToolModeSettingsChanged(Nothing, newMode). A mode that fails any
                    ' check is still stored but leaves the flag False.
                    If value.ValidateAndActivate(True) AndAlso value.isValid AndAlso Not value.Suspended Then
                        _PlugInToolModeEnabled = True
                        RaiseEvent PlugInToolModeNowEnabled()
                    Else
                        _PlugInToolModeEnabled = False
                    End If
                ElseIf oldMode IsNot Nothing AndAlso _PlugInToolModeEnabled Then
                    _PlugInToolModeEnabled = False
                    RaiseEvent PlugInToolModeFinished()
                End If
                ' Raised last on every real change, after the enabled flag and the start or finish
                ' event are settled, so handlers see the final state.
                RaiseEvent PluginToolModeSettingsChanged(oldMode, value)
            End If
        End Set
    End Property

#Region "Event definitions"
    ''' <summary>
    ''' These three events are declared only on this class, not on IPaintSettings, so handlers must
    ''' hold a PaintSettings reference to subscribe.
    ''' </summary>
    Public Event PluginToolModeSettingsChanged(oldMode As IPluginToolMode, newMode As IPluginToolMode)
    Public Event PlugInToolModeNowEnabled()
    Public Event PlugInToolModeFinished()
#End Region

    ''' <summary>
    ''' Old and new values travel as Object, so handlers cast them back to the property's own type
    ''' (Boolean, Short, Byte, String, Integer or Cursor).
    ''' </summary>
    Public Event BlinkOnChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.BlinkOnChanged
    Public Event ForeColorChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.ForeColorChanged
    Public Event BackColorChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.BackColorChanged
    Public Event CharSetChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.CharSetChanged
    Public Event EditToolChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.EditToolChanged
    Public Event ShowGridChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.ShowGridChanged
    Public Event InsertModeOnChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.InsertModeOnChanged
    Public Event UseAltColorsChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.UseAltColorsChanged
    Public Event UseIceColorsChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.UseIceColorsChanged
    Public Event InFontDrawModeChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.InFontDrawModeChanged
    ''' <summary>
    ''' Unlike the events around it, this event and the CopyArea property are not part of
    ''' IPaintSettings.
    ''' </summary>
    Public Event CopyAreaChanged(oldValue As System.Windows.Forms.Screen, newValue As System.Windows.Forms.Screen)
    ''' <summary>
    ''' Besides the old and new pages, carries SavedAreaLocation as it stands at the moment
    ''' SavedAreaData changes.
    ''' </summary>
    Public Event SavedAreaChanged(oldValue As IScreenCharPage, newValue As IScreenCharPage, SavedAreaLocation As System.Drawing.Point) Implements IPaintSettings.SavedAreaChanged
    Public Event TabStopSizeChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.TabStopSizeChanged
    Public Event PauseTimerChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.PauseTimerChanged
    Public Event GlobalCursorChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.GlobalCursorChanged
    Public Event CtrlKeyHoldDownChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.CtrlKeyHoldDownChanged
    Public Event AltKeyHoldDownChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.AltKeyHoldDownChanged
    Public Event ShiftKeyHoldDownChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.ShiftKeyHoldDownChanged

    Public Event FontManagerActiveChanged(oldValue As Object, newValue As Object)
    Public Event FontManagerEditModeChanged(oldValue As Object, newValue As Object)
    Public Event FontManagerCopyCharModeChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.FontManagerCopyCharModeChanged
    Public Event TransparencyChanged(oldValue As Object, newValue As Object) Implements IPaintSettings.TransparencyChanged

    ''' <summary>
    ''' BlinkOn's setter never writes to oSettings, although UpdatePaintSettingsFromProgramSettings
    ''' reads it from DefaultBlinkOn.
    ''' </summary>
    Private _BlinkOn As Boolean
    Public Property BlinkOn As Boolean Implements IPaintSettings.BlinkOn
        Get
            Return _BlinkOn
        End Get
        Set(value As Boolean)
            ' Pattern shared by every change-raising setter below: an equal value returns early,
            ' so a no-op assignment causes no event, no save and no message pumping.
            If _BlinkOn.Equals(value) = False Then
                Dim oldValue As Boolean = _BlinkOn
                _BlinkOn = value
                RaiseEvent BlinkOnChanged(oldValue, value)

                ' When GetInputState reports queued mouse or keyboard input, DoEvents processes it
                ' before the setter returns. Any handler wired to that input, including one that
                ' sets properties here, can therefore run at this point.
                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _ForeColor As Short
    Public Property ForeColor As Short Implements IPaintSettings.ForeColor
        Get
            Return _ForeColor
        End Get
        Set(value As Short)
            If _ForeColor.Equals(value) = False Then
                Dim oldValue As Short = _ForeColor
                _ForeColor = value
                ' The value is persisted before the event is raised, so handlers reading oSettings
                ' already see the new default. Every real change writes the settings file through
                ' Save.
                oSettings.DefaultForeColor = value
                oSettings.Save()
                RaiseEvent ForeColorChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _BackColor As Short
    Public Property BackColor As Short Implements IPaintSettings.BackColor
        Get
            Return _BackColor
        End Get
        Set(value As Short)
            If _BackColor.Equals(value) = False Then
                Dim oldValue As Short = _BackColor
                _BackColor = value

                oSettings.DefaultBackColor = value
                oSettings.Save()

                RaiseEvent BackColorChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _CharSet As Byte
    Public Property CharSet As Byte Implements IPaintSettings.CharSet
        Get
            Return _CharSet
        End Get
        Set(value As Byte)
            If _CharSet.Equals(value) = False Then
                Dim oldValue As Byte = _CharSet
                _CharSet = value
                oSettings.DefaultCharSet = value
                oSettings.Save()
                RaiseEvent CharSetChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _EditTool As String
    Public Property EditTool As String Implements IPaintSettings.EditTool
        Get
            Return _EditTool
        End Get
        Set(value As String)
            ' String.Equals accepts Nothing on either side, so switching between Nothing and a
            ' tool name counts as a change and raises the event.
            If String.Equals(_EditTool, value) = False Then
                Dim oldValue As String = _EditTool
                _EditTool = value
                oSettings.DefaultEditTool = value
                oSettings.Save()
                RaiseEvent EditToolChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _ShowGrid As Boolean
    Public Property ShowGrid As Boolean Implements IPaintSettings.ShowGrid
        Get
            Return _ShowGrid
        End Get
        Set(value As Boolean)
            If _ShowGrid.Equals(value) = False Then
                Dim oldValue As Boolean = _ShowGrid
                _ShowGrid = value
                oSettings.DefaultShowGrid = value
                oSettings.Save()
                RaiseEvent ShowGridChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _InsertModeOn As Boolean
    Public Property InsertModeOn As Boolean Implements IPaintSettings.InsertModeOn
        Get
            Return _InsertModeOn
        End Get
        Set(value As Boolean)
            If _InsertModeOn.Equals(value) = False Then
                Dim oldValue As Boolean = _InsertModeOn
                _InsertModeOn = value
                oSettings.DefaultInsertMode = value
                oSettings.Save()

                RaiseEvent InsertModeOnChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _UseAltColors As Boolean
    Public Property UseAltColors As Boolean Implements IPaintSettings.UseAltColors
        Get
            Return _UseAltColors
        End Get
        Set(value As Boolean)
            If _UseAltColors.Equals(value) = False Then
                Dim oldValue As Boolean = _UseAltColors
                _UseAltColors = value
                oSettings.DefaultAlternateColors = value
                oSettings.Save()
                RaiseEvent UseAltColorsChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _UseIceColors As Boolean
    Public Property UseIceColors As Boolean Implements IPaintSettings.UseIceColors
        Get
            Return _UseIceColors
        End Get
        Set(value As Boolean)
            If _UseIceColors.Equals(value) = False Then
                Dim oldValue As Boolean = _UseIceColors
                _UseIceColors = value
                oSettings.DefaultIceColors = value
                oSettings.Save()
                RaiseEvent UseIceColorsChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every property from here to the end of the class, this one is kept in memory only and
    ''' never written to oSettings.
    ''' </summary>
    Private _InFontDrawMode As Boolean
    Public Property InFontDrawMode As Boolean Implements IPaintSettings.InFontDrawMode
        Get
            Return _InFontDrawMode
        End Get
        Set(value As Boolean)
            If _InFontDrawMode.Equals(value) = False Then
                Dim oldValue As Boolean = _InFontDrawMode
                _InFontDrawMode = value
                RaiseEvent InFontDrawModeChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _SavedAreaLocation As System.Drawing.Point
    ''' <summary>
    ''' Setting the location raises no event and leaves SavedAreaData untouched. Assign it before
    ''' SavedAreaData, because SavedAreaChanged reports whatever location is stored at that moment.
    ''' </summary>
    Public Property SavedAreaLocation As Drawing.Point Implements IPaintSettings.SavedAreaLocation
        Get
            Return _SavedAreaLocation
        End Get
        Set(value As Drawing.Point)
            _SavedAreaLocation = value
        End Set
    End Property
    Private _SavedAreaData As IScreenCharPage
    Public Property SavedAreaData As IScreenCharPage Implements IPaintSettings.SavedAreaData
        Get
            Return _SavedAreaData
        End Get
        Set(value As IScreenCharPage)
            ' The comparison is against the stored ScreenCharPage built from the previous
            ' assignment, not against the object the caller passed last time.
            If Object.Equals(_SavedAreaData, value) = False Then
                Dim oldValue As IScreenCharPage = Nothing
                If _SavedAreaData IsNot Nothing Then
                    ' The old value sent to handlers is a new ScreenCharPage built from the stored
                    ' page, not the stored object itself; it stays Nothing when nothing was
                    ' stored.
                    oldValue = New ScreenCharPage(_SavedAreaData)
                End If
                If value Is Nothing Then
                    _SavedAreaData = Nothing
                Else
                    ' Stored as a new ScreenCharPage built from the argument, while the event
                    ' below passes the caller's own object as the new value.
                    _SavedAreaData = New ScreenCharPage(value)
                End If
                RaiseEvent SavedAreaChanged(oldValue, value, _SavedAreaLocation)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _CopyArea As System.Windows.Forms.Screen
    Public Property CopyArea As Screen
        Get
            Return _CopyArea
        End Get
        Set(value As Screen)
            ' Object.Equals handles Nothing on either side, so clearing the copy area to Nothing
            ' still raises CopyAreaChanged with the previous Screen.
            If Object.Equals(_CopyArea, value) = False Then
                Dim oldValue As Screen = _CopyArea
                _CopyArea = value
                RaiseEvent CopyAreaChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _TabStopSize As Int32
    Public Property TabStopSize As Integer Implements IPaintSettings.TabStopSize
        Get
            Return _TabStopSize
        End Get
        Set(value As Integer)
            ' Any Integer is accepted here, including zero and negative sizes; no range is
            ' enforced by this setter.
            If value.Equals(_TabStopSize) = False Then
                Dim oldvalue As Integer = _TabStopSize
                _TabStopSize = value
                RaiseEvent TabStopSizeChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Simply used as a signal that the blink timer on any control should be paused or unpaused
    ''' </summary>
    Private _PauseTimer As Boolean
    Public Property PauseTimer As Boolean Implements IPaintSettings.PauseTimer
        Get
            Return _PauseTimer
        End Get
        Set(value As Boolean)
            If _PauseTimer.Equals(value) = False Then
                Dim oldValue As Boolean = _PauseTimer
                _PauseTimer = value
                RaiseEvent PauseTimerChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _GlobalCursor As System.Windows.Forms.Cursor
    ''' <summary>
    ''' Simply allows any control to update a defined cursor
    ''' </summary>
    Public Property GlobalCursor As System.Windows.Forms.Cursor Implements IPaintSettings.GlobalCursor
        Get
            Return _GlobalCursor
        End Get
        Set(value As System.Windows.Forms.Cursor)
            ' Clearing the cursor to Nothing counts as a change, so handlers receive the previous
            ' cursor and Nothing.
            If Object.Equals(_GlobalCursor, value) = False Then
                Dim oldValue As System.Windows.Forms.Cursor = _GlobalCursor
                _GlobalCursor = value
                RaiseEvent GlobalCursorChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class resets the key-held flags by itself, so each stays True until some
    ''' caller sets it back to False.
    ''' </summary>
    Private _CtrlKeyHoldDown As Boolean
    Public Property CtrlKeyHoldDown As Boolean Implements IPaintSettings.CtrlKeyHoldDown
        Get
            Return _CtrlKeyHoldDown
        End Get
        Set(value As Boolean)
            If _CtrlKeyHoldDown.Equals(value) = False Then
                Dim oldvalue As Boolean = _CtrlKeyHoldDown
                _CtrlKeyHoldDown = value
                RaiseEvent CtrlKeyHoldDownChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _AltKeyHoldDown As Boolean
    Public Property AltKeyHoldDown As Boolean Implements IPaintSettings.AltKeyHoldDown
        Get
            Return _AltKeyHoldDown
        End Get
        Set(value As Boolean)
            If _AltKeyHoldDown.Equals(value) = False Then
                Dim oldvalue As Boolean = _AltKeyHoldDown
                _AltKeyHoldDown = value
                RaiseEvent AltKeyHoldDownChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _ShiftKeyHoldDown As Boolean
    Public Property ShiftKeyHoldDown As Boolean Implements IPaintSettings.ShiftKeyHoldDown
        Get
            Return _ShiftKeyHoldDown
        End Get
        Set(value As Boolean)
            If _ShiftKeyHoldDown.Equals(value) = False Then
                Dim oldvalue As Boolean = _ShiftKeyHoldDown
                _ShiftKeyHoldDown = value
                RaiseEvent ShiftKeyHoldDownChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FontManagerActive and FontManagerEditMode, together with their events, are also outside
    ''' IPaintSettings and reachable only through this class.
    ''' </summary>
    Private _FontManagerActive As Boolean
    Public Property FontManagerActive As Boolean
        Get
            Return _FontManagerActive
        End Get
        Set(value As Boolean)
            If _FontManagerActive.Equals(value) = False Then
                Dim oldvalue As Boolean = _FontManagerActive
                _FontManagerActive = value
                RaiseEvent FontManagerActiveChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _FontManagerEditMode As Boolean
    Public Property FontManagerEditMode As Boolean
        Get
            Return _FontManagerEditMode
        End Get
        Set(value As Boolean)
            If _FontManagerEditMode.Equals(value) = False Then
                Dim oldvalue As Boolean = _FontManagerEditMode
                _FontManagerEditMode = value
                RaiseEvent FontManagerEditModeChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _FontManagerCopyCharMode As Boolean
    Public Property FontManagerCopyCharMode As Boolean Implements IPaintSettings.FontManagerCopyCharMode
        Get
            Return _FontManagerCopyCharMode
        End Get
        Set(value As Boolean)
            If _FontManagerCopyCharMode.Equals(value) = False Then
                Dim oldvalue As Boolean = _FontManagerCopyCharMode
                _FontManagerCopyCharMode = value
                RaiseEvent FontManagerCopyCharModeChanged(oldvalue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    Private _Transparency As Boolean
    Public Property Transparency As Boolean Implements IPaintSettings.Transparency
        Get
            Return _Transparency
        End Get
        Set(value As Boolean)
            If _Transparency.Equals(value) = False Then
                Dim oldValue As Boolean = _Transparency
                _Transparency = value
                RaiseEvent TransparencyChanged(oldValue, value)

                If Win32Imports.GetInputState() Then System.Windows.Forms.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Updates certain paint settings from active settings stored in settings file
    ''' </summary>
    ''' <param name="s"></param>
    Public Sub UpdatePaintSettingsFromProgramSettings(s As Object) Implements IPaintSettings.UpdatePaintSettingsFromProgramSettings
        ' DirectCast throws InvalidCastException if s is not a Settings. A Nothing argument passes
        ' the cast and then fails on the first property read below.
        Dim s2 As Settings = DirectCast(s, Settings)
        ' Each assignment goes through the normal setter, so only values that differ raise their
        ' event, and each persisted one that differs writes oSettings and calls Save again, once
        ' per property. Example: if only ForeColor and ShowGrid differ, exactly two events fire
        ' and Save runs twice.
        Me.ForeColor = s2.DefaultForeColor
        Me.BackColor = s2.DefaultBackColor
        Me.InsertModeOn = s2.DefaultInsertMode
        Me.ShowGrid = s2.DefaultShowGrid
        Me.EditTool = s2.DefaultEditTool
        Me.CharSet = s2.DefaultCharSet
        Me.UseAltColors = s2.DefaultAlternateColors
        Me.UseIceColors = s2.DefaultIceColors
        ' Loaded last. Because the BlinkOn setter does not persist, this value comes from the file
        ' but a later change to it is never saved back.
        Me.BlinkOn = s2.DefaultBlinkOn
    End Sub

    ''' <summary>
    ''' Make new instance of another interface to this
    ''' </summary>
    Public Function CopyInterface() As IPaintSettings Implements IPaintSettings.CopyInterface
        ' The new instance starts with 0, False and Nothing in every field and has no handlers
        ' attached, so the change events raised by the assignments below reach no one.
        Dim newcs As IPaintSettings = New PaintSettings
        ' Persisted setters still run in full on the copy. Any value that differs from the default
        ' (for example a ForeColor of 7 against 0) is written to oSettings again and triggers
        ' another Save.
        newcs.ForeColor = Me.ForeColor
        newcs.BackColor = Me.BackColor
        newcs.CharSet = Me.CharSet
        newcs.ShowGrid = Me.ShowGrid
        newcs.InsertModeOn = Me.InsertModeOn
        newcs.UseAltColors = Me.UseAltColors
        newcs.UseIceColors = Me.UseIceColors
        newcs.InFontDrawMode = Me.InFontDrawMode
        newcs.GlobalCursor = Me.GlobalCursor
        newcs.AltKeyHoldDown = Me.AltKeyHoldDown
        newcs.CtrlKeyHoldDown = Me.CtrlKeyHoldDown
        newcs.ShiftKeyHoldDown = Me.ShiftKeyHoldDown
        ' Last copied value. The plugin tool mode, its enabled flag, the focus callback and
        ' Transparency are also left at their defaults on the copy, in addition to the list below.
        newcs.TabStopSize = Me.TabStopSize

        'Not copied:
        'blinkon
        'copyarea
        'editTool
        'fontManagerActive
        'fontManagerCopyCharMode
        'fontManagerEditMode
        'pausetimer
        'savedareadata
        'savedarealocation

        Return newcs
    End Function

End Class
