Partial Class CharSetSelection

    Public Sub New()
        InitializeComponent()
        CSLst = New List(Of RadioButton) From {rCS0, rCS1, rCS2, rCS3, rCS4, rCS5, rCS6, rCS7, rCS8, rCS9}
        FChars = New List(Of PictureBox) From {imgF1, imgF2, imgF3, imgF4, imgF5, imgF6, imgF7, imgF8, imgF9, imgF10, imgF11, imgF12}
        For Each r As RadioButton In CSLst
            AddHandler r.Click, AddressOf ChrSetSelected
        Next
        oKeysSet = New DefaultKeysSet
        UpdateToolTips()
    End Sub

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
