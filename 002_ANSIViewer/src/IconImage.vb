Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' One entry of an icon file's directory: its size, colour depth and where its image data lies.
''' The constructor reads the 16-byte entry at the stream's position.
''' </summary>
Public Class IconImage
    Public ReadOnly Property SizePhysical As Size
    Public ReadOnly Property PixelFormat As PixelFormat
    Public ReadOnly Property ImageSize As Integer
    Public ReadOnly Property ImageOffset As Integer

    Public Sub New(ByVal stream As Stream)
        Dim br As New BinaryReader(stream)
        Dim w As Integer = br.ReadByte
        Dim h As Integer = br.ReadByte
        Dim colorCount As Integer = br.ReadByte
        br.ReadByte()
        br.ReadInt16()
        Dim bitCount As Integer = br.ReadInt16
        ImageSize = br.ReadInt32
        ImageOffset = br.ReadInt32
        ' A width or height of 0 stands for 256.
        SizePhysical = New Size(If(w = 0, 256, w), If(h = 0, 256, h))
        If bitCount = 0 Then bitCount = If(colorCount = 16, 4, If(colorCount = 0, 8, 32))
        Select Case bitCount
            Case 4 : PixelFormat = PixelFormat.Format4bppIndexed
            Case 8 : PixelFormat = PixelFormat.Format8bppIndexed
            Case 24 : PixelFormat = PixelFormat.Format24bppRgb
            Case Else : PixelFormat = PixelFormat.Format32bppArgb
        End Select
    End Sub
End Class
