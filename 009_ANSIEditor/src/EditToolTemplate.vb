' Provides the base control for editor tools: it fills in the IEditTool members with defaults and
' empty hooks, which derived tools override to supply their own ID, icon, label and input or paint
' handling. The constructor and OnResize hold the control at a fixed width of PanelWidth. They
' keep the cached _Size, the base control and ToolPanel in step, so the Size, Width and Height
' shown here report that cached size. Mouse, focus and size events from the control are raised
' again through private events that implement the IEditTool events, so code holding only the
' interface receives them. The two Trigger methods raise the tracked-properties and cursor events
' only while ToolActive is True.
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Runtime.InteropServices
Public Class EditToolTemplate
    Implements IEditTool
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Width is pinned before _Size is filled, so _Size starts as PanelWidth by whatever height
        ' the designer layout produced.
        MyBase.Width = PanelWidth
        _Size.Width = PanelWidth
        _Size.Height = MyBase.Height
        ' Undocking ToolPanel leaves its size to be set explicitly from _Size in OnResize and
        ' Height, rather than by the docking layout.
        Me.ToolPanel.Dock = DockStyle.None
        Me.ToolPanel.BorderStyle = BorderStyle.FixedSingle
        ' These defaults run inside the base constructor, so a derived tool's constructor can
        ' overwrite any of them afterwards.
        Me.ToolboxIcon = My.Resources.toolsText
        Me.DefaultToolCursor = Cursors.IBeam
        Me.ToolLabel = "Toolname"
        Me.Priority = 20
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "IEditTool Singatures"
    Overridable ReadOnly Property ID As String Implements IEditTool.ID
        Get
            ' Any tool that does not override ID returns this same placeholder text.
            Return "MUST PROVIDE UNIQUE CLSID FOR EACH TOOL"
        End Get
    End Property
    Overridable Property ExternalAssemblyPath As String = "" Implements IEditTool.ExternalAssemblyPath
    ''' <summary>
    ''' The one width used by the constructor, the Width getter and OnResize.
    ''' </summary>
    Private Const PanelWidth = 245 ' the hardcoded width of the bar :)
    ''' <summary>
    ''' Cached size returned by Size and Height; it is updated by the constructor, the Height setter
    ''' and OnResize.
    ''' </summary>
    Friend _Size As Size
    Public Event TrackedPropertiesUpdate(sender As Object, e As System.EventArgs) Implements IEditTool.TrackedPropertiesUpdate
    Public Event ToolCursorUpdated(sender As Object, e As System.EventArgs) Implements IEditTool.ToolCursorUpdated
    ''' <summary>
    ''' Does nothing while ToolActive is False, so an inactive tool raises no
    ''' TrackedPropertiesUpdate.
    ''' </summary>
    Public Sub TriggerTrackedPropertiesUpdate() Implements IEditTool.TriggerTrackedPropertiesUpdate
        If Not Me.ToolActive Then Exit Sub
        RaiseEvent TrackedPropertiesUpdate(Me, System.EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Like TriggerTrackedPropertiesUpdate, this returns early unless ToolActive is True.
    ''' </summary>
    Public Sub TriggerToolCursorUpdated() Implements IEditTool.TriggerToolCursorUpdated
        If Not Me.ToolActive Then Exit Sub
        RaiseEvent ToolCursorUpdated(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A Boolean that starts False, so both Trigger methods do nothing until ToolActive is set.
    ''' </summary>
    Friend Property ToolActive As Boolean Implements IEditTool.ToolActive
    Public Const PlugInType = 20

    ''' <summary>
    ''' The default is an empty array, meaning the tool reports no tracked properties.
    ''' </summary>
    Overridable ReadOnly Property TrackedPropertes As String() Implements IEditTool.TrackedPropertes
        Get
            Return {}
        End Get
    End Property
    Overridable Property ToolboxIcon As Image Implements IEditTool.ToolboxIcon
    Overridable Property ToolLabel As String Implements IEditTool.ToolLabel
    Overridable Property Priority As Integer Implements IEditTool.Priority
    Overridable Property DefaultToolCursor As Cursor Implements IEditTool.DefaultToolCursor

#End Region
    
    ''' <summary>
    ''' These hooks have empty bodies; a derived tool overrides only those it needs.
    ''' </summary>
    Overridable Sub GlobalInit() Implements IEditTool.GlobalInit
    End Sub
    Overridable Sub ToolSelected(p As ICanvas, ByRef s As IPaintSettings, Optional ByVal trackedvalues As Dictionary(Of String, Object) = Nothing) Implements IEditTool.ToolSelected
    End Sub
    Overridable Sub ToolDeSelected(p As ICanvas, ByRef s As IPaintSettings) Implements IEditTool.ToolDeSelected
    End Sub
    Overridable Sub MouseEventHandler(sender As Object, evtType As Integer, pos As System.Drawing.Point, button As System.Windows.Forms.MouseButtons, c As IScreenCharPage, ByRef s As IPaintSettings) Implements IEditTool.MouseEventHandler
    End Sub
    Overridable Sub PaintEventHandler(page As ICanvas, ByRef s As IPaintSettings, g As Graphics, visibleRec As Rectangle, visibleRecAbs As Rectangle) Implements IEditTool.PaintEventHandler
    End Sub
    Overridable Function KeyboardEventHandler(Sender As Object, evtType As Integer, e As InputEventArg, c As IScreenCharPage, ByRef s As IPaintSettings) As Boolean Implements IEditTool.KeyboardEventHandler
        ' By default every key event handed to the tool gets True back.
        Return True
    End Function

#Region "new Design properties"
    ''' <summary>
    ''' A designer-visible alias for ToolLabel; setting it repaints the control so the new label
    ''' shows.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Browsable(True)> _
    Public Property ToolName As String
        Get
            Return ToolLabel
        End Get
        Set(value As String)
            ToolLabel = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The setter discards the value, so the size cannot be changed through this property. The
    ''' attributes hide it from the designer and from serialization, and reads return the cached
    ''' _Size.
    ''' </summary>
    <[ReadOnly](True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Overloads Property Size As Size
        Get
            Return _Size
        End Get
        Set(value As Size)
        End Set
    End Property
    ''' <summary>
    ''' This always returns PanelWidth, whatever width the base control currently has.
    ''' </summary>
    <Browsable(False)> _
    <[ReadOnly](True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overloads ReadOnly Property Width As Integer
        Get
            Return PanelWidth
        End Get
    End Property
    ''' <summary>
    ''' The only public way to change the size: the setter writes the same height to _Size,
    ''' ToolPanel and the base control so the three stay equal.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Browsable(True)> _
    Public Overloads Property Height As Integer Implements IEditTool.Height
        Get
            Return _Size.Height
        End Get
        Set(value As Integer)
            _Size.Height = value
            Me.ToolPanel.Height = value
            MyBase.Height = value
        End Set
    End Property

    ''' <summary>
    ''' Enforces the fixed width. For example, a resize to 300×400 resets the width to 245, records
    ''' _Size as 245×400 and widens ToolPanel if it differs, but skips the base OnResize in that
    ''' pass. A resize that keeps width 245 takes the Else branch.
    ''' </summary>
    Protected Overrides Sub OnResize(eventargs As System.EventArgs)
        Me.ToolPanel.Dock = DockStyle.None
        If MyBase.Width <> PanelWidth Then
            MyBase.Width = PanelWidth
            _Size = New Point(MyBase.Width, MyBase.Height)
            If Me.ToolPanel.Width <> PanelWidth Then
                Me.ToolPanel.Width = PanelWidth
            End If
        Else
            ' This branch re-syncs _Size only when the base size has drifted from it, then gives
            ' ToolPanel the full cached size and lets the base handling run.
            If Not MyBase.Size.Equals(_Size) Then
                _Size = New Point(MyBase.Width, MyBase.Height)
            End If
            Me.ToolPanel.Size = _Size
            MyBase.OnResize(eventargs)
        End If
    End Sub

#End Region
    ''' <summary>
    ''' exposes the Control-Collection of the derived edit-tool as public member to 
    ''' provide addressing the tools child-controls
    ''' </summary>
    Public Overloads ReadOnly Property Controls As System.Windows.Forms.Control.ControlCollection
        Get
            Return MyBase.Controls
        End Get
    End Property

#Region "re-route control events"
    ''' <summary>
    ''' Each override runs the base handler first and then raises the matching private event with Me
    ''' as sender, which is how IEditTool subscribers see control events.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        RaiseEvent EvtMouseDown(Me, e)
    End Sub
    Protected Overrides Sub OnSizeChanged(e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        RaiseEvent EvtSizeChanged(Me, e)
    End Sub
    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        RaiseEvent EvtMouseMove(Me, e)
    End Sub
    Protected Overrides Sub OnMouseDoubleClick(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        RaiseEvent EvtMouseDoubleClick(Me, e)
    End Sub
    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        RaiseEvent EvtMouseEnter(Me, e)
    End Sub
    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        RaiseEvent EvtMouseLeave(Me, e)
    End Sub
    Protected Overrides Sub OnGotFocus(e As System.EventArgs)
        MyBase.OnGotFocus(e)
        RaiseEvent EvtGotFocus(Me, e)
    End Sub
    Protected Overrides Sub OnLostFocus(e As System.EventArgs)
        MyBase.OnLostFocus(e)
        RaiseEvent EvtLostFocus(Me, e)
    End Sub
    Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)
        RaiseEvent EvtMouseClick(Me, e)
    End Sub
    Protected Overrides Sub OnMouseHover(e As System.EventArgs)
        MyBase.OnMouseHover(e)
        RaiseEvent EvtMouseHover(Me, e)
    End Sub

    ''' <summary>
    ''' These are declared Private, so they can be reached only through the IEditTool events they
    ''' implement.
    ''' </summary>
    Private Event EvtSizeChanged As IEditTool.OnSizeChangedEventHandler Implements IEditTool.OnSizeChanged
    Private Event EvtLostFocus As IEditTool.OnLostFocusEventHandler Implements IEditTool.OnLostFocus
    Private Event EvtGotFocus As IEditTool.OnGotFocusEventHandler Implements IEditTool.OnGotFocus
    Private Event EvtMouseDown As IEditTool.OnMouseDownEventHandler Implements IEditTool.OnMouseDown
    Private Event EvtMouseHover As IEditTool.OnMouseHoverEventHandler Implements IEditTool.OnMouseHover
    Private Event EvtMouseMove As IEditTool.OnMouseMoveEventHandler Implements IEditTool.OnMouseMove
    Private Event EvtMouseEnter As IEditTool.OnMouseEnterEventHandler Implements IEditTool.OnMouseEnter
    Private Event EvtMouseLeave As IEditTool.OnMouseLeaveEventHandler Implements IEditTool.OnMouseLeave
    Private Event EvtMouseClick As IEditTool.OnMouseClickEventHandler Implements IEditTool.OnMouseClick
    Private Event EvtMouseDoubleClick As IEditTool.OnMouseDoubleClickEventHandler Implements IEditTool.OnMouseDoubleClick
#End Region

    ''' <summary>
    ''' Each Shadows overload forwards its arguments unchanged to the matching base Invalidate.
    ''' </summary>
    Public Shadows Sub Invalidate()
        MyBase.Invalidate()
    End Sub
    Public Shadows Sub Invalidate(ByVal invalidateChildren As Boolean)
        MyBase.Invalidate(invalidateChildren)
    End Sub
    Public Shadows Sub Invalidate(ByVal rc As System.Drawing.Rectangle)
        MyBase.Invalidate(rc)
    End Sub
    Public Shadows Sub Invalidate(ByVal region As System.Drawing.Region)
        MyBase.Invalidate(region)
    End Sub
    Public Shadows Sub Invalidate(ByVal rc As System.Drawing.Rectangle, ByVal invalidateChildren As Boolean)
        MyBase.Invalidate(rc, invalidateChildren)
    End Sub
    Public Shadows Sub Invalidate(ByVal region As System.Drawing.Region, ByVal invalidateChildren As Boolean)
        MyBase.Invalidate(region, invalidateChildren)
    End Sub
    ''' <summary>
    ''' Forwards straight to the base Refresh.
    ''' </summary>
    Public Shadows Sub Refresh()
        MyBase.Refresh()
    End Sub
End Class
