''' <summary>
''' Construction of a Page, and what follows a change of its screen page's size.
''' </summary>
Partial Public Class Page

    ''' <summary>
    ''' A blank page of 80 x 25 cells.
    ''' </summary>
    Public Sub New()
        Me.New(80, 25)
    End Sub

    Public Sub New(size As IMySize)
        Me.New(size.Width, size.Height)
    End Sub

    ''' <summary>
    ''' A blank page of w x h cells in the current code-page font, ready to draw.
    ''' </summary>
    Public Sub New(w As Integer, h As Integer)
        _PageSize = New MySize(w, h)
        FontSize = New MySize(Fonts.FntMgr.CurrFont.Width, Fonts.FntMgr.CurrFont.Height)
        _MinCanvasSize = New MySize(1, 1)
        _FileName = ""
        BlinkTimer = New Timer
        Size = New Size(w * _FontSize.Width, h * _FontSize.Height)
        NewPage()
        Init()
    End Sub

    ''' <summary>
    ''' The screen page took a new size: the page follows it and tells its listeners.
    ''' </summary>
    Private Sub Scr_PageSizeChanged(sender As Object, e As EventArgs) Handles _SCR.PageSizeChanged
        _PageSize = New MySize(_SCR.Size.Width, _SCR.Size.Height)
        mLineRec = New Rectangle(0, 0, _PageSize.Width * _FontSize.Width, _FontSize.Height)
        RaiseEvent AnsiResolutionChanged(Me, EventArgs.Empty)
    End Sub

End Class
