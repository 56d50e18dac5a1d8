Namespace Binary
''' <summary>
''' Byte and number conversion helpers of BinFileReader, SettingsTemplate and the ANSI editor and
''' viewer: hex text, byte order, byte arrays, bits, strings, compression and images.
''' Bits are numbered 1 to 8, 1 the lowest (value 1) and 8 the highest (value 128).
''' </summary>
Public Module BinFunctions

#Region "Files and byte arrays"
    Public Function ReadBinaryFile(ByVal sFile As String) As Byte()
        Return IO.File.ReadAllBytes(sFile)
    End Function

    ''' <summary>
    ''' One zero byte. Put in front of file data, it lets the data start at index 1.
    ''' </summary>
    Public Function NullByteArray() As Byte()
        Return New Byte() {0}
    End Function

    Public Function MergeByteArrays(ByVal bArr1() As Byte, ByVal bArr2() As Byte) As Byte()
        Dim r(bArr1.Length + bArr2.Length - 1) As Byte
        bArr1.CopyTo(r, 0)
        bArr2.CopyTo(r, bArr1.Length)
        Return r
    End Function

    ''' <summary>
    ''' Length bytes of the array from index Start (0 based).
    ''' </summary>
    Public Function GetByteArraySection(ByVal bArr() As Byte, ByVal Start As Long, ByVal Length As Long) As Byte()
        Dim r(CInt(Length) - 1) As Byte
        Array.Copy(bArr, Start, r, 0, Length)
        Return r
    End Function

    ''' <summary>
    ''' Writes the bytes into the array from index Pos on; the array keeps its size.
    ''' </summary>
    Public Sub UpdateByteArray(ByRef bArr() As Byte, ByVal bytes() As Byte, ByVal Pos As Long)
        Array.Copy(bytes, 0, bArr, Pos, bytes.Length)
    End Sub

    Public Sub WriteBytesToByteArray(ByRef bArr() As Byte, ByVal bytes() As Byte, ByVal Pos As Long)
        UpdateByteArray(bArr, bytes, Pos)
    End Sub
#End Region

#Region "Strings"
    ''' <summary>
    ''' Code page 437, the character set of the art files.
    ''' </summary>
    Public Function StringToByteArray(ByVal s As String) As Byte()
        Return Text.Encoding.GetEncoding(437).GetBytes(s)
    End Function

    ''' <summary>
    ''' Code page 437; with NullByte set, each zero character becomes that text.
    ''' </summary>
    Public Function ByteArrayToString(ByVal bytes() As Byte, Optional ByVal NullByte As String = "") As String
        Dim s As String = Text.Encoding.GetEncoding(437).GetString(bytes)
        If NullByte <> "" Then s = s.Replace(Chr(0), NullByte)
        Return s
    End Function

    ''' <summary>
    ''' Encoding is a name such as "ascii" or "utf-8".
    ''' </summary>
    Public Function ConvertStringToByteArray(ByVal s As String, ByVal Encoding As String) As Byte()
        Return Text.Encoding.GetEncoding(Encoding).GetBytes(s)
    End Function

    Public Function ConvertByteArrayToString(ByVal bytes() As Byte, ByVal Encoding As String) As String
        Return Text.Encoding.GetEncoding(Encoding).GetString(bytes)
    End Function
#End Region

#Region "Hex and number bases"
    ''' <summary>
    ''' Two upper-case hex digits a byte, joined with Separator: {&amp;H55, &amp;HAA} gives "55AA".
    ''' </summary>
    Public Function ConvertByteArrayToHex(ByVal bytes() As Byte, Optional ByVal Separator As String = "") As String
        Return String.Join(Separator, bytes.Select(Function(b) b.ToString("X2")))
    End Function

    ''' <summary>
    ''' Two hex digits a byte: "55AA" gives {&amp;H55, &amp;HAA}.
    ''' </summary>
    Public Function ConvertHexToByteArray(ByVal HexString As String) As Byte()
        Dim b(HexString.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            b(i) = Convert.ToByte(HexString.Substring(i * 2, 2), 16)
        Next
        Return b
    End Function

    ''' <summary>
    ''' Reverses the byte order of a hex string: "1234" gives "3412".
    ''' </summary>
    Public Function FlipHex(ByVal HexString As String) As String
        Dim s As New Text.StringBuilder
        For i As Integer = HexString.Length - 2 To 0 Step -2
            s.Append(HexString, i, 2)
        Next
        Return s.ToString()
    End Function

    ''' <summary>
    ''' The single whose 32 bits the hex text spells, most significant first: "3F800000" gives 1.
    ''' </summary>
    Public Function ConvertHexToSingle(ByVal HexString As String) As Single
        Return BitConverter.ToSingle(BitConverter.GetBytes(Convert.ToUInt32(HexString, 16)), 0)
    End Function

    Public Function ConvertHexToDec(ByVal HexString As String) As Long
        Return Convert.ToInt64(HexString, 16)
    End Function

    ''' <summary>
    ''' True when the text is not empty and holds hex digits only.
    ''' </summary>
    Public Function isHex(ByVal s As String) As Boolean
        Return s.Length > 0 AndAlso s.All(Function(c) Uri.IsHexDigit(c))
    End Function

    ''' <summary>
    ''' Binary digits without leading zeros: 5 gives "101". A negative number gives its 64 bit
    ''' two's complement, so the last 8, 16 or 32 digits are its byte, word or dword.
    ''' </summary>
    Public Function ConvertInteger2Binary(ByVal num As Long) As String
        Return Convert.ToString(num, 2)
    End Function

    Public Function ConvertBinary2Integer(ByVal BinaryString As String) As Integer
        Return Convert.ToInt32(BinaryString, 2)
    End Function

    ''' <summary>
    ''' The digits of value in base outBase, digits from 10 on as letters: 255 in base 16 gives "FF".
    ''' </summary>
    Public Function Decimal2BaseN(ByVal value As Integer, ByVal outBase As Integer) As String
        Dim s As String = ""
        Do
            s = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ".Chars(value Mod outBase) & s
            value \= outBase
        Loop While value <> 0
        Return s
    End Function
#End Region

#Region "Numbers to bytes"
    Public Function ConvertWordToByteLE(ByVal num As Long) As Byte()
        Return New Byte() {CByte(num And &HFF), CByte((num >> 8) And &HFF)}
    End Function

    Public Function ConvertWordToByteBE(ByVal num As Long) As Byte()
        Return ConvertWordToByteLE(num).Reverse().ToArray()
    End Function

    ''' <summary>
    ''' The low 32 bits of num, lowest byte first; a negative Integer gives its two's complement.
    ''' </summary>
    Public Function ConvertIntegerToByteLE(ByVal num As Long) As Byte()
        Return New Byte() {CByte(num And &HFF), CByte((num >> 8) And &HFF), CByte((num >> 16) And &HFF), CByte((num >> 24) And &HFF)}
    End Function

    Public Function ConvertIntegerToByteBE(ByVal num As Long) As Byte()
        Return ConvertIntegerToByteLE(num).Reverse().ToArray()
    End Function

    Public Function ConvertDWordToByteBE(ByVal num As Long) As Byte()
        Return ConvertIntegerToByteBE(num)
    End Function

    Public Function ConvertSignedIntegerToByteArrayBE(ByVal num As Integer) As Byte()
        Return ConvertIntegerToByteBE(num)
    End Function

    Public Function ConvertSingleToByteArrayLE(ByVal num As Single) As Byte()
        Dim b() As Byte = BitConverter.GetBytes(num)
        If Not BitConverter.IsLittleEndian Then Array.Reverse(b)
        Return b
    End Function

    Public Function ConvertSingleToByteArrayBE(ByVal num As Single) As Byte()
        Return ConvertSingleToByteArrayLE(num).Reverse().ToArray()
    End Function

    Public Function ConvertDoubleToByteArrayLE(ByVal num As Double) As Byte()
        Dim b() As Byte = BitConverter.GetBytes(num)
        If Not BitConverter.IsLittleEndian Then Array.Reverse(b)
        Return b
    End Function

    Public Function ConvertDoubleToByteArrayBE(ByVal num As Double) As Byte()
        Return ConvertDoubleToByteArrayLE(num).Reverse().ToArray()
    End Function

    ''' <summary>
    ''' Four bytes of seven bits each, highest first (the ID3 tag size): 200 gives 00 00 01 48.
    ''' </summary>
    Public Function ConvertInt64To7BitEncoded(ByVal num As Long) As Byte()
        Return New Byte() {CByte((num >> 21) And &H7F), CByte((num >> 14) And &H7F), CByte((num >> 7) And &H7F), CByte(num And &H7F)}
    End Function
#End Region

#Region "Bytes to numbers"
    Public Function ConvertByteArrayToIntegerBE(ByVal bytes() As Byte) As Integer
        Return (CInt(bytes(0)) << 24) Or (CInt(bytes(1)) << 16) Or (CInt(bytes(2)) << 8) Or bytes(3)
    End Function

    ''' <summary>
    ''' Two bytes, lowest first.
    ''' </summary>
    Public Function ConvertByteArrayToUInt16(ByVal bytes() As Byte) As UShort
        Return CUShort(bytes(0) Or (CInt(bytes(1)) << 8))
    End Function

    ''' <summary>
    ''' Two bytes, lowest first; from &amp;H8000 on the value is negative.
    ''' </summary>
    Public Function ConvertByteArrayToShort(ByVal bytes() As Byte) As Short
        Return BitConverter.ToInt16(New Byte() {bytes(0), bytes(1)}, 0)
    End Function

    ''' <summary>
    ''' Reads the four seven-bit bytes ConvertInt64To7BitEncoded writes.
    ''' </summary>
    Public Function Convert7BitEncodedToInt32(ByVal bytes() As Byte) As Integer
        Return ((bytes(0) And &H7F) << 21) Or ((bytes(1) And &H7F) << 14) Or ((bytes(2) And &H7F) << 7) Or (bytes(3) And &H7F)
    End Function

    Public Function Larger(ByVal a As Long, ByVal b As Long) As Long
        Return System.Math.Max(a, b)
    End Function

    Public Function Smaller(ByVal a As Long, ByVal b As Long) As Long
        Return System.Math.Min(a, b)
    End Function
#End Region

#Region "Bits and Boolean"
    ''' <summary>
    ''' True when bit MyBit (1 to 8) of the byte is set.
    ''' </summary>
    Public Function ExamineBit(ByVal MyByte As Byte, ByVal MyBit As Byte) As Boolean
        Return (MyByte And (1 << (MyBit - 1))) <> 0
    End Function

    Public Sub SetBit(ByRef MyByte As Byte, ByVal MyBit As Byte)
        MyByte = CByte(MyByte Or (1 << (MyBit - 1)))
    End Sub

    ''' <summary>
    ''' True gives 1 and False 0; ConvertIntegerToBoolean turns it back.
    ''' </summary>
    Public Function ConvertBooleanToInteger(ByVal b As Boolean) As Integer
        Return If(b, 1, 0)
    End Function

    ''' <summary>
    ''' Any value but 0 is True.
    ''' </summary>
    Public Function ConvertIntegerToBoolean(ByVal i As Integer) As Boolean
        Return i <> 0
    End Function
#End Region

#Region "Compression and images"
    ''' <summary>
    ''' GZip; DecompressByte turns it back.
    ''' </summary>
    Public Function CompressByte(ByVal bytes() As Byte) As Byte()
        Using ms As New IO.MemoryStream
            Using z As New IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Compress)
                z.Write(bytes, 0, bytes.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    Public Function DecompressByte(ByVal bytes() As Byte) As Byte()
        Using z As New IO.Compression.GZipStream(New IO.MemoryStream(bytes), IO.Compression.CompressionMode.Decompress)
            Using ms As New IO.MemoryStream
                z.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The stream stays open, as GDI+ needs it for as long as the image exists.
    ''' </summary>
    Public Function ByteArrayToBitmap(ByVal bytes() As Byte) As Bitmap
        Return DirectCast(Image.FromStream(New IO.MemoryStream(bytes)), Bitmap)
    End Function

    ''' <summary>
    ''' The image as PNG file bytes.
    ''' </summary>
    Public Function BitmapToByteArray(ByVal Img As Bitmap) As Byte()
        Using ms As New IO.MemoryStream
            Img.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function
#End Region

End Module
End Namespace
