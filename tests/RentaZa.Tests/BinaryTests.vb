Imports RentaZa.Binary

Public Class BinaryTests
    ''' <summary>
    ''' ReadFile must succeed before the reader is used, and Flush is what puts the changes on disk,
    ''' as the file read at the end checks.
    ''' </summary>
    <Fact>
    Public Sub BinFileReader_ReadsAndWritesBothByteOrders()
        Dim f As String = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(f, {&H34, &H12, 0, 0, 0, 1, &H80, &H3F})
        Dim r As New BinFileReader(f)
        Assert.True(r.ReadFile())
        ' ReadWord takes the first two bytes low byte first, so 34 12 gives &H1234, while
        ' ReadSignedInt32BE takes the next four high byte first, so 00 00 00 01 gives 1.
        Assert.Equal(CUShort(&H1234), r.ReadWord())
        Assert.Equal(1, r.ReadSignedInt32BE())
        r.SetPosition(0)
        r.WriteWordBE(&HABCD)
        ' The expected bytes put the float at offset 8 and leave bytes 6 and 7 as they were: the
        ' word written at 0 leaves the position at 2, Seek(6) moves on to 8, past the old end, and
        ' the four-byte write lengthens the data to 12 bytes.
        r.Seek(6)
        ' 1.0 as an IEEE single is &H3F800000, written here high byte first as 3F 80 00 00.
        r.WriteSingleBE(1.0F)
        r.Flush()
        Assert.Equal(New Byte() {&HAB, &HCD, 0, 0, 0, 1, &H80, &H3F, &H3F, &H80, 0, 0}, IO.File.ReadAllBytes(f))
        IO.File.Delete(f)
        Dim gone As New BinFileReader(f)
        Assert.False(gone.ReadFile())
        ' Nothing was loaded, so Flush has nothing to write and says so instead of returning.
        Assert.Throws(Of ArgumentNullException)(Sub() gone.Flush())
        ' The failed Flush must not create the deleted file again.
        Assert.False(IO.File.Exists(f))
    End Sub

    <Fact>
    Public Sub BinFileReader_WriteCharsAtTheEndAppends()
        Dim f As String = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(f, {&H41, &H42})
        Dim r As New BinFileReader(f)
        r.ReadFile()
        ' Two bytes on from the start is the end of the data, so the characters are added after it
        ' rather than written over anything.
        r.Seek(2)
        r.WriteChars("CD")
        r.Flush()
        Assert.Equal(New Byte() {&H41, &H42, &H43, &H44}, IO.File.ReadAllBytes(f))
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub BinFileReader_ReadStringOfTwoByteCharacters()
        Dim f As String = IO.Path.GetTempFileName()
        ' Header 01 FF FE (two-byte characters, first byte of a pair high), U+D55C, then 00 00.
        IO.File.WriteAllBytes(f, {1, &HFF, &HFE, &HD5, &H5C, 0, 0})
        Dim r As New BinFileReader(f)
        r.ReadFile()
        ' The zero pair ends the string, so only the one character built from D5 5C, high byte
        ' first, is returned.
        Assert.Equal(ChrW(&HD55C), r.ReadString())
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub BinFunctions_BitsAreNumberedOneToEightFromTheLowest()
        ' Bit 8 is &H80 and bit 1 is &H01, so bits are counted from 1 at the lowest.
        Assert.True(BinFunctions.ExamineBit(&H80, 8))
        Assert.False(BinFunctions.ExamineBit(&H80, 1))
        Dim b As Byte = 0
        ' SetBit changes b in place; setting bits 1 and 8 gives &H01 Or &H80 = &H81.
        BinFunctions.SetBit(b, 1)
        BinFunctions.SetBit(b, 8)
        Assert.Equal(CByte(&H81), b)
    End Sub

    <Fact>
    Public Sub BinFunctions_ByteArraysAreOneBasedBehindTheNullByte()
        ' The merged array starts with the byte NullByteArray gives, which puts "XBIN" at indexes
        ' 1 to 4 and the value 26 at 5, so the sections below count from 1.
        Dim data() As Byte = BinFunctions.MergeByteArrays(BinFunctions.NullByteArray(), BinFunctions.StringToByteArray("XBIN" & Chr(26) & "P"))
        Assert.Equal("XBIN", BinFunctions.ByteArrayToString(BinFunctions.GetByteArraySection(data, 1, 4)))
        ' Writing the little-endian word 80 at index 5 replaces the 26 and the "P" with 80 and 0,
        ' which read back as the Short 80.
        BinFunctions.UpdateByteArray(data, BinFunctions.ConvertWordToByteLE(80), 5)
        Assert.Equal(CShort(80), BinFunctions.ConvertByteArrayToShort(BinFunctions.GetByteArraySection(data, 5, 2)))
        ' FE FF, low byte first, is &HFFFE, which as a signed Short is -2.
        Assert.Equal(CShort(-2), BinFunctions.ConvertByteArrayToShort({&HFE, &HFF}))
        Assert.Equal(New Byte() {0, 0, 0, 1}, BinFunctions.ConvertDWordToByteBE(1))
        ' Read high byte first, FF 00 00 00 is &HFF000000, which as a signed Integer is -16777216.
        Assert.Equal(-16777216, BinFunctions.ConvertByteArrayToIntegerBE({&HFF, 0, 0, 0}))
    End Sub

    <Fact>
    Public Sub BinFunctions_TextAndNumberForms()
        ' Hex text is upper case with no separator unless one is passed, and a separator goes only
        ' between bytes.
        Assert.Equal("55AA00FF", BinFunctions.ConvertByteArrayToHex({&H55, &HAA, 0, &HFF}))
        Assert.Equal("55-AA", BinFunctions.ConvertByteArrayToHex({&H55, &HAA}, "-"))
        ' FlipHex reverses the order of the byte pairs, so "3412" becomes "1234" and then the
        ' bytes 12 34.
        Assert.Equal(New Byte() {&H12, &H34}, BinFunctions.ConvertHexToByteArray(BinFunctions.FlipHex("3412")))
        Assert.Equal(1.0F, BinFunctions.ConvertHexToSingle("3F800000"))
        Assert.Equal(255L, BinFunctions.ConvertHexToDec("FF"))
        Assert.True(BinFunctions.isHex("0aF"))
        Assert.False(BinFunctions.isHex("0aG"))
        Assert.False(BinFunctions.isHex(""))
        ' The last eight digits of -2 are its two's-complement low byte, 11111110.
        Assert.Equal("11111110", Right(BinFunctions.ConvertInteger2Binary(CShort(-2)), 8))
        Assert.Equal(5, BinFunctions.ConvertBinary2Integer("101"))
        Assert.Equal("FF", BinFunctions.Decimal2BaseN(255, 16))
        ' Zero gives "0", not an empty string.
        Assert.Equal("0", BinFunctions.Decimal2BaseN(0, 16))
        Assert.Equal(0L, BinFunctions.Larger(-1, 0))
        Assert.Equal(7L, BinFunctions.Smaller(12, 7))
    End Sub

    <Fact>
    Public Sub BinFunctions_EncodingsRoundTrip()
        Dim b7() As Byte = BinFunctions.ConvertInt64To7BitEncoded(200)
        ' 200 is 1 × 128 + 72 and 72 is &H48, so the seven-bit groups are stored high group first,
        ' padded to four bytes, with the top bit of each of these bytes clear.
        Assert.Equal(New Byte() {0, 0, 1, &H48}, b7)
        Assert.Equal(200, BinFunctions.Convert7BitEncodedToInt32(b7))
        Dim raw() As Byte = Enumerable.Repeat(CByte(7), 1000).ToArray()
        Dim z() As Byte = BinFunctions.CompressByte(raw)
        ' A thousand equal bytes must shrink, and decompressing must give back the same thousand.
        Assert.True(z.Length < raw.Length)
        Assert.Equal(raw, BinFunctions.DecompressByte(z))
        ' ConvertBooleanToInteger(True) is 1, not VB's -1, while ConvertIntegerToBoolean treats -1
        ' as True and 0 as False.
        Assert.Equal(-1, BinFunctions.ConvertBooleanToInteger(True) * -1)
        Assert.True(BinFunctions.ConvertIntegerToBoolean(-1))
        Assert.False(BinFunctions.ConvertIntegerToBoolean(0))
        Using bmp As New Bitmap(3, 2)
            bmp.SetPixel(2, 1, Color.Blue)
            ' One pixel set in a 3 × 2 bitmap keeps its colour through the byte-array form.
            Using back As Bitmap = BinFunctions.ByteArrayToBitmap(BinFunctions.BitmapToByteArray(bmp))
                Assert.Equal(Color.Blue.ToArgb(), back.GetPixel(2, 1).ToArgb())
            End Using
        End Using
    End Sub
End Class
