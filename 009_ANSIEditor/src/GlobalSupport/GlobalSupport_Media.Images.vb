Namespace GlobalSupport
Partial Public Module GlobalSupport_Media

    ''' <summary>
    ''' Replaces every pixel of oldCOlor (compared by RGB, any alpha) with NewColor (its full ARGB).
    ''' </summary>
    Public Sub ChangeImageColor(ByRef Img As Bitmap, oldCOlor As Color, NewColor As Color)
        If Img Is Nothing Then Exit Sub
        Dim clrCurr As Color
        For x As Integer = 0 To Img.Width - 1
            For y As Integer = 0 To Img.Height - 1
                clrCurr = Img.GetPixel(x, y)
                If clrCurr.R = oldCOlor.R And clrCurr.G = oldCOlor.G And clrCurr.B = oldCOlor.B Then
                    Img.SetPixel(x, y, Color.FromArgb(NewColor.ToArgb()))
                End If
            Next
        Next
    End Sub

End Module
End Namespace
