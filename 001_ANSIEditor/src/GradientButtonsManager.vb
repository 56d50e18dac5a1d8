' Gives Button and RadioButton controls gradient background images that follow their hover,
' enabled and checked state, and converts colors between RGB and HSL. UpdateButton builds an image
' set for a control and stores it in the control's Tag, keeping any earlier Tag value in OrgTag.
' It then picks the starting image and attaches the shared event handlers. Those handlers only
' swap BackgroundImage among the stored images, so UpdateButton must run on a control before any
' of its events fire.
Imports System.Drawing
Imports System.Windows.Forms

Public Class GradientButtonsManager
    ''' <summary>
    ''' One set per control, kept in its Tag; OrgTag keeps the Tag value the control had before its
    ''' first update, so repeated updates never lose it.
    ''' </summary>
    Public Class BtnImgs
        Public DefaultImage As Bitmap = Nothing
        Public DisabledImage As Bitmap = Nothing
        Public ActiveImage As Bitmap = Nothing
        Public CheckedImage As Bitmap = Nothing
        Public OrgTag As Object = Nothing
    End Class

    ''' <summary>
    ''' Controls other than Button and RadioButton are left untouched; calling again on the same
    ''' control rebuilds every image and disposes the previous set.
    ''' </summary>
    Public Shared Sub UpdateButton(ByRef Btn As Control, ByVal fromCol As Color, ByVal toCol As Color)
        If Btn Is Nothing Then Exit Sub
        If TypeOf Btn Is Button Or TypeOf Btn Is RadioButton Then

            ' Each handler is removed before it is added, so repeated calls leave exactly one
            ' subscription per event instead of stacking duplicates.
            RemoveHandler Btn.MouseEnter, AddressOf BtnMouseenterUpd
            AddHandler Btn.MouseEnter, AddressOf BtnMouseenterUpd
            RemoveHandler Btn.MouseLeave, AddressOf BtnMouseleaveUpd
            AddHandler Btn.MouseLeave, AddressOf BtnMouseleaveUpd
            RemoveHandler Btn.EnabledChanged, AddressOf BtnMouseEnabledUpd
            AddHandler Btn.EnabledChanged, AddressOf BtnMouseEnabledUpd
            If TypeOf Btn Is RadioButton Then
                RemoveHandler CType(Btn, RadioButton).CheckedChanged, AddressOf BtnCheckedChangedUpd
                AddHandler CType(Btn, RadioButton).CheckedChanged, AddressOf BtnCheckedChangedUpd
            End If
            Dim mybtnimgs As New BtnImgs
            ' The resting and hover images use the same two colors in opposite order, so hovering
            ' visually flips the gradient.
            mybtnimgs.DefaultImage = InterfaceRoutines.CreateBGImageForControl(Btn, toCol, fromCol, Drawing2D.LinearGradientMode.Vertical, 0, 1)
            mybtnimgs.ActiveImage = InterfaceRoutines.CreateBGImageForControl(Btn, fromCol, toCol, Drawing2D.LinearGradientMode.Vertical, 0, 1)
            ' The disabled image is a fixed dark-to-mid grey gradient, independent of the colors
            ' passed in.
            mybtnimgs.DisabledImage = InterfaceRoutines.CreateBGImageForControl(Btn, Color.FromArgb(&HFF, &H40, &H40, &H40), Color.FromArgb(&HFF, &H80, &H80, &H80), Drawing2D.LinearGradientMode.Vertical, 0, 1)
            If TypeOf Btn Is RadioButton Then
                ' Only radio buttons get a checked image, drawn with the hover colors plus a
                ' yellow color and the control's flat border size as extra arguments.
                mybtnimgs.CheckedImage = InterfaceRoutines.CreateBGImageForControl(Btn, fromCol, toCol, Drawing2D.LinearGradientMode.Vertical, ColorTranslator.ToOle(Color.Yellow), CType(Btn, RadioButton).FlatAppearance.BorderSize)
            End If
            ' If Tag already holds a BtnImgs, this is a repeat call, so its OrgTag is carried
            ' forward rather than nesting the old set inside the new one.
            Dim oldimgs As BtnImgs = TryCast(Btn.Tag, BtnImgs)
            If oldimgs IsNot Nothing Then mybtnimgs.OrgTag = oldimgs.OrgTag Else mybtnimgs.OrgTag = Btn.Tag
            Btn.Tag = mybtnimgs
            If Btn.Enabled Then
                If TypeOf Btn Is Button Then
                    ' Controls laid out ImageAboveText rest on the hover image, and the mouse
                    ' handlers skip them, so their look never changes on hover.
                    If CType(Btn, Button).TextImageRelation = TextImageRelation.ImageAboveText Then Btn.BackgroundImage = mybtnimgs.ActiveImage Else Btn.BackgroundImage = mybtnimgs.DefaultImage
                ElseIf TypeOf Btn Is RadioButton Then
                    If CType(Btn, RadioButton).Checked Then
                        Btn.BackgroundImage = mybtnimgs.CheckedImage
                    Else
                        If CType(Btn, RadioButton).TextImageRelation = TextImageRelation.ImageAboveText Then Btn.BackgroundImage = mybtnimgs.ActiveImage Else Btn.BackgroundImage = mybtnimgs.DefaultImage
                    End If
                End If
            Else
                Btn.BackgroundImage = mybtnimgs.DisabledImage
            End If
            Btn.BackgroundImageLayout = ImageLayout.Stretch
            ' The old bitmaps are disposed only after the control has switched to the new set, so
            ' BackgroundImage never refers to a disposed image.
            If oldimgs IsNot Nothing Then DisposeImgs(oldimgs)
        End If
    End Sub
    Private Shared Sub DisposeImgs(ByVal imgs As BtnImgs)
        If imgs.DefaultImage IsNot Nothing Then imgs.DefaultImage.Dispose()
        If imgs.DisabledImage IsNot Nothing Then imgs.DisabledImage.Dispose()
        If imgs.ActiveImage IsNot Nothing Then imgs.ActiveImage.Dispose()
        If imgs.CheckedImage IsNot Nothing Then imgs.CheckedImage.Dispose()
    End Sub
    ''' <summary>
    ''' A checked radio button gets the checked image even while disabled; this handler and the
    ''' others expect Tag to hold the BtnImgs set by UpdateButton.
    ''' </summary>
    Public Shared Sub BtnCheckedChangedUpd(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is RadioButton Then
            If CType(sender, RadioButton).Checked Then
                CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).CheckedImage
            ElseIf CType(sender, RadioButton).Enabled Then
                If CType(sender, RadioButton).TextImageRelation = TextImageRelation.ImageAboveText Then CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).ActiveImage Else CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).DefaultImage
            Else
                CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).DisabledImage
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hover applies only to enabled controls not laid out ImageAboveText; a checked radio button
    ''' keeps its checked image.
    ''' </summary>
    Public Shared Sub BtnMouseenterUpd(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Button Then
            If CType(sender, Button).Enabled Then
                If CType(sender, Button).TextImageRelation <> TextImageRelation.ImageAboveText Then CType(sender, Button).BackgroundImage = CType(CType(sender, Button).Tag, BtnImgs).ActiveImage
            End If
        ElseIf TypeOf sender Is RadioButton Then
            If CType(sender, RadioButton).Enabled And Not CType(sender, RadioButton).Checked Then
                If CType(sender, RadioButton).TextImageRelation <> TextImageRelation.ImageAboveText Then CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).ActiveImage
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the mouse-enter handler, restoring the resting image under the same conditions.
    ''' </summary>
    Public Shared Sub BtnMouseleaveUpd(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Button Then
            If CType(sender, Button).Enabled Then
                If CType(sender, Button).TextImageRelation <> TextImageRelation.ImageAboveText Then CType(sender, Button).BackgroundImage = CType(CType(sender, Button).Tag, BtnImgs).DefaultImage
            End If
        ElseIf TypeOf sender Is RadioButton Then
            If CType(sender, RadioButton).Enabled And Not CType(sender, RadioButton).Checked Then
                If CType(sender, RadioButton).TextImageRelation <> TextImageRelation.ImageAboveText Then CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).DefaultImage
            End If
        End If
    End Sub
    ''' <summary>
    ''' On enabling, a checked radio button gets the checked image; otherwise the resting image is
    ''' chosen, or the hover image for ImageAboveText.
    ''' </summary>
    Public Shared Sub BtnMouseEnabledUpd(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf sender Is Button Then
            If CType(sender, Button).Enabled Then
                If CType(sender, Button).TextImageRelation = TextImageRelation.ImageAboveText Then CType(sender, Button).BackgroundImage = CType(CType(sender, Button).Tag, BtnImgs).ActiveImage Else CType(sender, Button).BackgroundImage = CType(CType(sender, Button).Tag, BtnImgs).DefaultImage
            Else
                CType(sender, Button).BackgroundImage = CType(CType(sender, Button).Tag, BtnImgs).DisabledImage
            End If
        ElseIf TypeOf sender Is RadioButton Then
            If CType(sender, RadioButton).Enabled Then
                If CType(sender, RadioButton).Checked Then
                    CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).CheckedImage
                Else
                    If CType(sender, RadioButton).TextImageRelation = TextImageRelation.ImageAboveText Then CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).ActiveImage Else CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).DefaultImage
                End If
            Else
                ' Here disabled wins over checked, unlike BtnCheckedChangedUpd: a disabled radio
                ' button shows the grey image even when checked.
                CType(sender, RadioButton).BackgroundImage = CType(CType(sender, RadioButton).Tag, BtnImgs).DisabledImage
            End If
        End If
    End Sub
End Class
    ''' <summary>
    ''' Holds hue in degrees and saturation and lightness as fractions, together with the matching
    ''' Color worked out when the value is constructed.
    ''' </summary>
    Public Structure HSL
    Public Property Hue() As Double
    Public Property Saturation() As Double
    Public Property Lightness() As Double
    ' NOTE: It took too long to find out why some colors wasn't converted correctly
    '       when using the HSL constructor overload for byte input. Its due to
    '       projection of the input values. I've choosen the 360 projection of the hue 
    '       which will translate each value into a full RGB circle. The other values
    '       saturation and lightness will be a projection from 0-100%.
    Public Property Color As Color

    Public Sub New(ByVal hue As Byte, ByVal saturation As Byte, ByVal lightness As Byte)
        ' Bytes are scaled to degrees and fractions, e.g. hue 128 becomes 360*128/255 ≈ 180.7
        ' degrees and saturation 255 becomes 1.0.
        Me.New(360.0 * hue / 255.0, saturation / 255.0, lightness / 255.0)
    End Sub

    Public Sub New(ByVal hue As Double, ByVal saturation As Double, ByVal lightness As Double)
        Me.New()
        Me._Hue = hue
        Me._Saturation = saturation
        Me._Lightness = lightness

        ' C is the chroma. For hue 120, saturation 1, lightness 0.5: C = 1, h = 2, X = 1*(1-|0-1|)
        ' = 0, the h < 3 branch sets g1 = 1 and b1 = 0, and m = 0, which gives pure green
        ' (0,255,0).
        Dim C As Double = (1.0F - Math.Abs(2 * lightness - 1.0F)) * saturation
        Dim h As Double = hue / 60.0
        Dim X As Double = C * (1 - Math.Abs(h Mod 2 - 1))
        Dim r1, g1, b1 As Double
        r1 = 0.0F
        g1 = 0.0F
        b1 = 0.0F
        ' Each 60-degree sector of hue decides which channel takes the chroma, which takes X, and
        ' which stays 0.
        If h < 1.0 Then
            r1 = C
            g1 = X
        ElseIf h < 2.0 Then
            r1 = X
            g1 = C
        ElseIf h < 3.0 Then
            g1 = C
            b1 = X
        ElseIf h < 4.0 Then
            g1 = X
            b1 = C
        ElseIf h < 5.0 Then
            r1 = X
            b1 = C
        Else
            r1 = C
            b1 = X
        End If

        ' m raises all three channels equally, so the midpoint of the largest and smallest channel
        ' equals the lightness.
        Dim m As Double = lightness - C / 2.0F
        ' CByte rounds to the nearest integer and raises an overflow error outside 0..255, so
        ' saturation and lightness are expected to stay within 0..1.
        Me._Color = Color.FromArgb(&HFF, CByte((255 * (r1 + m))), CByte((255 * (g1 + m))), CByte((255 * (b1 + m))))
    End Sub


    ''' <summary>
    ''' Keeps the given Color, alpha included, while the HSL values come from R, G and B alone. For
    ''' example, (255,128,0) gives max 1, min 0, c 1, lightness 0.5, hue ≈ 30.1 and saturation 1.
    ''' </summary>
    Public Sub New(ByVal color As Color)
        Me.New()
        Me._Color = color
        Dim red As Double = color.R / 255
        Dim green As Double = color.G / 255
        Dim blue As Double = color.B / 255
        Dim max As Double = Math.Max(red, Math.Max(green, blue))
        Dim min As Double = Math.Min(red, Math.Min(green, blue))
        Dim c As Double = max - min
        _Hue = CDbl(0)
        _Saturation = CDbl(0)
        _Lightness = (max + min) / 2

        ' Greys have zero chroma, so hue and saturation stay 0, which also avoids dividing by c.
        If Not c = 0 Then
            If red = max Then
                _Hue = (60 * (green - blue)) / c

            ElseIf green = max Then
                _Hue = 120 + (60 * (blue - red)) / c
            Else
                _Hue = 240 + (60 * (red - green)) / c
            End If
            ' When red is largest and blue exceeds green, the hue comes out negative; adding 360
            ' and taking Mod 360 folds it into 0..360.
            _Hue = (_Hue + 360) Mod 360

            ' Chroma is divided by twice the distance from lightness to the nearer of 0 or 1, so
            ' saturation stays a fraction.
            If _Lightness < 0.5 Then
                _Saturation = c / (2 * _Lightness)
            Else
                _Saturation = c / (2 - (2 * _Lightness))
            End If
        End If

    End Sub

End Structure
