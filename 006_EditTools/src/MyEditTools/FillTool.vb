' Fills a connected region of a character-cell canvas with the current foreground or background
' colour. A click is turned into a cell position, and Globals.FillArea marks the region.
' FillCheckedArea then recolours each marked cell and can also turn spaces into full blocks. The
' colours and the Ctrl state are cached from paint-settings events that ToolSelected subscribes
' and ToolDeSelected removes, so those two calls must come in pairs. Two checkboxes drive
' SpaceIsBoundary and BlockFill, and these are restored from saved values whenever the tool is
' selected.
Imports System.Drawing.Drawing2D
Imports ANSI_Editor
Imports ANSI_Editor.Globals
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Media

Namespace MyEditTools

Public Class FillTool
    Inherits EditToolTemplate

    ''' <summary>
    ''' Cached copies of the settings colours. They keep these defaults only until ToolSelected
    ''' copies the real values from the paint settings.
    ''' </summary>
    Dim _ForeColor As Short = 7
    Dim _BackColor As Short = 0
    Dim lstUpdate As List(Of Point) = Nothing

    Private Const _ID = "{D2F71FFB-80F1-44F0-BF46-09B8B6851351}"
    Public Overrides ReadOnly Property ID As String
        Get
            Return _ID
        End Get
    End Property


    ''' <summary>
    ''' Set through its backing field by the Ctrl handler. While true, a left click fills the
    ''' background instead of the foreground.
    ''' </summary>
    Public Property FillWithBackColor As Boolean = False
    ''' <summary>
    ''' Passed straight to FillArea. While true, block fill is forced off and its checkbox is
    ''' disabled.
    ''' </summary>
    Public Property SpaceIsBoundary As Boolean = True
    Public Property BlockFill As Boolean = False

    Public Overrides ReadOnly Property TrackedPropertes As String()
        Get
            ' These names must match the keys that ToolSelected looks up in the saved values.
            Return {"SpaceIsBoundary", "BlockFill"}
        End Get
    End Property

    Public Overrides Sub GlobalInit()
        ' The checkbox handlers are the only place that copies checkbox state into SpaceIsBoundary
        ' and BlockFill.
        AddHandler Me.chkSpaceBoundary.CheckedChanged, AddressOf chkSpaceBoundaryChanged
        AddHandler Me.chkBlockFill.CheckedChanged, AddressOf chkBlockFillChanged
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.ToolboxIcon = My.Resources.Resources.toolsFill
        Me.ToolLabel = "Fill Tool"
        Me.DefaultToolCursor = GlobalSupport.GlobalSupport_Media.CreateCursor(My.Resources.Resources.toolsFillCursor, 18, 17)
        Priority = 80
    End Sub


    ''' <summary>
    ''' Saved values are applied by setting the checkboxes, so their handlers update the properties
    ''' and report the change. SpaceIsBoundary is applied first because its handler can clear the
    ''' block-fill checkbox.
    ''' </summary>
    Public Overrides Sub ToolSelected(ByVal p As ICanvas, ByRef s As IPaintSettings, Optional ByVal trackedvalues As Dictionary(Of String, Object) = Nothing)
        _ForeColor = s.ForeColor
        _BackColor = s.BackColor
        AddHandler s.ForeColorChanged, AddressOf Handler_ForeColorChanged
        AddHandler s.BackColorChanged, AddressOf Handler_BackColorChanged
        AddHandler s.CtrlKeyHoldDownChanged, AddressOf Handler_CtrlKeyHoldDownChanged

        If Not trackedvalues Is Nothing Then
            If trackedvalues.ContainsKey("SpaceIsBoundary") Then
                ' Checked is set only when the saved value differs, which avoids a redundant
                ' report when the value is already current.
                If Not SpaceIsBoundary = CBool(trackedvalues("SpaceIsBoundary")) Then
                    chkSpaceBoundary.Checked = CBool(trackedvalues("SpaceIsBoundary"))
                End If
            End If
            If trackedvalues.ContainsKey("BlockFill") Then
                If Not BlockFill = CBool(trackedvalues("BlockFill")) Then
                    chkBlockFill.Checked = CBool(trackedvalues("BlockFill"))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the same three handlers that ToolSelected added. Otherwise a deselected tool would
    ''' keep reacting to colour and Ctrl changes.
    ''' </summary>
    Public Overrides Sub ToolDeSelected(ByVal p As ICanvas, ByRef s As IPaintSettings)
        RemoveHandler s.ForeColorChanged, AddressOf Handler_ForeColorChanged
        RemoveHandler s.BackColorChanged, AddressOf Handler_BackColorChanged
        RemoveHandler s.CtrlKeyHoldDownChanged, AddressOf Handler_CtrlKeyHoldDownChanged
    End Sub

    Private Sub chkSpaceBoundaryChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        SpaceIsBoundary = chkSpaceBoundary.Checked
        ' Unchecking block fill here fires chkBlockFillChanged, which also clears BlockFill.
        If SpaceIsBoundary Then
            chkBlockFill.Enabled = False
            chkBlockFill.Checked = False
        Else
            chkBlockFill.Enabled = True
        End If
        TriggerTrackedPropertiesUpdate()
    End Sub

    Private Sub chkBlockFillChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        BlockFill = chkBlockFill.Checked
        TriggerTrackedPropertiesUpdate()
    End Sub


    ''' <summary>
    ''' Holding Ctrl switches left clicks to background fills until the key is released.
    ''' </summary>
    Private Sub Handler_CtrlKeyHoldDownChanged(oldVal As Boolean, newVal As Boolean)
        If Not _FillWithBackColor = newVal Then
            _FillWithBackColor = newVal
        End If
    End Sub

    Private Sub Handler_BackColorChanged(oldBC As Short, newBC As Short)
        _BackColor = newBC
    End Sub


    Private Sub Handler_ForeColorChanged(oldFC As Short, newFC As Short)
        _ForeColor = newFC
    End Sub


    Public Overrides Sub MouseEventHandler(ByVal sender As Object, ByVal evtType As Integer, ByVal pos As Point, ByVal button As Windows.Forms.MouseButtons, ByVal c As ANSI_Editor.IScreenCharPage, ByRef s As IPaintSettings)
        lstUpdate = New List(Of Point)

        Dim ActType = CType(evtType, MouseAction)
        Dim Page As ICanvas = CType(sender, ICanvas)

        ' Converts the pixel position to a cell index. Example: pos.X = 50, AutoScrollPos.X = -80
        ' and a cell width of 8 give (50 + 80) / 8 = 16.25, which floors to column 16.
        Dim Char_x As Long = CLng(Math.Floor((pos.X - Page.AutoScrollPos.X) / Page.FontSize.Width))
        Dim Char_y As Long = CLng(Math.Floor((pos.Y - Page.AutoScrollPos.Y) / Page.FontSize.Height))

        Select Case ActType
            Case MouseAction.LeftMouseButtonDown, MouseAction.RightMouseButtonDown
                ' In VB, And binds tighter than Or. A right click therefore always fills the
                ' background, while a left click fills the background only while Ctrl is held.
                ' Other buttons do nothing.
                If button = Windows.Forms.MouseButtons.Left And FillWithBackColor Or button = Windows.Forms.MouseButtons.Right Then
                    'BackColor Fill oder Right Mouse Click
                    FlatFill(Page, New System.Drawing.Point(CInt(Char_x), CInt(Char_y)), True)
                ElseIf button = Windows.Forms.MouseButtons.Left Then
                    'ForeColor Fill
                    FlatFill(Page, New System.Drawing.Point(CInt(Char_x), CInt(Char_y)), False)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' The tool draws no overlay of its own, because the fill changes cells directly.
    ''' </summary>
    Public Overrides Sub PaintEventHandler(ByVal page As ICanvas, ByRef s As IPaintSettings, ByVal g As Graphics, ByVal visibleRec As Rectangle, ByVal visibleRecAbs As Rectangle)

    End Sub
    ''' <summary>
    ''' Uses "FillArea" to determine Area which should be changed
    ''' </summary>
    Public Sub FlatFill(ByRef page As ICanvas, ByVal Start As Point, ByVal isBackColor As Boolean)
        Dim FillArray(,) As Integer

        ' FillCol is the colour of the clicked cell in the channel being filled. Block fill uses
        ' it and NewCol to choose its direction.
        Dim FillCol As Byte = 0
        Dim NewCol As Byte = 0

        If isBackColor Then
            ' The colour of the clicked cell is read before any cell changes, so it reflects the
            ' original region.
            FillCol = CType(page.Scr.ScreenChar(Start.X, Start.Y).BackColor, Byte)
            NewCol = CType(_BackColor, Byte)
        Else
            FillCol = CType(page.Scr.ScreenChar(Start.X, Start.Y).ForeColor, Byte)
            NewCol = CType(_ForeColor, Byte)
        End If
        ' The returned grid is indexed (x, y), and a value of 1 marks a cell to fill.
        FillArray = Globals.FillArea(page, Start, isBackColor, SpaceIsBoundary)


        Me.FillCheckedArea(page, FillArray, isBackColor, FillCol, NewCol)
    End Sub

    ''' <summary>
    ''' Scans the whole page, so CheckedArea must be at least PageSize.Width by PageSize.Height.
    ''' </summary>
    Public Sub FillCheckedArea(ByRef page As ICanvas, ByVal CheckedArea As Integer(,), ByVal isBackColor As Boolean, ByVal FillCol As Short, ByVal NewCol As Short)
        page.SuspendControlLayout()

        Dim NewFC As Short = 0
        Dim NewBC As Short = 0
        Dim NewDos As Short = 0

        Dim ScreenPointArray As New List(Of Point)
        For y = 0 To page.PageSize.Height - 1
            For x = 0 To page.PageSize.Width - 1
                If CheckedArea(x, y) = 1 Then
                    ' For foreground fills only. When the clicked colour and the fill colour are
                    ' both 0, full blocks (219) become spaces (32). Otherwise spaces, hard spaces
                    ' and end markers become blocks. Every other character is kept.
                    If BlockFill And Not isBackColor Then
                        'BlockFill only For ForeColor Fills
                        If FillCol = 0 And NewCol = 0 And page.Scr.ScreenChar(x, y).DosChar = 219 Then
                            'Black Blocks to Space
                            NewDos = 32
                        ElseIf Not (FillCol = 0 And NewCol = 0) And (page.Scr.ScreenChar(x, y).DosChar = 32 Or page.Scr.ScreenChar(x, y).DosChar = page.CustomFont.HardSpace Or page.Scr.ScreenChar(x, y).DosChar = page.CustomFont.EndMarker) Then
                            'Spaces to Block
                            NewDos = 219
                        Else
                            'Unverändert lassen
                            NewDos = page.Scr.ScreenChar(x, y).DosChar
                        End If
                    Else
                        NewDos = page.Scr.ScreenChar(x, y).DosChar
                    End If

                    ' Only the channel being filled takes NewCol. The other channel is copied from
                    ' the cell, so it stays unchanged.
                    If isBackColor Then
                        NewBC = NewCol
                        NewFC = CType(page.Scr.ScreenChar(x, y).ForeColor, Short)
                    Else
                        NewFC = NewCol
                        NewBC = CType(page.Scr.ScreenChar(x, y).BackColor, Short)
                    End If
                    ' Only cells that actually change are updated and queued. Filling a
                    ' foreground-7 region with colour 7 and no block fill queues nothing.
                    If Not page.Scr.ScreenChar(x, y).ForeColor = NewFC _
                    Or Not page.Scr.ScreenChar(x, y).BackColor = NewBC _
                    Or Not NewDos = page.Scr.ScreenChar(x, y).DosChar Then
                        page.Scr.ScreenChar(x, y).Update(CByte(NewDos), NewFC, NewBC)
                        ScreenPointArray.Add(New Point(x, y))
                    End If
                End If
            Next
        Next
        ' All changed cells are redrawn in one call while layout is suspended.
        page.RedrawCollection(ScreenPointArray, page.CursorLocation)
        page.ResumeControlLayout()
    End Sub


End Class

End Namespace
