' Paints a custom button control by hand, and converts colours to and from a bracketed text form.
' OnPaint first gathers the caption and the image, taking it from ImageList by index or else from
' Image. It then sets smoothing and a clip and branches on _Active: the active path picks colours
' by _State and draws the shape by _ButtonStyle, while the other path uses the disabled colours
' and ControlPaint.DrawImageDisabled. Both paths draw fill and border first, then call GetPoints
' before drawing images at cPoint, bPoint and iPoint, and draw the caption last so it sits on top.
' Each paint rewrites the shared fields bHasTransparentBackground and HotKeyFmt, and
' ConvertColorToString emits exactly the two shapes ConvertStringToColor parses.
Imports System.Text.RegularExpressions
Imports System.Drawing.Drawing2D

''' <summary>
''' The main class
''' </summary>
Partial Public Class SpecialButton
    Inherits UserControl

    ''' <summary>
    ''' Paint the control
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        ' HotKeyFmt's prefix follows UseMnemonic from the start of every paint; the caption steps
        ' below set it again just before drawing text.
        If Me.UseMnemonic Then
            HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        Else
            HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        End If
        ' Reset on every paint; only the Normal and MouseOver branches with no gradient set it
        ' back to True, and only when the base back colour is Transparent.
        bHasTransparentBackground = False

        Dim sText As String = Me.Text
        ' An empty Text falls back to the base class Text, so sText is empty only when both are.
        If sText = "" Then sText = MyBase.Text
        e.Graphics.TextRenderingHint = _TextRenderingHint
        Dim borderPen As Pen = Nothing
        Dim imgSrc As Rectangle = Rectangle.Empty
        Dim Img As Bitmap = Nothing
        ' A list image is used only when ImageIndex lies within 0 to Count - 1; an out-of-range
        ' index leaves Img as Nothing so Image can be used instead. imgSrc stays Empty unless the
        ' image came from the list, and that later decides how it is scaled.
        If Me.ImageList IsNot Nothing AndAlso (Not Me.ImageList.Images.Empty) Then
            If ImageIndex >= 0 And ImageIndex <= ImageList.Images.Count - 1 Then
                Img = CType(ImageList.Images(ImageIndex), Bitmap)
                imgSrc = New Rectangle(0, 0, ImageList.ImageSize.Width, ImageList.ImageSize.Height)
            End If
        End If
        ' Image is only a fallback; a valid ImageList entry wins over it.
        If Img Is Nothing And Me.Image IsNot Nothing Then
            Img = CType(Me.Image, Bitmap)
        End If

        'backcolor's background
        Me.OnPaintBackground(e)

        ' None is mapped to Default; any value not listed here leaves the Graphics' own smoothing
        ' mode as it was.
        Select Case _SmoothingMode
            Case Drawing2D.SmoothingMode.None
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
            Case Drawing2D.SmoothingMode.HighSpeed
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            Case Drawing2D.SmoothingMode.AntiAlias
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Case Drawing2D.SmoothingMode.HighQuality
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        End Select

        ' The Graphics clip is set from the path built over the client rectangle before any fill,
        ' so it applies to every later draw in this paint.
        Dim gpClip As GraphicsPath = GetRoundedRectPath(ClientRectangle, 1)
        Using rgn As New Region(gpClip)
            e.Graphics.Clip = rgn
        End Using
        gpClip.Dispose()

        Dim lgm As LinearGradientMode
        ' GradientStyles.None and any unlisted value fall to Vertical; None is later drawn with
        ' one colour at both ends, so the direction does not matter for it.
        Select Case _GradientStyle
            Case GradientStyles.Horizontal
                lgm = LinearGradientMode.Horizontal
            Case GradientStyles.Vertical
                lgm = LinearGradientMode.Vertical
            Case GradientStyles.ForwardDiagonal
                lgm = LinearGradientMode.ForwardDiagonal
            Case GradientStyles.BackwardDiagonal
                lgm = LinearGradientMode.BackwardDiagonal
            Case Else
                lgm = LinearGradientMode.Vertical
        End Select

        'Rectf
        Dim lRect As New System.Drawing.RectangleF(0, 0, ClientRectangle.Width, ClientRectangle.Height)
        ' rect is the client area passed through AdjustRect with the control's Padding; fills,
        ' borders and focus cues use it, while the 3D and simple glass styles and the caption use
        ' ClientRectangle.
        Dim rect As RectangleF = AdjustRect(lRect, Me.Padding)

        ' Multipliers of the border width that inset the focus cue. With _Borderwidth 2 in the
        ' Rectangle style, the cue starts 4 pixels in from rect's left and top and is 6 pixels
        ' narrower and shorter, so it ends 2 pixels in from the right and bottom; a width of 0
        ' makes it equal to rect.
        Dim pengap As Integer = 2
        Dim pengap2 As Integer = 3
        Dim pengap3 As Integer = 4
        Dim penalign As System.Drawing.Drawing2D.PenAlignment = System.Drawing.Drawing2D.PenAlignment.Center
        Dim lgBrush As Drawing2D.LinearGradientBrush = Nothing
        Dim borderColor, fillColorA, fillColorB As Color

        ' check border
        CheckedBorder3DPaint(e)

        ' _Active chooses between the state-driven drawing and the disabled drawing in the Else
        ' branch; Enabled is read separately, only for the final checked frame.
        If Me._Active Then
            Select Case _State
                Case States.Normal
                    fillColorA = _NormalColorA
                    fillColorB = _NormalColorB

                    borderColor = _NormalBorderColor


                    ' Checked colours replace the normal ones only for the radio-button and
                    ' checkbox styles and only in the Normal state; hover and clicked colours
                    ' ignore Checked.
                    If _ControlStyle = eControlStyle.RadioButton Or _ControlStyle = eControlStyle.CheckBox Then ' radio button or checkbox
                        If _Checked Then
                            fillColorA = _CheckedColorA
                            fillColorB = _CheckedColorB
                            borderColor = _CheckedBorderColor

                        End If
                    End If

                    ' With no gradient both ends of the brush get colour A, giving a solid fill
                    ' through the same brush type the gradient styles use.
                    If _GradientStyle = GradientStyles.None Then
                        If MyBase.BackColor.Equals(Color.Transparent) Then bHasTransparentBackground = True

                        lgBrush = New LinearGradientBrush(rect, fillColorA, fillColorA, lgm)
                    Else
                        lgBrush = New LinearGradientBrush(rect, fillColorA, fillColorB, lgm)

                    End If
                    Select Case _ButtonStyle
                        Case ButtonStyles.Rectangle
                            ' With a width of zero or less there is no border pen, and every
                            ' later draw checks borderPen for Nothing.
                            borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(borderColor, _Borderwidth))
                            If borderPen IsNot Nothing Then borderPen.Alignment = penalign
                            e.Graphics.FillRectangle(lgBrush, rect)
                            ' The chrome effect goes over the fill but under the border, so the
                            ' border line stays visible.
                            ChromeEffectPaint(e)
                            If borderPen IsNot Nothing Then e.Graphics.DrawRectangle(borderPen, RectF2Rect(rect))

                            If Me.Focused And _ShowFocus Then
                                Dim rctfocus As Rectangle = New Rectangle(rect.Left + pengap * _Borderwidth, rect.Top + pengap * _Borderwidth, rect.Width - pengap2 * _Borderwidth, rect.Height - pengap2 * _Borderwidth)
                                ControlPaint.DrawFocusRectangle(e.Graphics, rctfocus)
                            End If

                        Case ButtonStyles.Glass, ButtonStyles.Chrome, ButtonStyles.RoundedCorners
                            ' When focused, the outline uses _FocusBorderColor and passes True as
                            ' the fifth argument, the only DrawRoundRect call in OnPaint that
                            ' does; a dotted one-pixel ControlText outline is then drawn inset by
                            ' the border width. ChromeEffectPaint runs only on the unfocused path
                            ' in this state.
                            If Me.Focused And _ShowFocus Then
                                borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(borderColor, _Borderwidth))
                                If borderPen IsNot Nothing Then borderPen.Alignment = penalign
                                DrawRoundRect(e, lgBrush, borderPen, RectF2Rect(rect), True, _FocusBorderColor, True)
                                ' For the rounded styles the width and height shrink by four times
                                ' the border width, twice the left and top offset, so the cue is
                                ' centred: with _Borderwidth 3 it starts 6 pixels in and is 12
                                ' pixels smaller, leaving 6 on every side.
                                Dim rctfocus As Rectangle = New Rectangle(rect.Left + pengap * _Borderwidth, rect.Top + pengap * _Borderwidth, rect.Width - pengap * (pengap * _Borderwidth), rect.Height - pengap * (pengap * _Borderwidth))
                                Dim focusPen As Pen = New Pen(SystemColors.ControlText, 1)
                                focusPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                                focusPen.Alignment = penalign
                                DrawRoundRect(e, lgBrush, focusPen, rctfocus, False, _FocusBorderColor, False)
                                focusPen.Dispose()
                            Else
                                ChromeEffectPaint(e)
                                borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(borderColor, _Borderwidth))
                                If borderPen IsNot Nothing Then borderPen.Alignment = penalign
                                DrawRoundRect(e, lgBrush, borderPen, RectF2Rect(rect), False, Me.ForeColor, True)
                            End If
                            If Me._ButtonStyle = ButtonStyles.Chrome Then
                                ' The overlay is a resource image stretched from its full pixel
                                ' bounds onto rect, drawn after the outline so it lies over fill
                                ' and border. Within this case, Chrome and Glass differ from
                                ' RoundedCorners only by this overlay.
                                e.Graphics.DrawImage(CType(resources.GetObject("chrome"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("chrome"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                                e.Graphics.DrawImage(CType(resources.GetObject("glass"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("glass"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)

                            End If
                        Case ButtonStyles.ThreeLines3D
                            ' 3D and simple glass styles use the client rectangle, not the
                            ' padded rect. They take their color from the state's A color and
                            ' get no border pen or focus cue.
                            DrawThreeLines3DBorder(e.Graphics, ClientRectangle, _NormalColorA, False, Nothing)
                        Case ButtonStyles.TwoPixelSingle3D
                            DrawTwoPixelSingle3DBorder(e.Graphics, ClientRectangle, _NormalColorA, False, Nothing)
                        Case ButtonStyles.SimpleGlass
                            DrawGlassBorder(e.Graphics, ClientRectangle, _NormalColorA, False)
                    End Select

                Case SpecialButton.States.MouseOver

                    ' Hover colours come from _HoverColorA and _HoverColorB regardless of Checked;
                    ' the transparent-background flag is set the same way as in Normal.
                    If _GradientStyle = GradientStyles.None Then
                        If MyBase.BackColor.Equals(Color.Transparent) Then bHasTransparentBackground = True
                        lgBrush = New Drawing2D.LinearGradientBrush(rect, _HoverColorA, _HoverColorA, lgm)
                    Else
                        lgBrush = New Drawing2D.LinearGradientBrush(rect, _HoverColorA, _HoverColorB, lgm)
                    End If
                    Select Case _ButtonStyle
                        Case ButtonStyles.Rectangle
                            e.Graphics.FillRectangle(lgBrush, rect)
                            ChromeEffectPaint(e)

                            ' In the Rectangle style the plain border keeps _NormalBorderColor,
                            ' and DrawHoverBorder then draws the hover colour over the same
                            ' rectangle, so the hover border is the one seen on top.
                            borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(_NormalBorderColor, _Borderwidth))
                            If borderPen IsNot Nothing Then borderPen.Alignment = penalign

                            If borderPen IsNot Nothing Then e.Graphics.DrawRectangle(borderPen, RectF2Rect(rect))

                            Dim rctfocus As Rectangle = New Rectangle(rect.Left + pengap * _Borderwidth, rect.Top + pengap * _Borderwidth, rect.Width - pengap3 * _Borderwidth, rect.Height - pengap3 * _Borderwidth)
                            DrawHoverBorder(e.Graphics, RectF2Rect(rect), _HoverBorderColor)

                            If Me.Focused And _ShowFocus Then
                                rctfocus = New Rectangle(rect.Left + pengap * _Borderwidth, rect.Top + pengap * _Borderwidth, rect.Width - pengap2 * _Borderwidth, rect.Height - pengap2 * _Borderwidth)
                                ControlPaint.DrawFocusRectangle(e.Graphics, rctfocus)
                            End If


                        Case ButtonStyles.Glass, ButtonStyles.Chrome, ButtonStyles.RoundedCorners
                            ' On hover the rounded styles draw the same _HoverBorderColor outline
                            ' whether focused or not, adding the dotted cue only when focused;
                            ' ChromeEffectPaint is not called in this case.
                            borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(_HoverBorderColor, _Borderwidth))
                            If borderPen IsNot Nothing Then borderPen.Alignment = penalign
                            DrawRoundRect(e, lgBrush, borderPen, RectF2Rect(rect), False, _HoverBorderColor, True)
                            If Me.Focused And _ShowFocus Then
                                Dim rctfocus As Rectangle = New Rectangle(rect.Left + pengap * _Borderwidth, rect.Top + pengap * _Borderwidth, rect.Width - pengap * (pengap * _Borderwidth), rect.Height - pengap * (pengap * _Borderwidth))
                                Dim focusPen As Pen = New Pen(SystemColors.ControlText, 1)
                                focusPen.Alignment = penalign
                                focusPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                                DrawRoundRect(e, lgBrush, focusPen, rctfocus, False, _FocusBorderColor, False)
                                focusPen.Dispose()
                            End If
                            If Me._ButtonStyle = ButtonStyles.Chrome Then
                                e.Graphics.DrawImage(CType(resources.GetObject("chrome"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("chrome"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                                e.Graphics.DrawImage(CType(resources.GetObject("glass"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("glass"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)

                            End If
                        Case ButtonStyles.ThreeLines3D
                            DrawThreeLines3DBorder(e.Graphics, ClientRectangle, _HoverColorA, False, Nothing)
                        Case ButtonStyles.TwoPixelSingle3D
                            DrawTwoPixelSingle3DBorder(e.Graphics, ClientRectangle, _HoverColorA, False, Nothing)
                        Case ButtonStyles.SimpleGlass
                            DrawGlassBorder(e.Graphics, ClientRectangle, _HoverColorA, False)
                    End Select

                ' The Clicked state has no transparency check and no focus cue in any style.
                Case SpecialButton.States.Clicked
                    If _GradientStyle = GradientStyles.None Then
                        lgBrush = New Drawing2D.LinearGradientBrush(rect, _ClickedColorA, _ClickedColorA, lgm)
                    Else
                        lgBrush = New Drawing2D.LinearGradientBrush(rect, _ClickedColorA, _ClickedColorB, lgm)
                    End If


                    ' The pen is built before the style switch, so it exists even for the 3D and
                    ' simple glass styles that never draw with it; it is released with the brush
                    ' at the end of OnPaint.
                    borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(_ClickedBorderColor, _Borderwidth))
                    If borderPen IsNot Nothing Then borderPen.Alignment = penalign

                    Select Case _ButtonStyle
                        Case ButtonStyles.Rectangle

                            e.Graphics.FillRectangle(lgBrush, rect)
                            ChromeEffectPaint(e)
                            If borderPen IsNot Nothing Then e.Graphics.DrawRectangle(borderPen, RectF2Rect(rect))
                        Case ButtonStyles.Glass, ButtonStyles.Chrome, ButtonStyles.RoundedCorners
                            ' The rounded outline here is drawn in _HoverBorderColor, while the
                            ' pen carries _ClickedBorderColor.
                            DrawRoundRect(e, lgBrush, borderPen, RectF2Rect(rect), False, _HoverBorderColor, True)
                            If Me._ButtonStyle = ButtonStyles.Chrome Then
                                e.Graphics.DrawImage(CType(resources.GetObject("chrome"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("chrome"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                                e.Graphics.DrawImage(CType(resources.GetObject("glass"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("glass"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)

                            End If


                        Case ButtonStyles.ThreeLines3D
                            DrawThreeLines3DBorder(e.Graphics, ClientRectangle, _ClickedColorA, False, Nothing)
                        Case ButtonStyles.TwoPixelSingle3D
                            DrawTwoPixelSingle3DBorder(e.Graphics, ClientRectangle, _ClickedColorA, False, Nothing)
                        Case ButtonStyles.SimpleGlass
                            DrawGlassBorder(e.Graphics, ClientRectangle, _ClickedColorA, False)
                    End Select
            End Select

            ' And binds tighter than Or, so this reads: any caption, any image, any BackImage, or
            ' a checked radio button or checkbox that has a CheckedImage. GetPoints is called
            ' before the drawing below reads cPoint, bPoint and iPoint, and is skipped when none
            ' of these holds.
            If (sText.Length > 0) Or Not (Img Is Nothing) Or Not (Me.BackImage Is Nothing) Or ((_ControlStyle = eControlStyle.RadioButton) Or (_ControlStyle = eControlStyle.CheckBox)) And _Checked And Not (Me.CheckedImage Is Nothing) Then
                GetPoints()
            End If
            ' For a checked radio button or checkbox the checked image takes the place of the back
            ' image; if such a control has no CheckedImage, neither image is drawn.
            If (_ControlStyle = eControlStyle.RadioButton Or _ControlStyle = eControlStyle.CheckBox) And _Checked Then
                If Me.CheckedImage IsNot Nothing Then
                    e.Graphics.DrawImage(Me.CheckedImage, cPoint)
                End If
            ElseIf Me.BackImage IsNot Nothing Then
                ' Only None (drawn at bPoint at its own size) and Stretch (scaled to the whole
                ' control) are handled; other layouts draw no back image.
                If Me.BackgroundImageLayout = Windows.Forms.ImageLayout.None Then
                    e.Graphics.DrawImage(Me.BackImage, bPoint)
                ElseIf Me.BackgroundImageLayout = Windows.Forms.ImageLayout.Stretch Then
                    e.Graphics.DrawImage(Me.BackImage, 0, 0, Me.Width, Me.Height)

                End If
            End If

            If (Not (Img Is Nothing)) Then ' draw image
                ' A non-empty imgSrc means the image came from the ImageList, so it is scaled into
                ' an ImageSize box moved to iPoint. With ImageSize 16x16 and iPoint (5, 3), the
                ' destination is (5, 3, 16, 16) whatever the bitmap's own size; an Image property
                ' bitmap is drawn at iPoint without that box.
                If Not imgSrc.Equals(Rectangle.Empty) Then
                    imgSrc.Offset(iPoint)
                    e.Graphics.DrawImage(Img, imgSrc, New Rectangle(0, 0, Img.Width, Img.Height), GraphicsUnit.Pixel)
                Else
                    e.Graphics.DrawImage(Img, iPoint)
                End If

            End If ' end draw image

            If sText.Length > 0 Then
                ' Any exception while drawing the shadow or caption is caught and ignored, so
                ' painting still reaches the disposal and the checked frame below.
                Try
                    ''DROP SHADOW
                    If _TextDropShadow Then
                        Dim cRect As Rectangle = ClientRectangle
                        ' cRect is a copy of the client rectangle, so the shadow is offset by
                        ' the size on both axes without moving the main text.
                        cRect.Offset(New Point(_TextDropShadowSize, _TextDropShadowSize))
                        ' The shadow is drawn before the caption so the caption covers it; with
                        ' _TextDropShadowSize 2 the shadow's layout box starts at (2, 2) within
                        ' the client area.
                        Using shb As New SolidBrush(_TextShadowColor)
                            e.Graphics.DrawString(sText, MyBase.Font, shb, cRect, GetStringFormat(TextAlign))
                        End Using
                        cRect.Offset(New Point(_TextDropShadowSize * (-1), _TextDropShadowSize * (-1)))
                    End If
                    ' Re-applies the mnemonic choice to HotKeyFmt before the caption is drawn;
                    ' with UseMnemonic off the prefix is None.
                    If Me.UseMnemonic Then
                        If MyBase.ShowKeyboardCues Or Me.DesignMode Then
                            HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                        Else
                            HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                        End If
                    Else
                        HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
                    End If


                    ' Caption colour: Normal uses _CheckedForeColor for a checked radio button or
                    ' checkbox and ForeColor otherwise; MouseOver and Clicked both use
                    ' _HoverForeColor, and any other state keeps ForeColor.
                    Dim mClr As Color = Me.ForeColor
                    Select Case _State
                        Case States.Normal
                            If (_ControlStyle = eControlStyle.RadioButton Or _ControlStyle = eControlStyle.CheckBox) And _Checked Then
                                mClr = _CheckedForeColor

                            Else
                                mClr = Me.ForeColor

                            End If

                        Case States.MouseOver, States.Clicked
                            mClr = _HoverForeColor
                    End Select
                    ' Text is laid out in the whole client rectangle, not in the padded rect.
                    Using fb As New SolidBrush(mClr)
                        e.Graphics.DrawString(sText, MyBase.Font, fb, ClientRectangle, GetStringFormat(TextAlign))
                    End Using


                Catch ex As Exception

                End Try
            End If ' end text

        Else
            ' disabled
            If _GradientStyle = GradientStyles.None Then

                ' Disabled drawing uses the _Disabled colours whatever _State or Checked is, and,
                ' like Clicked, never sets the transparent-background flag.
                lgBrush = New Drawing2D.LinearGradientBrush(rect, _DisabledColorA, _DisabledColorA, lgm)

            Else
                lgBrush = New Drawing2D.LinearGradientBrush(rect, _DisabledColorA, _DisabledColorB, lgm)

            End If


            borderPen = IIf(_Borderwidth <= 0, Nothing, New Pen(_DisabledBorderColor, _Borderwidth))
            If borderPen IsNot Nothing Then borderPen.Alignment = penalign

            ' This branch draws no chrome effect and no focus cue; rounded outlines use ForeColor.
            Select Case _ButtonStyle
                Case ButtonStyles.Rectangle
                    e.Graphics.FillRectangle(lgBrush, rect)
                    If borderPen IsNot Nothing Then e.Graphics.DrawRectangle(borderPen, RectF2Rect(rect))
                Case ButtonStyles.Glass, ButtonStyles.Chrome, ButtonStyles.RoundedCorners
                    DrawRoundRect(e, lgBrush, borderPen, RectF2Rect(rect), False, Me.ForeColor, True)
                    If Me._ButtonStyle = ButtonStyles.Chrome Then
                        e.Graphics.DrawImage(CType(resources.GetObject("chrome"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("chrome"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                    ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                        e.Graphics.DrawImage(CType(resources.GetObject("glass"), Image), RectF2Rect(rect), RectF2Rect(CType(resources.GetObject("glass"), Image).GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)

                    End If

                Case ButtonStyles.ThreeLines3D
                    DrawThreeLines3DBorder(e.Graphics, ClientRectangle, _DisabledColorA, False, Nothing)
                Case ButtonStyles.TwoPixelSingle3D
                    DrawTwoPixelSingle3DBorder(e.Graphics, ClientRectangle, _DisabledColorA, False, Nothing)
                Case ButtonStyles.SimpleGlass
                    DrawGlassBorder(e.Graphics, ClientRectangle, _DisabledColorA, False)
            End Select

            ' Same condition as in the active branch: GetPoints runs only when one of the
            ' positioned items may be drawn.
            If (sText.Length > 0) Or (Not (Img Is Nothing)) Or (Not (Me.BackImage Is Nothing)) Or ((_ControlStyle = eControlStyle.RadioButton) Or (_ControlStyle = eControlStyle.CheckBox)) And _Checked And Not (Me.CheckedImage Is Nothing) Then
                GetPoints()
            End If

            If (_ControlStyle = eControlStyle.RadioButton Or _ControlStyle = eControlStyle.CheckBox) And _Checked Then
                If Me.CheckedImage IsNot Nothing Then
                    ' ControlPaint.DrawImageDisabled draws a greyed copy at the given point, using
                    ' the base back colour to choose its shading.
                    Call ControlPaint.DrawImageDisabled(e.Graphics, Me.CheckedImage, cPoint.X, cPoint.Y, MyBase.BackColor)
                End If
            ElseIf Me.BackImage IsNot Nothing Then
                If Me.BackgroundImageLayout = Windows.Forms.ImageLayout.None Then
                    Call ControlPaint.DrawImageDisabled(e.Graphics, Me.BackImage, bPoint.X, bPoint.Y, MyBase.BackColor)
                ElseIf Me.BackgroundImageLayout = Windows.Forms.ImageLayout.Stretch Then
                    Call ControlPaint.DrawImageDisabled(e.Graphics, Me.BackImage, 0, 0, MyBase.BackColor)

                End If
            End If

            If (Not (Img Is Nothing)) Then
                ' The button image is drawn greyed at iPoint at its own size; imgSrc plays no part
                ' in this branch.
                Call ControlPaint.DrawImageDisabled(e.Graphics, Img, iPoint.X, iPoint.Y, MyBase.BackColor)
            End If


            If sText.Length > 0 Then
                ' Unlike the active branch, prefixes are hidden here when keyboard cues are off
                ' outside design mode.
                If Me.UseMnemonic Then
                    If MyBase.ShowKeyboardCues Or Me.DesignMode Then
                        HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                    Else
                        HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Hide
                    End If
                Else
                    HotKeyFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
                End If
                ' Disabled text always uses _DisabledForeColor, gets no drop shadow and is not
                ' wrapped in the Try used by the active branch.
                Using db As New SolidBrush(_DisabledForeColor)
                    e.Graphics.DrawString(sText, MyBase.Font, db, ClientRectangle, GetStringFormat(TextAlign))
                End Using

            End If
        End If
        ' Brush and border pen are released here for both branches; each state case assigns
        ' borderPen at most once, so the pen disposed here is the only one created for the border.
        If lgBrush IsNot Nothing Then lgBrush.Dispose()
        If borderPen IsNot Nothing Then borderPen.Dispose()
        ' A black two-pixel frame marks a checked, enabled control when _CheckedBorder3D is set,
        ' drawn last so it lies over the caption and images. This test reads the Checked property,
        ' not the _Checked field.
        If (Me.Checked) And (_CheckedBorder3D) And (Me.Enabled) Then
            ' With a 100 by 30 client area the frame rectangle becomes 99 by 29, so its outline
            ' spans columns 0 to 99 and rows 0 to 29.
            Dim borderRect As System.Drawing.Rectangle = ClientRectangle
            ' DrawRectangle covers Width + 1 by Height + 1 pixels, so shrinking by one keeps
            ' the right and bottom edges inside the control.
            borderRect.Width = borderRect.Width - 1
            borderRect.Height = borderRect.Height - 1
            Using lPen As New Pen(Color.Black, 2)
                ' Centre alignment puts the two-pixel pen's width half inside and half outside the
                ' outline.
                lPen.Alignment = PenAlignment.Center
                e.Graphics.DrawRectangle(lPen, borderRect)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' FROM CString TO Color
    ''' </summary>
    Public Shared Function ConvertStringToColor(ByVal s As String) As Color
        Dim c As Color = Color.White

        ' The greedy pattern takes everything from the first '[' to the last ']' in s; for "Color
        ' [A=255,R=10,G=20,B=30]" it yields the bracketed part, and Substring then drops the two
        ' brackets.
        Dim r As New Regex("\[.*\]")
        Dim m As Match = r.Match(s)
        Dim colorText As String = m.ToString()
        colorText = colorText.Substring(1, colorText.Length - 2)
        ' ARGB form: the first four digit runs are read as alpha, red, green and blue in that
        ' order, so "A=255,R=10,G=20,B=30" gives FromArgb(255, 10, 20, 30). The letter labels
        ' themselves are not checked.
        If colorText.StartsWith("A=") Then

            r = New Regex("\d+")

            Dim matches As MatchCollection = r.Matches(colorText)

            c = Color.FromArgb(Int32.Parse(matches(0).ToString()), Int32.Parse(matches(1).ToString()), Int32.Parse(matches(2).ToString()), Int32.Parse(matches(3).ToString()))
        Else
            ' ConvertColorToString writes a known colour as its KnownColor number.
            Dim knownValue As Integer
            If Integer.TryParse(colorText, knownValue) Then
                c = Color.FromKnownColor(CType(knownValue, KnownColor))
            Else
                ' Text that is neither a whole number nor the ARGB form is looked up as a colour
                ' name, for example "Red".
                c = Color.FromName(colorText)
            End If
        End If

        Return c
    End Function
    ''' <summary>
    ''' Writes "Color [" then either the KnownColor number or "A=..,R=..,G=..,B=..", then "]", the
    ''' two forms ConvertStringToColor reads back. A colour built with FromArgb is not a known
    ''' colour even when its values match a named one, so it is written in ARGB form.
    ''' </summary>
    Public Shared Function ConvertColorToString(ByVal clr As Color) As String
        ' [{value}]
        Dim res As String = "Color ["
        If clr.IsKnownColor = True Then
            ' &= turns the integer into its decimal text, so the output holds the enum number
            ' inside the brackets rather than the colour's name.
            res &= CInt(clr.ToKnownColor())
        Else
            res += "A=" + clr.A.ToString() + ",R=" + clr.R.ToString() + ",G=" + clr.G.ToString() + ",B=" + clr.B.ToString()
        End If

        res += "]"
        Return res

    End Function
End Class
