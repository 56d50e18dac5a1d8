' Geometry and appearance helpers for an owner-drawn button control that can act as a button,
' check box or radio button. CreateRoundedRectangle and GetRoundedRectPath build closed
' GraphicsPath outlines, the second choosing which corners to round from the CurveStyle flags.
' GetColorBlend chooses a two-stop color pair from Enabled, State, the checked flag and the
' gradient style, and GetStringFormat turns a ContentAlignment plus the mnemonic settings into a
' StringFormat. GetPoints returns nothing: it writes the drawing origins for the background image,
' checked image, image and text into the fields bPoint, cPoint, iPoint and tPoint, so it must run
' before anything reads them. The two event handlers repaint the control when its state changes.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class SpecialButton
    Inherits UserControl
    Implements IButtonControl

#Region "Constructor"

#End Region 'Constructor
#Region "Member Storage"
#End Region 'Member Storage
#Region "Public Methods"

#End Region 'Public Methods
#Region "Functions + Subs"

#Region "Public Functions"

    ''' <summary>
    ''' Builds the outline clockwise from the top-left corner: arc, top edge, arc, right edge, arc,
    ''' bottom edge, arc, and CloseFigure supplies the left edge. Each corner arc sits in a
    ''' radius-by-radius square that is moved to the matching corner. For rct (0,0,100,40) and
    ''' radius 10, the squares sit at (0,0), (90,0), (90,30) and (0,30). The caller owns the
    ''' returned path and should dispose it.
    ''' </summary>
    Public Shared Function CreateRoundedRectangle(ByVal rct As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim gp As New GraphicsPath
        Dim pt1 As New Point(rct.X + radius, rct.Y)
        Dim pt2 As New Point(rct.X + rct.Width - radius, rct.Y)
        Dim r As New Rectangle(rct.X, rct.Y, radius, radius)
        gp.AddArc(r, 180, 90)
        gp.AddLine(pt1, pt2)
        r.Location = pt2
        gp.AddArc(r, 270, 90)
        pt1 = New Point(rct.X + rct.Width, rct.Y + radius)
        pt2 = New Point(rct.X + rct.Width, rct.Y + rct.Height - radius)
        gp.AddLine(pt1, pt2)
        Dim pt As New Point(rct.X + rct.Width - radius, rct.Y + rct.Height - radius)
        r.Location = pt
        gp.AddArc(r, 0, 90)
        pt1 = New Point(rct.X + rct.Width - radius, rct.Y + rct.Height)
        pt2 = New Point(rct.X + radius, rct.Y + rct.Height)
        gp.AddLine(pt1, pt2)
        pt = New Point(rct.X, rct.Y + rct.Height - radius)
        r.Location = pt
        gp.AddArc(r, 90, 90)
        gp.CloseFigure()
        Return gp
    End Function
#End Region 'Public Functions
#Region "Private Functions"
    ''' <summary>
    ''' Always returns exactly two colors at positions 0 and 1. Disabled takes priority over every
    ''' state. Otherwise Clicked comes first, then MouseOver, then all other states. With
    ''' GradientStyle None both stops get the same color, so the fill is solid. Otherwise the A and
    ''' B colors form the gradient.
    ''' </summary>
    Private Function GetColorBlend() As Drawing2D.ColorBlend
        Dim cb As New ColorBlend
        If Me.Enabled Then
            Select Case State
                Case States.Clicked
                    ' This single-line If guards only the Colors assignment. The Positions line
                    ' after it always runs, and the next If overwrites Colors when a gradient
                    ' style is set. The same pattern repeats in the MouseOver case.
                    If _
                        _GradientStyle =
                        GradientStyles.None Then _
                        cb.Colors =
                            {_ClickedColorA, _ClickedColorA}
                    cb.Positions = New Single() _
                    {0.0F, 1.0F}
                    If _
                        _GradientStyle <>
                        GradientStyles.None Then _
                        cb.Colors =
                            {_ClickedColorA, _ClickedColorB}
                    cb.Positions = New Single() _
                    {0.0F, 1.0F}
                Case States.MouseOver
                    If _
                        _GradientStyle =
                        GradientStyles.None Then _
                        cb.Colors =
                            {_HoverColorA, _HoverColorA}
                    cb.Positions = New Single() _
                    {0.0F, 1.0F}
                    If _
                        _GradientStyle <>
                        GradientStyles.None Then _
                        cb.Colors =
                            {_HoverColorA, _HoverColorB}
                    cb.Positions = New Single() _
                    {0.0F, 1.0F}
                Case Else
                    If _
                        _GradientStyle =
                        GradientStyles.None Then
                        ' The checked colors are used only in this fallback branch. A checked box
                        ' or radio button that is hovered or pressed therefore shows the hover or
                        ' clicked colors instead. The parentheses make the check-box/radio-button
                        ' test come first, and only then is it combined with _Checked.
                        If (_ControlStyle = eControlStyle.RadioButton Or _
                        _ControlStyle = eControlStyle.CheckBox) And _
                        _Checked Then
                            cb.Colors =
                                {CheckedColorA, CheckedColorA}
                        Else
                            cb.Colors = _
                                {_NormalColorA, _NormalColorA}
                        End If
                        cb.Positions = New Single() _
                        {0.0F, 1.0F}
                    Else
                        If (_ControlStyle = _
                        eControlStyle.RadioButton Or _
                        _ControlStyle = _
                        eControlStyle.CheckBox) And _
                        _Checked Then
                            cb.Colors =
                                {CheckedColorA, CheckedColorB}
                        Else
                            cb.Colors =
                                {_NormalColorA, _NormalColorB}
                        End If
                        cb.Positions = New Single() _
                        {0.0F, 1.0F}
                    End If
            End Select
        Else
            If _GradientStyle = GradientStyles.None Then
                cb.Colors = _
                    {_DisabledColorA, _DisabledColorA}
                cb.Positions = New Single() _
                {0.0F, 1.0F}
            Else
                cb.Colors = _
                    {_DisabledColorA, _DisabledColorB}
                cb.Positions = New Single() _
                {0.0F, 1.0F}
            End If
        End If
        Return cb
    End Function

    ''' <summary>
    ''' Handles the nine single-position ContentAlignment values. Any other value keeps the
    ''' StringFormat defaults, which are Near for both axes. The caller owns the returned
    ''' StringFormat.
    ''' </summary>
    Private Function GetStringFormat(ByVal ctrlalign _
        As ContentAlignment) As StringFormat
        Dim temp As New StringFormat
        Select Case ctrlalign
            Case ContentAlignment.MiddleCenter
                temp.LineAlignment =
                    StringAlignment.Center
                temp.Alignment = _
                    StringAlignment.Center
            Case ContentAlignment.MiddleLeft
                temp.LineAlignment = _
                    StringAlignment.Center
                temp.Alignment = _
                    StringAlignment.Near
            Case ContentAlignment.MiddleRight
                temp.LineAlignment = _
                    StringAlignment.Center
                temp.Alignment = _
                    StringAlignment.Far
            Case ContentAlignment.TopCenter
                temp.LineAlignment = _
                    StringAlignment.Near

                temp.Alignment = _
                    StringAlignment.Center
            Case ContentAlignment.TopLeft
                temp.LineAlignment =
                    StringAlignment.Near
                temp.Alignment = _
                    StringAlignment.Near
            Case ContentAlignment.TopRight
                temp.LineAlignment = _
                    StringAlignment.Near
                temp.Alignment = _
                    StringAlignment.Far
            Case ContentAlignment.BottomCenter
                temp.LineAlignment = _
                    StringAlignment.Far
                temp.Alignment = _
                    StringAlignment.Center
            Case ContentAlignment.BottomLeft
                temp.LineAlignment = _
                    StringAlignment.Far
                temp.Alignment = _
                    StringAlignment.Near
            Case ContentAlignment.BottomRight
                temp.LineAlignment = _
                    StringAlignment.Far
                temp.Alignment = _
                    StringAlignment.Far
        End Select
        ' UseMnemonic always underlines the hotkey character. Without it, ShowKeyboardCues decides
        ' the result. If it is off, the prefix is not processed and a "&" is drawn literally. If
        ' it is on, the "&" is consumed but not underlined.
        If UseMnemonic Then
            temp.HotkeyPrefix = _
                System.Drawing.Text.HotkeyPrefix.Show
        ElseIf Not ShowKeyboardCues Then
            temp.HotkeyPrefix = _
                System.Drawing.Text.HotkeyPrefix.None
        Else
            temp.HotkeyPrefix = _
                System.Drawing.Text.HotkeyPrefix.Hide
        End If
        Return temp
    End Function

#End Region 'Private Functions
#Region "Private Subs"

    ''' <summary>
    ''' Leaving the Clicked state when the control is disabled or hidden stops it from reappearing
    ''' drawn as pressed. Invalidate follows because GetColorBlend reads Enabled, so the colors
    ''' change too.
    ''' </summary>
    Private Sub EnabledStateChanged(ByVal sender _
        As Object, ByVal e As EventArgs)
        If (Not Me.Enabled _
        Or Not Me.Visible) And _State = States.Clicked _
        Then _State = States.Normal
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Repaints only; the new look comes from the next paint reading the current state.
    ''' </summary>
    Private Sub StateChanged(ByVal sender As Object, _
                             ByVal e As EventArgs)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Computes an inner box and then aligns each element inside it. The box starts at border +
    ''' focus + a quarter of the radius, and its width and height are the control size minus border
    ''' and focus on both sides. Results go only into the bPoint, cPoint, iPoint and tPoint fields,
    ''' and an element that is not computed keeps its previous point.
    ''' </summary>
    Protected Sub GetPoints()
        Dim Bild, tempMnemonic As Image
        Dim _Focus, tempRadius As Integer
        Dim tempLeft, tempTop, tempHeight, tempWidth As Integer
        Dim tempImage As Image = Nothing
        tempMnemonic = Nothing
        ' A one-pixel ring is reserved for the focus rectangle only when ShowFocus is set.
        _Focus = CInt(IIf(_ShowFocus, 1, 0))
        ' VB "/" is floating-point division, and CInt rounds half to even, so _Radius 10 gives
        ' 2.5, which becomes 2.
        tempRadius = CInt(_Radius / _
                          4)
        Dim tmpText As String = Text
        ' Falls back to the base control's text when this class's Text returns an empty string.
        If tmpText = "" Then tmpText = MyBase.Text
        ' Borders:
        tempTop = _Borderwidth _
            + _Focus + tempRadius
        tempLeft = _Borderwidth + _Focus _
               + tempRadius
        ' Example: Width 100, Height 30, border 2, ShowFocus on and Radius 8 give Focus 1 and
        ' tempRadius 2. That makes tempTop = tempLeft = 5, tempWidth = 100 - 6 - 1 = 93, and
        ' tempHeight = 30 - 6 + 1 - 1 = 24.
        tempWidth = Me.Width - 2 * (_Borderwidth _
            + _Focus) - 1
        tempHeight = Me.Height - 2 * (_Borderwidth _
            + _Focus) + _Focus - 1
        'ImageList
        Try
            If Not ImageList Is Nothing _
            AndAlso Not ImageList.Images.Empty _
            Then
                ' Only an index inside the list is used. An index such as -1 or Count leaves
                ' tempImage at Nothing, and the Image property then acts as the fallback.
                Select Case ImageIndex
                    Case 0 To ImageList.Images.Count _
                    - 1
                        tempImage =
                            ImageList.Images(ImageIndex)
                End Select
            End If
            If tempImage Is Nothing And _
            Not Me.Image Is Nothing Then _
            tempImage = Me.Image
            'BackImage:
            If Not BackImage Is Nothing And _
            Me.BackgroundImageLayout = _
            ImageLayout.None Then
                Bild = BackImage
                ' Every alignment block here follows one scheme. Top rows use tempTop -
                ' tempRadius, middle rows center in tempHeight, and bottom rows align to the box
                ' bottom minus _Focus. Left columns use tempLeft, center columns center in
                ' tempWidth from tempLeft - tempRadius, and right columns align to the box's right
                ' edge minus _Focus. Unknown alignments are centered. A point is computed only for
                ' layout None; under any other layout bPoint keeps its old value.
                Select Case BackgroundImageAlign
                    Case ContentAlignment.BottomCenter
                        bPoint.Y = _
                            tempTop - tempRadius _
                                + (tempHeight _
                                - Bild.Height) - _Focus
                        bPoint.X =
                            CInt(tempLeft - tempRadius + (tempWidth _
                                                  - Bild.Width) / 2)
                    Case ContentAlignment.BottomLeft
                        bPoint.Y = _
                            tempTop - tempRadius _
                                + (tempHeight _
                                - Bild.Height) - _Focus
                        bPoint.X = tempLeft

                    Case ContentAlignment.BottomRight
                        bPoint.Y = tempTop - _
                                tempRadius + (tempHeight _
                                - Bild.Height) - _
                                     _Focus
                        bPoint.X = _
                            tempLeft + (tempWidth - Bild.Width) - _
                                _Focus
                    Case ContentAlignment.MiddleCenter
                        bPoint.Y = CInt(tempTop - _
                                tempRadius + (tempHeight - _
                                    Bild.Height) / 2)
                        bPoint.X = CInt(tempLeft - _
                                tempRadius + (tempWidth - _
                                    Bild.Width) / 2)

                    Case ContentAlignment.MiddleLeft
                        bPoint.Y = CInt(tempTop - _
                                tempRadius + (tempHeight - _
                                    Bild.Height) / 2)
                        bPoint.X = tempLeft

                    Case ContentAlignment.MiddleRight
                        bPoint.Y = CInt(tempTop - _
                                tempRadius + (tempHeight - _
                                    Bild.Height) / 2)
                        bPoint.X = tempLeft _
                                + (tempWidth - Bild.Width) - _
                                    _Focus

                    Case ContentAlignment.TopCenter
                        bPoint.Y = tempTop - tempRadius
                        bPoint.X = CInt(tempLeft - _
                                tempRadius + (tempWidth _
                                - Bild.Width) / 2)

                    Case ContentAlignment.TopLeft
                        bPoint.Y =
                            tempTop - tempRadius
                        bPoint.X = tempLeft

                    Case ContentAlignment.TopRight
                        bPoint.Y =
                            tempTop - tempRadius
                        bPoint.X =
                            tempLeft + (tempWidth - Bild.Width) - _
                                _Focus
                    Case Else
                        bPoint.Y = CInt(tempTop - _
                                tempRadius + (tempHeight - _
                                    Bild.Height) / 2)
                        bPoint.X = CInt(tempLeft - _
                                tempRadius + (tempWidth - _
                                    Bild.Width) / 2)
                End Select
            End If
            ' Bild is reused to hold the checked image while cPoint is computed with the same
            ' scheme as the background image. This happens whenever CheckedImage is set, whatever
            ' the checked state.
            If Not CheckedImage Is Nothing _
            Then
                Bild =
                    CheckedImage
                Select Case CheckedImageAlign
                    Case _
                        ContentAlignment.BottomCenter
                        cPoint.Y = _
                                tempTop - tempRadius _
                                + (tempHeight - Bild.Height) _
                                - _Focus
                        cPoint.X = _
                                CInt(tempLeft - tempRadius _
                                + (tempWidth - Bild.Width) _
                                / 2)
                    Case _
                        ContentAlignment.BottomLeft
                        cPoint.Y = _
                                tempTop - tempRadius _
                                + (tempHeight - Bild.Height) _
                                - _Focus
                        cPoint.X =
                            tempLeft
                    Case _
                        ContentAlignment.BottomRight
                        cPoint.Y =
                            tempTop - _
                                tempRadius + (tempHeight _
                                - Bild.Height) _
                                - _Focus
                        cPoint.X = _
                                tempLeft + (tempWidth - Bild.Width) _
                                - _Focus
                    Case _
                        ContentAlignment.MiddleCenter
                        cPoint.Y = _
                                CInt(tempTop - _
                                      tempRadius + _
                                      (tempHeight - Bild.Height) / 2)
                        cPoint.X = _
                            CInt(tempLeft - _
                                tempRadius + (tempWidth - _
                                    Bild.Width) / 2)
                    Case _
                        ContentAlignment.MiddleLeft
                        cPoint.Y = _
                                CInt(tempTop - _
                                      tempRadius + _
                                      (tempHeight - Bild.Height) / 2)
                        cPoint.X =
                            tempLeft
                    Case _
                        ContentAlignment.MiddleRight
                        cPoint.Y = _
                                CInt(tempTop - _
                                      tempRadius + _
                                      (tempHeight - Bild.Height) / 2)
                        cPoint.X = _
                                tempLeft _
                                + (tempWidth - Bild.Width) _
                                - _Focus
                    Case _
                        ContentAlignment.TopCenter
                        cPoint.Y =
                            tempTop - tempRadius
                        cPoint.X = _
                                CInt(tempLeft - _
                                    tempRadius + (tempWidth _
                                    - Bild.Width) / 2)
                    Case _
                        ContentAlignment.TopLeft
                        cPoint.Y =
                            tempTop - _
                                tempRadius
                        cPoint.X =
                            tempLeft
                    Case _
                        ContentAlignment.TopRight
                        cPoint.Y =
                            tempTop - _
                                tempRadius
                        cPoint.X = _
                                tempLeft + (tempWidth - Bild.Width) _
                                - _Focus
                    Case Else
                        cPoint.Y = _
                                CInt(tempTop - _
                                      tempRadius + _
                                      (tempHeight - Bild.Height) / 2)
                        cPoint.X = _
                                CInt(tempLeft - _
                                      tempRadius + _
                                      (tempWidth - Bild.Width) / 2)
                End Select
            End If
            ' Image:
            If Not tempImage Is Nothing Then
                ' Worked example with the box above (tempTop = tempLeft = 5, tempRadius 2, 93 by
                ' 24) and a 16 by 16 image, MiddleCenter. Y = CInt(3 + 8/2) = 7, and X = CInt(3 +
                ' 77/2) = CInt(41.5) = 42, because half is rounded to even.
                Select Case ImageAlign
                    Case _
                        ContentAlignment.BottomCenter
                        iPoint.Y = _
                            tempTop - tempRadius +
                            (tempHeight - tempImage.Height) -
                            _Focus
                        iPoint.X = _
                            CInt(tempLeft - tempRadius +
                                (tempWidth - tempImage.Width) / 2)
                    Case _
                        ContentAlignment.BottomLeft
                        iPoint.Y = _
                            tempTop - tempRadius + (tempHeight - tempImage.Height) -
                            _Focus
                        iPoint.X = tempLeft
                    Case _
                        ContentAlignment.BottomRight
                        iPoint.Y = _
                            tempTop - tempRadius + (tempHeight - tempImage.Height) -
                            _Focus
                        iPoint.X = tempLeft + (tempWidth - tempImage.Width) -
                            _Focus
                    Case _
                        ContentAlignment.MiddleCenter
                        iPoint.Y = _
                            CInt(tempTop - tempRadius +
                            (tempHeight - tempImage.Height) / 2)
                        iPoint.X = _
                            CInt(tempLeft - tempRadius +
                            (tempWidth - tempImage.Width) / 2)
                    Case _
                        ContentAlignment.MiddleLeft
                        iPoint.Y = _
                            CInt(tempTop - tempRadius +
                            (tempHeight - tempImage.Height) / 2)
                        iPoint.X = tempLeft
                    Case _
                        ContentAlignment.MiddleRight
                        iPoint.Y = _
                            CInt(tempTop - tempRadius +
                            (tempHeight - tempImage.Height) / 2)
                        iPoint.X = tempLeft + (tempWidth - tempImage.Width) -
                            _Focus
                    Case _
                        ContentAlignment.TopCenter
                        iPoint.Y = tempTop - tempRadius
                        iPoint.X = _
                            CInt(tempLeft - tempRadius +
                            (tempWidth - tempImage.Width) / 2)
                    Case _
                        ContentAlignment.TopLeft
                        iPoint.Y = tempTop - tempRadius
                        iPoint.X = tempLeft
                    Case _
                        ContentAlignment.TopRight
                        iPoint.Y = tempTop - tempRadius
                        iPoint.X = tempLeft + (tempWidth - tempImage.Width) -
                            _Focus
                    Case Else
                        iPoint.Y = _
                            CInt(tempTop - tempRadius +
                            (tempHeight - tempImage.Height) / 2)
                        iPoint.X = _
                            CInt(tempLeft - tempRadius +
                            (tempWidth - tempImage.Width) / 2)
                End Select
            End If
            ' Text:
        Catch exp As NullReferenceException
            ' On a null reference the error is shown to the user and the image is anchored at the
            ' inner box's center point, not offset by its size. bPoint and cPoint keep whatever
            ' values they already had.
            Dim msg As String = exp.ToString
            MessageBox.Show(msg, "Image null reference", _
             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            iPoint.Y = CInt(tempTop + tempHeight / 2)
            iPoint.X = CInt(tempLeft + tempWidth / 2)

        End Try

        Try
            Dim tempGraphics As Graphics = _
                Nothing
            ' Reset first, so empty text or a failure before alignment leaves the text at the
            ' origin.
            tPoint.Y = 0
            tPoint.X = 0
            If tmpText <> "" Then
                Dim tempRect As _
                    New Rectangle(tempLeft, tempTop, tempWidth, _
                                  tempHeight)
                ' If CreateGraphics fails, a bitmap the size of the inner box is used instead, so
                ' text can still be measured.
                Try
                    tempGraphics =
                        Me.CreateGraphics
                Catch exc As Exception
                    Dim tempBitmap As _
                        New Bitmap(tempWidth, tempHeight)
                    tempGraphics =
                        Graphics.FromImage _
                        (tempBitmap)
                End Try

                ' Measured sizes depend on the rendering hint, so measuring with the same hint
                ' used for drawing keeps the computed positions consistent.
                tempGraphics.TextRenderingHint =
                    _TextRenderingHint

                ' calc text width:
                Dim tempsf, tempsf_mnemonic As SizeF
                If tmpText.Length > 0 Then

                    ' Measuring with a width limit wraps long text, so the height is the wrapped
                    ' height. No StringFormat is passed, so any "&" is counted in the width.
                    tempsf =
                        tempGraphics.MeasureString _
                        (tmpText, MyBase.Font, tempRect.Width)

                    ' With UseMnemonic the "&" is not drawn, so the width of one measured "&" is
                    ' subtracted from the text width below. Without it, or when the text has no
                    ' "&", nothing is subtracted.
                    If UseMnemonic Then
                        Dim markpos As Integer = _
                            tmpText.IndexOf("&")
                        If markpos > -1 And _
                        markpos < tmpText.Length _
                        Then
                            tempsf_mnemonic =
                                tempGraphics.MeasureString _
                                ("&", _
                                 MyBase.Font, tempRect.Width)
                        Else
                            tempsf_mnemonic =
                                New SizeF(0, 0)
                        End If
                    Else
                        tempsf_mnemonic = New SizeF(0, _
                                0)
                    End If

                    ' The same alignment scheme is applied to the floored text size. Right-aligned
                    ' text is placed at the box's right edge without subtracting _Focus. Example
                    ' with the box above: text width 57.6 and "&" width 7.2 give Floor(50.4) = 50,
                    ' so MiddleCenter X = CInt(3 + 43/2) = CInt(24.5) = 24.
                    Select Case TextAlign
                        Case _
                            ContentAlignment.BottomCenter
                            tPoint.Y =
                                CInt(tempTop - tempRadius + (tempHeight - Math.Floor(tempsf.Height)) - _Focus)
                            tPoint.X =
                                CInt(tempLeft - tempRadius + (tempWidth - Math.Floor(tempsf.Width -
                                                                        tempsf_mnemonic.Width)) / 2)
                        Case _
                            ContentAlignment.
                                BottomLeft
                            tPoint.Y = CInt(tempTop - tempRadius + (tempHeight -
                                                           Math.Floor(tempsf.Height)) - _Focus)
                            tPoint.X = tempLeft
                        Case _
                            ContentAlignment.
                                BottomRight
                            tPoint.Y = CInt(tempTop - tempRadius + (tempHeight -
                                                           Math.Floor(tempsf.Height)) - _Focus)
                            tPoint.X =
                                CInt(tempLeft + (tempWidth - Math.Floor(tempsf.Width - tempsf_mnemonic.Width)))
                        Case _
                            ContentAlignment.
                                MiddleCenter
                            tPoint.Y = CInt(tempTop - tempRadius + (tempHeight -
                                                           Math.Floor(tempsf.Height)) / 2)
                            tPoint.X = CInt(tempLeft - tempRadius + (tempWidth -
                                                            Math.Floor(tempsf.Width - tempsf_mnemonic.Width)) / 2)
                        Case _
                            ContentAlignment.
                                MiddleLeft
                            tPoint.Y = CInt(tempTop - tempRadius + (tempHeight -
                                                           Math.Floor(tempsf.Height)) / 2)
                            tPoint.X = tempLeft
                        Case _
                            ContentAlignment.
                                MiddleRight
                            tPoint.Y = CInt(tempTop - tempRadius + (tempHeight -
                                                           Math.Floor(tempsf.Height)) / 2)
                            tPoint.X =
                                CInt(tempLeft + (tempWidth - Math.Floor(tempsf.Width - tempsf_mnemonic.Width)))
                        Case _
                            ContentAlignment.
                                TopCenter
                            tPoint.Y =
                                tempTop - tempRadius
                            tPoint.X = CInt(tempLeft - tempRadius + (tempWidth -
                                                            Math.Floor(tempsf.Width - tempsf_mnemonic.Width)) / 2)
                        Case _
                            ContentAlignment.
                                TopLeft
                            tPoint.Y =
                                tempTop - tempRadius
                            tPoint.X =
                                tempLeft
                        Case _
                            ContentAlignment.
                                TopRight
                            tPoint.Y =
                                tempTop - tempRadius
                            tPoint.X =
                                CInt(tempLeft + (tempWidth - Math.Floor(tempsf.Width - tempsf_mnemonic.Width)))
                        Case Else
                            tPoint.Y = CInt(tempTop - tempRadius + (tempHeight -
                                                           Math.Floor(tempsf.Height)) / 2)
                            tPoint.X = CInt(tempLeft - tempRadius + (tempWidth -
                                                            Math.Floor(tempsf.Width - tempsf_mnemonic.Width)) / 2)
                    End Select
                End If
                ' Releases the measuring surface, whether it came from CreateGraphics or from the
                ' bitmap.
                tempGraphics.Dispose()

            End If
        Catch exp As NullReferenceException
            ' A null reference during measurement is reported to the user, and the text falls back
            ' to the origin.
            Dim msg As String = exp.ToString
            MessageBox.Show(msg, "xyz Button Error")
            tPoint.Y = 0
            tPoint.X = 0

        End Try
    End Sub

#End Region 'Private Subs

#End Region 'Functions + Subs
#Region "Create Regions"

#Region "Function GetRoundedRectPath(ByVal BaseRect As RectangleF, ByVal factor As Single) As GraphicsPath"
    ''This internal function returns the rounded Path for Rectangles and Images.
    Public Function GetRoundedRectPath(ByVal BaseRect As RectangleF, Optional ByVal factor As Single = 1) As GraphicsPath
        ' Each corner's size starts at 0, meaning square. It is set to _Radius only when its
        ' CurveStyle flag is present, and the factor argument scales the arc sizes.
        Dim roundedRect As New GraphicsPath
        Dim R1 As RectangleF
        Dim TL As Integer = 0
        Dim TR As Integer = 0
        Dim BL As Integer = 0
        Dim BR As Integer = 0

        ' CurveStyle is treated as bit flags, so any combination of corners can be selected at
        ' once.
        If (CurveStyle And CornerCurveStyle.BottomLeft) <> 0 Then
            BL = _Radius
        End If
        If (CurveStyle And CornerCurveStyle.BottomRight) <> 0 Then
            BR = _Radius
        End If
        If (CurveStyle And CornerCurveStyle.TopLeft) <> 0 Then
            TL = _Radius
        End If
        If (CurveStyle And CornerCurveStyle.TopRight) <> 0 Then
            TR = _Radius
        End If
        Try
            ' Not binds tighter than Or in VB, so this tests (Not _CurveStyle) Or
            ' CornerCurveStyle.All. A nonzero result builds the outline corner by corner. Any
            ' other result takes the branch that adds either a plain rectangle or four equal arcs.
            If (Not _CurveStyle Or CornerCurveStyle.All) <> 0 Then
                With roundedRect
                    ' Corners are visited clockwise from top-left. GraphicsPath connects each new
                    ' segment to the end of the previous one, so a square corner needs only a line
                    ' and a rounded corner only an arc. Example: a 100 by 40 rect at (0,0) with
                    ' _Radius 10 and only TopLeft and BottomRight set gives an arc at (0,0,10,10),
                    ' a line (10,0)-(100,0), an arc at (90,30,10,10) and a line (90,40)-(0,40).
                    ' CloseFigure then closes the shape.
                    If (TL = 0) Then
                        ' A square top-left corner adds a zero-length line so that the figure
                        ' starts exactly at the corner point.
                        .AddLine(BaseRect.X, BaseRect.Y, BaseRect.X, BaseRect.Y)
                    Else
                        R1 = New RectangleF(BaseRect.Location, New SizeF(TL * factor, TL * factor))
                        .AddArc(R1, 180, 90)
                    End If
                    If (TR = 0) Then
                        .AddLine(BaseRect.X + TL, BaseRect.Y, BaseRect.Right - TR, BaseRect.Top)
                    Else
                        R1 = New RectangleF(BaseRect.Location, New SizeF(TR * factor, TR * factor))
                        R1.X = BaseRect.Right - (TR * factor)
                        .AddArc(R1, 270, 90)
                    End If
                    If (BR = 0) Then
                        .AddLine(BaseRect.Right, BaseRect.Top + TR, BaseRect.Right, BaseRect.Bottom - BR)
                    Else
                        R1 = New RectangleF(BaseRect.Location, New SizeF(BR * factor, BR * factor))
                        R1.Y = BaseRect.Bottom - (BR * factor)
                        R1.X = BaseRect.Right - (BR * factor)
                        .AddArc(R1, 0, 90)
                    End If
                    If (BL = 0) Then
                        .AddLine(BaseRect.Right - BR, BaseRect.Bottom, BaseRect.X - BL, BaseRect.Bottom)
                    Else
                        R1 = New RectangleF(BaseRect.Location, New SizeF(BL * factor, BL * factor))
                        R1.Y = BaseRect.Bottom - (BL * factor)
                        .AddArc(R1, 90, 90)
                    End If
                    .CloseFigure()
                End With
            Else
                With roundedRect
                    ' The test is nonzero whenever CurveStyle or CornerCurveStyle.None is nonzero,
                    ' and that case adds a plain rectangle. Otherwise four arcs of size _Radius
                    ' times factor are added, one in each corner.
                    If (CurveStyle Or CornerCurveStyle.None) <> 0 Then
                        .AddRectangle(BaseRect)
                    Else
                        R1 = New RectangleF(BaseRect.Location, New SizeF(_Radius * factor, _Radius * factor))
                        .AddArc(R1, 180, 90)
                        R1.X = BaseRect.Right - (_Radius * factor)
                        .AddArc(R1, 270, 90)
                        R1.Y = BaseRect.Bottom - (_Radius * factor)
                        .AddArc(R1, 0, 90)
                        R1.X = BaseRect.Left
                        .AddArc(R1, 90, 90)
                    End If
                    .CloseFigure()
                End With
            End If
        Catch ex As Exception
        End Try
        ' Any exception inside the Try is swallowed. The path returned may then be empty or hold
        ' only the segments added before the failure. The caller owns the path.
        Return roundedRect
    End Function
#End Region 'Function GetRoundedRectPath(ByVal BaseRect As RectangleF, ByVal factor As Single) As GraphicsPath

#End Region 'Create Regions
End Class
