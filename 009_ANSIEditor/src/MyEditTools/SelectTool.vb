' Implements a rectangle selection on the editor's character grid. A left-button drag, or Shift
' with the cursor keys, grows an Area of cells. The paint handler shades that area and prints its
' position and size. A context menu, built from the registered add-ons in
' GlobalSupport_Variables.oSelectionTools, runs the chosen add-on on the area. GlobalInit must run
' before ToolSelected, which creates the pens, brushes and menu that ToolDeSelected disposes; the
' flags isSelecting, hasSelection and SelectionFinished and the field _SelectedArea are shared by
' the mouse, keyboard, menu and timer handlers. In plugin tool mode, mouse, keyboard and paint
' events first go to the add-on whose ID matches ToolCLSID, and that add-on may take them
' exclusively.
Imports System.Drawing.Drawing2D
Imports ANSI_Editor.MyEditTools
Imports ANSI_Editor.GlobalSupport

Namespace MyEditTools
''' <summary>
''' Overrides the template's ID, activation, deactivation, paint, mouse and keyboard hooks; all
''' per-selection state lives in the fields below and is cleared again on deactivation.
''' </summary>
Public Class SelectTool
    Inherits EditToolTemplate
    Const _ID = "{3619EF79-FD96-4E33-9FD4-F25B5EDC6EA4}"

    ''' <summary>
    ''' Renders the coordinate label drawn beside the shaded selection; created once in GlobalInit.
    ''' </summary>
    Private SelCoFont As SelectionCoordsFont = Nothing
    Private _isSelecting As Boolean = False
    Private _hasSelection As Boolean = False
    ''' <summary>
    ''' Current selection in cell coordinates; after GlobalInit it is never Nothing here, and its
    ''' isEmpty flag is what marks that nothing is selected.
    ''' </summary>
    Private _SelectedArea As Area = Nothing
    ''' <summary>
    ''' Starts True, so the setter only starts the blink timer after the value has first gone False
    ''' and then back to True.
    ''' </summary>
    Private _SelectionFinished As Boolean = True

    ''' <summary>
    ''' Blink period in milliseconds; each tick flips between the white and black frame pens, so one
    ''' full on-off cycle takes 1000 ms.
    ''' </summary>
    Const SelTimerIntervall = 500
    Private WithEvents SelTimer As System.Windows.Forms.Timer = Nothing
    Private SelectionPenOn As Pen = Nothing
    Private SelectionPenOff As Pen = Nothing
    Private nSelectionBrush As HatchBrush = Nothing
    Private GradientPen As Pen = Nothing
    Private GradientBrush As SolidBrush = Nothing
    Private components As System.ComponentModel.IContainer = Nothing
    ''' <summary>
    ''' Cell where the left button went down; every mouse move spans the area from this fixed
    ''' corner.
    ''' </summary>
    Private selectionStart As Point
    ''' <summary>
    ''' Cursor cell seen at the previous shifted key event; comparing it with the current cursor
    ''' cell decides which edge of the area moves.
    ''' </summary>
    Private keyCursor As Point
    ''' <summary>
    ''' Copy of the last painted selection, refreshed only when the rectangle's text form changes.
    ''' </summary>
    Private oldselectedarea As Area = Nothing
    ''' <summary>
    ''' Blink phase flipped by the timer; it picks SelectionPenOn or SelectionPenOff when the frame
    ''' of a finished selection is drawn.
    ''' </summary>
    Private DisplaySelectionRecOn As Boolean = False
    Private WithEvents SelectionMenu As System.Windows.Forms.ContextMenuStrip = Nothing
    ''' <summary>
    ''' Kept in the same order as oSelectionTools when built; each item's Tag holds its add-on's ID,
    ''' which is how the click handler and CheckProcEmptySelection find the add-on again.
    ''' </summary>
    Private selmnuitems As List(Of System.Windows.Forms.ToolStripMenuItem) = Nothing
    ''' <summary>
    ''' Page from the last ToolSelected; the menu, timer and focus handlers act on it and return
    ''' early while it is Nothing.
    ''' </summary>
    Private WithEvents oPage As ICanvas = Nothing
    'Selection stuff:
    Private r2 As Area = Nothing
    ''' <summary>
    ''' While True, Escape undoes the last change on the char page and clears the global cursor
    ''' instead of hiding the menu.
    ''' </summary>
    Private MoveMode As Boolean = False
    Public SelTabStop As Integer = 5
    Public Overrides ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property

    ''' <summary>
    ''' Plain flag with no side effects; the menu's Opening handler enables every item only when
    ''' this flag, SelectionFinished and page focus are all True.
    ''' </summary>
    <ComponentModel.ReadOnly(True)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property hasSelection As Boolean
        Get
            Return _hasSelection
        End Get
        Set(value As Boolean)
            _hasSelection = value
        End Set
    End Property

    <ComponentModel.ReadOnly(True)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property isSelecting As Boolean
        Get
            Return _isSelecting
        End Get
        Set(value As Boolean)
            ' Side effects run only on a real change: going True creates the white pen and yellow
            ' brush, going False disposes the pen.
            If value.Equals(_isSelecting) = False Then
                _isSelecting = value
                If _isSelecting = True Then
                    'Create Gradient pen:
                    GradientPen = New Pen(New SolidBrush(Color.FromArgb(192, 255, 255, 255)), 2)
                    GradientBrush = New SolidBrush(Color.FromArgb(192, 255, 255, 0)) 'semi-transparent yellow

                Else
                    'Remove Gradient pen from mem:
                    If Not GradientPen Is Nothing Then
                        GradientPen.Dispose()
                    End If
                End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Default = true!!!
    ''' </summary>
    ''' <value>True or False</value>
    <ComponentModel.ReadOnly(True)>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectionFinished As Boolean
        Get
            Return _SelectionFinished
        End Get
        Set(value As Boolean)
            ' Only a change touches the timer. True restarts blinking at the fixed interval; False
            ' stops it, and the paint handler then draws no frame at all. SelTimer must already
            ' exist, so GlobalInit has to run before this value is first changed.
            If value.Equals(_SelectionFinished) = False Then
                _SelectionFinished = value
                If _SelectionFinished = True Then
                    SelTimer.Interval = SelTimerIntervall
                    SelTimer.Enabled = True
                    SelTimer.Start()
                Else
                    SelTimer.Stop()
                    SelTimer.Enabled = False
                End If
            End If
        End Set
    End Property
    <ComponentModel.Browsable(False)>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.ReadOnly(True)>
    Public Property SelectedArea As IArea
        Get
            Return _SelectedArea
        End Get
        Set(value As IArea)
            ' Assigns only when the value differs. With both sides non-null it uses Equals; when
            ' exactly one side is Nothing that counts as a change; when both are Nothing nothing
            ' happens. The getter hands out the internal Area itself, so callers such as
            ' HideSelectionMenu change its isEmpty in place.
            Dim tmp As Boolean = False
            If (Not value Is Nothing) And (Not Me._SelectedArea Is Nothing) Then
                If value.Equals(Me._SelectedArea) = False Then
                    tmp = True
                End If
            ElseIf Not (value Is Nothing) Or Not (Me._SelectedArea Is Nothing) Then
                tmp = True
            End If
            If tmp = True Then
                _SelectedArea = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets only the toolbox appearance; the timer, the areas and the menu item list are created in
    ''' GlobalInit, not here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Height = 10
        Me.ToolboxIcon = My.Resources.toolsSelect
        Me.ToolLabel = "Select"
        Me.DefaultToolCursor = GlobalSupport.GlobalSupport_Media.CreateCursor(My.Resources.toolsCrosshair, 12, 12)
        Me.Priority = -1
    End Sub
    ''' <summary>
    ''' Creates the long-lived objects: the timer (disabled until a selection finishes), the areas
    ''' and the menu item list. The tick is wired here by AddHandler, since no method uses a Handles
    ''' clause.
    ''' </summary>
    Public Overrides Sub GlobalInit()
        SelCoFont = New SelectionCoordsFont()

        SelTimer = New System.Windows.Forms.Timer
        SelTimer.Enabled = False
        SelTimer.Interval = SelTimerIntervall
        AddHandler SelTimer.Tick, AddressOf Selectiontimer_tick
        ' _SelectedArea starts as a real Area, so the handlers can test isEmpty without checking
        ' for Nothing first.
        Me._SelectedArea = New Area
        oldselectedarea = New Area
        'Selection
        r2 = New Area()
        selmnuitems = New List(Of ToolStripMenuItem)
    End Sub
    ''' <summary>
    ''' Runs when the tool becomes active. It stores the page, creates the drawing objects that
    ''' ToolDeSelected disposes, clears the selection and rebuilds the menu with one item per
    ''' registered add-on. A Nothing page returns before any of this, leaving the previous page and
    ''' objects in place.
    ''' </summary>
    Public Overrides Sub ToolSelected(ByVal p As ICanvas, ByRef s As IPaintSettings, Optional trackedvalues As Dictionary(Of String, Object) = Nothing)
        If p Is Nothing Then
            Exit Sub
        End If
        oPage = p

        'Selection tool
        nSelectionBrush = New HatchBrush(HatchStyle.Percent20, Color.FromArgb(192, 255, 255, 255), Color.Transparent)
        ' Inset alignment keeps the 1-pixel frame inside the shaded rectangle instead of
        ' straddling its edge.
        SelectionPenOn = New Pen(New SolidBrush(Color.White), 1)
        SelectionPenOn.Alignment = Drawing2D.PenAlignment.Inset
        SelectionPenOff = New Pen(New SolidBrush(Color.Black), 1)
        SelectionPenOff.Alignment = Drawing2D.PenAlignment.Inset
        ' The timer stays off until a finished selection turns it on through SelectionFinished.
        SelTimer.Enabled = False
        _SelectedArea.isEmpty = True
        'Selection Menu
        components = New System.ComponentModel.Container()
        ' A fresh menu and container are created on every activation; when no add-ons are
        ' registered the menu gets no items and none of the menu event handlers are attached.
        SelectionMenu = New System.Windows.Forms.ContextMenuStrip(components)
        If (Not GlobalSupport_Variables.oSelectionTools Is Nothing) Then
            If GlobalSupport_Variables.oSelectionTools.Count > 0 Then
                '
                ' SelectionMenu
                '
                SelectionMenu.SuspendLayout()
                SelectionMenu.Name = "SelectionMenu"
                SelectionMenu.RenderMode = ToolStripRenderMode.Professional
                ' Height allows 25 pixels per add-on; for example, 4 add-ons give a 153 x 100
                ' strip.
                SelectionMenu.Size = New Size(153, GlobalSupport_Variables.oSelectionTools.Count * 25)

                For i As Integer = 0 To GlobalSupport_Variables.oSelectionTools.Count - 1
                    Dim mnuitem As New ToolStripMenuItem
                    mnuitem.Name = "selmnu_" & i.ToString
                    SelectionMenu.Items.AddRange(New ToolStripItem() {mnuitem})
                    mnuitem.Image = GlobalSupport_Variables.oSelectionTools(i).ContextMenuIcon
                    mnuitem.Size = New Size(152, 22)
                    mnuitem.Text = GlobalSupport_Variables.oSelectionTools(i).ContextMenuLabel
                    mnuitem.TextAlign = ContentAlignment.MiddleLeft
                    ' The add-on ID in Tag is the only link from an item back to its add-on; both
                    ' the click handler and the empty-selection check look the add-on up by it.
                    mnuitem.Tag = GlobalSupport_Variables.oSelectionTools(i).ID
                    AddHandler mnuitem.Click, AddressOf SelectedChildMenu_OnClick
                    AddHandler mnuitem.MouseEnter, AddressOf SelectionMenu_MoveOver
                    AddHandler mnuitem.MouseHover, AddressOf SelectionMenu_MoveOver
                    selmnuitems.Add(mnuitem)
                    ' Each add-on's PreWork runs once per activation; an exception from one is
                    ' swallowed so the remaining items are still built and wired.
                    Try
                        GlobalSupport_Variables.oSelectionTools(i).PreWork()
                    Catch ex As Exception

                    End Try

                Next

                SelectionMenu.ResumeLayout(False)


                '
                ' Selection Menu Events
                '
                AddHandler SelectionMenu.MouseHover, AddressOf SelectionMenu_MoveOver
                AddHandler SelectionMenu.MouseEnter, AddressOf SelectionMenu_MoveOver
                AddHandler SelectionMenu.MouseLeave, AddressOf SelectionMenu_MouseOut
                AddHandler SelectionMenu.Closed, AddressOf SelectionMenu_closed
                AddHandler SelectionMenu.Opening, AddressOf SelectionMenu_Opening
            End If

        End If



    End Sub
    ''' <summary>
    ''' Ends any selection and disposes what ToolSelected created. The timer is stopped first so no
    ''' tick repaints during teardown. Disposal exceptions are caught and ignored, and the first one
    ''' skips the remaining disposals.
    ''' </summary>
    Public Overrides Sub ToolDeSelected(ByVal p As ICanvas, ByRef s As IPaintSettings)
        SelTimer.Enabled = False

        'Selection tool:
        _SelectedArea.isEmpty = True
        ' The selection ends with the tool, so the menu finds nothing selected next time.
        isSelecting = False
        hasSelection = False
        Try
            nSelectionBrush.Dispose()
            SelectionPenOn.Dispose()
            SelectionPenOff.Dispose()
            SelectionMenu.Dispose()
            components.Dispose()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Draws the selection clipped to the visible cells: a dark translucent fill, the hatch
    ''' overlay, a blinking frame once the selection is finished, and a position and size label at
    ''' its lower right. A read-only page paints nothing, not even the add-on pass.
    ''' </summary>
    Public Overrides Sub PaintEventHandler(ByVal page As ICanvas, ByRef s As IPaintSettings, ByVal g As System.Drawing.Graphics, ByVal visibleRec As Drawing.Rectangle, ByVal visibleRecAbs As Drawing.Rectangle)
        If page.ReadOnly = True Then
            Exit Sub
        End If

        If Not _SelectedArea Is Nothing Then
            If _SelectedArea.isEmpty = False Then
                'Selection tool:

                If _SelectedArea.toDrawingRectangle.ToString.Equals(oldselectedarea.toDrawingRectangle.ToString) = False Then
                    ' The copy is refreshed only when the text form differs, so oldselectedarea
                    ' tracks the last painted shape.
                    oldselectedarea.Update(_SelectedArea)
                End If
                ' The visible range is shifted one cell up and left and shrunk by one cell before
                ' the overlap test; for example, a view of (0,0,80,25) becomes (-1,-1,79,24).
                Dim VisibleRec2 As New Rectangle(visibleRec.X - 1, visibleRec.Y - 1, visibleRec.Width - 1, visibleRec.Height - 1)
                Dim rSel As Rectangle = _SelectedArea.toDrawingRectangle()
                ' Only a selection that overlaps the view is drawn; the Area built from the
                ' selection and the view is the part inside the view, offset so the view's corner
                ' becomes 0,0.
                If GlobalSupport_General.RectanglesOverlap(rSel, VisibleRec2) Then
                    'get selArea (intersected Selarea):
                    Dim SelArea As New Area(_SelectedArea, VisibleRec2)
                    '1) Get selection area rect:
                    Dim rSel2 As Rectangle = SelArea.toDrawingRectangle
                    '2) visible screen to 0 start corod:
                    rSel2.Offset(-VisibleRec2.Left, -VisibleRec2.Top)
                    '3) get real screen coords
                    Dim rScr As New Rectangle(rSel2.X * page.FontSize.Width, rSel2.Y * page.FontSize.Height, (rSel2.Width + 1) * page.FontSize.Width, (rSel2.Height + 1) * page.FontSize.Height)
                    ' rScr above turns cells into pixels, adding one cell to the width and height:
                    ' rSel2 at X 2 with Width 2 and an 8-pixel font gives X 16 and a width of
                    ' (2+1)*8 = 24. The compositing quality is saved and restored around the dark
                    ' fill so later drawing keeps the caller's setting.
                    Dim savecompositing = g.CompositingQuality
                    g.CompositingQuality = Drawing2D.CompositingQuality.GammaCorrected
                    Using SelectionBackgroundbrush As New SolidBrush(Color.FromArgb(128, 0, 0, 0))
                        g.FillRectangle(SelectionBackgroundbrush, rScr)
                    End Using
                    g.CompositingQuality = savecompositing
                    ' The hatch overlay is drawn over the darkened cells at the caller's original
                    ' quality.
                    g.FillRectangle(nSelectionBrush, rScr)
                    ' The frame appears only after the selection is finished; the timer flips
                    ' DisplaySelectionRecOn every 500 ms, alternating between white and black.
                    If SelectionFinished = True Then
                        If DisplaySelectionRecOn = True Then
                            g.DrawRectangle(SelectionPenOn, rScr)
                        Else
                            g.DrawRectangle(SelectionPenOff, rScr)
                        End If
                    End If


                    'Print x y
                    Dim seltxt As String = "X/Y:" & (rSel2.X + 1).ToString & "/" & (rSel2.Y + 1).ToString & vbLf & "W/H:" & rSel2.Width.ToString & "/" & rSel2.Height.ToString
                    ' The label shows column and row 1-based relative to the view's corner, plus
                    ' the width and height of the clipped rectangle as stored; for example, rSel2
                    ' at 2,4 prints X/Y:3/5.
                    Dim coimg As Bitmap = SelCoFont.TextToImage(seltxt)
                    ' The label is placed 3 pixels right of the shaded box, with its bottom edge
                    ' 24 pixels above the box's bottom.
                    g.DrawImage(coimg, New Rectangle(rScr.Right + 3, rScr.Bottom - (24 + coimg.Height), coimg.Width, coimg.Height), coimg.GetBounds(GraphicsUnit.Pixel), GraphicsUnit.Pixel)
                End If

            End If
        End If
        ' An add-on in plugin tool mode that asked for paint events draws on the page too.
        If s.PlugInToolModeEnabled AndAlso s.PluginToolModeSettings IsNot Nothing AndAlso s.PluginToolModeSettings.RedirectPaintEvents Then
            ' Only the first add-on whose ID equals ToolCLSID paints; when none matches, nothing
            ' extra is drawn.
            For i = 0 To GlobalSupport_Variables.oSelectionTools.Count - 1
                If GlobalSupport_Variables.oSelectionTools(i).ID = s.PluginToolModeSettings.ToolCLSID Then
                    GlobalSupport_Variables.oSelectionTools(i).PaintEventHandler(g, visibleRec, visibleRecAbs)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' A left drag selects the cells from the press to the pointer; the right button opens the
    ''' selection menu. An add-on in plugin tool mode gets the event first (MouseActionPre).
    ''' </summary>
    Public Overrides Sub MouseEventHandler(sender As Object, evtType As Integer, pos As Point, button As System.Windows.Forms.MouseButtons, c As IScreenCharPage, ByRef s As IPaintSettings)
        Dim p As ICanvas = sender
        ' The add-on pass runs first; a read-only page, or an exclusive add-on that handled the
        ' event, ends the default handling here.
        If Not MouseActionPre(p, s, c, evtType, pos, button) Then Exit Sub
        ' Pixel to cell: the scroll offset is subtracted, then the result is floor-divided by the
        ' font cell size. With an 8x16 font, AutoScrollPos (-80,0) and the pointer at (20,40), the
        ' cell is (floor(100/8), floor(40/16)) = (12,2).
        Dim cell As New Point(CInt(Math.Floor((pos.X - p.AutoScrollPos.X) / p.FontSize.Width)), CInt(Math.Floor((pos.Y - p.AutoScrollPos.Y) / p.FontSize.Height)))
        Select Case CType(evtType, MouseAction)
            Case MouseAction.Down
                If button = MouseButtons.Left Then
                    HideSelectionMenu()
                    ' A new one-cell area replaces the old one; SelectionFinished False stops the
                    ' blink, and the text cursor jumps to the pressed cell.
                    selectionStart = cell
                    isSelecting = True
                    Me._SelectedArea = New Area(cell.X, cell.Y, cell.X, cell.Y)
                    hasSelection = True
                    SelectionFinished = False
                    p.CursorLocation = cell
                    p.Invalidate()
                ElseIf button = MouseButtons.Right Then
                    ' A selection the mouse left opens the whole menu, as a selection made with Shift does.
                    isSelecting = hasSelection AndAlso Not _SelectedArea.isEmpty
                    ' With isSelecting True the menu enables every item; otherwise it opens only
                    ' for add-ons that accept an empty selection.
                    ShowSelectionMenuAtCursorPosition()
                End If
            Case MouseAction.Move
                If button = MouseButtons.Left And isSelecting Then
                    ' Corners are normalized with Min and Max, so dragging left or up still keeps
                    ' X1<=X2 and Y1<=Y2; for example, start (10,5) with the pointer at (4,8) gives
                    ' (4,5)-(10,8).
                    Me._SelectedArea = New Area(Math.Min(selectionStart.X, cell.X), Math.Min(selectionStart.Y, cell.Y), Math.Max(selectionStart.X, cell.X), Math.Max(selectionStart.Y, cell.Y))
                    p.Invalidate()
                End If
            Case MouseAction.Up
                ' The drag ends with the button, so releasing Shift while typing opens no menu.
                If button = MouseButtons.Left Then isSelecting = False
        End Select
    End Sub
    ''' <summary>
    ''' Returns False only when an exclusive add-on took the key, otherwise True. Shift with an
    ''' arrow key, or Shift with Home or End (with or without Ctrl, but not with Alt), extends the
    ''' selection to the cursor's new cell. Escape undoes a pending move or hides the menu, and
    ''' releasing either Shift key while still selecting opens the menu.
    ''' </summary>
    Public Overrides Function KeyboardEventHandler(Sender As Object, evtType As Integer, e As InputEventArg, c As IScreenCharPage, ByRef s As IPaintSettings) As Boolean
        Dim _defaultaction As Boolean = True
        Dim p As ICanvas = Nothing
        Dim kvt As KeyboardAction = evtType
        If Sender IsNot Nothing Then
            p = Sender
        End If

        'Plugin mode handling:

        If s.PlugInToolModeEnabled Then
            ' In plugin mode, Escape asks the settings to cancel the tool mode, whether or not
            ' keyboard events are redirected.
            If e.KeyboardEvent.VKey = MsgKbdMouseConstStructW32.VK_ESCAPE Then
                s.PluginToolModeSettings.RequestCancelToolMode(Me, Nothing, Nothing)
            End If
        End If
        If s.PlugInToolModeEnabled Then
            If s.PluginToolModeSettings.RedirectKeyBoardEvents Then
                'check if a plugin calls kbd handler
                For i = 0 To GlobalSupport_Variables.oSelectionTools.Count - 1
                    If GlobalSupport_Variables.oSelectionTools(i).ID = s.PluginToolModeSettings.ToolCLSID Then
                        ' The matching add-on gets 1 for a MAKE key-press state and 0 otherwise,
                        ' together with the current selection.
                        GlobalSupport_Variables.oSelectionTools(i).KeyboardEventHandler(Me, If(e.KeyPressEvent.KeyPressState = "MAKE", 1, 0), e, c, s, _SelectedArea)
                        Exit For
                    End If
                Next
                ' An exclusive add-on suppresses everything below, including Escape handling and
                ' Shift extension.
                If s.PluginToolModeSettings.ExclusiveKeyboardEvents Then
                    _defaultaction = False
                End If
            End If
        End If
        If _defaultaction Then


            'check for plugin operations
            Dim overridepos As Boolean = False
            ' A key that carries a character goes only into the character branches, which leave
            ' overridepos False, so typing never extends the selection; only keys without a
            ' character reach the navigation branches.
            Dim vkey As Integer = e.KeyboardEvent.VKey
            Dim _keychar As String = e.KeyboardEvent.KeyChar
            Dim _ctrl As Boolean = e.KeyboardEvent.CtrlDown
            Dim _shift As Boolean = e.KeyboardEvent.ShiftDown
            Dim _alt As Boolean = e.KeyboardEvent.AltDown
            Dim _numlock As Boolean = e.KeyboardEvent.NumLockOn
            'Redirect specific actions:
            If _keychar <> "" Then
                'ctrl + char----
                If _ctrl = True And _shift = False And _alt = False Then

                End If
                'ctrl + shift + char----
                If _ctrl = True And _shift = True And _alt = False Then

                End If
                'ctrl + alt + char----
                If _ctrl = True And _shift = False And _alt = True Then

                End If
                'alt + char----
                If _ctrl = False And _shift = False And _alt = True Then

                End If

                'alt + shift + char----
                If _ctrl = False And _shift = True And _alt = True Then

                End If
                'char----
                If _ctrl = False And _shift = False And _alt = False Then

                End If

                'shift + char----
                If _ctrl = False And _shift = True And _alt = False Then

                End If

            ElseIf vkey = MsgKbdMouseConstStructW32.VK_ESCAPE Then
                If s.PlugInToolModeEnabled Then

                End If
                ' Escape either reverts a pending move or closes the menu; closing the menu also
                ' clears the selection.
                If MoveMode Then
                    c.Undo()
                    s.GlobalCursor = Nothing
                    MoveMode = False
                Else
                    HideSelectionMenu()
                End If

            ElseIf vkey = MsgKbdMouseConstStructW32.VK_UP Then
                'Up
                If _ctrl = True Then


                ElseIf _alt = True Then


                ElseIf s.FontManagerActive = True And s.FontManagerEditMode = False Then


                Else
                    ' Up extends only with Shift and no Ctrl or Alt, and not while the font
                    ' manager is active outside its edit mode; Down below follows the same rule.
                    If _shift = True Then
                        overridepos = True
                    End If
                End If


            ElseIf vkey = MsgKbdMouseConstStructW32.VK_DOWN Then
                'down

                If _ctrl = True Then

                ElseIf _alt = True Then

                ElseIf s.FontManagerActive = True And s.FontManagerEditMode = False Then

                Else
                    If _shift = True Then
                        overridepos = True
                    End If
                End If
                '--------------------------------------------------------------------------------------------
            ElseIf vkey = MsgKbdMouseConstStructW32.VK_LEFT Then
                'left
                If _ctrl = True Then

                ElseIf _alt = True Then


                Else
                    ' Left and Right extend only with Shift and without Ctrl or Alt; the font
                    ' manager state does not matter for them.
                    If _shift = True Then
                        overridepos = True
                    End If
                End If


                '--------------------------------------------------------------------------------------------
            ElseIf vkey = MsgKbdMouseConstStructW32.VK_RIGHT Then
                'Right
                If _ctrl = True Then

                ElseIf _alt = True Then


                Else
                    If _shift = True Then
                        overridepos = True
                    End If
                End If
                '--------------------------------------------------------------------------------------------
            ElseIf vkey = MsgKbdMouseConstStructW32.VK_HOME Then
                'Home
                If _ctrl = True Then
                    ' Ctrl+Shift+Home extends just as Shift+Home does; Home or End with Alt never
                    ' extends.
                    If _shift = True Then
                        overridepos = True
                    End If

                Else
                    If _alt = True Then

                    Else
                        If _shift = True Then
                            overridepos = True
                        End If
                    End If

                End If
            ElseIf vkey = MsgKbdMouseConstStructW32.VK_END Then
                'End
                If _ctrl = True Then
                    If _shift = True Then
                        overridepos = True
                    End If
                Else
                    If _alt = True Then

                    Else
                        If _shift = True Then
                            overridepos = True
                        End If
                    End If

                End If

            End If

            ' Extension step: the first shifted key anchors a one-cell area at the cursor cell,
            ' and every later event moves the edge the cursor was on.
            If overridepos = True Then
                Dim pp As Point = p.CursorLocation
                ' The anchor is set only when no selection is in progress, so consecutive shifted
                ' keys keep growing the same area.
                If isSelecting = False Then
                    isSelecting = True
                    Me._SelectedArea = New Area(pp.X, pp.Y, pp.X, pp.Y)
                    keyCursor = pp
                End If

                ' SelectionFinished False stops the blinking frame while the area is still
                ' growing.
                hasSelection = True
                SelectionFinished = False
                If Not p Is Nothing Then
                    ' The edge the cursor was on follows it; the other edge holds the cell the
                    ' selection started on. With X1=5 and X2=10 and the cursor on 10, a cursor at
                    ' 7 sets X2=7 and at 3 sets X2=3, which swaps the edges to X1=3 and X2=5.
                    ' After X1 has moved left to 3, moving back right to 4 sets X1=4, so the area
                    ' shrinks from the left. The tool sees a key both when it goes down, before
                    ' the cursor moves, and when it comes up: a cursor that has not moved along an
                    ' axis moves no edge on it.
                    If p.CursorLocation.X = keyCursor.X Then
                    ElseIf keyCursor.X < _SelectedArea.BottomRight.X Then
                        If keyCursor.X = _SelectedArea.TopLeft.X Then
                            _SelectedArea.X1 = p.CursorLocation.X
                        Else
                            _SelectedArea.X2 = p.CursorLocation.X
                        End If
                    Else
                        'cursor was on the right corner
                        _SelectedArea.X2 = p.CursorLocation.X
                    End If
                    ' Rows follow the same rule as columns. A cursor that was on the top edge
                    ' moves Y1; one on the bottom edge moves Y2.
                    If p.CursorLocation.Y = keyCursor.Y Then
                    ElseIf keyCursor.Y < _SelectedArea.BottomRight.Y Then
                        If keyCursor.Y = _SelectedArea.TopLeft.Y Then
                            _SelectedArea.Y1 = p.CursorLocation.Y
                        Else
                            _SelectedArea.Y2 = p.CursorLocation.Y
                        End If
                    Else
                        'cursor was on the bottom corner
                        _SelectedArea.Y2 = p.CursorLocation.Y
                    End If
                    ' Stores this cell so the next event can tell which edge the cursor now sits
                    ' on.
                    keyCursor = p.CursorLocation
                    p.Invalidate()
                End If

            End If

            ' Releasing either Shift key while isSelecting is still True finishes the selection
            ' and opens the menu at the pointer.
            Select Case kvt
                Case KeyboardAction.Make

                Case KeyboardAction.Break
                    If e.KeyboardEvent.VKey = MsgKbdMouseConstStructW32.VK_RSHIFT Or e.KeyboardEvent.VKey = MsgKbdMouseConstStructW32.VK_LSHIFT Then
                        If (isSelecting = True) Then
                            ShowSelectionMenuAtCursorPosition()

                        End If
                    End If
            End Select
        End If
        Return _defaultaction
    End Function
    ''' <summary>
    ''' Shows a hand cursor over the menu; for an item, the cursor is set on the strip that contains
    ''' it.
    ''' </summary>
    Private Sub SelectionMenu_MoveOver(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is System.Windows.Forms.ToolStripMenuItem Then
            CType(sender, System.Windows.Forms.ToolStripMenuItem).GetCurrentParent.Cursor = Cursors.Hand
        ElseIf TypeOf sender Is System.Windows.Forms.ContextMenuStrip Or TypeOf sender Is System.Windows.Forms.ToolStrip Then
            sender.Cursor = Cursors.Hand
        End If
    End Sub

    ''' <summary>
    ''' Restores the default cursor, mirroring SelectionMenu_MoveOver.
    ''' </summary>
    Private Sub SelectionMenu_MouseOut(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is System.Windows.Forms.ToolStripMenuItem Then
            CType(sender, System.Windows.Forms.ToolStripMenuItem).GetCurrentParent.Cursor = Cursors.Default
        ElseIf TypeOf sender Is System.Windows.Forms.ContextMenuStrip Or TypeOf sender Is System.Windows.Forms.ToolStrip Then
            sender.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Closing the menu any way other than clicking an item discards the selection, stops the blink
    ''' and returns focus to the page; a click is handled by SelectedChildMenu_OnClick instead.
    ''' </summary>
    Private Sub SelectionMenu_closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
            If Not _SelectedArea Is Nothing Then
                _SelectedArea.isEmpty = True
                SelectionFinished = False
            End If
            If Not oPage Is Nothing Then
                oPage.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Before showing, a finished, focused, non-empty selection enables every item. Otherwise each
    ''' item is enabled only if its add-on accepts an empty selection, and opening is cancelled when
    ''' none does.
    ''' </summary>
    Private Sub SelectionMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If oPage Is Nothing Then
            Exit Sub
        End If
        Dim cms As ContextMenuStrip = TryCast(sender, ContextMenuStrip)
        Dim mousepos As Point = System.Windows.Forms.Control.MousePosition

        If Not cms Is Nothing Then
            If SelectionFinished = True And oPage.Focused = True And _hasSelection = True Then
                'Selection is active---enable menu
                For Each m As ToolStripMenuItem In selmnuitems
                    m.Enabled = True
                Next


            Else
                If CheckProcEmptySelection() = False Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the add-on named by the clicked item's Tag on the selection clipped to the page, then
    ''' empties the selection and hands focus back through the paint settings.
    ''' </summary>
    Private Sub SelectedChildMenu_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If oPage Is Nothing Then
            Exit Sub
        End If
        ' r2 starts empty, so a missing or empty selection reaches the add-on as an empty area.
        r2.isEmpty = True
        If Not _SelectedArea Is Nothing Then
            If _SelectedArea.isEmpty = False Then
                r2.Update(_SelectedArea.X1, _SelectedArea.Y1, _SelectedArea.X2, _SelectedArea.Y2)
                ' Clip to the page's cells: on an 80-column page an X2 of 85 becomes 79 and a
                ' negative X1 becomes 0; rows are clipped the same way.
                If r2.X2 > oPage.PageSize.Width - 1 Then
                    r2.X2 = oPage.PageSize.Width - 1
                End If

                If r2.Y2 > oPage.PageSize.Height - 1 Then
                    r2.Y2 = oPage.PageSize.Height - 1
                End If

                If r2.X1 < 0 Then
                    r2.X1 = 0
                End If

                If r2.Y1 < 0 Then
                    r2.Y1 = 0
                End If

            End If
        End If
        _SelectedArea = r2.Clone

        If Not GlobalSupport_Variables.oSelectionTools Is Nothing Then
            If GlobalSupport_Variables.oSelectionTools.Count > 0 Then
                For i = 0 To GlobalSupport_Variables.oSelectionTools.Count - 1
                    If GlobalSupport_Variables.oSelectionTools(i).ID = sender.tag.ToString Then
                        ' Only the first add-on with a matching ID runs, with PerformAction and
                        ' then AfterWork.
                        GlobalSupport_Variables.oSelectionTools(i).PerformAction(_SelectedArea, oPage, GlobalSupport_Variables.oPaintSettings)
                        GlobalSupport_Variables.oSelectionTools(i).AfterWork()
                        Exit For
                    End If


                Next
            End If
        End If


        ' Afterwards the area is emptied; SelectionFinished True keeps the timer running, but an
        ' empty area paints no shading or frame.
        If Not _SelectedArea Is Nothing Then
            _SelectedArea.isEmpty = True
            SelectionFinished = True
            _hasSelection = False
        End If

        GlobalSupport_Variables.oPaintSettings.SetFocus()
    End Sub
    ''' <summary>
    ''' Opens the menu at the mouse pointer. With a selection in progress it enables every item;
    ''' without one, it opens only if some add-on accepts an empty selection and otherwise hides the
    ''' menu. Opening marks the selection finished, which starts the blinking frame.
    ''' </summary>
    Public Sub ShowSelectionMenuAtCursorPosition()
        If oPage Is Nothing Then
            Exit Sub
        End If
        If _isSelecting = True Then
            'Show menu at cursor position:

            If hasSelection = True Then
                isSelecting = False
                SelectionFinished = True
                Dim convertedMousePos As New Point((oPage.CursorLocation.X * oPage.FontSize.Width) - (0 - oPage.AutoScrollOff.X) - 4, (oPage.CursorLocation.Y * oPage.FontSize.Height) - (0 - oPage.AutoScrollOff.Y) - 4)
                convertedMousePos = oPage.PointToScreen(convertedMousePos)
                For Each m As ToolStripMenuItem In selmnuitems
                    m.Enabled = True
                Next
                SelectionMenu.Show(System.Windows.Forms.Cursor.Position)

            End If

            oPage.Invalidate()

        Else
            If CheckProcEmptySelection() = True Then
                isSelecting = False
                SelectionFinished = True
                Dim convertedMousePos As New Point((oPage.CursorLocation.X * oPage.FontSize.Width) - (0 - oPage.AutoScrollOff.X) - 4, (oPage.CursorLocation.Y * oPage.FontSize.Height) - (0 - oPage.AutoScrollOff.Y) - 4)
                convertedMousePos = oPage.PointToScreen(convertedMousePos)
                SelectionMenu.Show(System.Windows.Forms.Cursor.Position)
                oPage.Invalidate()
            Else
                HideSelectionMenu()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enables each item whose add-on allows an empty selection and whose EmptySelectionCheck
    ''' passes for the page, and disables the rest. Returns True when at least one item was enabled.
    ''' An item whose Tag matches no add-on keeps its previous Enabled state.
    ''' </summary>
    Private Function CheckProcEmptySelection() As Boolean
        Dim _ret As Boolean = False
        If Not GlobalSupport_Variables.oSelectionTools Is Nothing Then
            If GlobalSupport_Variables.oSelectionTools.Count > 0 Then
                For m As Integer = 0 To selmnuitems.Count - 1
                    Dim M2 As ToolStripMenuItem = selmnuitems(m)
                    For i = 0 To GlobalSupport_Variables.oSelectionTools.Count - 1
                        If GlobalSupport_Variables.oSelectionTools(i).ID = M2.Tag.ToString Then
                            If GlobalSupport_Variables.oSelectionTools(i).CanProcessEmptySelection = True Then
                                If GlobalSupport_Variables.oSelectionTools(i).EmptySelectionCheck(oPage.Scr, GlobalSupport_Variables.oPaintSettings) = True Then
                                    selmnuitems(m).Enabled = True

                                    _ret = True
                                Else
                                    selmnuitems(m).Enabled = False
                                End If
                            Else
                                selmnuitems(m).Enabled = False
                            End If

                        End If
                    Next
                Next

            End If

        End If
        Return _ret
    End Function
    ''' <summary>
    ''' Acts only while the menu is visible: it hides the menu, resets the flags, empties the area
    ''' and repaints so the shading disappears.
    ''' </summary>
    Public Sub HideSelectionMenu()
        If SelectionMenu.Visible = True Then
            SelectionMenu.Hide()
            SelectionFinished = True
            hasSelection = False
            SelectedArea.isEmpty = True
            oPage.Invalidate()

        End If
    End Sub
    ''' <summary>
    ''' Each tick flips the blink phase and repaints; the timer runs only while SelectionFinished is
    ''' True.
    ''' </summary>
    Private Sub Selectiontimer_tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If oPage Is Nothing Then
            Exit Sub
        End If
        DisplaySelectionRecOn = Not DisplaySelectionRecOn
        oPage.Invalidate()

    End Sub
    ''' <summary>
    ''' When plugin mode redirects mouse events, passes the event and the current selection to the
    ''' add-on matching ToolCLSID. Returns False for a read-only page, or when the mode is exclusive
    ''' and a matching add-on was found; an exclusive mode with no matching add-on still lets the
    ''' default handling run.
    ''' </summary>
    Private Function MouseActionPre(ByVal page As ICanvas, s As IPaintSettings, c As IScreenCharPage, action As MouseAction, pos As Point, btn As System.Windows.Forms.MouseButtons) As Boolean
        If page.ReadOnly = True Then
            Return False
        End If
        Dim _defaultaction As Boolean = True
        Dim _exclusive As Boolean = False
        Dim _pihandled As Boolean = False

        If s.PlugInToolModeEnabled Then
            If Not s.PluginToolModeSettings Is Nothing Then
                If s.PluginToolModeSettings.RedirectMouseEvents Then
                    _exclusive = s.PluginToolModeSettings.ExclusiveMouseEvents
                    'check if a plugin calls mouse handler
                    For i = 0 To GlobalSupport_Variables.oSelectionTools.Count - 1
                        If GlobalSupport_Variables.oSelectionTools(i).ID = s.PluginToolModeSettings.ToolCLSID Then
                            _pihandled = True
                            GlobalSupport_Variables.oSelectionTools(i).MouseEventHandler(page, action, pos, btn, c, s, _SelectedArea)
                            Exit For
                        End If
                    Next

                    If _exclusive = True And _pihandled = True Then
                        _defaultaction = False
                    End If
                End If

            End If


        End If
        Return _defaultaction

    End Function
End Class
End Namespace
