' Edits one fixed-size monochrome glyph shown as a grid of child panels, one per cell, laid out
' row by row in the flow panel fp, with cell values kept in the byte array _CharacterData. Mouse
' handlers on each panel drive a pen tool and two-click line and rectangle tools that show a live
' preview between the clicks. Whole-glyph commands such as flips, row and column shifts, lines and
' rectangles build a new array, snapshot the old one with BackupFull, then hand the new one to
' Reset, which repaints the panels. Undo and Redo move entries between two stacks, and
' CharacterChanged and UndoReDoStacksChanged tell the host when the glyph or the stacks change.
Namespace SystemFontsManager
Public Class FntCharEditor
    ''' <summary>
    ''' Which mouse button is held during a pen drag: the timer paints with Left, erases with Right
    ''' and does nothing with None.
    ''' </summary>
    Private Enum MouseSet
        None
        Left
        Right
    End Enum
    ''' <summary>
    ''' Default means edits apply at once; Select means a line or rectangle has its first corner
    ''' fixed and is being previewed as the mouse moves.
    ''' </summary>
    Public Enum eToolMode
        [Default]
        [Select]
    End Enum
    Public Enum eCharTool
        Pen
        Line
        Rect
    End Enum

    ''' <summary>
    ''' Glyph size in cells; _CharacterData holds width times height bytes in row-major order, so
    ''' cell (x, y) is at index y * width + x.
    ''' </summary>
    Private _CharacterWidth As Integer = 8
    Private _CharacterHeight As Integer = 16
    ''' <summary>
    ''' Cell values are 0 for off and 1 for on, plus 2 for a cell shown in the preview colour while
    ''' a line or rectangle is in Select mode.
    ''' </summary>
    Private _CharacterData As Byte() = Nothing
    ''' <summary>
    ''' One panel per cell, in the same order as _CharacterData; each panel's Tag holds its index.
    ''' </summary>
    Private _Pixels As New List(Of Panel)

    ''' <summary>
    ''' Size of one cell panel in screen pixels; a one-pixel margin to the right and below makes the
    ''' cell pitch one more than this.
    ''' </summary>
    Private _PixelWidth As Integer = 40
    Private _PixelHeight As Integer = 40
    Private _MouseSet As MouseSet = MouseSet.None
    Private _ReadOnly As Boolean = False
    Private _ColorOn As Color = Color.Black
    Private _ColorOff As Color = Color.White
    Private _ColorPreview As Color = Color.Silver
    ''' <summary>
    ''' Undo and redo entries come in two shapes, told apart by length. A two-byte entry is {pixel
    ''' index, value to put back} for a single pen pixel. A full copy of _CharacterData is used for
    ''' whole-glyph operations and for pen pixels whose index does not fit in a byte.
    ''' </summary>
    Private _UndoStack As New Stack(Of Byte())
    ''' <summary>
    ''' Only Undo pushes here, and every new edit clears it.
    ''' </summary>
    Private _ReDoStack As New Stack(Of Byte())

    Private _DrawingTool As eCharTool = eCharTool.Pen

    Dim _BackupCharacterData As Byte() = Nothing
    Dim _ToolMode As eToolMode = eToolMode.Default
    ''' <summary>
    ''' Cell indexes of the shape's fixed corner and moving corner; both are -1 when no line or
    ''' rectangle is pending.
    ''' </summary>
    Dim _FirstPosition As Integer = -1
    Dim _SecondPosition As Integer = -1

    ''' <summary>
    ''' Preview bookkeeping: each Point holds a cell index in X and the value that cell had before
    ''' being marked 2 in Y, so RestoreStack can remove a preview without touching the undo stack.
    ''' </summary>
    Dim _RestoreStack As New Stack(Of Point)

    ''' <summary>
    ''' Polls the cursor while a pen button is held; see oTimer_Tick.
    ''' </summary>
    Private WithEvents oTimer As New Timer

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property UndoStack() As Stack(Of Byte())
        Get
            Return _UndoStack
        End Get
    End Property
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property RedoStack() As Stack(Of Byte())
        Get
            Return _ReDoStack
        End Get
    End Property

    Public Property DrawingTool As eCharTool
        Get
            Return _DrawingTool
        End Get
        Set(value As eCharTool)
            ' Switching tools drops any pending line or rectangle: its preview cells get their old
            ' values back and both corners are cleared.
            If Not _DrawingTool.Equals(value) Then
                _DrawingTool = value

                If _ToolMode = eToolMode.Select Then
                    RestoreStack()
                End If
                _ToolMode = eToolMode.Default
                _FirstPosition = -1
                _SecondPosition = -1
            End If
        End Set
    End Property
    Public Property PixelWidth() As Integer
        Get
            Return _PixelWidth
        End Get
        Set(value As Integer)
            If Not _PixelWidth = value Then
                _PixelWidth = value
                ' Existing panels are resized in place rather than rebuilt; for 8 columns at 20
                ' screen pixels the control becomes 8 * 20 + 16 + 2 = 178 wide.
                ResizePixels(_PixelWidth, True)
                Me.Width = _CharacterWidth * _PixelWidth + _CharacterWidth * 2 + 2

                Me.Invalidate()
            End If
        End Set
    End Property
    Public Property PixelHeight() As Integer
        Get
            Return _PixelHeight
        End Get
        Set(value As Integer)
            If Not _PixelHeight = value Then
                _PixelHeight = value
                ResizePixels(_PixelHeight, False)
                Me.Height = _CharacterHeight * _PixelHeight + _CharacterHeight * 2 + 2
                Me.Invalidate()
            End If
        End Set
    End Property
    Public Property ColorOn() As Color
        Get
            Return _ColorOn
        End Get
        Set(value As Color)
            If Not _ColorOn = value Then
                _ColorOn = value
                ' Only cells whose value is 1 are repainted; preview cells keep their colour.
                Recolor(_ColorOn, True)
                Me.Invalidate()
            End If
        End Set
    End Property
    Public Property ColorOff() As Color
        Get
            Return _ColorOff
        End Get
        Set(value As Color)
            If Not _ColorOff = value Then
                _ColorOff = value
                Recolor(_ColorOff, False)
                Me.Invalidate()
            End If
        End Set
    End Property
    Public Property ColorPreview() As Color
        Get
            Return _ColorPreview
        End Get
        Set(value As Color)
            If Not _ColorPreview = value Then
                _ColorPreview = value
                Me.Invalidate()
            End If
        End Set
    End Property
    Public Property [ReadOnly]() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(value As Boolean)
            If Not _ReadOnly = value Then
                _ReadOnly = value
                ' Only the pixel cursors change here; editing itself is blocked by the _ReadOnly
                ' checks in the mouse handlers and the timer.
                EditableModeChange(_ReadOnly)
                Me.Invalidate()
            End If
        End Set
    End Property
    Public Event CharacterChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event UndoReDoStacksChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public ReadOnly Property CharacterWidth As Integer
        Get
            Return _CharacterWidth
        End Get
    End Property
    Public ReadOnly Property CharacterHeight As Integer
        Get
            Return _CharacterHeight
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property CharacterData As Byte()
        Get
            Return _CharacterData
        End Get
    End Property
    ''' <summary>
    ''' Replaces the glyph size and contents; the undo and redo stacks survive only when bClearUndo
    ''' is False, which is how the editing commands, Undo and Redo call it.
    ''' </summary>
    Public Sub Reset(ByVal CharWidth As Integer, CharHeight As Integer, Optional ByVal CharData As Byte() = Nothing, Optional ByVal bClearUndo As Boolean = True)

        _CharacterWidth = CharWidth
        _CharacterHeight = CharHeight

        If bClearUndo = True Then
            _UndoStack.Clear()
            _ReDoStack.Clear()
            RaiseEvent UndoReDoStacksChanged(Me, EventArgs.Empty)
        End If

        If CharData Is Nothing Then
            'E.g. If the character reset dimensions...
            ReDim _CharacterData(_CharacterWidth * _CharacterHeight - 1)
            ' A blank glyph gets a fresh panel grid, since the dimensions may have changed.
            Init()
        ElseIf CharData.Length = _CharacterWidth * _CharacterHeight Then

            ' With a matching length the panels are only recoloured, not rebuilt, so this path
            ' needs _Pixels to already hold width times height panels; the array reference is
            ' kept, so the caller's array becomes the live glyph.
            _CharacterData = CharData

            For i As Integer = 0 To CharData.Length - 1
                If _CharacterData(i) = 1 Then
                    _Pixels(i).BackColor = _ColorOn
                Else
                    _Pixels(i).BackColor = _ColorOff
                End If
            Next

        Else
            'Just resize array and take what we need - start with first scanline.
            _CharacterData = CharData
            Dim iExtra As Integer = _CharacterData.Length - (_CharacterWidth * _CharacterHeight)

            ' ReDim Preserve keeps the leading cells and cuts or zero-pads the rest: a 128-byte
            ' array reset to 8x8 keeps bytes 0 to 63, and a 64-byte array reset to 8x16 gains 64
            ' zero cells at the end; Init then rebuilds the panels.
            ReDim Preserve _CharacterData(_CharacterWidth * _CharacterHeight - 1)
            Init()
        End If

    End Sub
    ''' <summary>
    ''' Takes the size and data of the glyph currently selected in SystemFontsMgr when its
    ''' EditFontData list has entries, otherwise starts from a blank 8x16 glyph.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        If SystemFontsMgr.EditFontData.Count > 0 Then
            _CharacterWidth = SystemFontsMgr.EditFontWidth
            _CharacterHeight = SystemFontsMgr.EditFontHeight
            _CharacterData = SystemFontsMgr.EditFontData(SystemFontsMgr.EditFontChar)
        End If

        ' Every 25 ms the pen samples the cursor during a drag.
        oTimer.Interval = 25
        oTimer.Enabled = False
        AddHandler oTimer.Tick, AddressOf oTimer_Tick

        If _CharacterData Is Nothing Then
            ReDim _CharacterData(_CharacterWidth * _CharacterHeight - 1)
        End If
        Init()

    End Sub
    ''' <summary>
    ''' Follows the same size and data rules as Reset, without the undo-stack handling.
    ''' </summary>
    Public Sub New(ByVal CharWidth As Integer, CharHeight As Integer, Optional ByVal CharData As Byte() = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        _CharacterWidth = CharWidth
        _CharacterHeight = CharHeight

        If CharData Is Nothing Then
            'E.g. If the character reset dimensions...
            ReDim _CharacterData(_CharacterWidth * _CharacterHeight - 1)
        ElseIf CharData.Length = _CharacterWidth * _CharacterHeight Then
            _CharacterData = CharData
        Else
            'Just resize array and take what we need - start with first scanline.
            _CharacterData = CharData
            Dim iExtra As Integer = _CharacterData.Length - (_CharacterWidth * _CharacterHeight)
            ReDim Preserve _CharacterData(_CharacterWidth * _CharacterHeight - 1)
        End If

        Init()
    End Sub
    ''' <summary>
    ''' In WinForms the pressed panel keeps the mouse capture while the button is down, so other
    ''' panels get no mouse events during a drag; each tick instead finds the panel under the cursor
    ''' and paints or erases it.
    ''' </summary>
    Private Sub oTimer_Tick(Sender As Object, e As EventArgs)
        If _MouseSet = MouseSet.None Then

        ElseIf _ReadOnly Then

        ElseIf Not _DrawingTool = eCharTool.Pen Then

        Else

            ' bChecking stops a tick from entering while a previous one is still inside this
            ' block.
            If bChecking Then Exit Sub
            bChecking = True

            Try

                Dim cpc As Control
                Dim iChild As Integer

                Try
                    ' GetChildAtPoint on Me returns fp, so the point is moved into fp coordinates
                    ' by taking off AutoScrollPosition, which is zero or negative once scrolled,
                    ' and fp's own child panel is looked up there.
                    cpc = Me.GetChildAtPoint(Me.PointToClient(Cursor.Position))
                    If TypeOf cpc Is FlowLayoutPanel Then cpc = cpc.GetChildAtPoint(New Point(Me.PointToClient(Cursor.Position).X - Me.AutoScrollPosition.X, Me.PointToClient(Cursor.Position).Y - Me.AutoScrollPosition.Y))

                    iChild = -1
                    ' When no control is under the cursor, cpc is Nothing and the exception from
                    ' reading its Tag is caught below, so that tick paints nothing; only panels
                    ' with a numeric Tag count as cells.
                    If Not cpc.Tag Is Nothing Then
                        If IsNumeric(cpc.Tag) Then
                            iChild = CInt(cpc.Tag)
                        End If
                    End If

                    If Not (iChild = -1) Then

                        Select Case _MouseSet
                            Case MouseSet.Left
                                If _CharacterData(iChild) = 0 Then
                                    PixelOn(_Pixels(iChild), EventArgs.Empty)
                                End If
                            Case MouseSet.Right
                                If _CharacterData(iChild) = 1 Then PixelOff(_Pixels(iChild), EventArgs.Empty)
                            Case Else
                        End Select


                    End If

                Catch ex As Exception

                End Try
            Finally
                ' Cleared in Finally so a failed tick does not block later ones.
                bChecking = False
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Edges count as inside on all four sides, so a rectangle at (0, 0) of size 2 by 2 accepts the
    ''' point (2, 2).
    ''' </summary>
    Private Shared Function PointInRectangle(ByVal p As Point, ByVal r As Rectangle) As Boolean
        If p.X >= r.Left And p.X <= r.Right And p.Y >= r.Top And p.Y <= r.Bottom Then Return True
        Return False
    End Function
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        ' Each cell takes PixelWidth + 1 by PixelHeight + 1 because of its one-pixel margin; 8x16
        ' cells of 40 give fp a size of 328 by 656.
        fp.Size = New Point(_CharacterWidth * (_PixelWidth + 1), _CharacterHeight * (_PixelHeight + 1))

        Dim iMHeight, iMWidth, iNewHeight, iFullHeight As Integer
        iFullHeight = fp.Height + 2
        iMHeight = iFullHeight

        ' The allowed height is capped by the parent's height plus this control's top plus 2; an
        ' fp taller than that needs scrolling.
        If Not Me.Parent Is Nothing AndAlso Me.Parent.Height + Me.Location.Y + 2 < iMHeight Then
            iMHeight = Me.Parent.Height + Me.Location.Y + 2

        End If

        iMWidth = ClientSize.Width
        iNewHeight = ClientSize.Height

        ' Width snaps to fp plus 4, or to that plus a vertical scroll bar; only when the width
        ' already fits is the height brought to the smaller of the allowed and full heights.
        If Not ClientSize.Width = fp.Width + 4 AndAlso Not ClientSize.Width = fp.Width + 4 + SystemInformation.VerticalScrollBarWidth Then
            iMWidth = fp.Width + 4
        ElseIf Not (ClientSize.Height = Math.Min(iMHeight, iFullHeight)) Then
            iNewHeight = Math.Min(iMHeight, iFullHeight)
        End If

        ' When fp is taller than allowed, room for the vertical scroll bar is added and
        ' AutoScrollMinSize makes the control scroll.
        If iFullHeight > iMHeight Then
            If Not ClientSize.Width = fp.Width + 4 + SystemInformation.VerticalScrollBarWidth Then iMWidth = fp.Width + 4 + SystemInformation.VerticalScrollBarWidth
            Me.AutoScrollMinSize = New Point(iMWidth + 1, iMHeight - 10)
        End If

        ' ClientSize is assigned only when it differs, since a new size raises OnResize again.
        If Not ClientSize.Width = iMWidth Or Not ClientSize.Height = iNewHeight Then Me.ClientSize = New Point(iMWidth, iNewHeight)

        Me.SetScrollState(2, False)
    End Sub
    ''' <summary>
    ''' Rebuilds the whole panel grid from _CharacterData; old panels are disposed before the list
    ''' is cleared, and new ones are added in index order so each Tag matches its list position.
    ''' </summary>
    Private Sub Init()

        fp.BackColor = Color.Gray
        fp.Padding = New Padding(0)
        fp.Margin = New Padding(0)

        AdjustPanelSize()

        For Each oldPixel As Panel In _Pixels
            oldPixel.Dispose()
        Next
        _Pixels.Clear()

        For i As Integer = 1 To _CharacterWidth * _CharacterHeight
            ' Any value other than 1, including a preview 2, starts as an off-coloured panel.
            AddPixel(IIf(_CharacterData(i - 1) = 1, True, False))
        Next

    End Sub
    Private Sub AdjustPanelSize()

        fp.Top = 0
        fp.Left = 0

        ' Sized for the cell grid plus a small border; OnResize may adjust this afterwards.
        Me.Width = _CharacterWidth * (_PixelWidth + 1) + 4
        Me.Height = _CharacterHeight * (_PixelHeight + 1) + 2

        Me.SetScrollState(2, False)
    End Sub

    Private bChecking As Boolean = False
    Private LockUndo As Boolean = False
    ''' <summary>
    ''' Creates the panel for the next index, which is _Pixels.Count, and hooks it to the shared
    ''' mouse handlers.
    ''' </summary>
    Private Sub AddPixel(Optional ByVal isOn As Boolean = False)

        Dim objPixel As New Panel
        objPixel.Name = "pixel_" & _Pixels.Count.ToString
        objPixel.Width = _PixelWidth
        objPixel.Height = _PixelHeight

        objPixel.BorderStyle = BorderStyle.None
        objPixel.Padding = New Padding(0)
        ' The right and bottom margin lets the grey fp background show as grid lines between
        ' cells.
        objPixel.Margin = New Padding(0, 0, 1, 1)

        objPixel.AutoScroll = False
        objPixel.AutoSize = False

        If isOn Then
            objPixel.BackColor = _ColorOn
        Else
            objPixel.BackColor = _ColorOff
        End If

        objPixel.Cursor = Cursors.Hand

        ' The Tag is the cell index that every handler reads back.
        objPixel.Tag = _Pixels.Count

        AddHandler objPixel.MouseClick, AddressOf PixelClick
        AddHandler objPixel.MouseDown, AddressOf PixelMouseDown
        AddHandler objPixel.MouseUp, AddressOf PixelMouseUp
        AddHandler objPixel.MouseEnter, AddressOf PixelMouseEnterLeave
        AddHandler objPixel.MouseLeave, AddressOf PixelMouseEnterLeave

        fp.Controls.Add(objPixel)

        ' The new panel is already in fp.Controls but not yet in _Pixels, so
        ' fp.Controls(_Pixels.Count) is that panel; with width 8 the eighth panel (Controls.Count
        ' 8, index 7) gets the flow break that ends row 0.
        If fp.Controls.Count Mod _CharacterWidth = 0 Then
            fp.SetFlowBreak(fp.Controls(_Pixels.Count), True)
        End If

        _Pixels.Add(objPixel)


    End Sub
    ''' <summary>
    ''' Releasing any button ends a pen drag.
    ''' </summary>
    Private Sub PixelMouseUp(Sender As Object, e As MouseEventArgs)
        _MouseSet = MouseSet.None
        If oTimer.Enabled Then oTimer.Enabled = False

    End Sub
    Private Sub PixelMouseDown(Sender As Object, e As MouseEventArgs)
        If _ReadOnly Then Exit Sub

        Select Case _DrawingTool
            Case eCharTool.Pen
                ' The pressed cell is painted at once; the timer then covers the cells the cursor
                ' reaches while the button stays down.
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    _MouseSet = MouseSet.Left
                    PixelOn(Sender, EventArgs.Empty)
                    If oTimer.Enabled = False Then oTimer.Enabled = True
                ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                    _MouseSet = MouseSet.Right
                    PixelOff(Sender, EventArgs.Empty)
                    If oTimer.Enabled = False Then oTimer.Enabled = True
                Else
                    _MouseSet = MouseSet.None
                    If oTimer.Enabled = True Then oTimer.Enabled = False
                End If

            Case eCharTool.Line, eCharTool.Rect
                ' Any button other than left cancels a pending shape and puts its preview cells
                ' back.
                If Not e.Button = Windows.Forms.MouseButtons.Left Then
                    RestoreStack()
                    _ToolMode = eToolMode.Default
                    _FirstPosition = -1
                    _SecondPosition = -1
                    Exit Select
                End If
                Dim iThis As Integer = CInt(CType(Sender, Panel).Tag)

                ' The first click fixes both corners at this cell and enters Select mode, so the
                ' draw below previews a single cell.
                If _ToolMode = eToolMode.Default Then

                    _ToolMode = eToolMode.Select
                    _FirstPosition = iThis
                    _SecondPosition = iThis

                ElseIf _ToolMode = eToolMode.Select Then

                    ' The second click fixes the far corner, leaves Select mode and clears the
                    ' preview; since _ToolMode is now Default, the draw below writes into the
                    ' glyph as one undoable step.
                    _SecondPosition = iThis
                    _ToolMode = eToolMode.Default
                    RestoreStack()
                End If
                Select Case _DrawingTool
                    Case eCharTool.Line
                        DrawLine(IndexToPosition(_FirstPosition), IndexToPosition(_SecondPosition))
                    Case eCharTool.Rect
                        DrawRectangle(IndexToPosition(_FirstPosition), IndexToPosition(_SecondPosition))
                End Select
                Me.fp.Invalidate()
        End Select

    End Sub
    ''' <summary>
    ''' Turns a row-major index into column and row; index 19 with width 8 gives (3, 2).
    ''' </summary>
    Private Function IndexToPosition(ByVal idx As Integer) As Point
        Dim p As Point

        p.X = idx Mod Me.CharacterWidth
        p.Y = Math.Floor(idx / Me.CharacterWidth)

        Return p
    End Function
    Private Function PositionToControl(ByVal x As Integer, ByVal y As Integer) As Panel
        Dim p As New Point(x, y)
        Return PositionToControl(p)
    End Function
    ''' <summary>
    ''' Finds a panel by comparing Tags rather than indexing _Pixels; it returns Nothing when no
    ''' panel has the index, such as for a cell outside the grid.
    ''' </summary>
    Private Function PositionToControl(ByVal pos As Point) As Panel
        ' (3, 2) with width 8 gives index 2 * 8 + 3 = 19.
        Dim idx As Integer = pos.Y * Me.CharacterWidth + pos.X

        For i As Integer = 0 To fp.Controls.Count - 1
            If TypeOf fp.Controls(i) Is Panel Then
                If Not fp.Controls(i).Tag Is Nothing Then
                    If IsNumeric(fp.Controls(i).Tag) Then
                        If CInt(fp.Controls(i).Tag) = idx Then
                            Return fp.Controls(i)
                        End If
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' MouseClick arrives after MouseDown has already set the cell, so PixelOn or PixelOff finds it
    ''' already in the target state and returns without a second undo entry.
    ''' </summary>
    Private Sub PixelClick(Sender As Object, e As MouseEventArgs)
        If _ReadOnly Then
            'Nop
            Exit Sub
        End If
        Select Case _DrawingTool
            Case eCharTool.Pen
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    PixelOn(Sender, EventArgs.Empty)
                ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                    PixelOff(Sender, EventArgs.Empty)
                End If

            Case eCharTool.Line, eCharTool.Rect
                'Nop.. handled in mouse down only....
        End Select
    End Sub
    ''' <summary>
    ''' Both MouseEnter and MouseLeave come here; a Leave normally names the panel that is already
    ''' the far corner, so it draws nothing, and the next Enter moves the corner and redraws the
    ''' preview.
    ''' </summary>
    Private Sub PixelMouseEnterLeave(Sender As Object, e As EventArgs)
        'Valid for Line and Rectangle drawing!
        'Valid for Toolmode select only!
        Dim iThis As Integer = CInt(CType(Sender, Panel).Tag)
        If _ToolMode = eToolMode.Select AndAlso Not iThis = _SecondPosition Then

            _SecondPosition = iThis
            Select Case _DrawingTool
                Case eCharTool.Line
                    DrawLine(IndexToPosition(_FirstPosition), IndexToPosition(_SecondPosition))
                Case eCharTool.Rect
                    DrawRectangle(IndexToPosition(_FirstPosition), IndexToPosition(_SecondPosition))
            End Select
            Me.fp.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' In Default mode this sets an off cell to 1 and records undo; in Select mode it marks the
    ''' cell 2 and records its old value on _RestoreStack instead. A cell already in the target
    ''' state returns without repainting, and a Nothing sender is ignored.
    ''' </summary>
    Private Sub PixelOn(ByVal Sender As Object, ByVal e As EventArgs)
        If Sender Is Nothing Then Exit Sub
        Dim iIndex As Integer = CInt(CType(Sender, Panel).Tag)


        If _ToolMode = eToolMode.Default Then
            If _CharacterData(iIndex) = 0 Then
                DirectCast(Sender, Panel).BackColor = _ColorOn
                ' Indexes above 255 do not fit the index byte of a two-byte entry, so the whole
                ' glyph is snapshotted before the change; an 8x16 glyph of 128 cells never takes
                ' this path, while cell 300 of a 16x32 glyph does.
                If iIndex > Byte.MaxValue Then
                    BackupFull()
                Else
                    ' The entry {index, 0} tells Undo to put 0 back in that cell.
                    Dim itm As Byte() = New Byte() {CByte(iIndex), 0}
                    _UndoStack.Push(itm)
                    _ReDoStack.Clear()
                End If

                _CharacterData(iIndex) = 1

                RaiseEvent CharacterChanged(Me, EventArgs.Empty)
                RaiseEvent UndoReDoStacksChanged(Me, EventArgs.Empty)
            Else
                Exit Sub
            End If
        ElseIf _ToolMode = eToolMode.Select Then
            ' Skipping cells already at 2 keeps each cell on _RestoreStack once, so a corner
            ' shared by two rectangle sides goes back to its real value and not to 2.
            If Not _CharacterData(iIndex) = 2 Then
                _RestoreStack.Push(New Point(iIndex, _CharacterData(iIndex)))
                DirectCast(Sender, Panel).BackColor = _ColorPreview
                _CharacterData(iIndex) = 2
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        Me.fp.Invalidate()

    End Sub
    ''' <summary>
    ''' Pops preview entries in reverse order, writing back each cell's old value and colour, so no
    ''' cell holds 2 from that preview afterwards.
    ''' </summary>
    Private Sub RestoreStack()
        While _RestoreStack.Count > 0
            Dim itmRestore As Point = _RestoreStack.Pop
            _CharacterData(itmRestore.X) = CByte(itmRestore.Y) 'Restore from here.

            Dim ctrl As Panel = PositionToControl(IndexToPosition(itmRestore.X))
            If Not ctrl Is Nothing Then
                ' Old values are only 0 or 1, since PixelOn never pushes a cell that is already 2.
                Select Case itmRestore.Y
                    Case 0
                        ctrl.BackColor = ColorOff
                    Case 1
                        ctrl.BackColor = ColorOn
                End Select
            End If
        End While
        fp.Invalidate()
    End Sub
    ''' <summary>
    ''' Erases a cell the same way PixelOn's Default branch paints one, recording {index, 1} so Undo
    ''' turns the cell back on; it has no Select branch.
    ''' </summary>
    Private Sub PixelOff(ByVal Sender As Object, ByVal e As EventArgs)
        If Sender Is Nothing Then Exit Sub
        Dim iIndex As Integer = CInt(CType(Sender, Panel).Tag)


        If _CharacterData(iIndex) = 1 Then
            DirectCast(Sender, Panel).BackColor = _ColorOff
            If iIndex > Byte.MaxValue Then
                BackupFull()
            Else
                Dim itm As Byte() = New Byte() {CByte(iIndex), 1}
                _UndoStack.Push(itm)
                _ReDoStack.Clear()
            End If
            _CharacterData(iIndex) = 0

            RaiseEvent CharacterChanged(Me, EventArgs.Empty)
            RaiseEvent UndoReDoStacksChanged(Me, EventArgs.Empty)

        Else
            Exit Sub
        End If

        fp.Invalidate()
    End Sub
    ''' <summary>
    ''' Updates only cells whose value matches the flag; with isOn True, cells at 1 take NewColor.
    ''' </summary>
    Private Sub Recolor(ByVal NewColor As Color, ByVal isOn As Boolean)
        Dim bOn As Integer = If(isOn, 1, 0)
        If _Pixels.Count > 0 Then
            For i As Integer = 0 To _Pixels.Count - 1
                If _CharacterData(i) = bOn Then 'Update pixel...
                    _Pixels(i).BackColor = NewColor
                End If
            Next
        End If
    End Sub
    Private Sub EditableModeChange(ByVal bIsReadonly As Boolean)
        If _Pixels.Count > 0 Then

            For i As Integer = 0 To _Pixels.Count - 1
                If bIsReadonly Then
                    _Pixels(i).Cursor = Cursors.Default
                Else
                    _Pixels(i).Cursor = Cursors.Hand
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Changes one dimension of every panel; fp's flow layout then places them at the new pitch.
    ''' </summary>
    Private Sub ResizePixels(ByVal NewSize As Integer, ByVal bIsWidth As Boolean)
        If _Pixels.Count > 0 Then
            For i As Integer = 0 To _Pixels.Count - 1
                If bIsWidth Then
                    _Pixels(i).Width = NewSize
                Else
                    _Pixels(i).Height = NewSize
                End If
            Next
        End If
    End Sub
    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        MyBase.OnBackColorChanged(e)
        fp.BackColor = Me.BackColor

    End Sub
    ''' <summary>
    ''' Mono's DrawToBitmap paints no child controls, and the glyph's pixels are child panels, so
    ''' each pixel is drawn here from _CharacterData at its cell, inside the one-pixel border.
    ''' </summary>
    Public Shadows Sub DrawToBitmap(ByVal bitmap As Bitmap, ByVal targetBounds As Rectangle)
        MyBase.DrawToBitmap(bitmap, targetBounds)
        Using g As Graphics = Graphics.FromImage(bitmap)
            ' Cell i sits at column i Mod width and row i \ width, one pitch apart; with 40-pixel
            ' cells, i = 9 in an 8-wide glyph is filled 1 + 41 right and 1 + 41 down from the
            ' target corner plus fp's offset.
            For i As Integer = 0 To _CharacterData.Length - 1
                Using b As New SolidBrush(If(_CharacterData(i) = 1, _ColorOn, _ColorOff))
                    g.FillRectangle(b, targetBounds.X + 1 + fp.Left + (i Mod _CharacterWidth) * (_PixelWidth + 1), _
                                    targetBounds.Y + 1 + fp.Top + (i \ _CharacterWidth) * (_PixelHeight + 1), _PixelWidth, _PixelHeight)
                End Using
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Copies rows from the bottom up; for an 8x16 glyph the first pass copies bytes 120 to 127
    ''' into 0 to 7.
    ''' </summary>
    Public Sub FlipVertical()
        'flip up down
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        Dim x As Integer = 0
        Dim startPos As Integer = newData.Length
        For i As Integer = startPos To CharacterWidth Step -CharacterWidth
            Array.ConstrainedCopy(_CharacterData, i - CharacterWidth, newData, x, CharacterWidth)
            x += CharacterWidth
        Next

        ' BackupFull runs before Reset so the undo snapshot holds the glyph as it was before the
        ' flip.
        BackupFull()
        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Pushes a copy of the current glyph onto the undo stack unless the newest entry is a full
    ''' snapshot equal to it; the redo stack is cleared and the stacks event raised either way.
    ''' </summary>
    Private Sub BackupFull()
        'Add to undo
        Dim bAdd As Boolean = True
        Dim backedup(_CharacterData.Length - 1) As Byte
        Array.Copy(_CharacterData, backedup, backedup.Length)

        If _UndoStack.Count > 0 Then
            Dim newest As Byte() = _UndoStack.Peek
            If newest.Length = backedup.Length Then
                bAdd = False
                For intIdx As Integer = 0 To newest.Length - 1
                    If Not newest(intIdx) = backedup(intIdx) Then
                        bAdd = True
                        Exit For
                    End If
                Next
            End If
        End If

        ' A new edit follows every snapshot, so the redo states no longer apply.
        _ReDoStack.Clear()
        If bAdd Then
            _UndoStack.Push(backedup)
        End If
        RaiseEvent UndoReDoStacksChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Reverses each row through a temporary buffer, so row [a b c d e f g h] becomes [h g f e d c
    ''' b a].
    ''' </summary>
    Public Sub FlipHorizontal()
        'flip left right
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        Dim x As Integer = 0
        Dim startPos As Integer = 0
        Dim tmpBuffer As Byte()
        For i As Integer = startPos To newData.Length - 1 Step CharacterWidth
            ReDim tmpBuffer(CharacterWidth - 1)
            Array.ConstrainedCopy(_CharacterData, i, tmpBuffer, 0, CharacterWidth)
            Array.Reverse(tmpBuffer, 0, tmpBuffer.Length)
            Array.ConstrainedCopy(tmpBuffer, 0, newData, i, CharacterWidth)
        Next
        BackupFull()

        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' An all-zero array of the same length, so Reset only recolours the existing panels.
    ''' </summary>
    Public Sub Clear()
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        BackupFull()
        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Shifts each row one cell right: [a b c d e f g h] becomes [0 a b c d e f g] and the last
    ''' column is lost.
    ''' </summary>
    Public Sub InsertColumn()
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        Dim x As Integer = 0
        Dim startPos As Integer = 0
        Dim tmpBuffer As Byte()
        For i As Integer = startPos To newData.Length - 1 Step CharacterWidth
            ReDim tmpBuffer(CharacterWidth - 1)
            Array.ConstrainedCopy(_CharacterData, i, tmpBuffer, 1, CharacterWidth - 1)
            Array.ConstrainedCopy(tmpBuffer, 0, newData, i, CharacterWidth)
        Next

        BackupFull()
        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Shifts every row down by one: the top row becomes blank and the bottom row is dropped.
    ''' </summary>
    Public Sub InsertRow()
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        Array.ConstrainedCopy(_CharacterData, 0, newData, CharacterWidth, newData.Length - CharacterWidth)

        BackupFull()
        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Shifts each row one cell left: [a b c d e f g h] becomes [b c d e f g h 0].
    ''' </summary>
    Public Sub DeleteColumn()
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        Dim x As Integer = 0
        Dim startPos As Integer = 0
        Dim tmpBuffer As Byte()
        For i As Integer = startPos To newData.Length - 1 Step CharacterWidth
            ReDim tmpBuffer(CharacterWidth - 1)
            Array.ConstrainedCopy(_CharacterData, i + 1, tmpBuffer, 0, CharacterWidth - 1)
            Array.ConstrainedCopy(tmpBuffer, 0, newData, i, CharacterWidth)
        Next

        BackupFull()
        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Shifts every row up by one: the top row is dropped and the bottom row becomes blank.
    ''' </summary>
    Public Sub DeleteRow()
        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}
        Array.ConstrainedCopy(_CharacterData, CharacterWidth, newData, 0, newData.Length - CharacterWidth)

        BackupFull()
        Reset(CharacterWidth, CharacterHeight, newData, False)
        RaiseEvent CharacterChanged(Me, EventArgs.Empty)
    End Sub
    Public Sub DrawRectangle(ByVal topleft As Point, ByVal bottomright As Point)
        DrawRectangle(topleft.X, topleft.Y, bottomright.X, bottomright.Y)
    End Sub
    Public Sub DrawRectangle(ByVal rect As Rectangle)
        DrawRectangle(rect.X, rect.Y, rect.Right, rect.Bottom)
    End Sub
    ''' <summary>
    ''' Corners are inclusive and may come in either order, since the steps follow their direction;
    ''' (1, 1) to (4, 3) sets x 1 to 4 on rows 1 and 3 and only x 1 and x 4 on row 2.
    ''' </summary>
    Public Sub DrawRectangle(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer)

        Dim incX As Integer = If(x1 < x0, -1, 1)
        Dim incY As Integer = If(y1 < y0, -1, 1)

        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}

        ' In Default mode the outline goes into a copy of the glyph and is committed at the end;
        ' in Select mode the previous preview is cleared and each outline cell is previewed
        ' through PixelOn, leaving newData unused.
        If _ToolMode = eToolMode.Default Then
            Array.Copy(_CharacterData, newData, newData.Length)
        ElseIf _ToolMode = eToolMode.Select Then
            RestoreStack()
        End If

        Dim i As Integer
        Dim idx As Integer
        For y As Integer = y0 To y1 Step incY

            ' In Select mode a corner outside the grid gives no panel, and PixelOn ignores
            ' Nothing; in Default mode the corners must lie inside the grid.
            If y = y0 Or y = y1 Then
                For x As Integer = x0 To x1 Step incX
                    idx = y * CharacterWidth + x
                    If _ToolMode = eToolMode.Default Then
                        newData(idx) = 1
                    ElseIf _ToolMode = eToolMode.Select Then
                        PixelOn(PositionToControl(x, y), EventArgs.Empty)
                    End If
                Next
            ElseIf _ToolMode = eToolMode.Default Then
                'Only first and last point
                i = y * CharacterWidth + x0
                newData(i) = 1
                i = y * CharacterWidth + x1
                newData(i) = 1
            ElseIf _ToolMode = eToolMode.Select Then
                PixelOn(PositionToControl(x0, y), EventArgs.Empty)
                PixelOn(PositionToControl(x1, y), EventArgs.Empty)
            End If
        Next

        ' Snapshot first, then Reset, so one Undo removes the whole outline.
        If _ToolMode = eToolMode.Default Then
            BackupFull()
            Reset(CharacterWidth, CharacterHeight, newData, False)
            RaiseEvent CharacterChanged(Me, EventArgs.Empty)
        End If

    End Sub
    Public Sub DrawLine(ByVal topleft As Point, ByVal bottomright As Point)
        DrawLine(topleft.X, topleft.Y, bottomright.X, bottomright.Y)
    End Sub
    ''' <summary>
    ''' Integer error-stepping line from (x0, y0) to (x1, y1) with both ends included, using the
    ''' same Default and Select handling as DrawRectangle.
    ''' </summary>
    Public Sub DrawLine(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer)

        Dim newData As Byte() = New Byte(_CharacterData.Length - 1) {}

        If _ToolMode = eToolMode.Default Then
            Array.Copy(_CharacterData, newData, newData.Length)
        ElseIf _ToolMode = eToolMode.Select Then
            RestoreStack()
        End If

        Dim dx As Integer = Math.Abs(x1 - x0)
        Dim sx As Integer = If(x0 < x1, 1, -1)

        Dim dy As Integer = Math.Abs(y1 - y0)
        Dim sy As Integer = If(y0 < y1, 1, -1)

        ' err starts at half the larger extent, negative when the line is taller than wide; for
        ' (0, 0) to (3, 1), dx is 3, dy is 1 and err is 1.5, and the loop plots (0, 0), (1, 0),
        ' (2, 1), (3, 1).
        Dim err As Double = If(dx > dy, dx, -dy) / 2

        Dim idx As Integer

        While True

            If _ToolMode = eToolMode.Default Then
                idx = y0 * CharacterWidth + x0
                newData(idx) = 1
            ElseIf _ToolMode = eToolMode.Select Then
                PixelOn(PositionToControl(x0, y0), EventArgs.Empty)
            End If

            If x0 = x1 And y0 = y1 Then Exit While

            ' e2 keeps the error from before this step, so both tests see the same value and one
            ' step may move in x, in y or in both.
            Dim e2 As Double = err

            If e2 > -dx Then
                err -= dy
                x0 = x0 + sx
            End If

            If e2 < dy Then
                err += dx
                y0 = y0 + sy
            End If
        End While

        If _ToolMode = eToolMode.Default Then
            BackupFull()
            Reset(CharacterWidth, CharacterHeight, newData, False)
            RaiseEvent CharacterChanged(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' A full-length entry replaces the whole glyph and pushes the glyph as it was onto redo; a
    ''' two-byte entry sets one cell and moves to redo with its value flipped, so Redo replays the
    ''' same entry.
    ''' </summary>
    Public Sub Undo()
        If _UndoStack.Count > 0 Then
            Dim itm As Byte() = _UndoStack.Pop

            'Capture before data...
            If itm.Length = _CharacterData.Length Then
                Dim before As Byte() = New Byte(_CharacterData.Length - 1) {}
                Array.Copy(_CharacterData, before, before.Length)

                'Replace..
                Reset(CharacterWidth, CharacterHeight, itm, False) 'Make sure undo/redo stacks are kept!

                _ReDoStack.Push(before)
            ElseIf itm.Length = 2 Then
                _CharacterData(CInt(itm(0))) = itm(1)
                Dim ctrl As Panel = PositionToControl(IndexToPosition(CInt(itm(0))))
                If Not ctrl Is Nothing Then

                    Select Case itm(1)
                        Case 0
                            ctrl.BackColor = ColorOff
                        Case 1
                            ctrl.BackColor = ColorOn
                    End Select
                End If
                ' Math.Abs(0 - 1) is 1 and Math.Abs(1 - 1) is 0, so the entry now holds the value
                ' Redo must restore.
                itm(1) = CByte(Math.Abs(itm(1) - 1))
                _ReDoStack.Push(itm)
            End If

            RaiseEvent CharacterChanged(Me, EventArgs.Empty)
            RaiseEvent UndoReDoStacksChanged(Me, EventArgs.Empty)

            fp.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Works like Undo with the stacks swapped; its pushes do not clear the redo stack, so several
    ''' steps can be redone in a row.
    ''' </summary>
    Public Sub Redo()
        If _ReDoStack.Count > 0 Then
            Dim itm As Byte() = _ReDoStack.Pop

            'Capture before data...
            If itm.Length = _CharacterData.Length Then

                Dim before As Byte() = New Byte(_CharacterData.Length - 1) {}
                Array.Copy(_CharacterData, before, before.Length)

                'Replace..
                Reset(CharacterWidth, CharacterHeight, itm, False) 'Make sure undo/redo stacks are kept!

                _UndoStack.Push(before)
            ElseIf itm.Length = 2 Then
                _CharacterData(CInt(itm(0))) = itm(1)
                Dim ctrl As Panel = PositionToControl(IndexToPosition(CInt(itm(0))))
                If Not ctrl Is Nothing Then

                    Select Case itm(1)
                        Case 0
                            ctrl.BackColor = ColorOff
                        Case 1
                            ctrl.BackColor = ColorOn
                    End Select
                End If
                ' Flipped back so a later Undo restores the value this entry replaced.
                itm(1) = CByte(Math.Abs(itm(1) - 1))
                _UndoStack.Push(itm)
            End If

            RaiseEvent CharacterChanged(Me, EventArgs.Empty)
            RaiseEvent UndoReDoStacksChanged(Me, EventArgs.Empty)

            fp.Invalidate()
        End If
    End Sub
End Class
End Namespace
