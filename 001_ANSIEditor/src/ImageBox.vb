''' <summary>
''' Scrollable picture pane: shows Image at its own size with scroll bars when it is larger than the
''' pane (the preview of the 16colors browser). Zooming, panning and the pixel grid are switched off
''' where it is used; their settings are kept.
''' </summary>
Public Class ImageBox
    Inherits ScrollableControl

    Private _Image As Image = Nothing

    Public Property AllowClickZoom As Boolean = False
    Public Property AutoCenter As Boolean = True
    Public Property AutoPan As Boolean = False
    Public Property GridDisplayMode As ImageBoxGridDisplayMode = ImageBoxGridDisplayMode.None
    Public Property BorderStyle As BorderStyle = BorderStyle.None

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property HorizontalScrollIncrements As Integer
        Get
            Return HorizontalScroll.SmallChange
        End Get
        Set(value As Integer)
            HorizontalScroll.SmallChange = value
        End Set
    End Property

    Public Property VerticalScrollIncrements As Integer
        Get
            Return VerticalScroll.SmallChange
        End Get
        Set(value As Integer)
            VerticalScroll.SmallChange = value
        End Set
    End Property

    Public Property Image As Image
        Get
            Return _Image
        End Get
        Set(value As Image)
            _Image = value
            AutoScrollMinSize = If(value Is Nothing, Size.Empty, value.Size)
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If _Image Is Nothing Then Exit Sub
        Dim pt As Point = AutoScrollPosition
        If AutoCenter Then
            If _Image.Width < ClientSize.Width Then pt.X = (ClientSize.Width - _Image.Width) \ 2
            If _Image.Height < ClientSize.Height Then pt.Y = (ClientSize.Height - _Image.Height) \ 2
        End If
        e.Graphics.DrawImage(_Image, New Rectangle(pt, _Image.Size))
        If BorderStyle <> BorderStyle.None Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, ForeColor, ButtonBorderStyle.Solid)
    End Sub
End Class
