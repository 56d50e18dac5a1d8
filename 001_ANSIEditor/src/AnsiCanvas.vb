' A scrollable image control that shows a text-mode character screen held in oScreen, a list of
' rows whose cells are ScreenChar values, drawn with the current font's cell width and height.
' Undo and ReDo take the top entry of two stacks, kept as lists whose last item is the top, and
' replay either the inverse edit or the original edit with trapUndo cleared. They then move the
' entry to the other stack. OnPaint paints the image and then overlays the grid, baseline, cursor,
' selection and gradient handles, each placed from VisibleArea in cells plus the scroll remainder
' in pixels. Two tick handlers flip the selection outline pen and the blink phase, and the menu
' handlers tie the selection menu to a finished selection.
Partial Public Class AnsiCanvas
  Inherits ImageBox
  Implements ICanvas

#Region "Private Fields"

  ''' <summary>
  ''' Current blink phase; when True, blinking cells show their foreground color, otherwise their
  ''' glyph is drawn in the background color.
  ''' </summary>
  Private bBlinkOn As Boolean
  ''' <summary>
  ''' Last selection seen by OnPaint, replaced whenever the selection's rectangle text differs from
  ''' it.
  ''' </summary>
  Private oldselectedarea As Area
  Private GridPen As Pen
  Private nBrush As System.Drawing.Drawing2D.HatchBrush
  Private BaselinePen As Pen
  Private SelectionPenOn As Pen
  Private SelectionPenOff As Pen
  Private GradientPen As Pen
  Private GradientBrush As SolidBrush
  ''' <summary>
  ''' Flipped on each SelTimer_Tick; OnPaint outlines a finished selection with SelectionPenOn when
  ''' True and SelectionPenOff when False, so the outline alternates.
  ''' </summary>
  Private DisplayOn As Boolean
  ''' <summary>
  ''' Target of the blink redraw, which draws at pixel positions x times cell width and y times cell
  ''' height.
  ''' </summary>
  Private DrawingGraphics As Graphics
  ''' <summary>
  ''' Undo and ReDo set its Y, or its X for column entries, from the entry's Row before calling the
  ''' argument-less line and column commands.
  ''' </summary>
  Friend _CursorLocation As System.Drawing.Point
  Friend _AnsiWidth As Integer
  Friend _AnsiHeight As Integer
  Friend _OutImage As Bitmap
  Friend _isSuspended As Boolean
  Friend _SelectedArea As Area
  ''' <summary>
  ''' Window of the screen in cells, X and Y being the first column and row shown; overlay positions
  ''' and the blink redraw range are measured from it.
  ''' </summary>
  Public VisibleArea As System.Drawing.Rectangle
  ''' <summary>
  ''' Cleared while Undo, ReDo and the blink redraw run, and set back to True when each finishes.
  ''' </summary>
  Public trapUndo As Boolean
  ''' <summary>
  ''' GradientFocus and GradientSource are cell coordinates; OnPaint marks both while the gradient
  ''' tool is selecting.
  ''' </summary>
  Public GradientFocus As Point
  Public GradientSource As Point
#End Region

#Region "Undo Stacks"

  ''' <summary>
  ''' Entries are appended, so the last item is the next to undo; Undo moves it to _RedoStack and
  ''' ReDo moves it back.
  ''' </summary>
  Private _UndoStack As UndoCollection
  Private _RedoStack As UndoCollection

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' An action not handled below returns early, leaving both stacks untouched; otherwise the entry
  ''' moves to the redo stack and UnsavedChanges is cleared once the undo stack empties.
  ''' </summary>
  Public Sub Undo()
    If _UndoStack.Count > 0 Then
      Dim tmp = _UndoStack(_UndoStack.Count - 1)
      Dim tmpList As ArrayList, tmpData As List(Of Point), tmpObj As ScreenCharObject
      Dim newList As ArrayList, newData As List(Of Point), newObj As ScreenCharObject
      Dim anyList As ArrayList, anyData As List(Of Point), anyObj As ScreenCharObject

      Select Case tmp.Action
        Case UndoObject.eUndoAction.ClearScreen, UndoObject.eUndoAction.RemapColors
          trapUndo = False

          ' An empty snapshot leaves the screen as it is, yet the image is still redrawn and the
          ' entry still moves to redo.
          If tmp.Screen.Count > 0 Then
            SyncLock Me
              ' The capacity argument only presizes the list; rows are appended through the
              ' synchronized wrapper, which writes into this same oScreen list.
              oScreen = New ArrayList(tmp.h)
              Dim newscreen = ArrayList.Synchronized(oScreen)
              ' Rebuilds exactly tmp.h rows of tmp.w cells. Example: with h = 3, w = 4 and a
              ' two-row snapshot whose second row has 2 cells, row 1 gets 2 copied cells plus 2
              ' default cells, and row 2 comes from CreateNewLine(4).
              For rowIndex = 0 To tmp.h - 1
                If rowIndex < tmp.Screen.Count Then
                  Dim lineChars(tmp.w - 1) As ScreenChar
                  For colIndex = 0 To tmp.w - 1
                    If colIndex < tmp.Screen(rowIndex).length Then
                      ' Copies character, colors and blink into a fresh ScreenChar rather than
                      ' reusing the snapshot's cell objects.
                      lineChars(colIndex) = New ScreenChar(tmp.Screen(rowIndex)(colIndex).DosChar, tmp.Screen(rowIndex)(colIndex).ForeColor, tmp.Screen(rowIndex)(colIndex).BackColor, tmp.Screen(rowIndex)(colIndex).Blink, False)
                    Else
                      lineChars(colIndex) = New ScreenChar()
                    End If
                  Next
                  newscreen.Add(lineChars)
                Else
                  newscreen.Add(CreateNewLine(tmp.w))

                End If
              Next
            End SyncLock
          End If
          trapUndo = True

          RedrawImage()
          Me.Invalidate()
        Case UndoObject.eUndoAction.InsertLine
          trapUndo = False
          ' An inserted line is undone by deleting the line at the entry's row.
          Me._CursorLocation.Y = CInt(tmp.Row)
          DeleteLine()
          trapUndo = True

          Me.Invalidate()
        Case UndoObject.eUndoAction.DeleteLine
          trapUndo = False
          ' The deleted line comes back as an inserted line, then its saved cells from tmp.Liste
          ' are written over it with their old values (DC, FC, BC, BL), and only those cells are
          ' redrawn.
          Me._CursorLocation.Y = tmp.Row
          InsertLine()
          newData = New List(Of Point)
          newList = ArrayList.Synchronized(oScreen)
          For Each sco In tmp.Liste
            newList(sco.Y)(sco.X) = New ScreenChar(sco.DC, sco.FC, sco.BC, sco.BL, False)
            newData.Add(New Point(sco.X, sco.Y))
          Next
          RedrawCollection(newData)

          trapUndo = True
          Me.Invalidate()
        ' A cell edit is undone by writing each recorded cell's old values back at its X, Y
        ' position.
        Case UndoObject.eUndoAction.ScreenCharList
          trapUndo = False
          newData = New List(Of Point)
          newList = ArrayList.Synchronized(oScreen)
          For Each sco In tmp.Liste
            newList(sco.Y)(sco.X) = New ScreenChar(sco.DC, sco.FC, sco.BC, sco.BL, False)
            newData.Add(New Point(sco.X, sco.Y))
          Next
          RedrawCollection(newData)

          trapUndo = True
          Me.Invalidate()
        Case UndoObject.eUndoAction.DeleteColumn
          trapUndo = False
          ' For column entries the Row field carries the column index, so it goes into the
          ' cursor's X.
          Me._CursorLocation.X = tmp.Row
          InsertColumn()
          newData = New List(Of Point)
          newList = ArrayList.Synchronized(oScreen)
          For Each sco In tmp.Liste
            newList(sco.Y)(sco.X) = New ScreenChar(sco.DC, sco.FC, sco.BC, sco.BL, False)
            newData.Add(New Point(sco.X, sco.Y))
          Next
          RedrawCollection(newData)

          trapUndo = True
          Me.Invalidate()
        Case UndoObject.eUndoAction.InsertColumn
          trapUndo = False
          Me._CursorLocation.X = tmp.Row
          DeleteColumn()
          trapUndo = True
          Me.Invalidate()
        Case Else
          Return
      End Select
      ' Reached only by handled actions.
      _UndoStack.RemoveAt(_UndoStack.Count - 1)
      If _UndoStack.Count = 0 Then UnsavedChanges = False
      _RedoStack.Add(tmp)
    End If

  End Sub
  ''' <summary>
  ''' Reapplies the newest redo entry and moves it back onto the undo stack; unhandled actions
  ''' return with both stacks unchanged.
  ''' </summary>
  Public Sub ReDo()
    If _RedoStack.Count > 0 Then
      Dim tmp = _RedoStack(_RedoStack.Count - 1)
      Dim tmpList As ArrayList, tmpData As List(Of Point), tmpObj As ScreenCharObject
      Select Case tmp.Action
        Case UndoObject.eUndoAction.RemapColors
          trapUndo = False
          ' Re-runs the recorded color map through ColorReMap instead of restoring a snapshot.
          ColorReMap(tmp.map)
          trapUndo = True

          Me.Invalidate()
        Case UndoObject.eUndoAction.ClearScreen
          trapUndo = False
          ClearScreen()
          trapUndo = True

          Me.Invalidate()
        Case UndoObject.eUndoAction.DeleteLine
          trapUndo = False
          Me._CursorLocation.Y = CInt(tmp.Row)
          DeleteLine()
          trapUndo = True

          Me.Invalidate()
        Case UndoObject.eUndoAction.InsertLine
          trapUndo = False
          Me._CursorLocation.Y = CInt(tmp.Row)
          InsertLine()
          trapUndo = True

          Me.Invalidate()
        Case UndoObject.eUndoAction.ScreenCharList
          trapUndo = False

          tmpData = New List(Of Point)
          tmpList = ArrayList.Synchronized(oScreen)
          For Each sco In tmp.Liste
            ' Redo writes the new values (newDC, newFC, newBC, newBL), the counterpart of the old
            ' values that Undo restores.
            tmpList(sco.Y)(sco.X) = New ScreenChar(sco.newDC, sco.newFC, sco.newBC, sco.newBL, False)
            tmpData.Add(New Point(sco.X, sco.Y))
          Next
          RedrawCollection(tmpData)

          trapUndo = True
          Me.Invalidate()
        Case UndoObject.eUndoAction.DeleteColumn

        Case UndoObject.eUndoAction.InsertColumn

        Case Else
          Return
      End Select
      _RedoStack.RemoveAt(_RedoStack.Count - 1)
      _UndoStack.Add(tmp)
    End If
  End Sub


  ''' <summary>
  ''' Layers are painted in order, so later ones sit on top: background, image, grid, baseline,
  ''' cursor, selection, then gradient handles.
  ''' </summary>
  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)
    Select Case Me.BorderStyle
      Case Windows.Forms.BorderStyle.FixedSingle : ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, Me.ForeColor, ButtonBorderStyle.Solid)
      Case Windows.Forms.BorderStyle.Fixed3D : ControlPaint.DrawBorder3D(e.Graphics, Me.ClientRectangle, Border3DStyle.Sunken)
    End Select
    Dim intAreaRect As Rectangle = GetInsideViewPort()
    Using sb As New SolidBrush(Me.BackColor)
      e.Graphics.FillRectangle(sb, intAreaRect)
    End Using
    If Me.Image IsNot Nothing Then
      DrawImage(e.Graphics)
    End If

    If oPaintSettings.ShowGrid Then
      ' Grid lines are one cell apart, shifted by the part of the scroll offset that falls inside
      ' a cell. Example: cell width 8 and AutoScrollPosition.X = -13 give 13 Mod 8 = 5, so lines
      ' fall at x = 3, 11, 19 and on, up to the smaller of the screen width in pixels and the
      ' viewport width.
      For gridX As Integer = Fonts.FntMgr.CurrFont.Width - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width To Math.Min(_AnsiWidth * Fonts.FntMgr.CurrFont.Width, intAreaRect.Width) Step Fonts.FntMgr.CurrFont.Width
        e.Graphics.DrawLine(GridPen, New Point(gridX, 0), New Point(gridX, Math.Min(_AnsiHeight * Fonts.FntMgr.CurrFont.Height, intAreaRect.Height)))
      Next
      For gridY As Integer = Fonts.FntMgr.CurrFont.Height - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height To Math.Min(_AnsiHeight * Fonts.FntMgr.CurrFont.Height, intAreaRect.Height) Step Fonts.FntMgr.CurrFont.Height
        e.Graphics.DrawLine(GridPen, New Point(0, gridY), New Point(Math.Min(_AnsiWidth * Fonts.FntMgr.CurrFont.Width, intAreaRect.Width), gridY))
      Next
    End If

    ' The baseline is drawn only when it lies in 1..AnsiHeight and within the visible rows; its y
    ' is its row offset from VisibleArea.Y times the cell height.
    If ShowBaseLine And BaseLine > 0 And BaseLine <= AnsiHeight AndAlso (BaseLine >= VisibleArea.Y And BaseLine <= VisibleArea.Bottom) Then
      e.Graphics.DrawLine(BaselinePen, New Point(0, (BaseLine - VisibleArea.Y) * Fonts.FntMgr.CurrFont.Height), New Point(intAreaRect.Width, (BaseLine - VisibleArea.Y) * Fonts.FntMgr.CurrFont.Height))
    End If

    If CursorInVisibleArea() Then
      ' The cursor's pixel position is its offset from VisibleArea in cells times the cell size,
      ' then shifted by the in-cell scroll remainder, as the grid is.
      Dim cursorTop As Long = (CursorLocation.Y - VisibleArea.Y) * Fonts.FntMgr.CurrFont.Height
      Dim cursorLeft As Long = (CursorLocation.X - VisibleArea.X) * Fonts.FntMgr.CurrFont.Width
      ' A translucent black outline (alpha 96) frames the cursor cell, and a 3-pixel translucent
      ' white line underlines it 3 pixels above the cell's bottom edge.
      Using cursorBrush As New SolidBrush(Color.FromArgb(96, 0, 0, 0))
        Using cursorPen As New Pen(cursorBrush, 1)
          e.Graphics.DrawRectangle(cursorPen, New Rectangle(CInt(cursorLeft - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width), CInt(cursorTop - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height), Fonts.FntMgr.CurrFont.Width, Fonts.FntMgr.CurrFont.Height))
          cursorPen.Dispose()
        End Using
        cursorBrush.Dispose()
      End Using
      Using underlineBrush As New SolidBrush(Color.FromArgb(192, 255, 255, 255))
        Using underlinePen As New Pen(underlineBrush, 3)
          e.Graphics.DrawLine(underlinePen, New Point(CInt(cursorLeft - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width), CInt(cursorTop - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height + Fonts.FntMgr.CurrFont.Height - 3)), New Point(CInt(cursorLeft - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width + Fonts.FntMgr.CurrFont.Width), CInt(cursorTop - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height + Fonts.FntMgr.CurrFont.Height - 3)))
          underlinePen.Dispose()
        End Using
        underlineBrush.Dispose()
      End Using
    End If

    If _SelectedArea IsNot Nothing Then
      ' Rectangles are compared through their string form, so oldselectedarea is replaced only
      ' when the selection's position or size changes.
      If Not _SelectedArea.toDrawingRectangle().ToString().Equals(oldselectedarea.toDrawingRectangle().ToString()) Then
        oldselectedarea = _SelectedArea
      End If
      If RectangleInRectangle(_SelectedArea.toDrawingRectangle(), VisibleArea) > 0 Then
        Dim selRect As Rectangle = _SelectedArea.toDrawingRectangle()
        selRect.Offset(-VisibleArea.X, -VisibleArea.Y)
        ' Width and height are one cell larger than the rectangle's, so a selection of width 2
        ' covers 3 cells, 24 pixels at cell width 8.
        Dim drawRect As New Rectangle(selRect.X * Fonts.FntMgr.CurrFont.Width - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width, selRect.Y * Fonts.FntMgr.CurrFont.Height - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height, (selRect.Width + 1) * Fonts.FntMgr.CurrFont.Width, (selRect.Height + 1) * Fonts.FntMgr.CurrFont.Height)
        e.Graphics.FillRectangle(nBrush, drawRect)
        ' Only a finished selection gets an outline; the pen follows DisplayOn, which the
        ' selection timer flips.
        If SelectionFinished Then
          If DisplayOn Then
            e.Graphics.DrawRectangle(SelectionPenOn, drawRect)
          Else
            e.Graphics.DrawRectangle(SelectionPenOff, drawRect)
          End If
        End If
      End If
    End If

    If oPaintSettings.ActiveTool = eTools.Gradient And isSelecting Then
      ' Each handle point is the center of its cell, cell origin plus half the cell size; the dots
      ' drawn around them are half a cell wide and high.
      Dim focusPoint As New Point(CInt((GradientFocus.X - VisibleArea.X) * Fonts.FntMgr.CurrFont.Width - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width + Fonts.FntMgr.CurrFont.Width / 2), CInt((GradientFocus.Y - VisibleArea.Y) * Fonts.FntMgr.CurrFont.Height - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height + Fonts.FntMgr.CurrFont.Height / 2))
      Dim sourcePoint As New Point(CInt((GradientSource.X - VisibleArea.X) * Fonts.FntMgr.CurrFont.Width - Math.Abs(AutoScrollPosition.X) Mod Fonts.FntMgr.CurrFont.Width + Fonts.FntMgr.CurrFont.Width / 2), CInt((GradientSource.Y - VisibleArea.Y) * Fonts.FntMgr.CurrFont.Height - Math.Abs(AutoScrollPosition.Y) Mod Fonts.FntMgr.CurrFont.Height + Fonts.FntMgr.CurrFont.Height / 2))
      e.Graphics.FillEllipse(GradientBrush, New Rectangle(CInt(focusPoint.X - Fonts.FntMgr.CurrFont.Width / 4), CInt(focusPoint.Y - Fonts.FntMgr.CurrFont.Height / 4), CInt(Fonts.FntMgr.CurrFont.Width / 2), CInt(Fonts.FntMgr.CurrFont.Height / 2)))
      e.Graphics.FillEllipse(GradientBrush, New Rectangle(CInt(sourcePoint.X - Fonts.FntMgr.CurrFont.Width / 4), CInt(sourcePoint.Y - Fonts.FntMgr.CurrFont.Height / 4), CInt(Fonts.FntMgr.CurrFont.Width / 2), CInt(Fonts.FntMgr.CurrFont.Height / 2)))
      e.Graphics.DrawLine(GradientPen, sourcePoint, focusPoint)
    End If
  End Sub

  ''' <summary>
  ''' Draws the visible source region of the image into the viewport with the control's
  ''' interpolation mode, the same drawing as DrawImage in event-handler form.
  ''' </summary>
  Private Sub DrawMyImage(ByVal Sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    If Me.Image IsNot Nothing Then
      e.Graphics.InterpolationMode = Me.InterpolationMode
      e.Graphics.DrawImage(Me.Image, Me.GetImageViewPort, Me.GetSourceImageRegion, GraphicsUnit.Pixel)
    End If
  End Sub
  Protected Overrides Sub DrawImage(ByVal g As Graphics)
    g.InterpolationMode = Me.InterpolationMode
    g.DrawImage(Me.Image, Me.GetImageViewPort, Me.GetSourceImageRegion, GraphicsUnit.Pixel)
  End Sub
  ''' <summary>
  ''' Image changes repaint the control unless drawing is suspended through _isSuspended.
  ''' </summary>
  Private Sub myImageChanged(sender As Object, e As EventArgs)
    If _isSuspended = False Then
      Me.Invalidate()
    End If
  End Sub

  Private Sub Canvas_GotFocus(Sender As Object, e As EventArgs)
  End Sub
  Private Sub Canvas_LostFocus(Sender As Object, e As EventArgs)
  End Sub
  ''' <summary>
  ''' Flipping DisplayOn and repainting makes the finished selection's outline alternate pens on
  ''' each tick.
  ''' </summary>
  Private Sub SelTimer_Tick(sender As Object, e As EventArgs)
    DisplayOn = Not DisplayOn
    Me.Invalidate()
  End Sub
  ''' <summary>
  ''' Flips the blink phase on each tick; unless PauseTimer is set, it redraws every blinking cell
  ''' in the visible window and then repaints.
  ''' </summary>
  Private Sub BlinkTimerTick(sender As Object, e As EventArgs)
    bBlinkOn = Not bBlinkOn
    If Not oPaintSettings.PauseTimer Then
      Dim blinkali = System.Collections.ArrayList.Synchronized(oScreen)
      If blinkali IsNot Nothing Then

        Dim setResume As Boolean = False
        ' Layout is suspended only when not already suspended, and resumed only by the tick that
        ' suspended it, so an outer suspension stays in place.
        If Me._isSuspended = False Then
          SuspendControlLayout()
          setResume = True
        End If

        If _OutImage IsNot Nothing Then
          ' Drawing happens while holding the lock on _OutImage; any exception inside is caught
          ' and ignored, and the control is still invalidated afterward.
          SyncLock _OutImage

            Try
              Dim myCopy As ScreenChar
              Dim col As Byte
              trapUndo = False

              ' The range is inclusive at both ends, with endColumn = Left + Width clamped to the
              ' last column. Example: Left 0, Width 80 and AnsiWidth 80 give endColumn 80, which
              ' is clamped to 79.
              Dim startColumn As Integer = VisibleArea.Left
              Dim endColumn As Integer = startColumn + VisibleArea.Width
              Dim startRow As Integer = VisibleArea.Top
              Dim endRow As Integer = startRow + VisibleArea.Height

              If endColumn > _AnsiWidth - 1 Then endColumn = _AnsiWidth - 1
              If endRow > _AnsiHeight - 1 Then endRow = _AnsiHeight - 1
              For y = startRow To endRow
                For x = startColumn To endColumn
                  myCopy = blinkali(y)(x)

                  If myCopy.Blink Then
                    col = myCopy.ForeColor
                    ' In the off phase the glyph is drawn in the background color, hiding it
                    ' without changing the stored cell.
                    If Not bBlinkOn Then col = myCopy.BackColor

                    oFntMgr.DrawChar(DrawingGraphics, myCopy.DosChar, col, myCopy.BackColor, x * Fonts.FntMgr.CurrFont.Width, y * Fonts.FntMgr.CurrFont.Height, False, False, Nothing, Nothing)

                  End If
                  myCopy = Nothing
                Next
              Next
              trapUndo = True

            Catch ex As Exception

            End Try
          End SyncLock
        End If
        If setResume Then ResumeControlLayout()
      End If
      Me.Invalidate()

    End If
  End Sub

  ''' <summary>
  ''' Any closing other than clicking a menu item drops the selection and returns focus to the
  ''' canvas.
  ''' </summary>
  Private Sub SelectionMenu_closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
    If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
      If _SelectedArea IsNot Nothing Then
        _SelectedArea = Nothing
        SelectionFinished = False
      End If
      Me.Focus()
    End If
  End Sub
  ''' <summary>
  ''' Lets the selection menu open only when a selection is finished and the canvas has focus, and
  ''' cancels it otherwise; a sender that is not a ContextMenuStrip is never canceled.
  ''' </summary>
  Private Sub SelectionMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Dim cms As System.Windows.Forms.ContextMenuStrip = TryCast(sender, ContextMenuStrip)
    Dim pt As Point = MousePosition

    If Not cms Is Nothing Then
      If SelectionFinished And Me.Focused Then Exit Sub
      e.Cancel = True
    End If
  End Sub
#End Region

End Class
