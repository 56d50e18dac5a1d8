' Computes the geometry and drawing inputs of a custom button: rounded outline paths, the two-stop
' gradient for the current state, text alignment formats, and the draw positions of its images and
' text. GetPoints stores the positions in the shared fields bPoint, cPoint, iPoint and tPoint,
' derived from the control's size, border width, focus flag and corner radii. Those fields reflect
' only the values present at the last call. GetColorBlend reads Enabled, State, the gradient style
' and the checked flag afresh on each call. Enabled and visibility changes drop a pressed state
' back to normal and request a repaint.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports RentaZa.Math

#End Region

Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region "Members"


#End Region

#Region "StandartFunctions"

    ''' <summary>
    ''' Reads the first four runs of decimal digits as X, Y, Width and Height. For example,
    ''' "{X=10,Y=20,Width=30,Height=40}", the format Rectangle.ToString produces, gives 10, 20, 30,
    ''' 40.
    ''' </summary>
    Public Shared Function ConvertStringToRectangle(ByVal str As String) As Rectangle
        Dim r As Rectangle = New Rectangle()
        ' Only digits match, so a minus sign is not captured and "-5" is read as 5. Any text
        ' between the numbers is ignored.
        Dim rx As Regex = New Regex("\d+")

        Dim mc As MatchCollection = rx.Matches(str)

        ' Fewer than four digit runs makes the indexing throw before anything is returned. Matches
        ' after the fourth are ignored.
        r.X = Integer.Parse(mc(0).ToString())
        r.Y = Integer.Parse(mc(1).ToString())
        r.Width = Integer.Parse(mc(2).ToString())
        r.Height = Integer.Parse(mc(3).ToString())
        Return r
    End Function
    ''' <summary>
    ''' Each corner arc is drawn in a radius-by-radius box, so the visible curve has half of radius
    ''' as its own radius. With rct (0,0,100,40) and radius 10, the corners are quarter circles of
    ''' radius 5, and the straight edges run from 10 to 90 across and from 10 to 30 down.
    ''' </summary>
    Public Shared Function CreateRoundedRectangle(ByVal rct As Rectangle, ByVal radius As Integer) As GraphicsPath
        'one of my first approaches to the round rectangle, but the arcs and lines are very useful
        'and in my opinion easier to understand this way
        Dim Gpath As GraphicsPath = New GraphicsPath()

        ' The top edge runs between the inner edges of the two top corner boxes. GraphicsPath
        ' joins the end of each arc to the start of the next line with a straight segment.
        Dim p1 As Point = New Point(rct.X + radius, rct.Y)
        Dim p2 As Point = New Point(rct.X + rct.Width - radius, rct.Y)

        ' The arc box is reused for every corner, and only its Location moves. The sweep starts at
        ' 180 degrees and turns 90 degrees clockwise, from the left side to the top.
        Dim r As Rectangle = New Rectangle(rct.X, rct.Y, radius, radius)
        Gpath.AddArc(r, 180, 90)

        Gpath.AddLine(p1, p2)

        r.Location = p2
        Gpath.AddArc(r, 270, 90)

        ' The right edge sits at X + Width rather than X + Width - 1.
        p1 = New Point(rct.X + rct.Width, rct.Y + radius)
        p2 = New Point(rct.X + rct.Width, rct.Y + rct.Height - radius)
        Gpath.AddLine(p1, p2)

        ' The bottom-right box's top-left corner is inset by radius on both axes.
        Dim p3 As Point = New Point(rct.X + rct.Width - radius, rct.Y + rct.Height - radius)
        r.Location = p3
        Gpath.AddArc(r, 0, 90)

        p1 = New Point(rct.X + rct.Width - radius, rct.Y + rct.Height)
        p2 = New Point(rct.X + radius, rct.Y + rct.Height)
        Gpath.AddLine(p1, p2)

        ' The bottom-left arc sweeps from 90 to 180 degrees and ends on the left side.
        Dim p4 As Point = New Point(rct.X, rct.Y + rct.Height - radius)
        r.Location = p4
        Gpath.AddArc(r, 90, 90)

        ' Closing the figure adds the left edge, back to the start of the first arc.
        Gpath.CloseFigure()
        Return Gpath
    End Function
    ''' <summary>
    ''' Returns a two-stop blend at positions 0 and 1. A disabled control always uses the disabled
    ''' colors, whatever its state. When GradientStyle is None, both stops get the A color, which
    ''' gives a solid fill through the same blend machinery.
    ''' </summary>
    Private Function GetColorBlend() As ColorBlend
        Dim cb As ColorBlend = New ColorBlend
        ' Clicked takes priority over hover. The checked colors apply only in the remaining
        ' states, so a checked box under the mouse shows the hover colors.
        If Me.Enabled Then
            Select Case Me.State
                Case States.Clicked
                    If _GradientStyle = GradientStyles.None Then
                        cb.Colors = { _ClickedColorA, _ClickedColorA}
                    Else
                        cb.Colors = { _ClickedColorA, _ClickedColorB}
                    End If
                    cb.Positions = {0, 1}
                Case States.MouseOver
                    If _GradientStyle = GradientStyles.None Then
                        cb.Colors = { _HoverColorA, _HoverColorA}
                    Else
                        cb.Colors = { _HoverColorA, _HoverColorB}
                    End If
                    cb.Positions = {0, 1}
                Case Else
                    If _GradientStyle = GradientStyles.None Then
                        ' Checked colors apply only to the RadioButton and CheckBox styles. A
                        ' plain button ignores _Checked.
                        If (_ControlStyle = eControlStyle.RadioButton Or _ControlStyle = eControlStyle.CheckBox) And _Checked Then
                            cb.Colors = { Me.CheckedColorA, Me.CheckedColorA}
                        Else
                            cb.Colors = { _NormalColorA, _NormalColorA}
                        End If
                        cb.Positions = {0, 1}
                    Else
                        If (_ControlStyle = eControlStyle.RadioButton Or _ControlStyle = eControlStyle.CheckBox) And _Checked Then
                            cb.Colors = { Me.CheckedColorA, Me.CheckedColorB}
                        Else
                            cb.Colors = { _NormalColorA, _NormalColorB}
                        End If
                        cb.Positions = {0, 1}
                    End If
            End Select
        Else
            If _GradientStyle = GradientStyles.None Then
                cb.Colors = { _DisabledColorA, _DisabledColorA}
                cb.Positions = {0, 1}
            Else
                cb.Colors = { _DisabledColorA, _DisabledColorB}
                cb.Positions = {0, 1}
            End If
        End If
        Return cb
    End Function
    ''' <summary>
    ''' Maps ContentAlignment to a horizontal Alignment and a vertical LineAlignment. Near means
    ''' left or top, and Far means right or bottom. The caller owns the returned StringFormat, which
    ''' is disposable.
    ''' </summary>
    Private Function GetStringFormat(ByVal ctrlalign As ContentAlignment) As StringFormat
        Dim sf As New StringFormat()
        ' An alignment value that no case matches leaves the StringFormat defaults in place.
        Select Case ctrlalign
            Case ContentAlignment.MiddleCenter
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.MiddleLeft
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.MiddleRight
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Far
            Case ContentAlignment.TopCenter
                sf.LineAlignment = StringAlignment.Near
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.TopLeft
                sf.LineAlignment = StringAlignment.Near
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.TopRight
                sf.LineAlignment = StringAlignment.Near
                sf.Alignment = StringAlignment.Far
            Case ContentAlignment.BottomCenter
                sf.LineAlignment = StringAlignment.Far
                sf.Alignment = StringAlignment.Center
            Case ContentAlignment.BottomLeft
                sf.LineAlignment = StringAlignment.Far
                sf.Alignment = StringAlignment.Near
            Case ContentAlignment.BottomRight
                sf.LineAlignment = StringAlignment.Far
                sf.Alignment = StringAlignment.Far
        End Select
        ' Show always underlines the prefixed letter. None prints the ampersand as a literal
        ' character, whatever the keyboard cues, as UseMnemonic False asks.
        If UseMnemonic Then
            sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        Else
            sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        End If
        Return sf
    End Function
#End Region

#Region "ControlEvents"

    ''' <summary>
    ''' One handler serves both events. Hiding or disabling the control while it is pressed would
    ''' otherwise leave it stuck in the Clicked look.
    ''' </summary>
    Private Sub EnabledStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.EnabledChanged, Me.VisibleChanged
        ''moves back to normal state when disabled while pressed
        If ((Me.Enabled = False) Or (Me.Visible = False)) And _State = States.Clicked Then
            _State = States.Normal
        End If
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only where AddHandler attaches it.
    ''' </summary>
    Private Sub StateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Invalidate()
    End Sub
#End Region

#Region "Calculations"

    ''' <summary>
    ''' Fills the draw-position fields for the background image (bPoint), the checked image
    ''' (cPoint), the main image (iPoint) and the text (tPoint). A field whose image is absent keeps
    ''' its previous value. Vertical and centered placements subtract roundtip back out, so they
    ''' measure from the inner border. Left placements keep the roundtip inset. Right placements
    ''' also subtract Focus for images, but not for text.
    ''' </summary>
    Protected Sub GetPoints()
        Dim oImg As Image = Nothing
        Dim cImg As Image = Nothing
        Dim Focus As Integer
        Dim roundtip As Integer
        Dim sH As Integer
        Dim sW As Integer
        Dim sX As Integer
        Dim sY As Integer
        ' The focus rectangle takes one extra pixel on each side when _ShowFocus is set.
        Focus = CInt(IIf(_ShowFocus, 1, 0))
        ' The inset is the mean corner radius halved. The division yields a Double, and CInt
        ' rounds it to the nearest even integer: radii 10,10,10,10 give 40/8 = 5, and radii
        ' 6,6,6,2 give 20/8 = 2.5, which becomes 2.
        roundtip = CInt((_BorderRadius.TopRight + _BorderRadius.TopLeft + _BorderRadius.BottomLeft + _BorderRadius.BottomRight) / 8)
        ' Falls back to the base class's Text when the control's own Text is empty.
        Dim str As String = Me.Text
        If str = "" Then
            str = MyBase.Text
        End If
        ' Worked example: Width 100, Height 40, border 1, focus 1, roundtip 5 give sX = sY = 7, sW
        ' = 100 - 4 - 1 = 95 and sH = 40 - 4 + 1 - 1 = 36.
        sY = _Borderwidth + Focus + roundtip
        sX = _Borderwidth + Focus + roundtip
        ' The width and height subtract only the border and focus margins, not roundtip. The
        ' placement formulas below therefore take sX - roundtip as their origin.
        sW = Me.Width - 2 * (_Borderwidth + Focus) - 1
        sH = Me.Height - 2 * (_Borderwidth + Focus) + Focus - 1
        Try
            Dim Index As Integer
            ' An ImageList image is used only when the list is non-empty and ImageIndex falls
            ' within it. Otherwise the Image property is used below.
            If Not ImageList Is Nothing AndAlso Not ImageList.Images.Empty Then
                Index = ImageIndex
                If Index >= 0 And Index <= ImageList.Images.Count - 1 Then
                    oImg = ImageList.Images(ImageIndex)
                End If
            End If
            If oImg Is Nothing And Not Me.Image Is Nothing Then oImg = Me.Image
            ' A position for the background image is computed only when the layout is None.
            If Not Me.BackImage Is Nothing And Me.BackgroundImageLayout = ImageLayout.None Then
                cImg = Me.BackImage
                Select Case Me.BackgroundImageAlign
                    Case ContentAlignment.BottomCenter
                        ' Bottom alignment is sY - roundtip + sH - height - Focus. With the
                        ' example values and a 16-pixel-high image, that is 2 + 36 - 16 - 1 = 21.
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) - Focus
                        bPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                    Case ContentAlignment.BottomLeft
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) - Focus
                        bPoint.X = sX
                    Case ContentAlignment.BottomRight
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) - Focus
                        bPoint.X = sX + (sW - cImg.Width) - Focus
                    Case ContentAlignment.MiddleCenter
                        ' For a centered 16-by-16 image in the example, Y = 2 + (36 - 16) / 2 =
                        ' 12. For a 15-pixel-wide one, X = 2 + (95 - 15) / 2 = 42.
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        bPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                    Case ContentAlignment.MiddleLeft
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        bPoint.X = sX
                    Case ContentAlignment.MiddleRight
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        bPoint.X = sX + (sW - cImg.Width) - Focus
                    Case ContentAlignment.TopCenter
                        bPoint.Y = sY - roundtip
                        bPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                    Case ContentAlignment.TopLeft
                        bPoint.Y = sY - roundtip
                        bPoint.X = sX
                    Case ContentAlignment.TopRight
                        bPoint.Y = sY - roundtip
                        bPoint.X = sX + (sW - cImg.Width) - Focus
                    Case Else
                        bPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        bPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                End Select
            End If
            ' The checked image position is computed whenever that image is set, whether or not
            ' the control is checked. cImg is reused after the background image.
            If Not Me.CheckedImage Is Nothing Then
                cImg = Me.CheckedImage
                Select Case Me.CheckedImageAlign
                    Case ContentAlignment.BottomCenter
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) - Focus
                        cPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                    Case ContentAlignment.BottomLeft
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) - Focus
                        cPoint.X = sX
                    Case ContentAlignment.BottomRight
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) - Focus
                        cPoint.X = sX + (sW - cImg.Width) - Focus
                    Case ContentAlignment.MiddleCenter
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        cPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                    Case ContentAlignment.MiddleLeft
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        cPoint.X = sX
                    Case ContentAlignment.MiddleRight
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        cPoint.X = sX + (sW - cImg.Width) - Focus
                    Case ContentAlignment.TopCenter
                        cPoint.Y = sY - roundtip
                        cPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                    Case ContentAlignment.TopLeft
                        cPoint.Y = sY - roundtip
                        cPoint.X = sX
                    Case ContentAlignment.TopRight
                        cPoint.Y = sY - roundtip
                        cPoint.X = sX + (sW - cImg.Width) - Focus
                    Case Else
                        cPoint.Y = sY - roundtip + ((sH) - cImg.Height) / 2
                        cPoint.X = sX - roundtip + (sW - cImg.Width) / 2
                End Select
            End If

            ' Placement here follows the same formulas as the background and checked images, but
            ' uses ImageAlign.
            If Not oImg Is Nothing Then
                Select Case Me.ImageAlign
                    Case ContentAlignment.BottomCenter
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) - Focus
                        iPoint.X = sX - roundtip + (sW - oImg.Width) / 2
                    Case ContentAlignment.BottomLeft
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) - Focus
                        iPoint.X = sX
                    Case ContentAlignment.BottomRight
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) - Focus
                        iPoint.X = sX + (sW - oImg.Width) - Focus
                    Case ContentAlignment.MiddleCenter
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) / 2
                        iPoint.X = sX - roundtip + (sW - oImg.Width) / 2
                    Case ContentAlignment.MiddleLeft
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) / 2
                        iPoint.X = sX
                    Case ContentAlignment.MiddleRight
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) / 2
                        iPoint.X = sX + (sW - oImg.Width) - Focus
                    Case ContentAlignment.TopCenter
                        iPoint.Y = sY - roundtip
                        iPoint.X = sX - roundtip + (sW - oImg.Width) / 2
                    Case ContentAlignment.TopLeft
                        iPoint.Y = sY - roundtip
                        iPoint.X = sX
                    Case ContentAlignment.TopRight
                        iPoint.Y = sY - roundtip
                        iPoint.X = sX + (sW - oImg.Width) - Focus
                    Case Else
                        iPoint.Y = sY - roundtip + ((sH) - oImg.Height) / 2
                        iPoint.X = sX - roundtip + (sW - oImg.Width) / 2
                End Select
            End If

        Catch ex As NullReferenceException
            ' On a null reference, a message box is shown and the image is placed at the midpoint
            ' of the content area measured from sX and sY.
            MessageBox.Show(ex.ToString(), "Image null reference", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            iPoint.Y = sY + sH / 2
            iPoint.X = sX + sW / 2
        End Try

        '' for the text

        Try
            Dim g As Graphics = Nothing
            ' Text that is empty leaves tPoint at the origin.
            tPoint.Y = 0
            tPoint.X = 0
            If str <> "" Then
                Dim rct As New Rectangle(sX, sY, sW, sH)
                Try
                    ' If no window Graphics can be created, measuring falls back to one made from
                    ' a bitmap the size of the content area.
                    g = Me.CreateGraphics()
                Catch ex As Exception
                    Dim bm As New Bitmap(sW, sH)
                    g = g.FromImage(bm)
                End Try
                ' The rendering hint is applied before measuring, so the measured sizes match how
                ' the text is later drawn.
                g.TextRenderingHint = _TextRenderingHint

                If str.Length > 0 Then
                    ' Measuring with the content width as the wrap limit makes size.Height cover
                    ' all the wrapped lines.
                    Dim size As SizeF = g.MeasureString(str, Me.Font, rct.Width)
                    Dim mnSize As SizeF
                    ' When mnemonics are on and the text contains "&", the width of one "&" is
                    ' taken off the measured width, because that character is shown as an
                    ' underline rather than a glyph. Only one ampersand's width is removed,
                    ' however many the text holds.
                    If UseMnemonic Then
                        Dim pos As Integer = str.IndexOf("&")
                        If pos > -1 And pos < str.Length Then
                            mnSize = g.MeasureString("&", Me.Font, rct.Width)
                        Else
                            mnSize = New SizeF(0, 0)
                        End If
                    Else
                        mnSize = New SizeF(0, 0)
                    End If

                    ' Example for MiddleCenter: a measured width of 40.6 minus a mnemonic width of
                    ' 7.2 floors to 33, so X = 2 + (95 - 33) / 2 = 33. A height of 16.4 floors to
                    ' 16, so Y = 2 + (36 - 16) / 2 = 12.
                    Select Case Me.TextAlign
                        Case ContentAlignment.BottomCenter
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) - Focus
                            tPoint.X = sX - roundtip + (sW - Math.Floor(size.Width - mnSize.Width)) / 2
                        Case ContentAlignment.BottomLeft
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) - Focus
                            ' Left-aligned text starts at sX and keeps the roundtip inset.
                            tPoint.X = sX
                        Case ContentAlignment.BottomRight
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) - Focus
                            ' Right-aligned text ends at the content's right edge, with no Focus
                            ' adjustment.
                            tPoint.X = sX + (sW - Math.Floor(size.Width - mnSize.Width))
                        Case ContentAlignment.MiddleCenter
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) / 2
                            tPoint.X = sX - roundtip + (sW - Math.Floor(size.Width - mnSize.Width)) / 2
                        Case ContentAlignment.MiddleLeft
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) / 2
                            tPoint.X = sX
                        Case ContentAlignment.MiddleRight
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) / 2
                            tPoint.X = sX + (sW - Math.Floor(size.Width - mnSize.Width))
                        Case ContentAlignment.TopCenter
                            tPoint.Y = sY - roundtip
                            tPoint.X = sX - roundtip + (sW - Math.Floor(size.Width - mnSize.Width)) / 2
                        Case ContentAlignment.TopLeft
                            tPoint.Y = sY - roundtip
                            tPoint.X = sX
                        Case ContentAlignment.TopRight
                            tPoint.Y = sY - roundtip
                            tPoint.X = sX + (sW - Math.Floor(size.Width - mnSize.Width))
                        Case Else
                            tPoint.Y = sY - roundtip + (sH - Math.Floor(size.Height)) / 2
                            tPoint.X = sX - roundtip + (sW - Math.Floor(size.Width - mnSize.Width)) / 2
                    End Select

                End If
                ' The Graphics is disposed only on the non-empty-text path, where it was created.
                g.Dispose()
            End If
        Catch ex As NullReferenceException
            ' Only null references are caught here. They reset tPoint to the origin, and any other
            ' exception propagates to the caller.
            MessageBox.Show(ex.ToString(), "meh Button Error")
            tPoint.Y = 0
            tPoint.X = 0
        End Try

    End Sub
    ''' <summary>
    ''' Builds the outline from _BorderRadius. Each corner arc sits in a box whose side is that
    ''' corner's radius times factor, so the curve's radius is half of that. Consecutive segments
    ''' are joined automatically. The caller owns the returned path.
    ''' </summary>
    Public Function GetRoundedRectPath(ByVal BaseRect As RectangleF, Optional ByVal factor As Single = 1.0F) As GraphicsPath
        'DrawQuality in paint event
        'fillmode: winding

        Dim res As New GraphicsPath()
        ' The corner radii are read once, so each branch uses the same values.
        Dim TL, TR, BL, BR As Integer
        TL = _BorderRadius.TopLeft
        TR = _BorderRadius.TopRight
        BL = _BorderRadius.BottomLeft
        BR = _BorderRadius.BottomRight
        Dim Recf As RectangleF
        Try
            With res
                ' When All is -1, each corner uses its own radius, and a corner with radius 0 is
                ' drawn as a line instead of an arc.
                If _BorderRadius.All = -1 Then
                    'path from all corners
                    If TL = 0 Then
                        ' A zero-length line starts the figure exactly at the square top-left
                        ' corner.
                        .AddLine(BaseRect.X, BaseRect.Y, BaseRect.X, BaseRect.Y)
                    Else
                        .AddArc(New RectangleF(BaseRect.Location, New SizeF(TL * factor, TL * factor)), 180, 90) '-- top left
                    End If

                    If TR = 0 Then
                        ' These line offsets use the raw radii, not the radii times factor.
                        .AddLine(BaseRect.X + TL, BaseRect.Y, BaseRect.Right - TR, BaseRect.Top)
                    Else
                        ' For example, with BaseRect (0,0,100,40), TR 20 and factor 1, the box is
                        ' (80,0,20,20). Its arc runs from (90,0) to (100,10).
                        Recf = New RectangleF(BaseRect.Location, New SizeF(TR * factor, TR * factor))
                        Recf.X = BaseRect.Right - (TR * factor)
                        .AddArc(Recf, 270, 90) '-- top right
                    End If
                    If BR = 0 Then
                        .AddLine(BaseRect.Right, BaseRect.Top + TR, BaseRect.Right, BaseRect.Bottom - BR)
                    Else
                        Recf = New RectangleF(BaseRect.Location, New SizeF(BR * factor, BR * factor))
                        Recf.Y = BaseRect.Bottom - (BR * factor)
                        Recf.X = BaseRect.Right - (BR * factor)
                        .AddArc(Recf, 0, 90) '-- bottom right
                    End If
                    If BL = 0 Then
                        ' With BL 0, the end point X - BL is simply X.
                        .AddLine(BaseRect.Right - BR, BaseRect.Bottom, BaseRect.X - BL, BaseRect.Bottom)
                    Else
                        Recf = New RectangleF(BaseRect.Location, New SizeF(BL * factor, BL * factor))
                        Recf.Y = BaseRect.Bottom - (BL * factor)
                        .AddArc(Recf, 90, 90) '-- bottom left
                    End If
                    .CloseFigure()
                Else
                    ' path from single corner
                    If _BorderRadius.All = 0 Then
                        .AddRectangle(BaseRect)
                    Else
                        ' The shared box is TopLeft wide and TopRight high, and it is shifted by
                        ' the BottomRight and BottomLeft values. It is square and sits flush in
                        ' each corner only when all four radii are equal.
                        Recf = New RectangleF(BaseRect.Location, New SizeF(_BorderRadius.TopLeft * factor, _
                                            _BorderRadius.TopRight * factor))
                        .AddArc(Recf, 180, 90) '-- top left
                        Recf.X = BaseRect.Right - (_BorderRadius.BottomRight * factor)
                        .AddArc(Recf, 270, 90) '-- top right
                        Recf.Y = BaseRect.Bottom - (_BorderRadius.BottomLeft * factor)
                        .AddArc(Recf, 0, 90) '-- bottom right
                        Recf.X = BaseRect.Left
                        .AddArc(Recf, 90, 90) '-- bottom left
                    End If
                    .CloseFigure()
                End If
            End With
        Catch ex As Exception
        End Try
        ' Any exception is swallowed, so the path returned may be empty or hold only the segments
        ' added before the failure.
        Return res
    End Function
#End Region

End Class
