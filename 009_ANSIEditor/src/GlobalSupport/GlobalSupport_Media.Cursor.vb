Namespace GlobalSupport
Partial Public Module GlobalSupport_Media

    ''' <summary>
    ''' Makes a cursor of the bitmap with its hot spot at (xHotSpot, yHotSpot). The user32 calls
    ''' GetIconInfo and CreateIconIndirect are not to be had here, so this does the same work through
    ''' WinForms: the bitmap is written as a .cur image (32 bits a pixel, the AND mask taken from the
    ''' alpha channel) and read back by Cursor.
    ''' </summary>
    Public Function CreateCursor(ByVal bmp As Bitmap, ByVal xHotSpot As Integer, ByVal yHotSpot As Integer) As Windows.Forms.Cursor
        Dim w As Integer = bmp.Width
        Dim h As Integer = bmp.Height
        Dim maskStride As Integer = ((w + 31) \ 32) * 4
        Dim ms As New IO.MemoryStream
        Dim bw As New IO.BinaryWriter(ms)
        ' CURSORDIR and its one entry
        bw.Write(CUShort(0)) : bw.Write(CUShort(2)) : bw.Write(CUShort(1))
        bw.Write(CByte(w And 255)) : bw.Write(CByte(h And 255)) : bw.Write(CByte(0)) : bw.Write(CByte(0))
        ' X11 takes only a hot spot inside the image.
        bw.Write(CUShort(Math.Min(xHotSpot, w - 1))) : bw.Write(CUShort(Math.Min(yHotSpot, h - 1)))
        bw.Write(40 + (w * 4 + maskStride) * h) : bw.Write(22)
        ' BITMAPINFOHEADER: the height counts the colour rows and the mask rows
        bw.Write(40) : bw.Write(w) : bw.Write(h * 2) : bw.Write(CUShort(1)) : bw.Write(CUShort(32))
        bw.Write(0) : bw.Write((w * 4 + maskStride) * h) : bw.Write(0) : bw.Write(0) : bw.Write(0) : bw.Write(0)
        For y As Integer = h - 1 To 0 Step -1
            For x As Integer = 0 To w - 1
                bw.Write(bmp.GetPixel(x, y).ToArgb)
            Next
        Next
        For y As Integer = h - 1 To 0 Step -1
            Dim row(maskStride - 1) As Byte
            For x As Integer = 0 To w - 1
                If bmp.GetPixel(x, y).A < 128 Then row(x \ 8) = row(x \ 8) Or CByte(&H80 >> (x Mod 8))
            Next
            bw.Write(row)
        Next
        bw.Flush()
        ms.Position = 0
        Return New Windows.Forms.Cursor(ms)
    End Function

End Module
End Namespace
