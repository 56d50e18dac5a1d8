Partial Class ColorSelector

    ''' <summary>
    ''' The panel size that holds the visible colour buttons, eight to a row, above the label.
    ''' </summary>
    Private Sub DetermineReqSize()
        Dim visible As Integer = 0
        Dim btnSize As Size = Size.Empty
        For Each b As Button In ColLbls
            If b.Visible Then visible += 1
            btnSize = b.Size + New Size(b.Margin.Horizontal, b.Margin.Vertical)
        Next
        Dim rows As Integer = CInt(System.Math.Ceiling(visible / 8))
        Dim lblHeight As Integer = If(lbl Is Nothing, 0, lbl.Height)
        reqSize = New Size(8 * btnSize.Width + Padding.Horizontal + 2, rows * btnSize.Height + lblHeight + Padding.Vertical + 2)
    End Sub

End Class
