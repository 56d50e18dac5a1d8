Partial Class CharSetSelection

    ''' <summary>
    ''' The character-set strip now serves canvas c: the F-key characters are drawn in its font
    ''' and palette.
    ''' </summary>
    Public Sub UpdateActiveCanvas(c As ICanvas)
        oCanvas = c
        DrawFChars(_SelectedCharSet)
        Invalidate()
    End Sub

End Class
