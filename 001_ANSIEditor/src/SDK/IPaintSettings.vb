''' <summary>
''' The editor's current paint state (colours, character set, tool, modes), handed to the canvas and the tools.
''' PaintSettings implements it.
''' </summary>
Public Interface IPaintSettings

    ''' <summary>
    ''' PluginToolModeSettings, PlugInToolModeEnabled, FontManagerActive and FontManagerEditMode
    ''' have no matching Changed event; every property from BlinkOn down to Transparency has one.
    ''' </summary>
    Property PluginToolModeSettings As IPluginToolMode
    ReadOnly Property PlugInToolModeEnabled As Boolean
    ''' <summary>
    ''' Takes a selection tool and returns an IPluginToolMode, the same type that
    ''' PluginToolModeSettings holds.
    ''' </summary>
    Function GetNewPluginToolModeSettings(t As ISelectionTool) As IPluginToolMode
    ''' <summary>
    ''' Each event passes the old value before the new one, typed as its property: ForeColor and
    ''' BackColor as Short, CharSet as Byte.
    ''' </summary>
    Event BlinkOnChanged(oldval As Boolean, newval As Boolean)
    Event ForeColorChanged(oldval As Short, newval As Short)
    Event BackColorChanged(oldval As Short, newval As Short)
    Event CharSetChanged(oldval As Byte, newval As Byte)
    Event EditToolChanged(oldval As String, newval As String)
    Event ShowGridChanged(oldval As Boolean, newval As Boolean)
    Event InsertModeOnChanged(oldval As Boolean, newval As Boolean)
    Event UseAltColorsChanged(oldval As Boolean, newval As Boolean)
    Event UseIceColorsChanged(oldval As Boolean, newval As Boolean)
    Event InFontDrawModeChanged(oldval As Boolean, newval As Boolean)
    ''' <summary>
    ''' Only SavedAreaChanged adds a third argument, the location, pairing the SavedAreaData and
    ''' SavedAreaLocation properties.
    ''' </summary>
    Event SavedAreaChanged(oldval As IScreenCharPage, newval As IScreenCharPage, location As Point)
    Event TabStopSizeChanged(oldval As Integer, newval As Integer)
    Event PauseTimerChanged(oldval As Boolean, newval As Boolean)
    Event GlobalCursorChanged(oldval As Cursor, newval As Cursor)
    Event CtrlKeyHoldDownChanged(oldval As Boolean, newval As Boolean)
    Event AltKeyHoldDownChanged(oldval As Boolean, newval As Boolean)
    Event ShiftKeyHoldDownChanged(oldval As Boolean, newval As Boolean)
    Event FontManagerCopyCharModeChanged(oldval As Boolean, newval As Boolean)
    Event TransparencyChanged(oldval As Boolean, newval As Boolean)
    Sub SetFocus()
    Property SetSetFocus As [Delegate]
    Property BlinkOn As Boolean
    Property ForeColor As Short
    Property BackColor As Short
    Property CharSet As Byte
    Property EditTool As String
    Property ShowGrid As Boolean
    Property InsertModeOn As Boolean
    Property UseAltColors As Boolean
    Property UseIceColors As Boolean
    Property InFontDrawMode As Boolean
    Property SavedAreaLocation As Point
    Property SavedAreaData As IScreenCharPage
    Property TabStopSize As Integer
    Property PauseTimer As Boolean
    Property GlobalCursor As Cursor
    Property CtrlKeyHoldDown As Boolean
    Property AltKeyHoldDown As Boolean
    Property ShiftKeyHoldDown As Boolean
    Property FontManagerCopyCharMode As Boolean
    Property Transparency As Boolean
    Property FontManagerActive As Boolean
    Property FontManagerEditMode As Boolean
    ''' <summary>
    ''' Typed Object. MainModule.StartEditor passes the freshly loaded Settings here right after
    ''' creating PaintSettings, before the main window exists.
    ''' </summary>
    Sub UpdatePaintSettingsFromProgramSettings(s As Object)
    Function CopyInterface() As IPaintSettings

End Interface
