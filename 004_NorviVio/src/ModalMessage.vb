' Shapes and paints a borderless-looking message dialog: it clips the window to a rounded outline,
' fills the background with a vertical blue-black gradient and strokes a dark-red border. The
' three designer button panels are kept in one list and stacked at the same spot, and the
' ButtonPanel value decides which single panel shows and which button gets focus on activation.
' The outline is rebuilt from the current size whenever the form loads, activates, finishes
' resizing or is invalidated. It can also come from a "x;y|x;y" point string that
' GetPathPointString produces and PathPointsStringToGraphicsPath reads back.
Imports System.Drawing.Drawing2D
Imports RentaZa
Imports TorvoNor

Public Class ModalMessage
#Region "Top Class Instance Vars"

#Region "Public Enums"
    Public Enum eButtonPanel
        None = 0
        Duplicate = 1
        OkOnly = 2
        YesNo = 3
        ''' <summary>
        ''' Aliases share the value of Duplicate, so YesNoIgnoreRetryAbort selects the same panel
        ''' and the same focused button as Duplicate.
        ''' </summary>
        YesNoIgnoreRetryAbort = Duplicate
        Ok = OkOnly
    End Enum
    Public Enum eIcon
        None = 0
        Info = 1
        Warning = 2
        Question = 3
        Cancel = 4
        ''' <summary>
        ''' Enum values double as indexes into the icon image list, so their order must match the
        ''' images.
        ''' </summary>
        Information = Info
    End Enum
#End Region

#Region "Private Vars"
    ''' <summary>
    ''' Starts at Info to match the image the constructor assigns directly, because the setter
    ''' ignores a value equal to the current one.
    ''' </summary>
    Private _imgIcon As eIcon = eIcon.Info
    ''' <summary>
    ''' Starts at None, so assigning None through the property changes nothing and every panel stays
    ''' hidden as the constructor left it.
    ''' </summary>
    Private _ButtonPanel As eButtonPanel = eButtonPanel.None
    Private lstButtonPanels As New List(Of FlowLayoutPanel)
#End Region

#End Region

#Region "New()"
    Public Sub New()
        Me.InitializeComponent()
        Me.Size = New Point(625, 175)
        icoWarning.BackgroundImage = MsgIconImages.Images(eIcon.Info)
        If Not Me.DesignMode Then MakeFormBordersRound()
        lstButtonPanels.Add(pDupeOptions)
        lstButtonPanels.Add(pOkOnly)
        lstButtonPanels.Add(pYesNo)
        ' All panels share one location and start hidden; ButtonPanel later reveals at most one of
        ' them.
        For Each p In lstButtonPanels
            p.Location = New Point(5, 125)
            p.Visible = False
        Next
    End Sub
    Public Sub New(ByVal Message As String, ByVal Title As String, Optional ByVal panel As eButtonPanel = eButtonPanel.Duplicate, Optional ByVal ico As eIcon = eIcon.Info)
        Me.New()
        Msg.Text = Message
        MsgTitle.Text = Title
        ' Property setters are used so panel visibility and the icon image are updated, not only
        ' the backing fields.
        Me.ButtonPanel = panel
        Me.ImgIcon = ico
    End Sub
#End Region

#Region "Public Properties"
    Public Property ButtonPanel As eButtonPanel
        Get
            Return _ButtonPanel
        End Get
        Set(ByVal value As eButtonPanel)
            If Not _ButtonPanel.Equals(value) Then
                _ButtonPanel = value
                For Each p In lstButtonPanels
                    ' Matching relies on each panel's Tag holding the integer value of its enum
                    ' member; if no Tag matches, every panel ends up hidden.
                    If CInt(p.Tag) = _ButtonPanel Then
                        p.Visible = True
                        p.BringToFront()
                    Else
                        p.Visible = False
                    End If
                Next
                ' Invalidating also runs OnInvalidated, which recomputes the rounded region.
                Me.Invalidate()
            End If
        End Set
    End Property
    Public Property ImgIcon As eIcon
        Get
            Return _imgIcon
        End Get
        Set(ByVal value As eIcon)
            If Not _imgIcon.Equals(value) Then
                _imgIcon = value
                ' An index the image list cannot supply leaves the icon blank instead of throwing.
                Try : icoWarning.BackgroundImage = MsgIconImages.Images(_imgIcon) : Catch ex As Exception : icoWarning.BackgroundImage = Nothing : End Try
                icoWarning.Invalidate()
                icoWarning.Refresh()
            End If
        End Set
    End Property
#End Region

#Region "Event Handlers"

    Private Sub ModalMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not DesignMode Then MakeFormBordersRound()
    End Sub

    Protected Overrides Sub OnPaintBackground(pevent As PaintEventArgs)
        MyBase.OnPaintBackground(pevent)
    End Sub
    Private Sub Form_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim clrTop As Color = Color.Black
        Dim clrBottom As Color = Color.Black
        ' Built over the whole client rectangle, so the gradient stays aligned to the form even
        ' when only a clipped part is repainted.
        Dim brush As New LinearGradientBrush(Me.ClientRectangle, clrTop, clrBottom, 90, False)
        Dim blnd As New Blend(7)
        Dim theClrBln As New ColorBlend(7)
        theClrBln.Colors = New Color() {Color.FromArgb(255, 0, 0, 0), Color.FromArgb(255, 0, 0, 162), Color.FromArgb(255, 0, 10, 255), _
                                        Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 0, 0, 145), Color.FromArgb(255, 0, 0, 102), _
                                        Color.FromArgb(255, 8, 8, 8)}
        ' Seven colours at seven positions: black at the top edge, a bright blue band from 15% to
        ' 86% of the height, then darkening to near-black at the bottom.
        theClrBln.Positions = New Single() {0, 0.1, 0.15, 0.86, 0.93, 0.96, 1}
        blnd.Positions = New Single() {0, 0.1, 0.15, 0.86, 0.93, 0.96, 1}
        blnd.Factors = New Single() {0, 0, 0, 0.15, 0.15, 0.15, 0.8}
        brush.Blend = blnd
        brush.InterpolationColors = theClrBln
        brush.GammaCorrection = True
        ' Fills only the invalid area; the brush geometry keeps each pixel's colour the same as in
        ' a full repaint.
        e.Graphics.FillRectangle(brush, e.ClipRectangle)
        brush.Dispose()
    End Sub

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Runs after the base call has raised Paint, so the border is drawn over the gradient fill
        ' and not covered by it.
        DrawFormBorder(e)
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)
        If Not DesignMode Then MakeFormBordersRound()
        ' None matches no case, so no button receives focus.
        Select Case _ButtonPanel
            Case eButtonPanel.Duplicate
                btnOverwrite_pDupes.Focus()
            Case eButtonPanel.OkOnly
                btnOkay_pOkOnly.Focus()
            Case eButtonPanel.YesNo
                btnYes_pYesNo.Focus()
        End Select
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        MyBase.OnResizeEnd(e)
        If Not DesignMode Then MakeFormBordersRound()
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnInvalidated(e As System.Windows.Forms.InvalidateEventArgs)
        MyBase.OnInvalidated(e)
        If Not Me.Disposing AndAlso Not Me.DesignMode Then MakeFormBordersRound()
    End Sub

    Protected Overrides Sub OnFormClosed(e As System.Windows.Forms.FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        ' Takes ParentForm when the form is hosted as a child, otherwise the owner passed to Show
        ' or ShowDialog.
        Dim frmOwner As Form = If(Me.ParentForm, Me.Owner)
        If frmOwner IsNot Nothing AndAlso TypeOf (frmOwner) Is ICustomKeyboardControl Then
            CType(frmOwner, ICustomKeyboardControl).ResetKeyState()
            CType(frmOwner, ICustomKeyboardControl).ResetHoldDownTimer()
        End If
    End Sub

#End Region

#Region "Control Utility Methods"

    ''' <summary>
    ''' The corner rectangles are radius by radius, so each corner curve has a radius of half the
    ''' argument. For a 625x175 form with radius 30, the top edge runs from (30,0) to (595,0) and
    ''' the top-right arc sits in the box from x 595 to 625. Returns Nothing on failure, which
    ''' callers treat as "leave shape unchanged".
    ''' </summary>
    Public Function GetGraphicsPath(Optional ByVal radius As Integer = 30) As GraphicsPath
        Try
            Dim rctForm As New Rectangle(0, 0, Me.Width, Me.Height)
            Dim pthForm As New GraphicsPath
            Dim p1 As New Point(rctForm.X + radius, rctForm.Y)
            Dim p2 As New Point(rctForm.X + rctForm.Width - radius, rctForm.Y)
            Dim rctCrnr As New Rectangle(rctForm.X, rctForm.Y, radius, radius)
            pthForm.AddArc(rctCrnr, 180, 90)
            pthForm.AddLine(p1, p2)
            rctCrnr.Location = p2
            pthForm.AddArc(rctCrnr, 270, 90)
            p1 = New Point(rctForm.X + rctForm.Width, rctForm.Y + radius)
            p2 = New Point(rctForm.X + rctForm.Width, rctForm.Y + rctForm.Height - radius)
            pthForm.AddLine(p1, p2)
            rctCrnr.Location = New Point(rctForm.X + rctForm.Width - radius, rctForm.Y + rctForm.Height - radius)
            pthForm.AddArc(rctCrnr, 0, 90)
            p1 = New Point(rctForm.X + rctForm.Width - radius, rctForm.Y + rctForm.Height)
            p2 = New Point(rctForm.X + radius, rctForm.Y + rctForm.Height)
            pthForm.AddLine(p1, p2)
            rctCrnr.Location = New Point(rctForm.X, rctForm.Y + rctForm.Height - radius)
            pthForm.AddArc(rctCrnr, 90, 90)
            pthForm.CloseFigure()
            Return pthForm
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Here off is the size of each corner's bounding box. For 625x175 and off 75, the arcs sit at
    ''' (0,0), (550,0), (550,100) and (0,100). The flattened points are written as "x;y" joined by
    ''' "|", using the current culture's number format, which CSng reads back the same way on the
    ''' same machine.
    ''' </summary>
    Public Function GetPathPointString(Optional ByVal off As Integer = 75) As String
        Dim path = New GraphicsPath()
        Dim width As Integer = Me.Width - off
        Dim height As Integer = Me.Height - off
        path.AddArc(0, 0, off, off, 180, 90)
        path.AddArc(width, 0, off, off, 270, 90)
        path.AddArc(width, height, off, off, 0, 90)
        path.AddArc(0, height, off, off, 90, 90)
        path.CloseAllFigures()

        Dim s As String = ""
        For i As Integer = 0 To path.PathPoints.Length - 1
            If s <> "" Then s &= "|"
            s &= path.PathPoints(i).X.ToString & ";" & path.PathPoints(i).Y.ToString
        Next
        Return s
    End Function

    ''' <summary>
    ''' Same outline as GetGraphicsPath, but for any rectangle and without an exception guard.
    ''' </summary>
    Public Shared Function CreateRoundedRectangle(ByVal rct As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim pathGrph As New GraphicsPath
        Dim p1 As New Point(rct.X + radius, rct.Y)
        Dim p2 As New Point(rct.X + rct.Width - radius, rct.Y)
        Dim rctCrnr As New Rectangle(rct.X, rct.Y, radius, radius)
        pathGrph.AddArc(rctCrnr, 180, 90)
        pathGrph.AddLine(p1, p2)
        rctCrnr.Location = p2
        pathGrph.AddArc(rctCrnr, 270, 90)
        p1 = New Point(rct.X + rct.Width, rct.Y + radius)
        p2 = New Point(rct.X + rct.Width, rct.Y + rct.Height - radius)
        pathGrph.AddLine(p1, p2)
        rctCrnr.Location = New Point(rct.X + rct.Width - radius, rct.Y + rct.Height - radius)
        pathGrph.AddArc(rctCrnr, 0, 90)
        p1 = New Point(rct.X + rct.Width - radius, rct.Y + rct.Height)
        p2 = New Point(rct.X + radius, rct.Y + rct.Height)
        pathGrph.AddLine(p1, p2)
        rctCrnr.Location = New Point(rct.X, rct.Y + rct.Height - radius)
        pathGrph.AddArc(rctCrnr, 90, 90)
        pathGrph.CloseFigure()
        Return pathGrph
    End Function

    Public Sub MakeFormBordersRound(Optional ByVal PathPoints As String = "")
        ' Minimized and maximized states keep their current region.
        If Me.WindowState = FormWindowState.Minimized Or Me.WindowState = FormWindowState.Maximized Then Return
        Dim pth As GraphicsPath
        If PathPoints = "" Then
            pth = GetGraphicsPath()
        Else
            pth = PathPointsStringToGraphicsPath(PathPoints)
        End If
        If pth IsNot Nothing Then
            ' The previous region is released only after the new one is assigned, so the form is
            ' never left without a region during the swap.
            Dim oldRegion As Region = Me.Region
            Me.Region = New Region(pth)
            If oldRegion IsNot Nothing Then oldRegion.Dispose()
            pth.Dispose()
        End If
    End Sub

    Public Sub DrawFormBorder(ByVal e As PaintEventArgs, Optional ByVal PathPoints As String = "")
        Dim pth As GraphicsPath
        If PathPoints = "" Then
            pth = GetGraphicsPath()
        Else
            pth = PathPointsStringToGraphicsPath(PathPoints)
        End If
        If pth IsNot Nothing Then
            ' Border alpha follows the form's Opacity: 0.9 gives CInt(229.5) = 230, and 1.0 gives
            ' 255. The colours run diagonally from bright to dark red across the client area.
            Using br As New LinearGradientBrush(New Point(2, 2), New Point(Me.ClientRectangle.Width - 4, Me.ClientRectangle.Height - 4), Color.FromArgb(CInt(Me.Opacity * 255), 200, 0, 0), Color.FromArgb(CInt(Me.Opacity * 255), 28, 0, 0)), pen As New Pen(br, 4)
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                e.Graphics.DrawPath(pen, pth)
                pen.Dispose()
                pth.Dispose()
            End Using
        End If
    End Sub

    Public Function PathPointsStringToGraphicsPath(ByVal s As String) As GraphicsPath
        ' Empty or missing input returns Nothing, so callers leave the region or border untouched.
        If s = "" Or s Is Nothing Then Return Nothing
        Dim strPoints() As String = Split(s, "|")
        Dim lstPFs As New List(Of PointF)
        For i As Integer = 0 To strPoints.Length - 1
            ' Each entry must contain "x;y", otherwise the index into p fails and the exception
            ' propagates to the caller.
            Dim p() As String = Split(strPoints(i), ";")
            lstPFs.Add(New PointF(CSng(p(0)), CSng(p(1))))
        Next

        Dim path As New GraphicsPath
        Dim previous As New PointF
        Dim current As New PointF
        For i As Integer = 0 To lstPFs.Count - 1
            If i = 0 Then
                previous = lstPFs(i)
            ElseIf i = lstPFs.Count - 1 Then
                current = lstPFs(i)
                path.AddLine(previous, current)
                previous = current
                current = lstPFs(0)
                path.AddLine(previous, current)
            Else
                current = lstPFs(i)
                path.AddLine(previous, current)
                previous = current
            End If
        Next
        path.CloseFigure()

        Return path
    End Function

#End Region

End Class
