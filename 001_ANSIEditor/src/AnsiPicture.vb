' A PictureBox subclass, meant to sit on a Page, that paints its own background and image and
' passes mouse input and focus to its parent. Its Image property keeps a private copy that drives
' both painting and the control's size. Painting goes background fill, then the image at the
' origin, then a nearly invisible overlay. Construction defaults are transparent, opacity 0 and a
' black transparent colour, so the colour layer is drawn with alpha 0.
Imports System.Drawing.Drawing2D
''' <summary>
''' Transparent picture layered on a Page. Its Parent must be that canvas: otherwise the cast
''' fails and the mouse event is silently dropped.
''' </summary>
Public Class AnsiPicture
    Inherits PictureBox

    ''' <summary>
    ''' Shadows the base image; OnPaint and sizing read this field.
    ''' </summary>
    Private _Image As Drawing.Image = Nothing

    Public Sub New()
        _Transparent = True
        _Opacity = 0.0F
        _TransparentColor = Color.Black
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True) '(you MUST in this project)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.Opaque, False)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        UpdateStyles()
        BorderStyle = System.Windows.Forms.BorderStyle.None
        Padding = New Padding(0)
        Margin = Padding
        Top = 0
        Left = 0
        ' AutoSize sizes the control to the base image; the Image setter also sets width and
        ' height from it.
        Me.SizeMode = PictureBoxSizeMode.AutoSize
        BackColor = Color.Transparent
        Cursor = Cursors.IBeam
        BackgroundImageLayout = ImageLayout.None
        AddHandler GotFocus, AddressOf me_gotfocus
        AddHandler MyBase.Click, AddressOf me_click
        AddHandler MyBase.MouseDown, AddressOf me_mousedown
        AddHandler MyBase.MouseUp, AddressOf me_Mouseup
        AddHandler MyBase.MouseMove, AddressOf me_Mousemove
    End Sub
    Public Sub New(ByVal img As Bitmap)

        Me.New()

        ' The bitmap becomes the background image, with layout None so it is not stretched; it is
        ' not the Image property and does not resize the control.
        BackgroundImage = img


    End Sub

    Private Sub me_click(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            ' Passes this control as the sender, so the page receives the event with coordinates
            ' relative to this picture, which starts at 0,0.
            CType(Me.Parent, Page).canvas_Click(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub me_mousedown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            CType(Me.Parent, Page).canvas_mousedown(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub me_Mouseup(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            CType(Me.Parent, Page).canvas_Mouseup(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub me_Mousemove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try

            CType(Me.Parent, Page).canvas_Mousemove(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub me_gotfocus(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' Focus is passed to the parent canvas so it keeps receiving keys.
            Me.Parent.Focus()
        Catch ex As Exception
        End Try
    End Sub


    Public Overloads Property Image() As Drawing.Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Drawing.Image)
            ' Acts only on a real change: Nothing to image, image to Nothing, or an image that
            ' Equals reports as different. Assigning the current image again does nothing.
            Dim doit As Boolean = False
            If _Image Is Nothing And value IsNot Nothing Then
                doit = True
            ElseIf value Is Nothing And _Image IsNot Nothing Then
                doit = True
            ElseIf value IsNot Nothing And _Image IsNot Nothing Then
                If value.Equals(_Image) = False Then
                    doit = True
                End If
            End If
            If doit Then

                MyBase.Image = value


                _Image = value
                ' Clearing the image leaves the size unchanged; a 640 by 480 image sets the
                ' control to 640 by 480.
                If _Image IsNot Nothing Then
                    Me.Width = _Image.Width
                    Me.Height = _Image.Height
                End If

            End If
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Me.DrawBackground(e.Graphics, Me)
        If _Image IsNot Nothing Then
            e.Graphics.DrawImage(_Image, New Point(0, 0))
        End If
        ' Both gradient ends are black with alpha 1 of 255, so the clip rectangle gets a uniform,
        ' nearly invisible wash.
        Using b As New LinearGradientBrush(e.ClipRectangle, Color.FromArgb(1, 0, 0, 0), Color.FromArgb(1, 0, 0, 0), 90.0F, False)
            e.Graphics.FillRectangle(b, e.ClipRectangle)
        End Using
    End Sub
    Private _Transparent As Boolean
    Public Property Transparent() As Boolean
        Get
            Return _Transparent
        End Get
        Set(ByVal value As Boolean)
            _Transparent = value
        End Set
    End Property
    Private _Opacity As Single
    Public Property Opacity() As Single
        Get
            Return _Opacity
        End Get
        Set(ByVal value As Single)
            _Opacity = value
        End Set
    End Property

    Private _TransparentColor As Color
    Public Property TransparentColor() As Color
        Get
            Return _TransparentColor
        End Get
        Set(ByVal value As Color)
            _TransparentColor = value
        End Set
    End Property
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        Me.Invalidate()
    End Sub
    Public Overridable Sub DrawBackground(ByVal g As Graphics, ByVal control As AnsiPicture)


        ' When transparent, BackColor is drawn first, then TransparentColor with alpha
        ' CInt(Opacity * 255), so 0.5 gives 128. Opacity must stay between 0 and 1, because
        ' Color.FromArgb rejects alpha outside 0 to 255. When not transparent, only the opaque
        ' TransparentColor is drawn.
        If Transparent Then
            Using b_base As New SolidBrush(control.BackColor)

                g.FillRectangle(b_base, control.ClientRectangle)
                b_base.Dispose()
                Using tcolor As New SolidBrush(Color.FromArgb(CInt(control.Opacity * 255), control.TransparentColor))
                    g.FillRectangle(tcolor, control.ClientRectangle)
                    tcolor.Dispose()
                End Using
            End Using
        Else
            Using backc As New SolidBrush(control.TransparentColor)
                g.FillRectangle(backc, control.ClientRectangle)
                backc.Dispose()
            End Using

        End If

    End Sub
End Class
