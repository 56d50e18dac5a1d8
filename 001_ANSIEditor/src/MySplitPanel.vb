' Keeps track of which AnsiFile document inside Panel2 is active and keeps the main form in step
' with it. Every change of the active document goes through ChangeActiveChild, which is reached
' from the ActiveChild setter or a canvas click. It pauses the outgoing canvas and key input,
' moves the Window menu check mark, and enables or relabels oMain's menu items to match the new
' document's state. Only after that does it store the child and raise ActiveChildChanged.
' PauseActiveChild and ResumeActiveChild switch oMain.AppHasFocus, the canvas PauseTimer and key
' input together. Handlers for Panel2's children hold their positions at zero or above and grow
' AutoScrollMinSize to enclose them, while the drawing helpers paint a textured background, a
' border, a drop shadow and a checkerboard tile.
Partial Public Class mySplitPanel
    Inherits SplitContainer

    Public Event ActiveChildChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Assigned only inside ChangeActiveChild, so the menu updates and the event always go with a
    ''' change of document.
    ''' </summary>
    Private WithEvents _ActiveChild As AnsiFile
    Public Property ActiveChild() As AnsiFile
        Get
            Return _ActiveChild
        End Get
        Set(ByVal value As AnsiFile)
            ' Assigning a document equal to the current one does nothing, and assigning Nothing
            ' acts only when a document is active, so ActiveChildChanged is raised only on a real
            ' change.
            If value IsNot Nothing Then
                If Not value.Equals(_ActiveChild) Then
                    ChangeActiveChild(value)
                End If
            ElseIf _ActiveChild IsNot Nothing Then
                ChangeActiveChild(value)
            End If
        End Set
    End Property
    Private panel2area As Rectangle
    Private panel_left As Integer
    Private panel_top As Integer
    Private panel_width As Integer
    Private panel_height As Integer

    Private _gridTile As Bitmap
    Private _texture As TextureBrush
    Private panel_borderOffset As Integer
    Private panel_innerRectangle As Rectangle
    ''' <summary>
    ''' Thickness in pixels of the two shadow bands drawn by DrawDropShadow.
    ''' </summary>
    Private dropshadowsize As Integer

    ''' <summary>
    ''' sender is late-bound. Each call fixes at most one axis, but setting Top or Left raises
    ''' LocationChanged again, so the handler runs again. For example, a child at (-5, -3) first
    ''' gets Top 0, then Left 0, and only the third call updates the scroll extent.
    ''' </summary>
    Private Sub panel2_childctrllocchanged(ByVal sender As Object, ByVal e As EventArgs)
        If sender.top < 0 Then
            sender.top = 0
        ElseIf sender.left < 0 Then
            sender.left = 0
        Else
            checkpanel2autoscrollmin()
        End If

    End Sub

    Public Sub PauseActiveChild()
        If Me._ActiveChild IsNot Nothing Then
            oMain.AppHasFocus = False
            Me._ActiveChild.Canvas.PauseTimer = True
            oMain.StopKeyInput()
        End If

    End Sub
    ''' <summary>
    ''' Does the reverse of PauseActiveChild and also brings the document to the front and gives its
    ''' canvas focus.
    ''' </summary>
    Public Sub ResumeActiveChild()
        If Me._ActiveChild IsNot Nothing Then
            oMain.AppHasFocus = True
            Me._ActiveChild.Canvas.PauseTimer = False
            oMain.ResumeKeyInput()
            Me._ActiveChild.BringToFront()
            Me._ActiveChild.Canvas.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Finds the smallest scroll extent that covers the client area and every child's right and
    ''' bottom edge. For example, with an 800 by 600 client area and a child at Left 100 that is 900
    ''' wide, the width becomes 1000. It assigns only on a change to avoid needless layout.
    ''' </summary>
    Private Sub checkpanel2autoscrollmin()
        Dim tWidth As Integer = Panel2.ClientRectangle.Width
        Dim tHeight As Integer = Panel2.ClientRectangle.Height
        For Each ctl As Control In Panel2.Controls
            If ctl.Left + ctl.Width > tWidth Then
                tWidth = ctl.Left + ctl.Width
            End If
            If ctl.Top + ctl.Height > tHeight Then
                tHeight = ctl.Top + ctl.Height
            End If
        Next
        If Panel2.AutoScrollMinSize.Width <> tWidth Or Panel2.AutoScrollMinSize.Height <> tHeight Then
            Panel2.AutoScrollMinSize = New Point(tWidth, tHeight)

        End If
    End Sub

    Private Sub me_panel2_controladded(ByVal sender As Object, ByVal e As ControlEventArgs)
        ' Every control added to Panel2 is assumed to be an AnsiFile; for any other control the
        ' CType throws InvalidCastException.
        AddHandler e.Control.LocationChanged, New EventHandler(AddressOf panel2_childctrllocchanged)
        AddHandler CType(e.Control, AnsiFile).Canvas.Click, AddressOf CanvasClick
        checkpanel2autoscrollmin()

    End Sub
    Private Sub me_panel2_controlremoved(ByVal sender As Object, ByVal e As ControlEventArgs)
        RemoveHandler e.Control.LocationChanged, AddressOf panel2_childctrllocchanged
        checkpanel2autoscrollmin()
    End Sub

    Private Sub me_panel2_scroll(sender As Object, e As EventArgs)
        Invalidate()
    End Sub

    Private Sub CanvasGotFocus(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub
    Private Sub CanvasLostFocus(ByVal Sender As Object, ByVal e As EventArgs)

    End Sub
    ''' <summary>
    ''' Sender is a canvas and its Parent is the owning AnsiFile. Clicking another document makes it
    ''' active. Clicking the active one gives it focus again and, if the app had lost focus,
    ''' restarts its timer and key input in the same order ChangeActiveChild uses.
    ''' </summary>
    Private Sub CanvasClick(ByVal Sender As Object, ByVal e As EventArgs)
        If Sender.Parent IsNot Nothing Then
            ' With no active child, the clicked document is activated directly.
            If _ActiveChild Is Nothing OrElse Not CType(Sender.Parent, AnsiFile).ID.Equals(_ActiveChild.ID) Then
                ChangeActiveChild(CType(Sender.Parent, AnsiFile))
            Else
                _ActiveChild.Canvas.Focus()
                If Not oMain.AppHasFocus Then
                    oMain.StopKeyInput()
                    oMain.AppHasFocus = True
                    _ActiveChild.Canvas.PauseTimer = False
                    oMain.ResumeKeyInput()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Steps run in order: deactivate the old child, then activate the new one or disable the
    ''' document menus, and last store the child and raise the event.
    ''' </summary>
    Private Sub ChangeActiveChild(newActiveChild As AnsiFile)
        If _ActiveChild IsNot Nothing Then
            oMain.AppHasFocus = False
            _ActiveChild.Canvas.PauseTimer = True
            oMain.StopKeyInput()
            ' FindWindowMenuItemID returns -1 when the document has no Window menu entry;
            ' otherwise the result is used as an index into DropDownItems.
            Dim menuitemid As Integer = oMain.FindWindowMenuItemID(_ActiveChild.ID)
            If menuitemid <> -1 Then _
                CType(oMain.toolmnu_h_Window.DropDownItems(menuitemid), ToolStripMenuItem).Checked = False
        End If

        If newActiveChild IsNot Nothing Then
            ' The outgoing child has just set AppHasFocus to False, so this branch always runs
            ' after a switch. When no document was active, it runs only if the app was already
            ' unfocused.
            If Not oMain.AppHasFocus Then
                oMain.StopKeyInput()
                oMain.AppHasFocus = True
                newActiveChild.Canvas.PauseTimer = False
                oMain.ResumeKeyInput()
            End If

            Dim menuitemid As Integer = oMain.FindWindowMenuItemID(newActiveChild.ID)
            If menuitemid <> -1 Then CType(oMain.toolmnu_h_Window.DropDownItems(menuitemid), ToolStripMenuItem).Checked = True
            oMain.toolmnuSaveAs.Enabled = True
            oMain.toolmnuExport.Enabled = True
            oMain.toolmnuClearScr.Enabled = True
            oMain.toolMnuSetHeight.Enabled = True
            oMain.toolmnuSetWidth.Enabled = True

            ' A document carrying Sauce metadata offers Edit and Remove, and one without it offers
            ' only Add.
            If newActiveChild.Canvas.oSauce IsNot Nothing Then
                oMain.toolmnuSauce.Text = "Edit &Sauce Meta"
                oMain.toolmnuRemoveSauce.Enabled = True
            Else
                oMain.toolmnuSauce.Text = "Add &Sauce Meta"
                oMain.toolmnuRemoveSauce.Enabled = False
            End If

            oMain.toolmnuSauce.Enabled = True
            ' Save needs a file that already exists on disk; a new document has only Save As.
            If IO.File.Exists(newActiveChild.Canvas.FileName) Then
                oMain.toolmnuSave.Enabled = True
            Else
                oMain.toolmnuSave.Enabled = False
            End If
            ' Undo and Redo follow the new canvas's own history counts.
            If newActiveChild.Canvas.UndoCount > 0 Then
                oMain.toolmnuUndo.Enabled = True
            Else
                oMain.toolmnuUndo.Enabled = False
            End If
            If newActiveChild.Canvas.RedoCount > 0 Then
                oMain.toolmnuRedo.Enabled = True
            Else
                oMain.toolmnuRedo.Enabled = False
            End If
            oMain.toolmnuRemapColors.Enabled = True
            newActiveChild.BringToFront()
            newActiveChild.Canvas.Focus()
        Else
            ' With no active document, every document-specific menu item is disabled.
            oMain.toolmnuSaveAs.Enabled = False
            oMain.toolmnuSauce.Enabled = False
            oMain.toolmnuRemoveSauce.Enabled = False
            oMain.toolmnuSave.Enabled = False
            oMain.toolmnuExport.Enabled = False
            oMain.toolmnuUndo.Enabled = False
            oMain.toolmnuRedo.Enabled = False
            oMain.toolmnuClearScr.Enabled = False
            oMain.toolMnuSetHeight.Enabled = False
            oMain.toolmnuSetWidth.Enabled = False
            oMain.toolmnuRemapColors.Enabled = False

        End If

        ' Stored last, so ActiveChildChanged handlers see the new child with the menus already
        ' updated.
        _ActiveChild = newActiveChild
        RaiseEvent ActiveChildChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub me_resize(ByVal sender As Object, ByVal e As EventArgs)
        Invalidate()
    End Sub


    Protected Sub me_panel2_paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Panel2's back colour is filled first, then the texture brush in _texture is painted over
        ' the inner rectangle before the base painting runs.
        Using bg As New SolidBrush(Panel2.BackColor)
            e.Graphics.FillRectangle(bg, Me.panel_innerRectangle)
        End Using
        e.Graphics.FillRectangle(Me._texture, Me.panel_innerRectangle)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Draws a drop shadow to create a subtle 3D look
    ''' </summary>
    ''' <param name="g">The graphicsobject used to draw on the control</param>
    ''' <param name="viewPort">The rectangle shadows are drawn relative to</param>
    Protected Overridable Sub DrawDropShadow(g As Graphics, viewPort As Rectangle)

        ' Drawing two rectangles, omitting doubles
        Dim rightShadow As New Rectangle(viewPort.Right + 1, viewPort.Top + Me.dropshadowsize, Me.dropshadowsize, viewPort.Height)
        ' For example, with viewPort (10, 10, 100, 50) and dropshadowsize 4, the right band is
        ' (111, 14, 4, 50) and the bottom band is (14, 61, 101, 4), which offsets the shadow down
        ' and to the right.
        Dim bottomShadow As New Rectangle(viewPort.Left + Me.dropshadowsize, viewPort.Bottom + 1, viewPort.Width + 1, Me.dropshadowsize)

        ' Half-transparent version of Panel2's foreground colour.
        Dim shadowBrush As Brush = New SolidBrush(Color.FromArgb(128, Panel2.ForeColor.R, Panel2.ForeColor.G, Panel2.ForeColor.B))
        Try
            g.FillRectangles(shadowBrush, New Rectangle() {rightShadow, bottomShadow})
        Finally
            If shadowBrush IsNot Nothing Then
                shadowBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws a border around the content inside the control
    ''' </summary>
    ''' <param name="graphics">The graphics object used to draw on the control</param>
    ''' <param name="formviewport">The rectangle describing the embedded control</param>
    Protected Overridable Sub DrawcontrolBorder(ByVal graphics As Graphics, ByVal formviewport As Rectangle)
        ' The clip keeps the border and shadow inside the inner rectangle.
        graphics.SetClip(Me.panel_innerRectangle)
        Dim borderRect As Rectangle = formviewport
        ' DrawRectangle covers Width + 1 pixels, so this framing puts the border one pixel outside
        ' the content on every side. For example, content at (20, 20, 100, 50) becomes (19, 19,
        ' 101, 51), drawn from x 19 to 120.
        borderRect = New Rectangle(borderRect.Left - 1, borderRect.Top - 1, borderRect.Width + 1, borderRect.Height + 1)


        Using borderPen = New Pen(Panel2.ForeColor)
            graphics.DrawRectangle(borderPen, borderRect)
            Me.DrawDropShadow(graphics, borderRect)
        End Using
        ' Clears the clip so later drawing on the same Graphics is not limited to the inner
        ' rectangle.
        graphics.ResetClip()

    End Sub

    ''' <summary>
    ''' Creates an image to be used to tile the content inside the control
    ''' </summary>
    ''' <param name="cellSize">The size for each rectangle in the pattern</param>
    ''' <param name="firstColor">The first of two colors used by the pattern</param>
    ''' <param name="secondColor">The second of two colors used by the pattern</param>
    ''' <returns>A bitmap to be used as pattern</returns>
    Protected Overridable Function CreateGridTileImage(cellSize As Integer,
                                                        firstColor As Color,
                                                        secondColor As Color) As Bitmap
        ' The scale is fixed at 1, so each square is cellSize pixels. For example, cellSize 8
        ' gives a 16 by 16 tile in firstColor with 8 by 8 squares of secondColor at its top-left
        ' and bottom-right, which repeats as a checkerboard. The caller owns the returned bitmap.
        Dim scale As Single = 1.0F
        Dim widthHeight = CInt(cellSize * scale)
        Dim width As Integer = widthHeight * 2
        Dim height As Integer = widthHeight * 2

        Dim tile As New Bitmap(width, height)

        Using g = Graphics.FromImage(tile)
            Using brush = New SolidBrush(firstColor)
                g.FillRectangle(brush, New Rectangle(0, 0, width, height))
            End Using
            Using brush = New SolidBrush(secondColor)
                g.FillRectangle(brush, New Rectangle(0, 0, widthHeight, widthHeight))
                g.FillRectangle(brush, New Rectangle(widthHeight, widthHeight, widthHeight, widthHeight))
            End Using
        End Using
        Return tile
    End Function

End Class
