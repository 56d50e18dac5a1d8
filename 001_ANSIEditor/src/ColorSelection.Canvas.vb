Partial Class ColorSelection

    ''' <summary>
    ''' The colour strip now serves canvas c: its palette is shown.
    ''' </summary>
    Public Sub UpdateActiveCanvas(c As ICanvas)
        oCanvas = c
        If oCanvas IsNot Nothing Then UpdateOverFlowPanelPalette()
        Invalidate()
    End Sub

End Class
