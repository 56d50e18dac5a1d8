''' <summary>
''' An edit tool of the tool panel: the built-in tools (namespace ".MyEditTools") and the plugins
''' in the Plugins folder implement it, normally through EditToolTemplate.
''' </summary>
Public Interface IEditTool

    ReadOnly Property ID As String
    Property ExternalAssemblyPath As String
    ReadOnly Property TrackedPropertes As String()
    Property ToolboxIcon As Image
    Property ToolLabel As String
    Property Priority As Integer
    Property DefaultToolCursor As Cursor
    Property ToolActive As Boolean
    Property Height As Integer

    Event TrackedPropertiesUpdate(sender As Object, e As System.EventArgs)
    Event ToolCursorUpdated(sender As Object, e As System.EventArgs)
    Sub TriggerTrackedPropertiesUpdate()
    Sub TriggerToolCursorUpdated()

    Sub GlobalInit()
    Sub ToolSelected(p As ICanvas, ByRef s As IPaintSettings, Optional ByVal trackedvalues As Dictionary(Of String, Object) = Nothing)
    Sub ToolDeSelected(p As ICanvas, ByRef s As IPaintSettings)
    ''' <summary>
    ''' evtType is a MouseAction value; pos is in pixels of the page.
    ''' </summary>
    Sub MouseEventHandler(sender As Object, evtType As Integer, pos As System.Drawing.Point, button As System.Windows.Forms.MouseButtons, c As IScreenCharPage, ByRef s As IPaintSettings)
    Sub PaintEventHandler(page As ICanvas, ByRef s As IPaintSettings, g As Graphics, visibleRec As Rectangle, visibleRecAbs As Rectangle)
    ''' <summary>
    ''' evtType is a KeyboardAction value. Returns True when the host shall process the key too.
    ''' </summary>
    Function KeyboardEventHandler(Sender As Object, evtType As Integer, e As InputEventArg, c As IScreenCharPage, ByRef s As IPaintSettings) As Boolean

    Event OnSizeChanged(sender As Object, e As System.EventArgs)
    Event OnLostFocus(sender As Object, e As System.EventArgs)
    Event OnGotFocus(sender As Object, e As System.EventArgs)
    Event OnMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
    Event OnMouseHover(sender As Object, e As System.EventArgs)
    Event OnMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
    Event OnMouseEnter(sender As Object, e As System.EventArgs)
    Event OnMouseLeave(sender As Object, e As System.EventArgs)
    Event OnMouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
    Event OnMouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)

End Interface
