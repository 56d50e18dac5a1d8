Imports System.Drawing.Drawing2D

Namespace Media
Partial Public Module DrawingRoutines


    ''' <summary>
    ''' Resizes an image to the given width and height
    ''' </summary>
    ''' <param name="b"></param>
    ''' <param name="width"></param>
    ''' <param name="height"></param>
    ''' <returns></returns>
    ''' <remarks>You should call .dispose on the object once finished with it.</remarks>
    <System.Runtime.CompilerServices.Extension> _
    Public Function Resize(b As System.Drawing.Bitmap, width As Integer, height As Integer) As System.Drawing.Bitmap
        Dim outputImage = New Bitmap(width, height)

        Using gfx = Graphics.FromImage(outputImage)
            gfx.CompositingQuality = CompositingQuality.HighQuality
            gfx.InterpolationMode = InterpolationMode.HighQualityBicubic
            ' The whole source is stretched into width by height, so the aspect ratio is not kept.
            gfx.DrawImage(b, New Rectangle(0, 0, width, height), 0, 0, b.Width, b.Height, GraphicsUnit.Pixel)
        End Using

        ' The source bitmap is disposed here, so the caller must not use b after this call. Only
        ' the returned bitmap is left for the caller to dispose.
        b.Dispose()
        Return outputImage

    End Function

End Module
End Namespace
