Partial Class ColorSelection

    Public Sub New()
        InitializeComponent()
        ' Foreground and background each get sixteen buttons in a list, so one click handler per
        ' list serves every button in it.
        FCLst = New List(Of TorvoNor.SpecialButton) From {rFC0, rFC1, rFC2, rFC3, rFC4, rFC5, rFC6, rFC7, rFC8, rFC9, rFC10, rFC11, rFC12, rFC13, rFC14, rFC15}
        BCLst = New List(Of TorvoNor.SpecialButton) From {rBC0, rBC1, rBC2, rBC3, rBC4, rBC5, rBC6, rBC7, rBC8, rbC9, rBC10, rBC11, rBC12, rBC13, rBC14, rBC15}
        For Each b As TorvoNor.SpecialButton In FCLst
            AddHandler b.Click, AddressOf FCColorChanged
        Next
        For Each b As TorvoNor.SpecialButton In BCLst
            AddHandler b.Click, AddressOf BCColorChanged
        Next
        AddHandler chkBlink.CheckChanged, AddressOf BlinkChkStateChanged
        AddHandler pFC.Paint, AddressOf FCPaint
        AddHandler pBC.Paint, AddressOf BCPaint
    End Sub

    ''' <summary>
    ''' The colour strip now serves canvas c: its palette is shown.
    ''' </summary>
    Public Sub UpdateActiveCanvas(c As ICanvas)
        oCanvas = c
        ' A Nothing canvas skips the palette update, but the strip is still invalidated below so
        ' it repaints without the previous canvas.
        If oCanvas IsNot Nothing Then UpdateOverFlowPanelPalette()
        Invalidate()
    End Sub

End Class
