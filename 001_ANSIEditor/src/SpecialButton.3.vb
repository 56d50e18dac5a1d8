' Paints a custom button that acts as a push button, check box or radio button, and provides
' shared helpers that turn colors and rectangles into strings and back. OnPaint reads the
' control's state fields, which are set outside this file. It first picks a palette from the
' enabled flag, the mouse state and the checked flag. It then builds one brush B and one pen P,
' and fills and borders the button in the chosen style. Images and text go on top, B and P are
' disposed, and a checked frame may be drawn last. The order matters: each layer paints over the
' one before it.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions

#End Region

Partial Public Class SpecialButton
    Inherits System.Windows.Forms.UserControl
    Implements IButtonControl

#Region "Variables"

#End Region

#Region " Rendering "

#Region " Painting Event "

    ''' <summary>
    ''' Runs two large branches, one for an active control and one for a disabled one. Each branch
    ''' paints the background, then positions and draws the images, then draws the text.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' This prefix setting is provisional. Before any text is drawn, it is set again using
        ' ShowKeyboardCues and DesignMode.
        If Me.UseMnemonic = True Then
            Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        Else
            Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        End If
        ' Starts false on every paint. It becomes true only in the Normal or MouseOver states,
        ' when there is no gradient and the base BackColor is Transparent.
        bHasTransparentBackground = False

        ' Set TextRenderingHint of Graphic
        e.Graphics.TextRenderingHint = _TextRenderingHint

        Dim B As Brush = Nothing
        Dim GradMode As LinearGradientMode
        Dim P As Pen = Nothing

        Dim ButtonText As String = Me.Text
        ' An empty Me.Text falls back to the base control's Text, so the label can still come from
        ' the base property.
        If ButtonText = "" Then ButtonText = MyBase.Text

        ' The background is painted before the clip is set below, so it is not limited to the
        ' rounded outline.
        Me.OnPaintBackground(e)

        ' Maps the control's own smoothing setting onto the Graphics object, with None mapped to
        ' Default. Any value not listed here leaves the Graphics setting unchanged.
        Select Case _SmoothingMode
            Case SmoothingMode.None
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
            Case SmoothingMode.HighSpeed
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            Case SmoothingMode.AntiAlias
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Case SmoothingMode.HighQuality
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        End Select

        ' clip drawing to the rounded outline
        Dim gp As GraphicsPath = Me.GetRoundedRectPath(Me.ClientRectangle, 1.0!)
        ' The path has a radius of 1, so later fills and borders are kept within the client area,
        ' with the corners only slightly trimmed.
        Using rgn As New Region(gp)
            e.Graphics.Clip = rgn
        End Using
        gp.Dispose()

        ' gradient type
        Select Case Me._GradientStyle
            ' GradientStyles.None has no matching mode and falls to Case Else, which gives
            ' Vertical. That causes no harm, because with None the brush is built from two equal
            ' colors and looks solid.
            Case GradientStyles.Horizontal
                GradMode = LinearGradientMode.Horizontal
            Case GradientStyles.Vertical
                GradMode = LinearGradientMode.Vertical
            Case GradientStyles.ForwardDiagonal
                GradMode = LinearGradientMode.ForwardDiagonal
            Case GradientStyles.BackwardDiagonal
                GradMode = LinearGradientMode.BackwardDiagonal
            Case Else
                GradMode = LinearGradientMode.Vertical
        End Select

        ' Gradients are drawn inside the drawing-region. As we are decorating the button with a pen, a gap around the edge can be
        ' left to simulate the way that plain windows buttons aling their gradient infill. 
        Dim rf As RectangleF = Me.AdjustRect(New RectangleF(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height), Me.Padding)

        ' a dramatic pen radius will shrink the drawing area considerably and hence dmage some drawblems with drop
        ' shadows and focus rectangles. Therefore, we define a bTolerance varibale that shrinks the rectangles just enough to keep
        ' the rounding well within the clip bounds but hide the flat drawing at the top of the bounds.
        Dim DrwTol As Integer = 2
        ' These multipliers scale the inset of the focus and hover rectangles with the border
        ' width. With a border width of 2, for example, the Rectangle focus box is moved 4 pixels
        ' in and made 6 pixels narrower and 6 pixels shorter.
        Dim FocRectAdj As Integer = 3
        Dim HoverAdj As Integer = 4

        Dim nColorA As Color
        Dim nColorB As Color
        Dim nBorderColor As Color

        ' Called before the state painting and whatever the enabled flag is, so everything painted
        ' afterwards can cover what it draws.
        CheckedBorder3DPaint(e)

        ' background painting should occur only when the control is enabled
        If Me._Active = True Then

            ' Only Normal, MouseOver and Clicked are handled. For any other state value nothing is
            ' filled, and B and P stay Nothing.
            Select Case Me._State

                Case States.Normal

                    nColorA = Me._NormalColorA
                    nColorB = Me._NormalColorB
                    nBorderColor = Me._NormalBorderColor

                    ' if the button is a checkbox then it will use the checked colors to draw the background
                    If (Me._ControlStyle = eControlStyle.RadioButton) Or (Me._ControlStyle = eControlStyle.CheckBox) Then
                        ' The checked palette replaces the normal colors only in the Normal state.
                        ' Hover and clicked colors always take priority over it.
                        If Me._Checked = True Then
                            nColorA = Me._CheckedColorA
                            nColorB = Me._CheckedColorB
                            nBorderColor = Me._CheckedBorderColor
                        End If
                    End If


                    If Me._GradientStyle = GradientStyles.None Then
                        If MyBase.BackColor.Equals(Color.Transparent) Then
                            bHasTransparentBackground = True
                        End If
                        ' Passing the same color twice turns the gradient brush into a solid fill.
                        B = New LinearGradientBrush(rf, nColorA, nColorA, GradMode)
                    Else
                        B = New LinearGradientBrush(rf, nColorA, nColorB, GradMode)
                    End If

                    Select Case Me._ButtonStyle

                        Case ButtonStyles.Rectangle

                            ' A border width of zero or less gives no pen at all. A center-aligned
                            ' pen lies half inside and half outside rf.
                            If _Borderwidth > 0 Then
                                P = New Pen(nBorderColor, _Borderwidth)
                                P.Alignment = PenAlignment.Center
                            Else
                                P = Nothing
                            End If

                            ' The order is fill, then chrome effect, then border, then focus box,
                            ' so each later layer stays visible.
                            e.Graphics.FillRectangle(B, rf)
                            ChromeEffectPaint(e)

                            ' if a border is to be drawn.
                            If Not P Is Nothing Then
                                e.Graphics.DrawRectangle(P, Me.RectF2Rect(rf))
                            End If ' Not P Is Nothing Then

                            ' draw focus rectangle for this style
                            If Me.Focused = True And Me._ShowFocus = True Then
                                ' Example: if rf is (3,3,94,24) and the border width is 1, the
                                ' focus box is (5,5,91,21). Its left and top edges move in by 2,
                                ' and its width and height shrink by 3.
                                Dim fr As New Rectangle( _
                             rf.Left + (DrwTol * Me._Borderwidth), _
                             rf.Top + (DrwTol * Me._Borderwidth), _
                             rf.Width - (FocRectAdj * Me._Borderwidth), _
                             rf.Height - (FocRectAdj * Me._Borderwidth))

                                ControlPaint.DrawFocusRectangle(e.Graphics, fr)
                            End If

                        Case ButtonStyles.Chrome, _
                             ButtonStyles.Glass, _
                             ButtonStyles.RoundedCorners

                            ' In the rounded styles with focus shown, DrawRoundRect gets the focus
                            ' border color, and a dotted inner outline is drawn on top of the
                            ' result.
                            If Me.Focused = True And Me._ShowFocus = True Then
                                If _Borderwidth > 0 Then
                                    P = New Pen(nBorderColor, _Borderwidth)
                                    P.Alignment = PenAlignment.Center
                                Else
                                    P = Nothing
                                End If
                                Me.DrawRoundRect( _
                                    e, B, P, Me.RectF2Rect(rf), _
                                    Me._Radius, True, Me._FocusBorderColor, True)

                                ' Here the size shrinks by four times the border width while the
                                ' offset is twice the border width, so the inset is equal on every
                                ' side. With a width of 2, rf (3,3,94,24) becomes (7,7,86,16).
                                Dim fr As New Rectangle( _
                                    rf.Left + (DrwTol * Me._Borderwidth), _
                                    rf.Top + (DrwTol * Me._Borderwidth), _
                                    rf.Width - (DrwTol * (DrwTol * Me._Borderwidth)), _
                                    rf.Height - (DrwTol * (DrwTol * Me._Borderwidth)))
                                Dim PFocus As New Pen(SystemColors.ControlText, 1.0!)
                                PFocus.DashStyle = DashStyle.Dot
                                PFocus.Alignment = PenAlignment.Center
                                ' The radius is reduced by one so the dotted inner outline follows
                                ' the outer rounded border inside it.
                                Me.DrawRoundRect(e, B, PFocus, fr, Me._Radius - 1, False, Me._FocusBorderColor, False)
                            Else
                                ' Without focus, the chrome effect is painted before the rounded
                                ' shape. DrawRoundRect is then given ForeColor as its color
                                ' argument.
                                ChromeEffectPaint(e)

                                If Me._Borderwidth > 0 Then
                                    P = New Pen(nBorderColor, Me._Borderwidth)
                                    P.Alignment = PenAlignment.Center
                                Else
                                    P = Nothing
                                End If

                                Me.DrawRoundRect(e, B, P, Me.RectF2Rect(rf), Me._Radius, False, Me.ForeColor, True)
                            End If

                            ' The Chrome and Glass bitmaps are scaled from their full pixel bounds
                            ' to fill rf. This overlays the shape just drawn.
                            If Me._ButtonStyle = ButtonStyles.Chrome Then
                                e.Graphics.DrawImage( _
                                    My.Resources.chrome, Me.RectF2Rect(rf), _
                                    Me.RectF2Rect(My.Resources.chrome.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                                e.Graphics.DrawImage( _
                                    My.Resources.glass, Me.RectF2Rect(rf), _
                                    Me.RectF2Rect(My.Resources.glass.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            End If

                        ' The 3D and SimpleGlass styles do not use B or P. They draw on the whole
                        ' ClientRectangle using only the first color of the state.
                        Case ButtonStyles.ThreeLines3D
                            Me.DrawThreeLines3DBorder(e.Graphics, Me.ClientRectangle, Me._NormalColorA, False, Nothing)

                        Case ButtonStyles.TwoPixelSingle3D
                            Me.DrawTwoPixelSingle3DBorder(e.Graphics, Me.ClientRectangle, Me._NormalColorA, False, Nothing)

                        Case ButtonStyles.SimpleGlass
                            Me.DrawGlassBorder(e.Graphics, Me.ClientRectangle, Me._NormalColorA, False)

                    End Select

                Case States.MouseOver
                    If Me._GradientStyle = GradientStyles.None Then
                        If MyBase.BackColor.Equals(Color.Transparent) Then
                            bHasTransparentBackground = True
                        End If
                        ' As in the Normal state, a missing gradient marks a transparent base
                        ' BackColor and fills with a single hover color.
                        B = New LinearGradientBrush(rf, Me._HoverColorA, Me._HoverColorA, GradMode)
                    Else
                        B = New LinearGradientBrush(rf, Me._HoverColorA, Me._HoverColorB, GradMode)
                    End If

                    Select Case Me._ButtonStyle

                        Case ButtonStyles.Rectangle
                            e.Graphics.FillRectangle(B, rf)
                            ChromeEffectPaint(e)

                            If _Borderwidth > 0 Then
                                ' In the hover state the Rectangle style keeps the normal border
                                ' color. The hover color is applied by DrawHoverBorder afterwards,
                                ' on top of that border.
                                P = New Pen(Me._NormalBorderColor, CSng(Me._Borderwidth))
                                P.Alignment = PenAlignment.Center
                            Else
                                P = Nothing
                            End If

                            ' if a border is to be drawn.
                            If Not P Is Nothing Then
                                e.Graphics.DrawRectangle(P, Me.RectF2Rect(rf))
                            End If 'not p is nothing then
                            Dim fr As New Rectangle( _
                                rf.Left + (DrwTol * Me._Borderwidth), _
                                rf.Top + (DrwTol * Me._Borderwidth), _
                                rf.Width - (HoverAdj * Me._Borderwidth), _
                                rf.Height - (HoverAdj * Me._Borderwidth))

                            ' The hover border is drawn after the plain border, so it is visible
                            ' over it. The radius is passed even for the Rectangle style.
                            DrawHoverBorder(e.Graphics, Me.RectF2Rect(rf), Me._Radius, Me._HoverBorderColor)

                            If Me.Focused = True And Me._ShowFocus = True Then
                                fr = New Rectangle( _
                                    rf.Left + (DrwTol * Me._Borderwidth), _
                                    rf.Top + (DrwTol * Me._Borderwidth), _
                                    rf.Width - (FocRectAdj * Me._Borderwidth), _
                                    rf.Height - (FocRectAdj * Me._Borderwidth))

                                ControlPaint.DrawFocusRectangle(e.Graphics, fr)
                            End If
                        Case ButtonStyles.Chrome, _
                             ButtonStyles.Glass, _
                             ButtonStyles.RoundedCorners
                            If Me._Borderwidth > 0 Then
                                ' In the rounded styles the pen takes the hover border color. The
                                ' focus outline is added only after the shape has been drawn.
                                P = New Pen(Me._HoverBorderColor, Me._Borderwidth)
                                P.Alignment = PenAlignment.Center
                            Else
                                P = Nothing
                            End If

                            Me.DrawRoundRect(e, B, P, Me.RectF2Rect(rf), Me._Radius, False, Me._HoverBorderColor, True)
                            If Me.Focused = True And Me._ShowFocus = True Then

                                Dim rf2 As New Rectangle( _
                                    rf.Left + (DrwTol * Me._Borderwidth), _
                                    rf.Top + (DrwTol * Me._Borderwidth), _
                                    rf.Width - (DrwTol * (DrwTol * Me._Borderwidth)), _
                                    rf.Height - (DrwTol * (DrwTol * Me._Borderwidth)))
                                Dim P2 As New Pen(SystemColors.ControlText, 1.0!)
                                P2.Alignment = PenAlignment.Center
                                P2.DashStyle = DashStyle.Dot
                                Me.DrawRoundRect(e, B, P2, rf2, Me._Radius - 1, False, Me._FocusBorderColor, False)

                            End If
                            If Me._ButtonStyle = ButtonStyles.Chrome Then
                                e.Graphics.DrawImage( _
                                    My.Resources.chrome, Me.RectF2Rect(rf), _
                                    Me.RectF2Rect(My.Resources.chrome.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                                e.Graphics.DrawImage( _
                                    My.Resources.glass, Me.RectF2Rect(rf), _
                                    Me.RectF2Rect(My.Resources.glass.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            End If

                        Case ButtonStyles.ThreeLines3D
                            Me.DrawThreeLines3DBorder(e.Graphics, Me.ClientRectangle, Me._HoverColorA, False, Nothing)

                        Case ButtonStyles.TwoPixelSingle3D
                            Me.DrawTwoPixelSingle3DBorder(e.Graphics, Me.ClientRectangle, Me._HoverColorA, False, Nothing)

                        Case ButtonStyles.SimpleGlass
                            Me.DrawGlassBorder(e.Graphics, Me.ClientRectangle, Me._HoverColorA, False)

                    End Select

                ' In the Clicked state the focus box is never drawn, and the pen is created once,
                ' before the style is chosen.
                Case States.Clicked
                    If Me._GradientStyle = GradientStyles.None Then
                        B = New LinearGradientBrush(rf, Me._ClickedColorA, Me._ClickedColorA, GradMode)
                    Else
                        B = New LinearGradientBrush(rf, Me._ClickedColorA, Me._ClickedColorB, GradMode)
                    End If

                    If Me._Borderwidth > 0 Then
                        P = New Pen(Me._ClickedBorderColor, Me._Borderwidth)
                        P.Alignment = PenAlignment.Center
                    Else
                        P = Nothing
                    End If

                    Select Case Me._ButtonStyle

                        Case ButtonStyles.Rectangle
                            e.Graphics.FillRectangle(B, rf)
                            ChromeEffectPaint(e)

                            ' If a null pen object indicates a thickness of zero then no border will be drawn
                            If Not P Is Nothing Then
                                e.Graphics.DrawRectangle(P, Me.RectF2Rect(rf))
                            End If 'not p is nothing

                        Case ButtonStyles.Chrome, _
                             ButtonStyles.Glass, _
                             ButtonStyles.RoundedCorners
                            ' The first brush is replaced with one built from the same clicked
                            ' colors and mode. This happens only when a gradient is set.
                            If Me._GradientStyle <> GradientStyles.None Then
                                B.Dispose()
                                B = New LinearGradientBrush(rf, Me._ClickedColorA, Me._ClickedColorB, GradMode)
                            End If

                            ' The border color argument here is the hover border color, not the
                            ' clicked one. The pen P still carries the clicked border color.
                            Me.DrawRoundRect(e, B, P, Me.RectF2Rect(rf), _
                        Me._Radius, False, Me._HoverBorderColor, True)

                            If Me._ButtonStyle = ButtonStyles.Chrome Then
                                e.Graphics.DrawImage( _
                                   My.Resources.chrome, Me.RectF2Rect(rf), _
                                   Me.RectF2Rect(My.Resources.chrome.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                                e.Graphics.DrawImage( _
                                    My.Resources.glass, Me.RectF2Rect(rf), _
                                    Me.RectF2Rect(My.Resources.glass.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                            End If

                        Case ButtonStyles.ThreeLines3D
                            Me.DrawThreeLines3DBorder(e.Graphics, Me.ClientRectangle, Me._ClickedColorA, False, Nothing)

                        Case ButtonStyles.TwoPixelSingle3D
                            Me.DrawTwoPixelSingle3DBorder(e.Graphics, Me.ClientRectangle, Me._ClickedColorA, False, Nothing)

                        Case ButtonStyles.SimpleGlass
                            Me.DrawGlassBorder(e.Graphics, Me.ClientRectangle, Me._ClickedColorA, False)

                    End Select

            End Select ' **** SecondSelectCase = Me._state

            ' vary these conditions to decide whether cords have to be found for the various components
            If (ButtonText.Length > 0 Or _
                Not Me.Image Is Nothing Or _
                Not Me.BackImage Is Nothing Or _
                (Me._ControlStyle = eControlStyle.CheckBox Or Me._ControlStyle = eControlStyle.RadioButton) _
                And Me._Checked = True And Not Me.CheckedImage Is Nothing) _
            Then
                ' Because And binds more tightly than Or, the last clause counts only for a
                ' checked CheckBox or RadioButton that has a CheckedImage. GetPoints is skipped
                ' when there is no text and none of the images exist.
                GetPoints()
            End If

            ' For a checked check box or radio button, the CheckedImage replaces the back image,
            ' so the back image is not drawn at all while the control is checked.
            If (Me._ControlStyle = eControlStyle.CheckBox Or Me._ControlStyle = eControlStyle.RadioButton) And Me._Checked = True Then
                If Not Me.CheckedImage Is Nothing Then e.Graphics.DrawImage(Me.CheckedImage, cPoint)
            Else
                If Me.BackImage IsNot Nothing Then
                    ' Only the None and Stretch layouts draw the back image. Tile, Center and Zoom
                    ' draw nothing here.
                    If Me.BackgroundImageLayout = ImageLayout.None Then
                        e.Graphics.DrawImage(Me.BackImage, bPoint)
                    ElseIf Me.BackgroundImageLayout = ImageLayout.Stretch Then
                        ' Stretch scales the image to the whole control size, ignoring any point
                        ' computed for it.
                        e.Graphics.DrawImage(Me.BackImage, 0, 0, Me.Width, Me.Height)
                    End If
                End If
            End If

            ' draw control image
            If Me.Image IsNot Nothing Then e.Graphics.DrawImage(Me.Image, iPoint)

            ' The text is drawn last, over every image and fill. If drawing fails, the exception
            ' is caught and ignored so the paint call still finishes.
            If ButtonText.Length > 0 Then
                Try

                    ' show shadow
                    If Me._TextDropShadow = True Then
                        ' The shadow is the same text shifted right and down by the shadow size. A
                        ' size of 2 draws it from (2,2) in the shadow color, under the real text.
                        Dim rfSh As RectangleF = Me.ClientRectangle
                        rfSh.Offset(New Drawing.Point(Me._TextDropShadowSize, Me._TextDropShadowSize))
                        Using shb As New SolidBrush(Me._TextShadowColor)
                            e.Graphics.DrawString(ButtonText, Font, shb, rfSh, Me.GetStringFormat(Me.TextAlign))
                        End Using
                        rfSh.Offset(New Drawing.Point(Me._TextDropShadowSize * (-1), Me._TextDropShadowSize * (-1)))
                    End If

                    If Me.UseMnemonic Then
                        ' Show underlines the mnemonic. Hide removes the ampersand without
                        ' underlining it. None prints the ampersand as a literal character.
                        If Me.ShowKeyboardCues Or Me.DesignMode Then
                            Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                        Else
                            Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Hide
                        End If
                    Else
                        Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
                    End If

                    Dim ForeCol As Color = Me.ForeColor
                    ' Clicked and MouseOver share the hover text color. Only a checked check box
                    ' or radio button in the Normal state uses the checked text color.
                    Select Case Me._State
                        Case States.Normal
                            If (Me._ControlStyle = eControlStyle.CheckBox Or Me._ControlStyle = eControlStyle.RadioButton) And Me._Checked = True _
                            Then
                                ForeCol = Me._CheckedForeColor
                            Else
                                ForeCol = Me.ForeColor
                            End If

                        Case States.Clicked
                            ForeCol = Me._HoverForeColor
                        Case States.MouseOver
                            ForeCol = Me._HoverForeColor
                    End Select
                    Using fb As New SolidBrush(ForeCol)
                        ' The text is laid out on the full ClientRectangle, not on the padded rf.
                        ' GetStringFormat supplies the alignment.
                        e.Graphics.DrawString(ButtonText, Me.Font, fb, Me.ClientRectangle, Me.GetStringFormat(Me.TextAlign))
                    End Using

                Catch ex As Exception
                End Try
            End If

        Else

            ' the control is disabled

            If Me._GradientStyle = GradientStyles.None Then
                ' When the control is disabled, there is no hover, click or focus painting. Every
                ' style uses the disabled palette and border color.
                B = New LinearGradientBrush(rf, Me._DisabledColorA, Me._DisabledColorA, GradMode)
            Else
                B = New LinearGradientBrush(rf, Me._DisabledColorA, Me._DisabledColorB, GradMode)
            End If

            If Me._Borderwidth > 0 Then
                P = New Pen(Me._DisabledBorderColor, Me._Borderwidth)
                P.Alignment = PenAlignment.Center
            Else
                P = Nothing
            End If

            ' This has the same style dispatch as the active branch, without the chrome effect,
            ' the hover border or the focus outline.
            Select Case Me._ButtonStyle

                Case ButtonStyles.Rectangle

                    e.Graphics.FillRectangle(B, rf)
                    ' If a null pen object indicates a thickness of zero then no border will be drawn
                    If Not P Is Nothing Then
                        e.Graphics.DrawRectangle(P, Me.RectF2Rect(rf))
                    End If ' ****** If Not P Is Nothing Then

                Case ButtonStyles.Chrome, _
                     ButtonStyles.Glass, _
                     ButtonStyles.RoundedCorners

                    Me.DrawRoundRect( _
                        e, B, P, Me.RectF2Rect(rf), Me._Radius, False, Me.ForeColor, True)

                    If Me._ButtonStyle = ButtonStyles.Chrome Then
                        e.Graphics.DrawImage( _
                            My.Resources.chrome, Me.RectF2Rect(rf), _
                            Me.RectF2Rect(My.Resources.chrome.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                    ElseIf Me._ButtonStyle = ButtonStyles.Glass Then
                        e.Graphics.DrawImage( _
                           My.Resources.glass, Me.RectF2Rect(rf), _
                            Me.RectF2Rect(My.Resources.glass.GetBounds(GraphicsUnit.Pixel)), GraphicsUnit.Pixel)
                    End If

                Case ButtonStyles.ThreeLines3D
                    Me.DrawThreeLines3DBorder(e.Graphics, Me.ClientRectangle, Me._DisabledColorA, False, Nothing)

                Case ButtonStyles.TwoPixelSingle3D
                    Me.DrawTwoPixelSingle3DBorder(e.Graphics, Me.ClientRectangle, Me._DisabledColorA, False, Nothing)

                Case ButtonStyles.SimpleGlass
                    Me.DrawGlassBorder(e.Graphics, Me.ClientRectangle, Me._DisabledColorA, False)

            End Select


            ' vary these conditions to decide whether cords have to be found for the various components
            If (ButtonText.Length > 0 Or _
                Not Me.Image Is Nothing Or _
                Not Me.BackImage Is Nothing Or _
                (Me._ControlStyle = eControlStyle.CheckBox Or Me._ControlStyle = eControlStyle.RadioButton) _
                And Me._Checked = True And Not Me.CheckedImage Is Nothing) _
            Then
                GetPoints()
            End If

            If (Me._ControlStyle = eControlStyle.CheckBox Or Me._ControlStyle = eControlStyle.RadioButton) And Me._Checked = True Then
                ' ControlPaint.DrawImageDisabled draws a greyed copy at the given point, using the
                ' base BackColor as the background it is tuned for.
                If Not Me.CheckedImage Is Nothing Then ControlPaint.DrawImageDisabled(e.Graphics, Me.CheckedImage, Me.cPoint.X, Me.cPoint.Y, MyBase.BackColor)
            Else
                If Me.BackImage IsNot Nothing Then
                    If Me.BackgroundImageLayout = ImageLayout.None Then
                        ControlPaint.DrawImageDisabled(e.Graphics, Me.BackImage, Me.bPoint.X, Me.bPoint.Y, MyBase.BackColor)
                    ElseIf Me.BackgroundImageLayout = ImageLayout.Stretch Then
                        ' DrawImageDisabled takes only a position, so with Stretch the disabled
                        ' back image is drawn at the origin at its own size.
                        ControlPaint.DrawImageDisabled(e.Graphics, Me.BackImage, 0, 0, MyBase.BackColor)
                    End If
                End If
            End If
            ' draw control image
            If Me.Image IsNot Nothing Then ControlPaint.DrawImageDisabled(e.Graphics, Me.Image, Me.iPoint.X, Me.iPoint.Y, MyBase.BackColor)


            ' The disabled text has no drop shadow and no exception guard. It is drawn with the
            ' disabled text color.
            If ButtonText.Length > 0 Then
                If Me.UseMnemonic Then
                    If Me.ShowKeyboardCues Or Me.DesignMode Then
                        Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    Else
                        Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Hide
                    End If
                Else
                    Me.HotKeyFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
                End If

                Using db As New SolidBrush(Me._DisabledForeColor)
                    e.Graphics.DrawString(ButtonText, Me.Font, db, Me.ClientRectangle, Me.GetStringFormat(Me.TextAlign))
                End Using
            End If


        End If
        ' Either object can be Nothing: P when there is no border width or in the 3D styles, and B
        ' when the state matched no case. The checks cover both.
        If B IsNot Nothing Then B.Dispose()
        If P IsNot Nothing Then P.Dispose()
        ' when the radiobutton is checked , a thick Black border is drawn inside the control to give a radiobutton like effect.
        If Me.Checked = True And Me._CheckedBorder3D = True And Me.Enabled = True Then
            ' This frame depends on Checked and Enabled rather than the internal active flag. It
            ' is drawn after everything else, so it lies over the text and images.
            Dim rectf As Rectangle = Me.ClientRectangle
            ' The 2-pixel pen is centred on the outline, so the rectangle is reduced by one. A 100
            ' x 30 control gives a 99 x 29 rectangle.
            rectf.Width = rectf.Width - 1
            rectf.Height = rectf.Height - 1
            Using pn As New Pen(Color.Black, 2.0!)
                pn.Alignment = PenAlignment.Center
                e.Graphics.DrawRectangle(pn, rectf)
            End Using
        End If

    End Sub

#End Region

#Region "Drawing and Other Methods"

#Region " Miscellaneous function procedures "


    ''' <summary>
    ''' Inverse of ConvertColorToString. For example, "Color [A=255, R=10, G=20, B=30]" gives
    ''' FromArgb(255,10,20,30), and "Color [White]" gives Color.FromName("White").
    ''' </summary>
    Public Shared Function ConvertStringToColor(ByVal s As String) As Color
        ' This function accepts a string of the form Color [A=255, R=0, G=0, B=0] or
        ' Color [White] and returns the corresponding Color object.

        Dim clr As Color = Color.White

        ' Create a Regular Expression to match the part in square brackets.
        Dim RegularExpressionObject As New Regex("\[.*\]")

        ' Match the pattern in the string.
        Dim MatchObject As Match = RegularExpressionObject.Match(s)
        ' The greedy pattern takes everything from the first "[" to the last "]". If there is no
        ' bracket, the match is an empty string and the Substring call below throws.
        Dim ob As String = MatchObject.ToString()
        ' Removes the surrounding brackets, leaving "A=..." or a color name.
        ob = ob.Substring(1, ob.Length - 2)

        ' Now if the color is not a KnownColor then we will find the values for A, R ,G, B
        If ob.StartsWith("A=") Then
            ' Create a Regular Expression to select just the numeric characters i.e. A,R,G,B values
            RegularExpressionObject = New Regex("\d+")

            ' Get the matched values
            Dim mColl As MatchCollection = RegularExpressionObject.Matches(ob)
            ' The first four digit runs are taken in order A, R, G, B. Fewer than four runs throws
            ' on indexing, and values above 255 make FromArgb throw.
            clr = Color.FromArgb(Integer.Parse(mColl(0).ToString()), Integer.Parse(mColl(1).ToString()), Integer.Parse(mColl(2).ToString()), Integer.Parse(mColl(3).ToString()))
        Else
            ' we know that now the colorString represents a KnownColor so we have to convert it into the respective member of the KnownColor enumeration and then find
            ' the corresponding A, R, G, B values.

            ' Here we use the FromName method and pass the enumeration member as string parameter
            ' FromName Method Creates a Color structure from the specified name of a predefined color.
            clr = Color.FromName(ob)
        End If

        Return clr
    End Function

    ''' <summary>
    ''' A known color, including system colors, is written by name, such as "Color [White]". Any
    ''' other color is written as "Color [A=255,R=10,G=20,B=30]". Both forms are read back by
    ''' ConvertStringToColor.
    ''' </summary>
    Public Shared Function ConvertColorToString(ByVal clr As Color) As String

        Dim sColor As String = "Color ["
        If clr.IsKnownColor = True Then
            ' ToKnownColor gives the enum name, which Color.FromName accepts when reading the
            ' string back.
            sColor = sColor & clr.ToKnownColor.ToString()
        Else
            ' We have only to show the ARGB values.
            sColor += "A=" & clr.A.ToString() + ",R=" & clr.R.ToString() + ",G=" & clr.G.ToString() + ",B=" & clr.B.ToString()
        End If

        ' Append the closing square bracket.
        sColor += "]"
        Return sColor

    End Function

    ''' <summary>
    ''' Reads the first four digit runs as X, Y, Width and Height. For example,
    ''' "{X=10,Y=20,Width=30,Height=40}" gives (10,20,30,40).
    ''' </summary>
    Public Shared Function ConvertStringToRectangle(ByVal str As String) As Rectangle
        Dim R As New Rectangle()
        ' Create a Regular Expression to select just the numeric characters i.e. X,Y,Width and Height values
        Dim regEx As New Regex("\d+")
        ' Get the matched values
        Dim mColl As MatchCollection = regEx.Matches(str)
        ' The pattern has no minus sign, so "X=-5" is read as 5. A string with fewer than four
        ' numbers throws when the missing match is indexed.
        R.X = Integer.Parse(mColl(0).ToString())
        R.Y = Integer.Parse(mColl(1).ToString())
        R.Width = Integer.Parse(mColl(2).ToString())
        R.Height = Integer.Parse(mColl(3).ToString())
        Return R
    End Function

#End Region

#End Region

#End Region

#Region "Properties"

#End Region


End Class
