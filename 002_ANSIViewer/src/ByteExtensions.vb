''' <summary>
''' Byte helpers: an 8-digit binary string, plus copying into and out of arrays at a ByRef offset
''' that advances by the bytes moved.
''' </summary>
Public Module ByteExtensions
    <System.Runtime.CompilerServices.Extension()> _
Public Function toBinary(ByVal bte As Byte) As String
        Return Right("00000000" & Bin.BinFunctions.ConvertInteger2Binary(bte), 8)
    End Function
    Sub writeBytes(ByVal bte() As Byte, ByVal data() As Byte, ByRef off As Long)

        For i As Long = 0 To data.Length - 1
            If bte.Length - 1 >= (off + i) Then
                bte(off + i) = data(i)
            Else
                ' At the array end, stop; off advances only by the bytes written.
                off += i
                Exit Sub
            End If
        Next
        off += data.Length
    End Sub
    Function readBytes(ByVal bte() As Byte, ByRef off As Long, ByVal len As Long) As Byte()
        If off > bte.Length - 1 Then Return {}
        ' Clamps to the bytes left: length 10, off 8, len 5 reads 2.
        If off + len > bte.Length Then len = bte.Length - off
        Dim v(len - 1) As Byte
        Array.ConstrainedCopy(bte, off, v, 0, len)
        off += len
        Return v

    End Function

End Module
