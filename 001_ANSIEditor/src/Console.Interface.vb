' Editing operations for the canvas: colour remapping, cursor and page movement, mouse forwarding,
' and gradient and flat fills. All of them work on `oScreen`, a list of rows of `ScreenChar`,
' through a synchronized wrapper. Movement sets the cursor through the `CursorLocation` property
' and then adjusts the view with `UpdateScrollPosition`. Edits set `UnsavedChanges` and redraw
' through `RedrawCollection` or `RedrawImage`, inside
' `SuspendControlLayout`/`ResumeControlLayout`. When a row is appended past the bottom,
' `_AnsiHeight` grows by one so later bounds checks include it.
Imports ANSI_Editor.Fonts

Partial Public Class AnsiCanvas
    Inherits ImageBox
    Implements ANSI_Editor.ICanvas
#Region "Interface"

    Public Sub ColorReMap(map As List(Of ColorMapping))
        UnsavedChanges = True

        Dim DoResume As Boolean = False
        If _isSuspended = False Then
            SuspendControlLayout()
            DoResume = True
        End If

        If trapUndo Then
            ' The undo entry is added before any cell is changed.
            _UndoStack.Add(New UndoObject(Me, True, map))
        End If
        Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)
        Dim oArrCopy As ArrayList = oArr.Clone

        Dim iTrgColor As Byte
        Dim iChkColor As Byte

        ' Each cell's original colours are captured before the mapping loop, so mappings do not
        ' chain within one cell. For example, with fore 1→2 and fore 2→3, a cell with foreground 1
        ' ends as 2, not 3.
        For y As Integer = 0 To oArrCopy.Count - 1
            ' Every row is walked to `AnsiWidth`, so each row must hold at least that many cells.
            For x As Integer = 0 To AnsiWidth - 1
                Dim iOrigFore As Byte = CType(oArrCopy(y)(x), ScreenChar).ForeColor
                Dim iOrigBack As Byte = CType(oArrCopy(y)(x), ScreenChar).BackColor
                For m As Integer = 0 To map.Count - 1
                    If map(m).ColorType = eColorType.ForeColor Then
                        If iOrigFore = map(m).FromColor Then
                            ' The other colour is read from the live cell, so a background mapping
                            ' already applied earlier in the list is kept.
                            iChkColor = CType(oArr(y)(x), ScreenChar).BackColor
                            Call CType(oArr(y)(x), ScreenChar).Update(map(m).ToColor, iChkColor)
                        End If
                    Else
                        If iOrigBack = map(m).FromColor Then
                            iTrgColor = CType(oArr(y)(x), ScreenChar).ForeColor
                            Call CType(oArr(y)(x), ScreenChar).Update(iTrgColor, map(m).ToColor)
                        End If
                    End If
                Next
            Next
        Next

        oArrCopy.Clear()
        oArrCopy = Nothing

        ' After remapping, the whole image is redrawn rather than only the changed cells.
        RedrawImage()

        If DoResume = True Then
            ResumeControlLayout()
        End If
    End Sub

#End Region 'Interface

#Region "PageNavigation"
    Public Sub PageUp()
        If _CursorLocation.Y = 0 Then Exit Sub

        ' The view and the cursor move up by `PageSize - 1` rows, leaving one row of overlap. For
        ' example, with `PageSize` 25 and a font height of 16, a scroll of 800 becomes 416 and
        ' cursor row 60 becomes 36.
        Dim newScrollY As Int32 = Math.Abs(Me.AutoScrollPosition.Y) - ((PageSize - 1) * FntMgr.CurrFont.Height)
        Dim intCy As Int32 = _CursorLocation.Y - (PageSize - 1)

        If newScrollY < 0 Then
            newScrollY = 0
        End If

        If intCy < 0 Then
            intCy = 0
        End If

        UpdateScrollPosition(New Drawing.Point(Math.Abs(Me.AutoScrollPosition.X), newScrollY))
        Me.CursorLocation = New Drawing.Point(_CursorLocation.X, intCy)
    End Sub


    Public Sub PageDown()
        Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)
        ' Nothing happens when the cursor is already on the last row.
        If _CursorLocation.Y = oArr.Count - 1 Then Exit Sub


        Dim newScrollY As Int32
        Dim intCy As Int32
        ' If a page jump would reach or pass the last row, the cursor goes to the last row and the
        ' view is scrolled to the image height minus the page height plus one font row.
        If _CursorLocation.Y + (PageSize - 1) >= oArr.Count - 1 Then
            intCy = oArr.Count - 1
            UpdateScrollPosition(New Drawing.Point(Math.Abs(Me.AutoScrollPosition.X), Me.Image.Height - PageSizePx + FntMgr.CurrFont.Height))
        Else
            newScrollY = Math.Abs(Me.AutoScrollPosition.Y) + ((PageSize - 1) * FntMgr.CurrFont.Height)
            intCy = _CursorLocation.Y + (PageSize - 1)
            If newScrollY > Me.Image.Height - PageSizePx Then
                ' When the new scroll passes the bottom limit, it is clamped, then moved back by
                ' the overshoot measured in rows. For example, with a limit of 1000, a target of
                ' 1032 and a height of 16, the overshoot is 32 and the scroll becomes 1000 - 2 =
                ' 998.
                Dim plus As Int32 = newScrollY - (Me.Image.Height - PageSizePx)
                newScrollY = Me.Image.Height - PageSizePx
                newScrollY = newScrollY - (plus / FntMgr.CurrFont.Height)
            End If
            UpdateScrollPosition(New Drawing.Point(Math.Abs(Me.AutoScrollPosition.X), newScrollY))
        End If
        Me.CursorLocation = New Drawing.Point(_CursorLocation.X, intCy)
    End Sub

    Public Sub CursorBeginOfLine()
        ' The vertical scroll is read before the cursor moves and restored afterwards, while the
        ' horizontal scroll returns to 0.
        Dim oldStartY As Int32 = Math.Abs(Me.AutoScrollPosition.Y)
        Me.CursorLocation = New Drawing.Point(0, _CursorLocation.Y)
        UpdateScrollPosition(New Drawing.Point(0, oldStartY))
    End Sub

    Public Sub CursorEndOfLine()
        Me.CursorLocation = New Drawing.Point(_AnsiWidth - 1, _CursorLocation.Y)
    End Sub

    Public Sub CursorHome()
        Me.CursorLocation = New Drawing.Point(0, 0)
        UpdateScrollPosition(New Drawing.Point(0, 0))
    End Sub

    Public Sub CursorEnd()
        Me.CursorLocation = New Drawing.Point(_AnsiWidth - 1, Me.oScreen.Count - 1)
        UpdateScrollPosition(New Drawing.Point(0, Me.Image.Height - PageSize))
    End Sub

    Public Sub CursorLineUp(Optional ByVal num As Int32 = 1)
        With _CursorLocation
            ' Nothing happens on the top row. Larger steps are clamped so the cursor stops at row
            ' 0.
            If .Y = 0 Then Exit Sub

            Me.CursorLocation = IIf(.Y - num < 0, New Drawing.Point(.X, 0), New Drawing.Point(.X, .Y - num))
            ' The view is scrolled only when the moved cursor is no longer in the visible area.
            If CursorInVisibleArea() = False Then
                UpdateScrollPosition(New Drawing.Point(Math.Abs(Me.AutoScrollPosition.X), ((.Y - 1) * FntMgr.CurrFont.Height)))
            End If
        End With
    End Sub

    Public Sub CursorLineDown(Optional ByVal num As Int32 = 1)
        With _CursorLocation
            Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)

            If .Y = oArr.Count - 1 Then Exit Sub

            ' Steps past the end are clamped to the last row of the buffer.
            If .Y + num > oArr.Count - 1 Then
                Me.CursorLocation = New Drawing.Point(.X, oArr.Count - 1)
            Else
                Me.CursorLocation = New Drawing.Point(.X, .Y + num)
            End If

            If CursorInVisibleArea() = False Then
                UpdateScrollPosition(New Drawing.Point(Math.Abs(Me.AutoScrollPosition.X), ((.Y - 1) * FntMgr.CurrFont.Height)))
            End If
        End With
    End Sub

    Public Sub DecrementCursorPosition(Optional ByVal pos As Int32 = 1)
        With _CursorLocation
            ' When the move would cross column 0 on the top row, nothing happens.
            If .X - pos < 0 Then
                If .Y = 0 Then Exit Sub
                Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)
                ' A single step wraps to the last column of the previous row, using the current
                ' row's length. Larger steps stop at column 0 of the same row; for example, pos 3
                ' from x 1 goes to (0, y).
                Me.CursorLocation = IIf(pos = 1, New Drawing.Point(oArr(.Y).length - 1, .Y - 1), New Drawing.Point(0, .Y))
            Else
                Me.CursorLocation = New Drawing.Point(.X - pos, .Y)
            End If
        End With
    End Sub

    Public Sub IncrementCursorPosition(Optional ByVal pos As Integer = 1)
        With CursorLocation
            Dim NewPos As New Drawing.Point(.X + pos, .Y)
            Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)
            If NewPos.X > oArr(.Y).length - 1 Then
                ' A single step past the row end wraps to column 0 of the next row. A larger step
                ' is clamped to the row's last index.
                If pos = 1 Then
                    NewPos.X = 0
                    NewPos.Y = NewPos.Y + 1

                    ' Stepping past the last row appends a blank row via `CreateNewLine(-1)`. All
                    ' of its cells are redrawn before `_AnsiHeight` is increased.
                    If NewPos.Y > AnsiHeight - 1 Then
                        oArr.Add(CreateNewLine(-1))

                        Dim ps As New List(Of Drawing.Point)
                        For i As Int32 = 0 To AnsiWidth - 1
                            ps.Add(New Drawing.Point(i, oArr.Count - 1))
                        Next
                        RedrawCollection(ps)
                        _AnsiHeight += 1
                    End If
                Else
                    NewPos.X = UBound(oArr(.Y))
                End If
            End If
            CursorLocation = NewPos
        End With
    End Sub

    Public Sub BreakNewLine()
        With _CursorLocation
            ' On the last row, a blank row is appended and redrawn first, so the row below exists
            ' before the cursor moves to column 0 of it.
            If .Y = AnsiHeight - 1 Then
                Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)
                oArr.Add(CreateNewLine(-1))

                Dim ps As New List(Of Drawing.Point)
                For i As Int32 = 0 To AnsiWidth - 1
                    ps.Add(New Drawing.Point(i, oArr.Count - 1))
                Next
                RedrawCollection(ps)
                _AnsiHeight += 1
            End If

            Me.CursorLocation = New Drawing.Point(0, .Y + 1)
        End With
    End Sub

#End Region

#Region "Mouse"
    Friend Sub canvas_Mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.OnMouseAction(MouseAction.Move, e.Location, e.Button)
    End Sub

    Friend Sub canvas_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.OnMouseAction(MouseAction.Up, e.Location, e.Button)
    End Sub

    ''' <summary>
    ''' Mouse down and click also switch `CtrlType` to mouse input. Move and up only forward the
    ''' event to `OnMouseAction`.
    ''' </summary>
    Friend Sub canvas_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        CtrlType = eControlType.Mouse
        Me.OnMouseAction(MouseAction.Down, e.Location, e.Button)
    End Sub

    Friend Sub canvas_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        CtrlType = eControlType.Mouse
        Me.OnMouseAction(MouseAction.Click, e.Location, e.Button)
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        CtrlType = eControlType.Mouse

        Dim Delta As Integer = 0

        ' Each wheel event scrolls one font row, or five rows while any modifier key is held,
        ' whatever the size of `e.Delta`.
        If Control.ModifierKeys = Keys.None Then
            Delta = FntMgr.CurrFont.Height
        Else
            Delta = FntMgr.CurrFont.Height * 5
        End If

        ' A negative `e.Delta` flips the sign, so subtracting `Delta` scrolls down. For example,
        ' with a height of 16 the vertical position increases by 16.
        If e.Delta < 0 Then
            Delta = 0 - Delta
        End If

        UpdateScrollPosition(New Drawing.Point(Math.Abs(Me.AutoScrollPosition.X), Math.Abs(Me.AutoScrollPosition.Y) - Delta))
        Me.Invalidate()
    End Sub

    Private Sub SelectionMenu_MoveOver(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub SelectionMenu_MouseOut(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Paint Machine"

    Public Sub DrawGradient(p1 As Drawing.Point, p2 As Drawing.Point)
        Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)

        ' Fills the region `FillArea` finds from `p1` with foreground colours from the gradient
        ' list. The colour index is the distance divided by `ColorHop`, rounded and capped at the
        ' last colour. Example: a length of 20 with 4 colours gives a hop of 5, and a distance of
        ' 12 rounds 2.4 to 2, the third colour.
        Dim LinePoints As New Line(p1, p2)
        Dim LineLength As Double = LinePoints.Length
        Dim Colors() As Byte = GetColors()
        ' `Math.Round` rounds midpoints to even by default, so a ratio of 2.5 gives a hop of 2.
        Dim ColorHop As Double = Math.Round(LineLength / Colors.Length, 0)
        Dim bMapGradientField(,) As Int32

        ' For a Double, comparing with `Nothing` tests for 0. For example, a length of 1 with 4
        ' colours rounds 0.25 to 0, and the hop is then forced to 1 so the later division cannot
        ' divide by zero.
        If ColorHop = Nothing Then ColorHop = 1
        bMapGradientField = FillArea(p1, False)
        Dim GradientType As eGradientType = oPaintSettings.GradientType

        Dim oldBkClr As Byte = Nothing
        Dim cClr As Byte = Nothing

        Dim changedPoints As New List(Of Drawing.Point)
        Dim refLine As Line = LinePoints.Clone
        ' For linear gradients, the reference line is the p1→p2 line rotated 90 degrees and
        ' shifted by half its span. Distance to it sets each cell's colour.
        refLine.Rotate(90)
        refLine.Translate(New Drawing.Point((LinePoints.P1.X - LinePoints.P2.X) / 2, (LinePoints.P1.Y - LinePoints.P2.Y) / 2))

        ' The reference line is stretched: a vertical line spans every row and a horizontal line
        ' spans every column. A slanted line gets the points `Intersect` returns against long
        ' segments laid along column 0 and row 0.
        If refLine.P1.X = refLine.P2.X Then
            refLine.P1 = New Drawing.Point(refLine.P1.X, 0)
            refLine.P2 = New Drawing.Point(refLine.P2.X, AnsiHeight - 1)
        ElseIf refLine.P1.Y = refLine.P2.Y Then
            refLine.P1 = New Drawing.Point(0, refLine.P1.Y)
            refLine.P2 = New Drawing.Point(AnsiWidth - 1, refLine.P2.Y)
        Else
            Dim HeightLine As New Line(0, -((AnsiHeight - 1) ^ 2), 0, (AnsiHeight - 1) ^ 2)
            Dim WidthLine As New Line(-((AnsiWidth - 1) ^ 2), 0, (AnsiWidth - 1) ^ 2, 0)
            Dim PtInterf As Drawing.Point = refLine.Intersect(HeightLine)
            Dim PtInterf2 As Drawing.Point = refLine.Intersect(WidthLine)

            refLine.P1 = PtInterf2
            refLine.P2 = PtInterf
        End If
        Dim y, x As Int32
        Dim dist As Double

        SuspendControlLayout()
        For y = 0 To AnsiHeight - 1
            For x = 0 To AnsiWidth - 1
                ' Only cells that `FillArea` marked with 1 are painted. The field is indexed x
                ' first.
                If bMapGradientField(x, y) = 1 Then
                    dist = 0
                    Select Case GradientType
                        Case eGradientType.Radial
                            dist = Math.Sqrt((Math.Abs(p1.X - x) ^ 2) + (Math.Abs(p1.Y - y) ^ 2))
                        Case eGradientType.Linear
                            dist = refLine.Dist2Point(New Drawing.Point(x, y))
                    End Select

                    Dim ClrSelector As Int32 = Math.Min(Colors.Length - 1, Math.Round(dist / ColorHop, 0))
                    cClr = Colors(ClrSelector)

                    ' The background is taken from the cell itself, so a cell counts as changed
                    ' only when its foreground differs from the chosen colour.
                    oldBkClr = oArr(y)(x).BackColor
                    If oArr(y)(x).ForeColor <> cClr Or oArr(y)(x).BackColor <> oldBkClr Then
                        oArr(y)(x).Update(cClr, oldBkClr)
                        changedPoints.Add(New Drawing.Point(x, y))
                    End If
                End If
            Next
        Next

        ' `UnsavedChanges` is set and a redraw happens only when at least one cell changed. Layout
        ' is always resumed because it was suspended unconditionally.
        If changedPoints.Count > 0 Then
            UnsavedChanges = True
            RedrawCollection(changedPoints)
        End If
        ResumeControlLayout()
    End Sub

    Public Function GetColors() As Byte()
        ' The gradient colour list is copied into a byte array in order; an empty list gives an
        ' empty array.
        Dim retColors(oPaintSettings.GradientColors.Count - 1) As Byte

        For i As Int32 = 0 To retColors.Length - 1
            retColors(i) = oPaintSettings.GradientColors(i)
        Next
        Return retColors
    End Function

    Public Sub FlatFill(Start As Drawing.Point, isBackColor As Boolean)
        Dim bArea(,) As Int32
        Dim OldColor As Byte = Nothing
        Dim NewColor As Byte = Nothing
        Dim oArr As ArrayList = ArrayList.Synchronized(oScreen)

        ' The colour being replaced comes from the start cell, either its background or its
        ' foreground, and the replacement comes from the paint settings. `FillArea` chooses the
        ' region and `FillCheckedArea` recolours it.
        If isBackColor Then
            OldColor = oArr(Start.Y)(Start.X).BackColor
            NewColor = oPaintSettings.BackColor
        Else
            OldColor = oArr(Start.Y)(Start.X).ForeColor
            NewColor = oPaintSettings.ForeColor
        End If

        bArea = FillArea(Start, isBackColor)
        FillCheckedArea(bArea, isBackColor, OldColor, NewColor)
    End Sub

#End Region
End Class
