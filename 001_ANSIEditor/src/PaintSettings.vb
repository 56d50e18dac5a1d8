' Holds the editor's current painting state and announces each change through an event that
' carries the old and new values. The state covers colors, character set, tool, grid, insert mode,
' modifier keys, saved and copied areas, and the plug-in tool mode. Nearly every setter follows
' one sequence: do nothing when the value is equal, store it, optionally write it to oSettings and
' save, raise the event, then pump pending window messages. UpdatePaintSettingsFromProgramSettings
' and CopyInterface both assign through these setters, so their side effects run for each value
' that differs. The plug-in tool mode property also keeps a separate enabled flag that has its own
' start and finish events.
Imports ANSI_Editor.GlobalSupport

Public Class PaintSettings
    Implements IPaintSettings

#Region "Variables"
#Region "PlugIn Mode Tool"
    ''' <summary>
    ''' Current plug-in tool mode object, kept apart from _PlugInToolModeEnabled because a mode can
    ''' be assigned yet fail activation, leaving the flag False.
    ''' </summary>
    Private _PluginToolModeSettings As IPluginToolMode
    Public Property PluginToolModeSettings As IPluginToolMode Implements IPaintSettings.PluginToolModeSettings
        Get
            Return _PluginToolModeSettings
        End Get
        Set(value As IPluginToolMode)
            ' The shared Equals treats two Nothing values as equal, so clearing an already empty
            ' mode, or assigning the same mode again, raises no events and does not re-run
            ' activation.
            If Not Equals(_PluginToolModeSettings, value) Then
                Dim oldVal As IPluginToolMode = _PluginToolModeSettings
                _PluginToolModeSettings = value
                If value IsNot Nothing Then
                    ' AndAlso short-circuits, so isValid and Suspended are read only after
                    ' ValidateAndActivate(True) returns True; the flag is set and
                    ' PlugInToolModeNowEnabled is raised only when all three checks pass.
                    If value.ValidateAndActivate(True) AndAlso value.isValid AndAlso Not value.Suspended Then
                        _PlugInToolModeEnabled = True
                        RaiseEvent PlugInToolModeNowEnabled()
                    Else
                        ' A mode that fails activation is still stored and still reported through
                        ' PluginToolModeSettingsChanged below; only the enabled flag stays False.
                        _PlugInToolModeEnabled = False
                    End If
                ElseIf oldVal IsNot Nothing AndAlso _PlugInToolModeEnabled Then
                    _PlugInToolModeEnabled = False
                    RaiseEvent PlugInToolModeFinished()
                End If
                ' Raised last, so handlers already see the updated enabled flag and have received
                ' any NowEnabled or Finished event.
                RaiseEvent PluginToolModeSettingsChanged(oldVal, value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assembly-internal back door to the enabled flag: it skips validation and raises no events,
    ''' while the public PlugInToolModeEnabled stays read-only.
    ''' </summary>
    Friend Property PlugInToolModeEnabledRestricted As Boolean
        Get
            Return _PlugInToolModeEnabled
        End Get
        Set(value As Boolean)
            _PlugInToolModeEnabled = value
        End Set
    End Property
    Public ReadOnly Property PlugInToolModeEnabled As Boolean Implements IPaintSettings.PlugInToolModeEnabled
        Get
            Return _PlugInToolModeEnabled
        End Get
    End Property
    ''' <summary>
    ''' Only builds a PlugInToolMode around the tool; nothing is activated until the caller assigns
    ''' the result to PluginToolModeSettings.
    ''' </summary>
    Public Function GetNewPluginToolModeSettings(t As ISelectionTool) As IPluginToolMode Implements IPaintSettings.GetNewPluginToolModeSettings
        Return New PlugInToolMode(t)
    End Function

#End Region

#Region "Events"
#Region "PI_Tool"
    ''' <summary>
    ''' These three plug-in events, CopyAreaChanged, FontManagerActiveChanged and
    ''' FontManagerEditModeChanged carry no Implements clause, so a listener must hold the
    ''' PaintSettings type rather than IPaintSettings to handle them.
    ''' </summary>
    Public Event PluginToolModeSettingsChanged(oldval As IPluginToolMode, newval As IPluginToolMode)
    Public Event PlugInToolModeNowEnabled()
    Public Event PlugInToolModeFinished()
#End Region
    Public Event BlinkOnChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.BlinkOnChanged
    Public Event ForeColorChanged(oldval As Short, newval As Short) Implements IPaintSettings.ForeColorChanged
    Public Event BackColorChanged(oldval As Short, newval As Short) Implements IPaintSettings.BackColorChanged
    Public Event CharSetChanged(oldval As Byte, newval As Byte) Implements IPaintSettings.CharSetChanged
    Public Event EditToolChanged(oldval As String, newval As String) Implements IPaintSettings.EditToolChanged
    Public Event ShowGridChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.ShowGridChanged
    Public Event InsertModeOnChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.InsertModeOnChanged
    Public Event UseAltColorsChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.UseAltColorsChanged
    Public Event UseIceColorsChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.UseIceColorsChanged
    Public Event InFontDrawModeChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.InFontDrawModeChanged
    Public Event CopyAreaChanged(oldval As Screen, newval As Screen)
    Public Event SavedAreaChanged(oldval As IScreenCharPage, newval As IScreenCharPage, location As Point) Implements IPaintSettings.SavedAreaChanged
    Public Event TabStopSizeChanged(oldval As Integer, newval As Integer) Implements IPaintSettings.TabStopSizeChanged
    Public Event PauseTimerChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.PauseTimerChanged
    Public Event GlobalCursorChanged(oldval As Cursor, newval As Cursor) Implements IPaintSettings.GlobalCursorChanged
    Public Event CtrlKeyHoldDownChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.CtrlKeyHoldDownChanged
    Public Event AltKeyHoldDownChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.AltKeyHoldDownChanged
    Public Event ShiftKeyHoldDownChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.ShiftKeyHoldDownChanged
    Public Event FontManagerActiveChanged(oldval As Boolean, newval As Boolean)
    Public Event FontManagerEditModeChanged(oldval As Boolean, newval As Boolean)
    Public Event FontManagerCopyCharModeChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.FontManagerCopyCharModeChanged
    Public Event TransparencyChanged(oldval As Boolean, newval As Boolean) Implements IPaintSettings.TransparencyChanged

#End Region
    ''' <summary>
    ''' Shared by the plug-in setter, the Friend property and the read-only property; only the
    ''' setter and PlugInToolModeEnabledRestricted change it.
    ''' </summary>
    Private _PlugInToolModeEnabled As Boolean

    ''' <summary>
    ''' SetFocus is a no-op until a callback is stored. SetSetFocus accepts any Delegate but CType
    ''' requires a SetFocusDelegate, so storing any other delegate type throws InvalidCastException.
    ''' </summary>
    Public Delegate Sub SetFocusDelegate()
    Private _SetFocus As SetFocusDelegate
    Public Sub SetFocus() Implements IPaintSettings.SetFocus
        If _SetFocus IsNot Nothing Then _SetFocus.Invoke()
    End Sub
    Public Property SetSetFocus As [Delegate] Implements IPaintSettings.SetSetFocus
        Get
            Return _SetFocus
        End Get
        Set(value As [Delegate])
            _SetFocus = CType(value, SetFocusDelegate)
        End Set
    End Property
    Private _BlinkOn As Boolean
    Public Property BlinkOn As Boolean Implements IPaintSettings.BlinkOn
        Get
            Return _BlinkOn
        End Get
        Set(value As Boolean)
            ' BlinkOn is read from stngs.DefaultBlinkOn during
            ' UpdatePaintSettingsFromProgramSettings, but this setter does not write it back to
            ' oSettings, unlike the color and mode setters.
            If Not _BlinkOn.Equals(value) Then
                Dim oldVal As Boolean = _BlinkOn
                _BlinkOn = value
                RaiseEvent BlinkOnChanged(oldVal, value)
                ' When GetInputState reports pending input (nonzero), DoEvents lets the message
                ' queue run before the setter returns. Other event handlers may therefore run
                ' right after this change has been stored and announced.
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _ForeColor As Short
    Public Property ForeColor As Short Implements IPaintSettings.ForeColor
        Get
            Return _ForeColor
        End Get
        Set(value As Short)
            ' An unchanged value skips the settings write, the save and the event. For example,
            ' setting ForeColor to 7 when it is already 7 does nothing, while 7 to 12 stores 12,
            ' writes DefaultForeColor = 12, saves, then raises ForeColorChanged(7, 12).
            If Not _ForeColor.Equals(value) Then
                Dim oldVal As Short = _ForeColor
                _ForeColor = value
                oSettings.DefaultForeColor = value
                ' Saving happens on every real change, before listeners hear of it, so a failing
                ' save stops the event from being raised even though the field already holds the
                ' new value.
                oSettings.Save()
                RaiseEvent ForeColorChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _BackColor As Short
    Public Property BackColor As Short Implements IPaintSettings.BackColor
        Get
            Return _BackColor
        End Get
        Set(value As Short)
            If Not _BackColor.Equals(value) Then
                Dim oldVal As Short = _BackColor
                _BackColor = value
                oSettings.DefaultBackColor = value
                oSettings.Save()
                RaiseEvent BackColorChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _CharSet As Byte
    Public Property CharSet As Byte Implements IPaintSettings.CharSet
        Get
            Return _CharSet
        End Get
        Set(value As Byte)
            If Not _CharSet.Equals(value) Then
                Dim oldVal As Byte = _CharSet
                _CharSet = value
                ' Persisted as the default character set, so the last chosen set becomes the value
                ' loaded by UpdatePaintSettingsFromProgramSettings.
                oSettings.DefaultCharSet = value
                oSettings.Save()
                RaiseEvent CharSetChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string so the first comparison below has an instance to call Equals on;
    ''' that comparison is case-sensitive.
    ''' </summary>
    Private _EditTool As String = ""
    Public Property EditTool As String Implements IPaintSettings.EditTool
        Get
            Return _EditTool
        End Get
        Set(value As String)
            If Not _EditTool.Equals(value) Then
                Dim oldVal As String = _EditTool
                _EditTool = value
                oSettings.DefaultEditTool = value
                oSettings.Save()
                RaiseEvent EditToolChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the colors, the grid flag is written to oSettings and saved on each real change.
    ''' </summary>
    Private _ShowGrid As Boolean
    Public Property ShowGrid As Boolean Implements IPaintSettings.ShowGrid
        Get
            Return _ShowGrid
        End Get
        Set(value As Boolean)
            If Not _ShowGrid.Equals(value) Then
                Dim oldVal As Boolean = _ShowGrid
                _ShowGrid = value
                oSettings.DefaultShowGrid = value
                oSettings.Save()
                RaiseEvent ShowGridChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _InsertModeOn As Boolean
    Public Property InsertModeOn As Boolean Implements IPaintSettings.InsertModeOn
        Get
            Return _InsertModeOn
        End Get
        Set(value As Boolean)
            If Not _InsertModeOn.Equals(value) Then
                Dim oldVal As Boolean = _InsertModeOn
                _InsertModeOn = value
                oSettings.DefaultInsertMode = value
                oSettings.Save()
                RaiseEvent InsertModeOnChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _UseAltColors As Boolean
    Public Property UseAltColors As Boolean Implements IPaintSettings.UseAltColors
        Get
            Return _UseAltColors
        End Get
        Set(value As Boolean)
            If Not _UseAltColors.Equals(value) Then
                Dim oldVal As Boolean = _UseAltColors
                _UseAltColors = value
                oSettings.DefaultAlternateColors = value
                oSettings.Save()
                RaiseEvent UseAltColorsChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _UseIceColors As Boolean
    Public Property UseIceColors As Boolean Implements IPaintSettings.UseIceColors
        Get
            Return _UseIceColors
        End Get
        Set(value As Boolean)
            If Not _UseIceColors.Equals(value) Then
                Dim oldVal As Boolean = _UseIceColors
                _UseIceColors = value
                oSettings.DefaultIceColors = value
                oSettings.Save()
                RaiseEvent UseIceColorsChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Font draw mode, key states, cursor, tab size and timer pause are runtime-only: their setters
    ''' raise events but never touch oSettings.
    ''' </summary>
    Private _InFontDrawMode As Boolean
    Public Property InFontDrawMode As Boolean Implements IPaintSettings.InFontDrawMode
        Get
            Return _InFontDrawMode
        End Get
        Set(value As Boolean)
            If Not _InFontDrawMode.Equals(value) Then
                Dim oldVal As Boolean = _InFontDrawMode
                _InFontDrawMode = value
                RaiseEvent InFontDrawModeChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Changing the location raises no event. SavedAreaChanged reports whatever location is stored
    ''' when the data changes, so set the location before SavedAreaData.
    ''' </summary>
    Private _SavedAreaLocation As Point
    Public Property SavedAreaLocation As Point Implements IPaintSettings.SavedAreaLocation
        Get
            Return _SavedAreaLocation
        End Get
        Set(value As Point)
            _SavedAreaLocation = value
        End Set
    End Property
    ''' <summary>
    ''' Holds its own ScreenCharPage built from the assigned page, not the caller's object.
    ''' </summary>
    Private _SavedAreaData As IScreenCharPage
    Public Property SavedAreaData As IScreenCharPage Implements IPaintSettings.SavedAreaData
        Get
            Return _SavedAreaData
        End Get
        Set(value As IScreenCharPage)
            If Not Equals(_SavedAreaData, value) Then
                Dim oldObj As IScreenCharPage = Nothing
                ' The old page is wrapped in a new ScreenCharPage before replacement, so listeners
                ' receive a separate object as oldval while the new field takes a fresh page built
                ' from value.
                If _SavedAreaData IsNot Nothing Then oldObj = New ScreenCharPage(_SavedAreaData)
                If value Is Nothing Then
                    _SavedAreaData = Nothing
                Else
                    _SavedAreaData = New ScreenCharPage(value)
                End If
                ' newval is the caller's object, not the stored page, so a handler that modifies
                ' it does not affect _SavedAreaData.
                RaiseEvent SavedAreaChanged(oldObj, value, _SavedAreaLocation)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike SavedAreaData, the copy area keeps the caller's reference as is, and its event is not
    ''' part of IPaintSettings.
    ''' </summary>
    Private _CopyArea As Screen
    Public Property CopyArea As Screen
        Get
            Return _CopyArea
        End Get
        Set(value As Screen)
            If Not Equals(_CopyArea, value) Then
                Dim oldObj As Screen = _CopyArea
                _CopyArea = value
                RaiseEvent CopyAreaChanged(oldObj, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _TabStopSize As Integer
    Public Property TabStopSize As Integer Implements IPaintSettings.TabStopSize
        Get
            Return _TabStopSize
        End Get
        Set(value As Integer)
            ' No range check is applied, so zero or negative tab sizes are stored and announced
            ' like any other value.
            If Not value.Equals(_TabStopSize) Then
                Dim oldVal As Integer = _TabStopSize
                _TabStopSize = value
                RaiseEvent TabStopSizeChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _PauseTimer As Boolean
    Public Property PauseTimer As Boolean Implements IPaintSettings.PauseTimer
        Get
            Return _PauseTimer
        End Get
        Set(value As Boolean)
            If Not _PauseTimer.Equals(value) Then
                Dim oldVal As Boolean = _PauseTimer
                _PauseTimer = value
                RaiseEvent PauseTimerChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Compared with the shared Equals, so assigning Nothing over Nothing raises nothing, while any
    ''' change between cursors or to Nothing raises GlobalCursorChanged.
    ''' </summary>
    Private _GlobalCursor As Cursor
    Public Property GlobalCursor As Cursor Implements IPaintSettings.GlobalCursor
        Get
            Return _GlobalCursor
        End Get
        Set(value As Cursor)
            If Not Equals(_GlobalCursor, value) Then
                Dim oldVal As Cursor = _GlobalCursor
                _GlobalCursor = value
                RaiseEvent GlobalCursorChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Modifier-key flags raise an event only on an actual transition, so repeated reports of a key
    ''' still held down produce a single event.
    ''' </summary>
    Private _CtrlKeyHoldDown As Boolean
    Public Property CtrlKeyHoldDown As Boolean Implements IPaintSettings.CtrlKeyHoldDown
        Get
            Return _CtrlKeyHoldDown
        End Get
        Set(value As Boolean)
            If Not _CtrlKeyHoldDown.Equals(value) Then
                Dim oldVal As Boolean = _CtrlKeyHoldDown
                _CtrlKeyHoldDown = value
                RaiseEvent CtrlKeyHoldDownChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _AltKeyHoldDown As Boolean
    Public Property AltKeyHoldDown As Boolean Implements IPaintSettings.AltKeyHoldDown
        Get
            Return _AltKeyHoldDown
        End Get
        Set(value As Boolean)
            If Not _AltKeyHoldDown.Equals(value) Then
                Dim oldVal As Boolean = _AltKeyHoldDown
                _AltKeyHoldDown = value
                RaiseEvent AltKeyHoldDownChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _ShiftKeyHoldDown As Boolean
    Public Property ShiftKeyHoldDown As Boolean Implements IPaintSettings.ShiftKeyHoldDown
        Get
            Return _ShiftKeyHoldDown
        End Get
        Set(value As Boolean)
            If Not _ShiftKeyHoldDown.Equals(value) Then
                Dim oldVal As Boolean = _ShiftKeyHoldDown
                _ShiftKeyHoldDown = value
                RaiseEvent ShiftKeyHoldDownChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' FontManagerActive implements the interface property, but its change event does not, so
    ''' interface users can read and set it but not observe it.
    ''' </summary>
    Private _FontManagerActive As Boolean
    Public Property FontManagerActive As Boolean Implements IPaintSettings.FontManagerActive
        Get
            Return _FontManagerActive
        End Get
        Set(value As Boolean)
            If Not _FontManagerActive.Equals(value) Then
                Dim oldVal As Boolean = _FontManagerActive
                _FontManagerActive = value
                RaiseEvent FontManagerActiveChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _FontManagerEditMode As Boolean
    Public Property FontManagerEditMode As Boolean Implements IPaintSettings.FontManagerEditMode
        Get
            Return _FontManagerEditMode
        End Get
        Set(value As Boolean)
            If Not _FontManagerEditMode.Equals(value) Then
                Dim oldVal As Boolean = _FontManagerEditMode
                _FontManagerEditMode = value
                RaiseEvent FontManagerEditModeChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    Private _FontManagerCopyCharMode As Boolean
    Public Property FontManagerCopyCharMode As Boolean Implements IPaintSettings.FontManagerCopyCharMode
        Get
            Return _FontManagerCopyCharMode
        End Get
        Set(value As Boolean)
            If Not _FontManagerCopyCharMode.Equals(value) Then
                Dim oldVal As Boolean = _FontManagerCopyCharMode
                _FontManagerCopyCharMode = value
                RaiseEvent FontManagerCopyCharModeChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Transparency is loaded from stngs.DefaultTransparency during
    ''' UpdatePaintSettingsFromProgramSettings, but, like BlinkOn, it is not written back on change.
    ''' </summary>
    Private _Transparency As Boolean
    Public Property Transparency As Boolean Implements IPaintSettings.Transparency
        Get
            Return _Transparency
        End Get
        Set(value As Boolean)
            If Not _Transparency.Equals(value) Then
                Dim oldVal As Boolean = _Transparency
                _Transparency = value
                RaiseEvent TransparencyChanged(oldVal, value)
                If GetInputState() <> 0 Then Application.DoEvents()
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' s must be a Settings, otherwise CType throws InvalidCastException. Each assignment goes
    ''' through its setter, so every differing value raises its event, and the eight persisted ones
    ''' each save oSettings again. CShort throws OverflowException for a color outside the Short
    ''' range.
    ''' </summary>
    Public Sub UpdatePaintSettingsFromProgramSettings(s As Object) Implements IPaintSettings.UpdatePaintSettingsFromProgramSettings
        Dim stngs As Settings = CType(s, Settings)
        ForeColor = CShort(stngs.DefaultForeColor)
        BackColor = CShort(stngs.DefaultBackColor)
        InsertModeOn = stngs.DefaultInsertMode
        ShowGrid = stngs.DefaultShowGrid
        EditTool = stngs.DefaultEditTool
        CharSet = stngs.DefaultCharSet
        UseAltColors = stngs.DefaultAlternateColors
        UseIceColors = stngs.DefaultIceColors
        BlinkOn = stngs.DefaultBlinkOn
        ' Tool mode, font draw mode, key states, areas, tab size, cursor and timer pause are left
        ' as they were.
        Transparency = stngs.DefaultTransparency
    End Sub
    ''' <summary>
    ''' Builds a fresh instance that no handler has subscribed to yet, so its events go nowhere.
    ''' Persisted properties still write oSettings and save whenever the copied value differs from
    ''' the new object's default: ForeColor 7 differs from 0 and is saved again, while ForeColor 0
    ''' is skipped.
    ''' </summary>
    Public Function CopyInterface() As IPaintSettings Implements IPaintSettings.CopyInterface
        Dim NewObj As IPaintSettings = New PaintSettings
        ' Not copied: EditTool, BlinkOn, Transparency, PauseTimer, CopyArea, the three
        ' font-manager flags, the plug-in tool mode and the focus callback, so these start at
        ' their defaults in the copy.
        NewObj.ForeColor = ForeColor
        NewObj.BackColor = BackColor
        NewObj.CharSet = CharSet
        NewObj.ShowGrid = ShowGrid
        NewObj.InsertModeOn = InsertModeOn
        NewObj.UseAltColors = UseAltColors
        NewObj.UseIceColors = UseIceColors
        NewObj.InFontDrawMode = InFontDrawMode
        NewObj.GlobalCursor = GlobalCursor
        NewObj.AltKeyHoldDown = AltKeyHoldDown
        NewObj.CtrlKeyHoldDown = CtrlKeyHoldDown
        NewObj.ShiftKeyHoldDown = ShiftKeyHoldDown
        ' The location is assigned before the data to match the ordering SavedAreaData relies on;
        ' the data setter then builds another ScreenCharPage from this instance's stored page.
        NewObj.SavedAreaLocation = SavedAreaLocation
        NewObj.SavedAreaData = SavedAreaData
        NewObj.TabStopSize = TabStopSize
        Return NewObj
    End Function
End Class
