' Makes a bitmap's pixels editable as plain bytes. The constructor locks the source once and
' copies every row into one packed array, and the channel properties index that array directly.
' ToBitmap locks a fresh 32 bpp bitmap and copies the rows back. Edits through A, R, G or B change
' only the array, so they show up only in a bitmap made by ToBitmap, and the source bitmap is
' never written.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Pixel access to a bitmap: the pixels are copied out as 32 bpp ARGB, read and written through
''' A/R/G/B(x, y), and ToBitmap returns a new bitmap that holds them.
''' </summary>
Public Class MyImageData
    Private _Width As Integer
    Private _Height As Integer
    ''' <summary>
    ''' Rows lie back to back with no padding, and pixel (x, y) starts at (y * _Width + x) * 4. In a
    ''' 10-pixel-wide image, pixel (3, 2) starts at byte 92.
    ''' </summary>
    Private _Bytes() As Byte

    Public Sub New(ByVal bmp As Bitmap)
        _Width = bmp.Width
        _Height = bmp.Height
        ReDim _Bytes(_Width * _Height * 4 - 1)
        Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, _Width, _Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        For y As Integer = 0 To _Height - 1
            ' Each row is copied on its own because locked rows sit Stride bytes apart, which need
            ' not equal _Width * 4.
            Marshal.Copy(IntPtr.Add(bd.Scan0, y * bd.Stride), _Bytes, y * _Width * 4, _Width * 4)
        Next
        bmp.UnlockBits(bd)
    End Sub

    ' 32 bpp ARGB is stored B, G, R, A in memory.
    Public Property B(ByVal x As Integer, ByVal y As Integer) As Byte
        Get
            ' x and y are not checked: x = _Width reads pixel (0, y + 1), and only indexes beyond
            ' the array throw.
            Return _Bytes((y * _Width + x) * 4)
        End Get
        Set(ByVal value As Byte)
            _Bytes((y * _Width + x) * 4) = value
        End Set
    End Property

    Public Property G(ByVal x As Integer, ByVal y As Integer) As Byte
        Get
            Return _Bytes((y * _Width + x) * 4 + 1)
        End Get
        Set(ByVal value As Byte)
            _Bytes((y * _Width + x) * 4 + 1) = value
        End Set
    End Property

    Public Property R(ByVal x As Integer, ByVal y As Integer) As Byte
        Get
            Return _Bytes((y * _Width + x) * 4 + 2)
        End Get
        Set(ByVal value As Byte)
            _Bytes((y * _Width + x) * 4 + 2) = value
        End Set
    End Property

    Public Property A(ByVal x As Integer, ByVal y As Integer) As Byte
        Get
            Return _Bytes((y * _Width + x) * 4 + 3)
        End Get
        Set(ByVal value As Byte)
            _Bytes((y * _Width + x) * 4 + 3) = value
        End Set
    End Property

    Public Function ToBitmap() As Bitmap
        Dim bmp As New Bitmap(_Width, _Height, PixelFormat.Format32bppArgb)
        Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, _Width, _Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        For y As Integer = 0 To _Height - 1
            ' This mirrors the constructor: each packed row goes to Scan0 + y * Stride of the new
            ' bitmap.
            Marshal.Copy(_Bytes, y * _Width * 4, IntPtr.Add(bd.Scan0, y * bd.Stride), _Width * 4)
        Next
        bmp.UnlockBits(bd)
        Return bmp
    End Function
End Class
