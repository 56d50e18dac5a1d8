''' <summary>
''' Gives dialogs a rounded window shape, a red gradient outline, OK and Cancel buttons kept in the
''' bottom-right corner, and dragging by pressing on the form or any of its direct child controls.
''' GetGraphicsPath builds the rounded outline. MakeFormBordersRound clips the window to that
''' outline on construction, load, activation, resize end and every invalidation, and OnPaint
''' strokes the same outline. Key input on oMain is stopped in OnLoad and resumed in OnFormClosed.
''' Mouse handlers are attached on activation and removed on deactivation, so the drag fields shared
''' by the mouse handlers only change while the dialog is active.
''' </summary>
<Serializable()>
Public Class DialogFormTemplate

    ''' <summary>
    ''' Me_MouseMove adds this to mouseStartPos and the current pointer offset to place the form.
    ''' </summary>
    Private formStartLoc As Point
    Private mouseStartPos As Point
    ''' <summary>
    ''' Gates Me_MouseMove; cleared by mouse-up, mouse-leave or Esc.
    ''' </summary>
    Private bMoving As Boolean = False

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Me.DesignMode Then
            MakeFormBordersRound()
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' The Nothing check lets the dialog open even when oMain does not exist; OnFormClosed
        ' makes the matching ResumeKeyInput call.
        If Not oMain Is Nothing Then oMain.StopKeyInput()
        btnOkay.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        btnCancel.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        If Not Me.DesignMode Then
            MakeFormBordersRound()
        End If
        ' Buttons sit 12 pixels from the edges and from each other; for a 400x300 form with 75x23
        ' buttons, Cancel lands at (313,265) and Okay at (226,265).
        btnCancel.Location = New Point(Me.Width - btnCancel.Width - 12, Me.Height - btnCancel.Height - 12)
        btnOkay.Location = New Point(btnCancel.Left - btnOkay.Width - 12, Me.Height - btnOkay.Height - 12)
        btnOkay.BringToFront()
        btnCancel.BringToFront()
        AddHandler btnOkay.Click, AddressOf btnOkay_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
    End Sub

    ''' <summary>
    ''' Setting DialogResult before closing makes ShowDialog return OK; derived dialogs can override
    ''' this to run their own code on OK.
    ''' </summary>
    Overridable Sub btnOkay_Click(ByVal sender As Object, ByVal e As EventArgs)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Overridable Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        DrawFormBorder(e)
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        If Not Me.DesignMode Then
            MakeFormBordersRound()
        End If
        ' MouseLeave goes to Me_MouseUp so a drag ends when the pointer leaves the form or a
        ' control; only direct children are wired, so controls nested in containers do not start
        ' drags.
        AddHandler Me.MouseDown, AddressOf Me_MouseDown
        AddHandler Me.MouseMove, AddressOf Me_MouseMove
        AddHandler Me.MouseUp, AddressOf Me_MouseUpButton
        AddHandler Me.MouseLeave, AddressOf Me_MouseUp
        If Me.Controls.Count > 0 Then
            For nI As Integer = 0 To Me.Controls.Count - 1
                AddHandler Me.Controls(nI).MouseDown, AddressOf Me_MouseDown
                AddHandler Me.Controls(nI).MouseMove, AddressOf Me_MouseMove
                AddHandler Me.Controls(nI).MouseUp, AddressOf Me_MouseUpButton
                AddHandler Me.Controls(nI).MouseLeave, AddressOf Me_MouseUp
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes exactly the handlers OnActivated added, so repeated activations do not stack
    ''' duplicate subscriptions.
    ''' </summary>
    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        RemoveHandler Me.MouseDown, AddressOf Me_MouseDown
        RemoveHandler Me.MouseMove, AddressOf Me_MouseMove
        RemoveHandler Me.MouseUp, AddressOf Me_MouseUpButton
        RemoveHandler Me.MouseLeave, AddressOf Me_MouseUp
        If Me.Controls.Count > 0 Then
            For nI As Integer = 0 To Me.Controls.Count - 1
                RemoveHandler Me.Controls(nI).MouseDown, AddressOf Me_MouseDown
                RemoveHandler Me.Controls(nI).MouseMove, AddressOf Me_MouseMove
                RemoveHandler Me.Controls(nI).MouseUp, AddressOf Me_MouseUpButton
                RemoveHandler Me.Controls(nI).MouseLeave, AddressOf Me_MouseUp
            Next
        End If
    End Sub

    ''' <summary>
    ''' Repeats OnLoad's button placement so the buttons follow the new size, then rebuilds the clip
    ''' region and repaints.
    ''' </summary>
    Protected Overrides Sub OnResizeEnd(e As System.EventArgs)
        MyBase.OnResizeEnd(e)
        btnCancel.Location = New Point(Me.Width - btnCancel.Width - 12, Me.Height - btnCancel.Height - 12)
        btnOkay.Location = New Point(btnCancel.Left - btnOkay.Width - 12, Me.Height - btnOkay.Height - 12)
        If Not Me.DesignMode Then
            MakeFormBordersRound()
        End If
        Invalidate()
    End Sub


    Protected Overrides Sub OnInvalidated(ByVal e As InvalidateEventArgs)
        MyBase.OnInvalidated(e)
        ' Skipping this while Disposing avoids setting a new Region on a form that is being torn
        ' down.
        If Not Me.Disposing AndAlso Not Me.DesignMode Then
            MakeFormBordersRound()
        End If
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)

        If Not oMain Is Nothing Then oMain.ResumeKeyInput()
    End Sub

    ''' <summary>
    ''' Four arcs of diameter off round the corners, going clockwise from the top-left; for Width
    ''' 400 and off 30 the right-hand arcs start at x=370. A failure returns Nothing, which the
    ''' callers treat as "leave the shape as it is".
    ''' </summary>
    Public Function GetGraphicsPath(Optional off As Integer = 30) As System.Drawing.Drawing2D.GraphicsPath
        'This procedure can be called when the 
        'controls properties have not been set yet
        Try
            Dim MyPathGraphics As New Drawing.Drawing2D.GraphicsPath()
            Dim offSetH As Integer = Me.Width - off
            Dim offSetV As Integer = Me.Height - off

            MyPathGraphics.AddArc(0, 0, off, off, 180, 90)
            MyPathGraphics.AddArc(offSetH, 0, off, off, 270, 90)
            MyPathGraphics.AddArc(offSetH, offSetV, off, off, 0, 90)
            MyPathGraphics.AddArc(0, offSetV, off, off, 90, 90)
            MyPathGraphics.CloseAllFigures()
            Return MyPathGraphics
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the same outline as GetGraphicsPath and returns its points as "x;y" pairs joined by
    ''' "|", with numbers formatted by ToString.
    ''' </summary>
    Public Function GetPathPointString(Optional off As Integer = 30) As String
        Dim MyPathGraphics As New Drawing.Drawing2D.GraphicsPath()
        Dim offSetH As Integer = Me.Width - off
        Dim offSetV As Integer = Me.Height - off

        MyPathGraphics.AddArc(0, 0, off, off, 180, 90)
        MyPathGraphics.AddArc(offSetH, 0, off, off, 270, 90)
        MyPathGraphics.AddArc(offSetH, offSetV, off, off, 0, 90)
        MyPathGraphics.AddArc(0, offSetV, off, off, 90, 90)
        MyPathGraphics.CloseAllFigures()

        Dim str As String = ""

        For nI As Integer = 0 To MyPathGraphics.PathPoints.Length - 1
            If str <> "" Then str &= "|"
            str &= MyPathGraphics.PathPoints(nI).X.ToString & ";" & MyPathGraphics.PathPoints(nI).Y.ToString
        Next

        Return str
    End Function

    Public Sub MakeFormBordersRound(Optional ByVal PathPoints As String = "")
        ' A minimized or maximized window is left unclipped.
        If WindowState = FormWindowState.Minimized Or WindowState = FormWindowState.Maximized Then Exit Sub
        ' Create a GraphicsPath.
        Dim myPath As System.Drawing.Drawing2D.GraphicsPath
        ' Set a new GraphicsPath to the Form.
        If PathPoints = "" Then
            myPath = GetGraphicsPath()
        Else
            myPath = PathPointsStringToGraphicsPath(PathPoints)
        End If
        ' Set form's region to myPath.
        If Not myPath Is Nothing Then
            ' The previous Region is disposed only after the new one is assigned, and the path is
            ' disposed once the region has been built from it.
            Dim oldRegion As Region = Me.Region
            Me.Region = New Region(myPath)
            If Not oldRegion Is Nothing Then oldRegion.Dispose()
            myPath.Dispose()
        End If
    End Sub

    Public Sub DrawFormBorder(ByVal e As PaintEventArgs, Optional PathPoints As String = "")
        ' Create a GraphicsPath.
        Dim myPath As System.Drawing.Drawing2D.GraphicsPath
        ' Set a new GraphicsPath to the Form.
        If PathPoints = "" Then
            myPath = GetGraphicsPath()
        Else
            myPath = PathPointsStringToGraphicsPath(PathPoints)
        End If
        If Not myPath Is Nothing Then
            ' The alpha follows the form's Opacity: 1.0 gives 255 and 0.5 gives 127.5, which
            ' converts to 128. The gradient runs from red at the top-left to near-black at the
            ' bottom-right of the client area, drawn with a 4-pixel pen.
            Using br = New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(Me.ClientRectangle.Width, Me.ClientRectangle.Height), Color.FromArgb(Opacity * 255, 200, 0, 0), Color.FromArgb(Opacity * 255, 28, 0, 0)), p = New Pen(br, 4)
                e.Graphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
                ' Outset alignment puts the stroke on the outer side of the path.
                p.Alignment = Drawing.Drawing2D.PenAlignment.Outset
                e.Graphics.DrawPath(p, myPath)
                p.Dispose()
                myPath.Dispose()
            End Using
        End If
    End Sub

    Private Sub Me_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left And bMoving Then
            ' sender is typed Object, so PointToScreen and MousePosition are resolved late-bound
            ' at run time.
            Dim newLoc As Point = PointToClient(sender.PointToScreen(sender.MousePosition))
            ' The form's new location is formStartLoc plus mouseStartPos plus the current pointer
            ' point.
            Dim offSet = mouseStartPos + New Size(newLoc)
            Me.Location = formStartLoc + offSet
        End If
    End Sub

    ''' <summary>
    ''' Typed with plain EventArgs so it can handle MouseLeave directly.
    ''' </summary>
    Private Sub Me_MouseUp(ByVal sender As Object, ByVal e As EventArgs)
        If bMoving Then
            bMoving = False
            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub Me_MouseUpButton(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Adapts the MouseEventArgs signature of MouseUp to Me_MouseUp.
        Me_MouseUp(sender, e)
    End Sub

    Private Sub meKeydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape; it stops the drag and leaves the form wherever it currently
        ' is.
        If AscW(e.KeyChar) = 27 And bMoving Then
            bMoving = False
            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub

End Class
