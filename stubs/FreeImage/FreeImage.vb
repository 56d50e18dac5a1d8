' Small replacement for FreeImage and its .NET wrapper FreeImageNet, which the viewer and the
' editor load by reflection for the pictures GDI+ cannot read. Only the two calls they make:
' LoadFromStream (PCX and IFF ILBM/PBM pictures) and GetBitmap. The same assembly stands in for
' the native FreeImage.dll that the programs write beside it.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Public NotInheritable Class FreeImage
    Private Sub New()
    End Sub

    ''' <summary>Reads a PCX or IFF picture; Nothing when the stream holds neither.</summary>
    Public Shared Function LoadFromStream(ByVal stream As Stream) As FIBITMAP
        Dim ms As New MemoryStream
        stream.CopyTo(ms)
        Dim a As Byte() = ms.ToArray()
        ' Only PCX or IFF data is recognised, and anything else gives Nothing, including formats
        ' that FreeImage itself reads, such as PNG, JPEG or TIFF.
        If a.Length > 128 AndAlso a(0) = &HA Then Return LoadPCX(a)
        If a.Length > 12 AndAlso System.Text.Encoding.ASCII.GetString(a, 0, 4) = "FORM" Then Return LoadIFF(a)
        Return Nothing
    End Function

    Public Shared Function GetBitmap(ByVal dib As FIBITMAP) As Bitmap
        If dib Is Nothing Then Return Nothing
        ' Always gives a 32-bit ARGB Bitmap. FreeImageNet's GetBitmap keeps the picture's own bit
        ' depth and palette, so an 8-bit picture there becomes an indexed Bitmap.
        Dim bmp As New Bitmap(dib.Width, dib.Height, PixelFormat.Format32bppArgb)
        Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, dib.Width, dib.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        Runtime.InteropServices.Marshal.Copy(dib.Pixels, 0, bd.Scan0, dib.Pixels.Length)
        bmp.UnlockBits(bd)
        Return bmp
    End Function

    Private Shared Function U16LE(a As Byte(), p As Integer) As Integer
        Return a(p) Or (CInt(a(p + 1)) << 8)
    End Function

    Private Shared Function U16BE(a As Byte(), p As Integer) As Integer
        Return (CInt(a(p)) << 8) Or a(p + 1)
    End Function

    Private Shared Function U32BE(a As Byte(), p As Integer) As Integer
        Return (CInt(a(p)) << 24) Or (CInt(a(p + 1)) << 16) Or (CInt(a(p + 2)) << 8) Or a(p + 3)
    End Function

    Private Shared Function Argb(r As Integer, g As Integer, b As Integer) As Integer
        Return &HFF000000 Or (r << 16) Or (g << 8) Or b
    End Function

    ''' <summary>ZSoft PCX: RLE planes of 1 or 8 bits (EGA 16 colours, 256 colours, 24-bit).</summary>
    Private Shared Function LoadPCX(a As Byte()) As FIBITMAP
        Dim bpp As Integer = a(3)
        Dim w As Integer = U16LE(a, 8) - U16LE(a, 4) + 1
        Dim h As Integer = U16LE(a, 10) - U16LE(a, 6) + 1
        Dim planes As Integer = a(65)
        Dim bpl As Integer = U16LE(a, 66)
        If w <= 0 OrElse h <= 0 OrElse planes = 0 OrElse bpl = 0 Then Return Nothing
        ' Decode the run-length data into one scan line of every plane after another.
        Dim raw(bpl * planes * h - 1) As Byte
        Dim p As Integer = 128, o As Integer = 0
        Do While o < raw.Length AndAlso p < a.Length
            Dim c As Integer = a(p) : p += 1
            Dim n As Integer = 1
            If (c And &HC0) = &HC0 Then
                n = c And &H3F
                If p >= a.Length Then Exit Do
                c = a(p) : p += 1
            End If
            For i As Integer = 1 To n
                If o < raw.Length Then raw(o) = CByte(c) : o += 1
            Next
        Loop
        Dim pal(255) As Integer
        For i As Integer = 0 To 15
            pal(i) = Argb(a(16 + i * 3), a(17 + i * 3), a(18 + i * 3))
        Next
        If bpp = 8 AndAlso planes = 1 AndAlso a.Length >= 769 AndAlso a(a.Length - 769) = 12 Then
            For i As Integer = 0 To 255
                pal(i) = Argb(a(a.Length - 768 + i * 3), a(a.Length - 767 + i * 3), a(a.Length - 766 + i * 3))
            Next
        End If
        Dim dib As New FIBITMAP(w, h)
        For y As Integer = 0 To h - 1
            Dim line As Integer = y * bpl * planes
            For x As Integer = 0 To w - 1
                Dim col As Integer
                If bpp = 8 AndAlso planes = 3 Then
                    col = Argb(raw(line + x), raw(line + bpl + x), raw(line + 2 * bpl + x))
                ElseIf bpp = 8 Then
                    col = pal(raw(line + x))
                Else
                    Dim idx As Integer = 0
                    For pl As Integer = 0 To planes - 1
                        If (raw(line + pl * bpl + x \ 8) And (&H80 >> (x Mod 8))) <> 0 Then idx = idx Or (1 << pl)
                    Next
                    col = pal(idx)
                End If
                dib.Pixels(y * w + x) = col
            Next
        Next
        Return dib
    End Function

    ''' <summary>IFF ILBM (bit planes) or PBM (chunky) pictures, raw or ByteRun1-packed.</summary>
    Private Shared Function LoadIFF(a As Byte()) As FIBITMAP
        Dim sForm As String = System.Text.Encoding.ASCII.GetString(a, 8, 4)
        If sForm <> "ILBM" AndAlso sForm <> "PBM " Then Return Nothing
        Dim w, h, planes, comp As Integer
        Dim pal(255) As Integer
        Dim body As Byte() = Nothing
        Dim p As Integer = 12
        Do While p + 8 <= a.Length
            Dim id As String = System.Text.Encoding.ASCII.GetString(a, p, 4)
            Dim size As Integer = U32BE(a, p + 4)
            Dim d As Integer = p + 8
            Select Case id
                Case "BMHD"
                    w = U16BE(a, d) : h = U16BE(a, d + 2) : planes = a(d + 8) : comp = a(d + 10)
                Case "CMAP"
                    For i As Integer = 0 To Math.Min(256, size \ 3) - 1
                        pal(i) = Argb(a(d + i * 3), a(d + i * 3 + 1), a(d + i * 3 + 2))
                    Next
                Case "BODY"
                    body = New Byte(Math.Min(size, a.Length - d) - 1) {}
                    Array.Copy(a, d, body, 0, body.Length)
            End Select
            p = d + size + (size And 1)
        Loop
        If body Is Nothing OrElse w = 0 OrElse h = 0 Then Return Nothing
        Dim rowBytes As Integer = If(sForm = "PBM ", w + (w And 1), ((w + 15) \ 16) * 2 * planes)
        Dim raw(rowBytes * h - 1) As Byte
        If comp = 1 Then
            Dim s As Integer = 0, o As Integer = 0
            Do While o < raw.Length AndAlso s < body.Length
                Dim n As Integer = CSByte(If(body(s) > 127, CInt(body(s)) - 256, CInt(body(s)))) : s += 1
                If n >= 0 Then
                    For i As Integer = 0 To n
                        If o < raw.Length AndAlso s < body.Length Then raw(o) = body(s) : o += 1 : s += 1
                    Next
                ElseIf n <> -128 AndAlso s < body.Length Then
                    For i As Integer = 0 To -n
                        If o < raw.Length Then raw(o) = body(s) : o += 1
                    Next
                    s += 1
                End If
            Loop
        Else
            Array.Copy(body, raw, Math.Min(body.Length, raw.Length))
        End If
        Dim dib As New FIBITMAP(w, h)
        Dim planeBytes As Integer = ((w + 15) \ 16) * 2
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim idx As Integer
                If sForm = "PBM " Then
                    idx = raw(y * rowBytes + x)
                Else
                    idx = 0
                    For pl As Integer = 0 To planes - 1
                        If (raw(y * rowBytes + pl * planeBytes + x \ 8) And (&H80 >> (x Mod 8))) <> 0 Then idx = idx Or (1 << pl)
                    Next
                End If
                dib.Pixels(y * w + x) = If(planes = 24, Argb(idx And &HFF, (idx >> 8) And &HFF, (idx >> 16) And &HFF), pal(idx And &HFF))
            Next
        Next
        Return dib
    End Function
End Class

''' <summary>A loaded picture: its size and its pixels as 32-bit ARGB values, row after row.</summary>
Public Class FIBITMAP
    ''' <summary>
    ''' FreeImageNet's FIBITMAP is a structure that holds only a handle to native memory. Here it is
    ''' a class that carries the decoded pixels itself, so LoadFromStream reports no picture as
    ''' Nothing rather than as a null handle.
    ''' </summary>
    Public ReadOnly Width As Integer
    Public ReadOnly Height As Integer
    Public ReadOnly Pixels As Integer()

    Public Sub New(ByVal w As Integer, ByVal h As Integer)
        Width = w
        Height = h
        Pixels = New Integer(w * h - 1) {}
    End Sub
End Class
