''' <summary>
''' Holds one colour as three Byte channels and converts it to and from System.Drawing.Color, a
''' packed Int32 ARGB value, and a packed Int64 value with red in bits 16–23, green in 8–15 and blue
''' in 0–7. Alpha is never stored: the From functions drop it, and the To functions supply it, 255
''' (opaque) by default. Equality compares the three channels, while Similar allows a per-channel
''' tolerance.
''' </summary>
Public Class RGB
    'This class can replace System.Drawing.Color
    'I made it because System.Drawing.Color should not be used in threads because it is not thread-safe

#Region "Properties"
    Property R As Byte = 0
    Property G As Byte = 0
    Property B As Byte = 0
#End Region

#Region "Constructors"
    Public Sub New()
        _R = 0
        _G = 0
        _B = 0
    End Sub

    Public Sub New(ByVal r2 As Byte, ByVal g2 As Byte, ByVal b2 As Byte)
        R = r2
        G = g2
        B = b2
    End Sub
#End Region

#Region "Sub, Function, ..."
    Public Shared Function fromColor(ByVal c As Color) As RGB
        Return (New RGB(c.R, c.G, c.B))
    End Function
    Public Shared Function fromRGB(ByVal c As Int64) As RGB
        Dim r, g, b As Integer
        ' Bits above 23 are masked off, so &H123456 gives R=&H12, G=&H34 and B=&H56.
        r = (c >> 16) And &HFF
        g = (c >> 8) And &HFF
        b = c And &HFF
        Return New RGB(CByte(r), CByte(g), CByte(b))
    End Function
    Public Shared Function fromARGB(ByVal c As Int32) As RGB
        Dim t As Color = Color.FromArgb(c)
        Return (New RGB(t.R, t.G, t.B))
    End Function

    Public Function toColor(Optional Alpha As Byte = 255) As Color
        Return (Color.FromArgb(Alpha, _R, _G, _B))
    End Function
    Public Function toARGB(Optional Alpha As Byte = 255) As Int32
        Return (Color.FromArgb(Alpha, _R, _G, _B).ToArgb)
    End Function
    Public Function toRGB() As Int64
        ' This is the inverse of fromRGB: R=1, G=2, B=3 gives 3 + 512 + 65536 = 66051.
        Return (CLng(_B) + CLng(_G) * 256 + CLng(_R) * 256 * 256)
    End Function

    Public Shared Operator =(ByVal c1 As RGB, ByVal c2 As RGB) As Boolean
        If (c1.R = c2.R) And (c1.G = c2.G) And (c1.B = c2.B) Then
            Return True
        Else
            Return False
        End If
    End Operator
    Public Shared Operator <>(ByVal c1 As RGB, ByVal c2 As RGB) As Boolean
        Return Not (c1 = c2)
    End Operator

    Public Shared Function Similar(ByVal c1 As RGB, ByVal c2 As RGB, ByVal tolerance As Byte) As Boolean
        If (c1 Is Nothing) Or (c2 Is Nothing) Then Return False
        Dim x As New RGB
        ' Each channel is widened to Integer so the difference can go negative before Math.Abs;
        ' the result is at most 255, so it fits back into a Byte.
        x.R = Math.Abs(CInt(c1.R) - CInt(c2.R))
        x.G = Math.Abs(CInt(c1.G) - CInt(c2.G))
        x.B = Math.Abs(CInt(c1.B) - CInt(c2.B))
        ' Every channel must be within tolerance: (10,20,30) against (12,18,35) passes with 5 but
        ' fails with 4, because blue differs by 5.
        If (x.R <= tolerance) AndAlso (x.G <= tolerance) AndAlso (x.B <= tolerance) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
