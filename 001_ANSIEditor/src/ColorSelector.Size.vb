Partial Class ColorSelector

    ''' <summary>
    ''' The panel size that holds the colour buttons ColorType shows (all for the foreground, the
    ''' first eight for the background), eight to a row, above the label.
    ''' </summary>
    Private Sub DetermineReqSize()
        Dim visible As Integer = 0
        Dim btnSize As Size = Size.Empty
        For Each b As Button In ColLbls
            If _ColorType = eColorType.Foreground Or CByte(b.Tag) < 8 Then visible += 1
            btnSize = b.Size + New Size(b.Margin.Horizontal, b.Margin.Vertical)
        Next
        Dim rows As Integer = CInt(System.Math.Ceiling(visible / 8))
        Dim lblHeight As Integer = If(lbl Is Nothing, 0, lbl.Height)
        reqSize = New Size(8 * btnSize.Width + Padding.Horizontal + 2, rows * btnSize.Height + lblHeight + Padding.Vertical + 2)
    End Sub

End Class
