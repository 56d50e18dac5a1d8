' Recolors cells on an ANSI canvas. A left-button press or drag sets each cell in a square brush
' to the current foreground color. A right button, or holding Ctrl, sets the current background
' color instead. Optional masks limit painting to cells whose present fore or back color equals a
' chosen mask color. GlobalInit wires the option controls once; ToolSelected subscribes to
' paint-settings events, restores tracked values and builds the cursor; ToolDeSelected removes
' those same handlers. PaintCursorChange rebuilds a cell-sized cursor in the active color whenever
' brush size, color or fill mode changes.
Imports ANSI_Editor.GlobalSupport
Imports ANSI_Editor
Imports ANSI_Editor.Fonts

Namespace MyEditTools
Public Class PaintRollerTool

    Private Const _ID = "{A3496BC0-1835-4FEF-9D2A-BC12D42CFE05}"

    ''' <summary>
    ''' Palette indices copied from the paint settings; MouseEventHandler writes them into cells and
    ''' PaintCursorChange uses them to index CustomPal for the cursor color.
    ''' </summary>
    Private _ForeColor As Short = 7
    Private _BackColor As Short = 0
    ''' <summary>
    ''' Taken from the canvas in ToolSelected before the first PaintCursorChange call, which indexes
    ''' it by _ForeColor or _BackColor.
    ''' </summary>
    Private CustomPal() As Color

    Private _BrushSize As Integer = 1
    ''' <summary>
    ''' Mirror the two mask check boxes; when set, a cell is repainted only if its current color
    ''' equals the matching mask color.
    ''' </summary>
    Private _chkBackMask As Boolean = False
    Private _chkForeMask As Boolean = False
    Private _MaskForeColor As Short = 7
    Private _MaskBackColor As Short = 0
    ''' <summary>
    ''' True while Ctrl is held; switches painting and the cursor color to the background color.
    ''' </summary>
    Private _FillWithBackColor As Boolean = False


    Public Overrides ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        ToolboxIcon = My.Resources.toolsPaintRoller
        ToolLabel = "Paint Roller"
        DefaultToolCursor = Cursors.Hand
        Priority = 30
    End Sub

    Public Property BrushSize As Integer
        Get
            Return _BrushSize
        End Get
        Set(value As Integer)
            _BrushSize = value
        End Set
    End Property
    Public Property chkBackMask As Boolean
        Get
            Return _chkBackMask
        End Get
        Set(value As Boolean)
            _chkBackMask = value
        End Set
    End Property
    Public Property chkForeMask As Boolean
        Get
            Return _chkForeMask
        End Get
        Set(value As Boolean)
            _chkForeMask = value
        End Set
    End Property
    Public Property MaskForeColor As Short
        Get
            Return _MaskForeColor
        End Get
        Set(value As Short)
            _MaskForeColor = value
        End Set
    End Property
    Public Property MaskBackColor As Short
        Get
            Return _MaskBackColor
        End Get
        Set(value As Short)
            _MaskBackColor = value
        End Set
    End Property
    Public Property FillWithBackColor As Boolean
        Get
            Return _FillWithBackColor
        End Get
        Set(value As Boolean)
            _FillWithBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Keys that ToolSelected reads back from trackedvalues; FillWithBackColor is not listed, so
    ''' Ctrl mode is never restored this way.
    ''' </summary>
    Public Overrides ReadOnly Property TrackedPropertes As String()
        Get
            Return {"BrushSize", "chkBackMask", "chkForeMask", "MaskForeColor", "MaskBackColor"}
        End Get
    End Property

    Public Overrides Sub GlobalInit()
        ' -1 marks the dropdowns as unset, so ToolSelected can later fill them from MaskForeColor
        ' and MaskBackColor (defaults 7 and 0) if no tracked value was applied.
        selForeColor.SelectedIndex = -1
        selBackColor.SelectedIndex = -1

        AddHandler txtBrushSize.ValueChanged, AddressOf BrushSizeChanged

        AddHandler selForeColor.SelectedColorChanged, AddressOf SelectedMaskColorChanged
        AddHandler selBackColor.SelectedColorChanged, AddressOf SelectedMaskColorChanged

        AddHandler chkFCMask.CheckedChanged, AddressOf MaskOnOffChanged
        AddHandler chkBCMask.CheckedChanged, AddressOf MaskOnOffChanged
    End Sub

    Public Overrides Sub ToolSelected(p As ICanvas, ByRef s As IPaintSettings, Optional trackedvalues As Dictionary(Of String, Object) = Nothing)
        ' -1 is a sentinel meaning no brush size came from trackedvalues.
        Dim bSize As Integer = -1

        _ForeColor = s.ForeColor
        _BackColor = s.BackColor

        CustomPal = p.CustomPal

        If p.bHasCustomPal Then
            Me.selBackColor.customPal = p.CustomPal
            Me.selForeColor.customPal = p.CustomPal
        Else
            Me.selBackColor.customPal = Nothing
            Me.selForeColor.customPal = Nothing
        End If

        AddHandler s.ForeColorChanged, AddressOf Handler_ForeColorChanged
        AddHandler s.BackColorChanged, AddressOf Handler_BackColorChanged
        AddHandler s.CtrlKeyHoldDownChanged, AddressOf Handler_CtrlKeyHoldDownChanged

        If trackedvalues IsNot Nothing Then
            ' Values are restored through the controls rather than the fields, so their change
            ' events run MaskOnOffChanged and SelectedMaskColorChanged, which update the fields
            ' and dropdown visibility; a value equal to the current one is skipped.
            If trackedvalues.ContainsKey("chkBackMask") AndAlso Not Me.chkBackMask = CBool(trackedvalues("chkBackMask")) Then
                Me.chkBCMask.Checked = CBool(trackedvalues("chkBackMask"))
            End If
            If trackedvalues.ContainsKey("chkForeMask") AndAlso Not Me.chkForeMask = CBool(trackedvalues("chkForeMask")) Then
                Me.chkFCMask.Checked = CBool(trackedvalues("chkForeMask"))
            End If
            If trackedvalues.ContainsKey("MaskForeColor") AndAlso Not Me.MaskForeColor = CInt(trackedvalues("MaskForeColor")) Then
                ' Any exception from setting the index is ignored, leaving the previous selection
                ' in place.
                Try
                    Me.selForeColor.SelectedIndex = CInt(trackedvalues("MaskForeColor"))
                Catch ex As Exception

                End Try

            End If
            If trackedvalues.ContainsKey("MaskBackColor") AndAlso Not Me.MaskBackColor = CInt(trackedvalues("MaskBackColor")) Then
                Try
                    Me.selBackColor.SelectedIndex = CInt(trackedvalues("MaskBackColor"))
                Catch ex As Exception

                End Try

            End If

            If trackedvalues.ContainsKey("BrushSize") AndAlso Not Me.BrushSize = CInt(trackedvalues("BrushSize")) Then
                bSize = CInt(trackedvalues("BrushSize"))
                ' Setting the control raises BrushSizeChanged, which stores the size and rebuilds
                ' the cursor.
                Me.txtBrushSize.Value = CInt(trackedvalues("BrushSize"))
            End If
        End If

        If bSize = -1 Then bSize = Convert.ToInt32(txtBrushSize.Value)

        If selForeColor.SelectedIndex = -1 Then
            selForeColor.SelectedIndex = MaskForeColor
        End If

        If selBackColor.SelectedIndex = -1 Then
            selBackColor.SelectedIndex = MaskBackColor
        End If

        ' Called without usebackcolor, so the cursor always starts in the foreground color.
        PaintCursorChange(bSize)

    End Sub
    ''' <summary>
    ''' Must mirror ToolSelected; otherwise the handlers would keep firing after the tool is left
    ''' and would be added a second time on the next selection.
    ''' </summary>
    Public Overrides Sub ToolDeSelected(p As ICanvas, ByRef s As IPaintSettings)
        RemoveHandler s.ForeColorChanged, AddressOf Handler_ForeColorChanged
        RemoveHandler s.BackColorChanged, AddressOf Handler_BackColorChanged
        RemoveHandler s.CtrlKeyHoldDownChanged, AddressOf Handler_CtrlKeyHoldDownChanged
    End Sub

    Private Sub Handler_CtrlKeyHoldDownChanged(oldVal As Boolean, newVal As Boolean)
        ' Returns early when the state is unchanged, so the cursor bitmap isn't rebuilt on
        ' repeated key events.
        If _FillWithBackColor = newVal Then Exit Sub
        _FillWithBackColor = newVal
        PaintCursorChange(_BrushSize, newVal)
    End Sub

    Private Sub Handler_BackColorChanged(oldBC As Short, newBC As Short)
        _BackColor = newBC
        ' The cursor shows the back color only in fill mode, so it is rebuilt only when the
        ' changed color is the one displayed.
        If FillWithBackColor Then PaintCursorChange(_BrushSize, True)
    End Sub
    Private Sub Handler_ForeColorChanged(oldFC As Short, newFC As Short)
        _ForeColor = newFC
        If Not FillWithBackColor Then PaintCursorChange(_BrushSize)
    End Sub


    Private Sub MaskOnOffChanged(sender As Object, e As EventArgs)

        ' Tells the two check boxes apart by Name, ignoring case; any other sender is treated as
        ' the back-mask box. Each mask dropdown is visible only while its mask is on.
        If sender.Name.ToString.ToUpper = "chkFCMask".ToUpper Then
            chkForeMask = chkFCMask.Checked
            If chkForeMask Then
                If Not selForeColor.Visible Then selForeColor.Visible = True
            Else
                If selForeColor.Visible Then selForeColor.Visible = False
            End If
        Else
            chkBackMask = chkBCMask.Checked
            If chkBackMask Then
                If Not selBackColor.Visible Then selBackColor.Visible = True
            Else
                If selBackColor.Visible Then selBackColor.Visible = False
            End If
        End If

        TriggerTrackedPropertiesUpdate()

    End Sub

    Private Sub SelectedMaskColorChanged(Sender As Object, selcol As Short, sCol As String, oCol As System.Drawing.Color)
        ' isBackColors on the sending dropdown decides which mask color receives the palette index
        ' selcol.
        If DirectCast(Sender, AnsiColorDropDownBox).isBackColors Then
            _MaskBackColor = selcol
        Else
            _MaskForeColor = selcol
        End If
        TriggerTrackedPropertiesUpdate()
    End Sub

    Private Sub BrushSizeChanged(sender As Object, e As EventArgs)
        Dim bVal As Integer = Convert.ToInt32(txtBrushSize.Value)
        ' The guard skips the tracked-property update and cursor rebuild when the control reports
        ' the size already stored.
        If _BrushSize <> bVal Then
            _BrushSize = bVal
            TriggerTrackedPropertiesUpdate()
            PaintCursorChange(BrushSize, FillWithBackColor)
        End If
    End Sub

    Private Sub PaintCursorChange(ByVal iSize As Integer, Optional ByVal usebackcolor As Boolean = False)

        ' Clamps to at least 1 and stores the result, so a requested size of 0 gives a 1-cell
        ' brush and BrushSize reads 1.
        Me._BrushSize = Math.Max(1, iSize)

        ' IIf evaluates both arguments, so both CustomPal lookups run each time before the back or
        ' fore color is chosen.
        Me.DefaultToolCursor = CreatePaintRollerBrushCursor(Me._BrushSize, IIf(usebackcolor, CustomPal(CInt(_BackColor)), CustomPal(CInt(_ForeColor))))
        MyBase.DefaultToolCursor = DefaultToolCursor
        TriggerToolCursorUpdated()


    End Sub

    Private Function CreatePaintRollerBrushCursor(ByVal Size As Integer, ByVal Col As Color) As Cursor
        If Size < 1 Then Size = 1
        Try
            ' The bitmap spans Size font cells per side. With an 8x16 font and size 3 it is 24x48
            ' pixels, matching the area one stroke paints.
            Using CursorBMP As New Bitmap(FntMgr.CurrFont.Width * Size, FntMgr.CurrFont.Height * Size)

            Dim CursorBMPRect As New Rectangle(0, 0, CursorBMP.Width, CursorBMP.Height)
            Using Brush As New SolidBrush(Col), gr As Graphics = Graphics.FromImage(CursorBMP)

            ' The solid fill, a white top-left edge and a gray bottom-right edge give the square a
            ' bevelled outline that stays visible on any fill color.
            gr.FillRectangle(Brush, CursorBMPRect)

            Using WhitePen As New Pen(Color.White, 1)
                gr.DrawLines(WhitePen, {New Point(CursorBMP.Width - 2, 0), New Point(0, 0), New Point(0, CursorBMP.Height - 2)})
                WhitePen.Dispose()
            End Using

            Using BlackPen As New Pen(Color.Gray, 1)
                gr.DrawLines(BlackPen, {New Point(CursorBMP.Width - 1, 0), New Point(CursorBMP.Width - 1, CursorBMP.Height - 1), New Point(0, CursorBMP.Height - 1)})
                BlackPen.Dispose()
            End Using
            End Using

            ' The hotspot sits at the bitmap center, matching the centered brush square in
            ' MouseEventHandler.
            Return GlobalSupport_Media.CreateCursor(CursorBMP, CursorBMP.Width / 2, CursorBMP.Height / 2)
            End Using

        Catch ex As Exception
            ' Any failure while building the cursor falls back to the default arrow instead of
            ' propagating.
            Return Cursors.Default
        End Try
    End Function

    Public Overrides Sub MouseEventHandler(sender As Object, evtType As Integer, pos As System.Drawing.Point, button As System.Windows.Forms.MouseButtons, c As IScreenCharPage, ByRef s As IPaintSettings)
        Dim oldFC, oldBC As Short
        Dim iBrushSize As Integer

        Dim BrushOffsetLeft As Integer
        Dim BrushOffsetTop As Integer
        Dim BrushOffsetRight As Integer
        Dim BrushOffsetBottom As Integer
        Dim BChanged As Boolean
        Dim iFC As Short
        Dim iBC As Short
        Dim iChr As Short

        Dim aList As New List(Of Point)
        Dim evType As MouseAction = CType(evtType, MouseAction)

        Dim FrontCanvas = CType(sender, ICanvas)
        ' Converts the pixel position to a cell: subtract the scroll offset, divide by the cell
        ' size and floor. With X=50, AutoScrollPos.X=-16 and width 8, (50+16)/8 = 8.25 gives
        ' column 8.
        Dim ptCurrPos As New Point(CInt(Math.Floor((pos.X - FrontCanvas.AutoScrollPos.X) / FrontCanvas.FontSize.Width)), CInt(Math.Floor((pos.Y - FrontCanvas.AutoScrollPos.Y) / FrontCanvas.FontSize.Height)))

        oldFC = 0
        oldBC = 0
        iBrushSize = 1
        BrushOffsetLeft = 0
        BrushOffsetTop = 0
        BrushOffsetRight = 0
        BrushOffsetBottom = 0

        Dim FirstBrushChar As Integer = 0
        Dim LastBrushChar As Integer = 0
        Dim FirstBrushLine As Integer = 0
        Dim LastBrushLine As Integer = 0

        ' The size is read from the control each time, not from _BrushSize.
        iBrushSize = CInt(txtBrushSize.Value)

        ' Centers the square on the pointer cell. Size 3 at column 10 gives 9 to 11; size 4 gives
        ' 8 to 11, so even sizes extend one cell further left and up. The offsets are always 0
        ' here.
        FirstBrushChar = ptCurrPos.X - Math.Floor(iBrushSize / 2) + BrushOffsetLeft
        FirstBrushLine = ptCurrPos.Y - Math.Floor(iBrushSize / 2) + BrushOffsetTop

        LastBrushChar = FirstBrushChar + iBrushSize - 1 - BrushOffsetRight
        LastBrushLine = FirstBrushLine + iBrushSize - 1 - BrushOffsetBottom

        ' Clipping to the page means a brush partly off the page paints only its visible cells.
        If FirstBrushChar < 0 Then
            FirstBrushChar = 0
        End If
        If FirstBrushLine < 0 Then FirstBrushLine = 0
        If LastBrushChar > FrontCanvas.PageSize.Width - 1 Then LastBrushChar = FrontCanvas.PageSize.Width - 1
        If LastBrushLine > FrontCanvas.PageSize.Height - 1 Then LastBrushLine = FrontCanvas.PageSize.Height - 1

        BChanged = False
        oldBC = 0
        oldFC = 0
        iChr = 0

        Select Case evType
            Case MouseAction.MouseUP

                ' Releasing the right button leaves back-color mode and restores the foreground
                ' cursor.
                If button = MouseButtons.Right Then
                    Me.FillWithBackColor = False
                    PaintCursorChange(_BrushSize)
                End If

            Case MouseAction.MouseMove, MouseAction.MouseDown, MouseAction.MouseDrag
                Dim bFillMethodNew As Boolean = False
                ' Back-color painting is used while Ctrl mode is on or the right button is down;
                ' the cursor is rebuilt to show the color about to be applied.
                If FillWithBackColor Or button = MouseButtons.Right Then bFillMethodNew = True
                If Me.FillWithBackColor <> bFillMethodNew Then PaintCursorChange(Me.BrushSize, bFillMethodNew)


                ' A move with no button paints nothing, but the empty list is still redrawn and
                ' the cursor location still updated.
                If button = MouseButtons.Left Or button = MouseButtons.Right Then
                    For y As Integer = FirstBrushLine To LastBrushLine
                        For x As Integer = FirstBrushChar To LastBrushChar

                            With FrontCanvas

                                If bFillMethodNew Then
                                    Try
                                        ' A cell changes only if its back color differs from the
                                        ' target and, with the back mask on, currently equals
                                        ' MaskBackColor; its foreground is kept and its position
                                        ' queued for redraw. Errors on a single cell are ignored
                                        ' so the rest of the square is still painted.
                                        If .Scr.ScreenChar(x, y).BackColor <> _BackColor AndAlso (Not chkBackMask Or (chkBackMask And .Scr.ScreenChar(x, y).BackColor = Me.MaskBackColor)) Then

                                            iFC = CShort(.Scr.ScreenChar(x, y).ForeColor)
                                            .Scr.ScreenChar(x, y).Update(iFC, _BackColor)
                                            aList.Add(New Point(x, y))
                                        End If
                                    Catch ex As Exception

                                    End Try
                                Else
                                    Try
                                        ' Mirror of the back-color case: the foreground is
                                        ' replaced, subject to the fore mask, and the cell's back
                                        ' color is kept.
                                        If .Scr.ScreenChar(x, y).ForeColor <> _ForeColor AndAlso (Not chkForeMask Or (chkForeMask And .Scr.ScreenChar(x, y).ForeColor = Me.MaskForeColor)) Then

                                            iBC = CShort(.Scr.ScreenChar(x, y).BackColor)
                                            .Scr.ScreenChar(x, y).Update(_ForeColor, iBC)
                                            aList.Add(New Point(x, y))
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            End With

                        Next x
                    Next y
                End If
                ' Only cells that actually changed are redrawn.
                FrontCanvas.RedrawCollection(aList, FrontCanvas.CursorLocation)

                ' During a drag the text cursor stays where it was; other events move it to the
                ' cell under the pointer.
                If Not (evType = MouseAction.MouseDrag) And Not (evType = MouseAction.MouseWheel) Then
                    FrontCanvas.CursorLocation = New Point(ptCurrPos.X, ptCurrPos.Y)
                End If
        End Select

    End Sub

End Class
End Namespace
