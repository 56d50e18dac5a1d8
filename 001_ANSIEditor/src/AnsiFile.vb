' Each instance is one document window that creates an 80 by 30 Page, docks it and sizes itself
' from the main window's Panel2. It relays the page's cursor, mouse and undo events to the main
' window's labels and menus. It also listens to the shared paint settings and checks the matching
' colour or character-set button. Whether the main window's labels are written depends on
' oMain.sp.ActiveChild: a window with no active child claims it, and closing releases it. Closing
' asks to save unsaved changes, can cancel through oMain.bAbortClosing, and removes the window's
' entry from the Window menu.
Imports System.Drawing.Drawing2D
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports Microsoft.DirectX.DirectInput
Imports ANSI_Editor.GlobalSupport

''' <summary>
''' Document window for one drawing. It hosts a Page and mirrors the paint settings into
''' the main window's palette, menus and status labels.
''' </summary>
Public Class AnsiFile
    ''' <summary>
    ''' Set once in the constructor to a GUID in "N" format (32 hex digits, no hyphens), so each
    ''' window gets a distinct key; closing uses it to find its Window-menu entry and to compare
    ''' itself with the active child.
    ''' </summary>
    Private _id As String = ""
    ''' <summary>
    ''' Last window state seen, kept because Form has no state-changed event; OnClientSizeChanged
    ''' compares against it.
    ''' </summary>
    Private mLastState As FormWindowState

    Public Event PositionChanged(ByVal sender As Object, ByVal NewPos As Drawing.Point)
    Public WithEvents activhook As UserActivityHook

    Public WithEvents Canvas As Page


    Public ReadOnly Property ID As String
        Get
            Return _id
        End Get
    End Property

    Public Event CursorPositionChanged(ByVal Sender As Object, ByVal pos As System.Drawing.Point)

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.DoubleBuffered = True
        mLastState = WindowState
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _id = Guid.NewGuid.ToString("N")


        ' New drawings start at 80 columns by 30 rows, and the minimum canvas size is set to the
        ' same 80 by 30.
        Canvas = New Page(80, 30)
        Canvas.MinCanvasSize = New MySize(80, 30)



        With Canvas
            .Name = "Canvas"
            ' Added to Controls before docking and sizing, so the size calculations below act on a
            ' hosted control.
            Me.Controls.Add(Canvas)
            .Location = New Point(0, 0)


            ' Starts the canvas with the editor's grid setting; colours and character set are
            ' read from the paint settings.
            .ShowGrid = oPaintSettings.ShowGrid
            ' A cursor chosen once in the paint settings is used by every new window; IBeam is
            ' only the fallback.
            If oPaintSettings.GlobalCursor IsNot Nothing Then
                .Cursor = oPaintSettings.GlobalCursor
            Else
                .Cursor = Cursors.IBeam
            End If
            AddHandler .CursorUpdated, AddressOf Canvas_cursorupd
            AddHandler .Resize, AddressOf Canvas_resize

            ' oPaintSettings is shared, so every open window adds its own handlers and each one
            ' reacts to the same colour or character-set change.
            AddHandler oPaintSettings.BackColorChanged, AddressOf Canvas_SelBackColorChanged
            AddHandler oPaintSettings.CharSetChanged, AddressOf Canvas_SelCharsetChanged
            AddHandler oPaintSettings.ForeColorChanged, AddressOf Canvas_SelForeColorChanged
            ' Both stacks feed one handler that re-reads both counts, so either change refreshes
            ' both menu items.
            AddHandler .UndoStack.CountChanged, AddressOf Canvas_UndoStackChanged
            AddHandler .RedoStack.CountChanged, AddressOf Canvas_UndoStackChanged
            AddHandler .AnsiResolutionChanged, AddressOf AnsiResolutionChanged
            AddHandler GotFocus, AddressOf me_gotfocus
            AddHandler .MousePositionChanged, AddressOf canvas_mousepositionchanged
            AddHandler PreviewKeyDown, AddressOf me_keypreview
            AddHandler KeyDown, AddressOf me_keydown
            AddHandler FormClosing, AddressOf me_Closing
            AddHandler LocationChanged, AddressOf me_movefinished
            AddHandler ResizeBegin, AddressOf me_ResizeBegin
            AddHandler ResizeEnd, AddressOf me_ResizeEnd
            .AutoScroll = True
            ' The target client size is the host panel minus scrollbars, two 3D borders, the
            ' resize border and the menu button height; for example, 800 px wide with a 17 px
            ' scrollbar, 2 px borders and a 4 px resize border gives 800 - 17 - 4 - 4 = 775.
            Dim mHt, mWd As Integer
            mHt = oMain.sp.Panel2.ClientSize.Height
            mWd = oMain.sp.Panel2.ClientSize.Width
            mWd = mWd - SystemInformation.VerticalScrollBarWidth
            mHt = mHt - SystemInformation.HorizontalScrollBarHeight
            mHt = mHt - (SystemInformation.Border3DSize.Height * 2)
            mWd = mWd - (SystemInformation.Border3DSize.Width * 2)
            mHt = mHt - SystemInformation.VerticalResizeBorderThickness
            mWd = mWd - SystemInformation.HorizontalResizeBorderThickness
            mHt = mHt - SystemInformation.MenuButtonSize.Height
            ' Caps the window at the drawing's pixel size. For example, 80 columns of 8 px
            ' limit the width to 640.
            If mHt > (.AnsiHeight * .FontSize.Height) Then
                mHt = (.AnsiHeight * .FontSize.Height)
            End If
            If mWd > (.AnsiWidth * .FontSize.Width) Then
                mWd = (.AnsiWidth * .FontSize.Width)
            End If
            ' The outer size is first set to the whole panel; the client size below then shrinks
            ' it to the capped drawing area, and MaximumSize keeps the window inside the panel.
            Me.Size = oMain.sp.Panel2.ClientSize
            .Dock = DockStyle.Fill

            Me.ClientSize = New Point(mWd, mHt)
            MyBase.MaximumSize = oMain.sp.Panel2.ClientSize
            ' Called last, once the window's final client size is set.
            .ResizePage()
        End With
    End Sub
    ''' <summary>
    ''' Compares the new state with the remembered one and passes the old state on, so a caller
    ''' knows which transition happened.
    ''' </summary>
    Protected Overrides Sub OnClientSizeChanged(ByVal e As EventArgs)
        If WindowState <> mLastState Then
            Dim state As FormWindowState = mLastState
            mLastState = WindowState
            OnWindowStateChanged(e, state)
        End If
        MyBase.OnClientSizeChanged(e)
    End Sub
    Protected Sub OnWindowStateChanged(ByVal e As EventArgs, ByVal oldstate As FormWindowState)
        If (oldstate = FormWindowState.Normal And WindowState = FormWindowState.Maximized) Then
        End If
    End Sub
    Private Sub me_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The window may grow to the whole drawing, one extra cell plus 25 px per axis, so 80
    ''' columns of 8 px allow 640 + 8 + 25 = 673.
    ''' </summary>
    Private Sub AnsiResolutionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.MaximumSize = New Point((Canvas.AnsiWidth * Canvas.FontSize.Width) + Canvas.FontSize.Width + 25, (Canvas.AnsiHeight * Canvas.FontSize.Height) + Canvas.FontSize.Height + 25)

    End Sub
    ''' <summary>
    ''' Runs when the user finishes a drag-resize. The window is set to Normal, the page is redrawn
    ''' and resized, and the window is set back to Maximized, bounded by MaximumSize.
    ''' </summary>
    Private Sub me_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Normal
        Dim scrbest, scrnot As Boolean
        scrbest = False
        scrnot = False
        Dim x, vwd, vht, vspc, hspc As Integer
        ' Columns hidden by a vertical scrollbar. For example, 17 px over 8 px cells gives 2, and the
        ' remainder raises it to 3.
        hspc = CInt(SystemInformation.VerticalScrollBarWidth / Canvas.FontSize.Width)
        If (SystemInformation.VerticalScrollBarWidth Mod Canvas.FontSize.Width) <> 0 Then
            hspc = hspc + 1
        End If
        vspc = CInt(SystemInformation.HorizontalScrollBarHeight / Canvas.FontSize.Height)
        If (SystemInformation.HorizontalScrollBarHeight Mod Canvas.FontSize.Height) <> 0 Then
            vspc = vspc + 1
        End If
        ' Only whole cells count. A 650 px client with 8 px cells holds 81 columns.
        vwd = CInt(Math.Floor(Me.ClientSize.Width / Canvas.FontSize.Width))
        vht = CInt(Math.Floor(Me.ClientSize.Height / Canvas.FontSize.Height))
        ' Too few visible columns bring in a horizontal scrollbar, which hides vspc rows; too few
        ' rows do the same with the vertical bar and hspc columns.
        If vwd < Canvas.AnsiWidth Then
            vht = vht - vspc
        End If
        If vht < Canvas.AnsiHeight Then
            vwd = vwd - hspc
        End If
        With Canvas
            ' The image is redrawn before the page is resized.
            .RedrawImage()
            .ResizePage()

            Me.WindowState = FormWindowState.Maximized
        End With
    End Sub

    ''' <summary>
    ''' Handles DirectInput keys with modifier flags. The Ctrl cases do nothing. Alt+F4 and Alt+F5
    ''' call the main window's quit and close handlers, passing the matching menu item as sender.
    ''' </summary>
    Private Sub Canvas_DXKeyDown(ByVal Sender As Object, ByVal k As Microsoft.DirectX.DirectInput.Key, ByVal state As Microsoft.DirectX.DirectInput.KeyboardState, ByVal Shift As Boolean, ByVal Alt As Boolean, ByVal Ctrl As Boolean)
        If Ctrl Then
            Select Case k
                Case Microsoft.DirectX.DirectInput.Key.O
                Case Microsoft.DirectX.DirectInput.Key.S
                Case Microsoft.DirectX.DirectInput.Key.A
                Case Microsoft.DirectX.DirectInput.Key.M
                Case Microsoft.DirectX.DirectInput.Key.N
            End Select

        End If
        If Alt Then
            If k = Microsoft.DirectX.DirectInput.Key.F4 Then
                oMain.mnuQuit_Click(oMain.toolmnuQuit, System.EventArgs.Empty)
            ElseIf k = Microsoft.DirectX.DirectInput.Key.F5 Then
                oMain.mnuClose_Click(oMain.toolmnuClose, System.EventArgs.Empty)

            End If
        End If
    End Sub

    Private Sub me_activated(ByVal sender As Object, ByVal e As EventArgs)
        Canvas.Focus()
    End Sub
    Private Sub me_deactivate(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub Canvas_resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Allows 50 px beyond the drawing on each axis, so 80 columns of 8 px cap the width at
        ' 690. The window follows the canvas size only in Normal state.
        MyBase.MaximumSize = New Point((Canvas.AnsiWidth * Canvas.FontSize.Width) + 50, (Canvas.AnsiHeight * Canvas.FontSize.Height) + 50)
        If Me.WindowState = FormWindowState.Normal Then
            MyBase.Size = New Point(Canvas.Size.Width + 50, Canvas.Size.Height + 50)
        End If

    End Sub
    Private Sub canvas_mousepositionchanged(ByVal sender As Object, ByVal oldp As Drawing.Point, ByVal p As Drawing.Point)
        ' Mouse coordinates are shown exactly as the page reports them, unlike the cursor labels,
        ' which are shifted to start at 1.
        oMain.lblMouseX.Text = p.X
        oMain.lblMouseY.Text = p.Y
    End Sub

    ''' <summary>
    ''' Each menu item is enabled only while its stack holds at least one entry; a count of zero
    ''' disables it.
    ''' </summary>
    Private Sub Canvas_UndoStackChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Canvas.UndoCount > 0 Then
            oMain.toolmnuUndo.Enabled = True
        Else
            oMain.toolmnuUndo.Enabled = False
        End If
        If Canvas.RedoCount > 0 Then
            oMain.toolmnuRedo.Enabled = True
        Else
            oMain.toolmnuRedo.Enabled = False
        End If
    End Sub

    Private Sub Canvas_cursorupd(ByVal sender As Object, ByVal pos As System.Drawing.Point)
        ' With no active child this window claims the role, so the comparison below never sees
        ' Nothing.
        If oMain.sp.ActiveChild Is Nothing Then
            oMain.sp.ActiveChild = Me
        End If
        ' Only the active window writes the cursor labels, so background windows cannot overwrite
        ' them.
        If oMain.sp.ActiveChild.Equals(Me) Then

            ' The page's zero-based cell becomes a one-based display, so cell 0,0 shows as 1,1.
            oMain.lblCoordX.Text = pos.X + 1
            oMain.lblCoordY.Text = pos.Y + 1
        End If
    End Sub

    Private Sub Canvas_SelForeColorChanged(ByVal oldFC As Short, ByVal SelFC As Short)
        ' Finds the button by building its name from the colour index, so colour 4 looks up "rFC4"
        ' inside pFC. It checks that button and stores the index back in the shared settings.
        Dim rb As TorvoNor.SpecialButton = ControlByName("rFC" & SelFC, oMain.ColorSelection1.pFC, 3)
        rb.Checked = True
        oPaintSettings.ForeColor = SelFC
    End Sub

    Private Sub Canvas_SelBackColorChanged(ByVal oldBC As Short, ByVal SelBC As Short)
        ' Same lookup as the foreground handler, using the "rBC" prefix in pBC.
        Dim rb As TorvoNor.SpecialButton = ControlByName("rBC" & SelBC, oMain.ColorSelection1.pBC, 3)
        rb.Checked = True
        oPaintSettings.BackColor = SelBC
    End Sub

    Private Sub Canvas_SelCharsetChanged(ByVal oldCS As Byte, ByVal SelCS As Byte)
        ' Character sets use plain radio buttons named "rCS" plus the index, inside pCharsets.
        Dim rb As RadioButton = ControlByName("rCS" & SelCS, oMain.CharSetSelection1.pCharsets, 3)
        rb.Checked = True
        oPaintSettings.CharSet = SelCS
    End Sub

    Private Sub Canvas_SelShowGridChanged(ByVal sender As Object, ByVal showG As Boolean)
        ' Ignores showG and toggles the grid through the main window's menu handler.
        oMain.mnuGrid_Click(oMain.toolmnuGrid, System.EventArgs.Empty)
    End Sub


    Private Sub Canvas_SelInsertModeChanged(ByVal sender As Object, ByVal insmode As Boolean)
        oMain.mnuInsert_Click(oMain.toolmnuInsert, System.EventArgs.Empty)
        ' The label is read from the paint settings after the menu handler has run.
        If oPaintSettings.InsertModeOn Then
            oMain.lblINS.Text = "INS"
        Else
            oMain.lblINS.Text = "OVR"
        End If
    End Sub

    Private Sub me_keypreview(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)
        ' Ctrl combinations are not treated as input keys, so they stay available for command-key
        ' processing; Home is marked as input so it reaches KeyDown.
        If e.Control = True Or e.Modifiers = Keys.ControlKey Or e.Modifiers = Keys.Control Then
            e.IsInputKey = False
        ElseIf e.KeyCode = Keys.Home Then
            e.IsInputKey = True
        End If
    End Sub

    Private Sub me_keydown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.Control = True Or e.Modifiers = Keys.ControlKey Or e.Modifiers = Keys.Control Then
            ' Ctrl+F1 to Ctrl+F12 and a bare Home are marked handled, so nothing further acts on
            ' them.
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F3 Or e.KeyCode = Keys.F4 Or e.KeyCode = Keys.F5 Or e.KeyCode = Keys.F6 Or e.KeyCode = Keys.F7 Or e.KeyCode = Keys.F8 Or e.KeyCode = Keys.F9 Or e.KeyCode = Keys.F10 Or e.KeyCode = Keys.F11 Or e.KeyCode = Keys.F12 Then e.Handled = True
        ElseIf e.KeyCode = Keys.Home Then
            e.Handled = True
        End If
    End Sub



    Public Sub me_Leave(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Public Sub me_Enter(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Public Sub me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Dim indx As Integer
        ' Yes saves with a Save As dialog for a never-saved drawing, otherwise to its current file
        ' name; No closes without saving; Cancel stops the close.
        If Canvas.UnsavedChanges Then
            Select Case MsgBox("You have Unsaved Changes for File: " & Canvas.FileName & ControlChars.CrLf & _
                ". Do you want to save them first?", MsgBoxStyle.YesNoCancel, "Unsaved Changes Warning")
                Case MsgBoxResult.Yes

                    If Canvas.NeverSaved Then
                        oMain.SaveAs(Me, False)
                    Else
                        Canvas.SaveToFile(Canvas.FileName, 0, True)
                    End If

                Case MsgBoxResult.No
                    ' kein Problem
                Case MsgBoxResult.Cancel
                    Try
                        e.Cancel = True
                    Catch ex As Exception
                    End Try
                    ' Sets a flag in the main window so it can tell the close was refused; Exit
                    ' Sub leaves the menu entry and active child untouched.
                    oMain.bAbortClosing = True
                    Exit Sub
            End Select

        End If

        ' -1 means no Window-menu item carries this window's ID, so nothing is removed.
        indx = oMain.FindWindowMenuItemID(Me.ID)
        If indx <> -1 Then
            oMain.toolmnu_h_Window.DropDownItems.RemoveAt(indx)
        End If


        ' A missing active child is first set to this window, so the ID comparison below cannot
        ' hit Nothing; the window is then released at once.
        If oMain.sp.ActiveChild Is Nothing Then
            oMain.sp.ActiveChild = Me
        End If
        If oMain.sp.ActiveChild.ID.Equals(Me.ID) Then
            ' The active child is paused before the reference is cleared, and both steps run under
            ' the same lock.
            SyncLock (oMain.sp.ActiveChild)
                oMain.sp.PauseActiveChild()
                oMain.sp.ActiveChild = Nothing
            End SyncLock
        End If
    End Sub
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
    End Sub
    Private Sub me_movefinished(ByVal Sender As Object, ByVal e As EventArgs)
        ' Fires on every LocationChanged, not just when a drag ends.
        RaiseEvent PositionChanged(Me, Me.Location)
    End Sub

    Private Sub me_gotfocus(ByVal sender As Object, ByVal e As EventArgs)
        ' Focus is passed straight to the canvas so keystrokes go to the page.
        Canvas.Focus()
    End Sub

End Class
