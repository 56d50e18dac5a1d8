''' <summary>
''' One SAUCE record (Standard Architecture for Universal Comment Extensions): the 128 bytes that
''' start with "SAUCE" at the end of an art file, naming its title, author, group, type and size.
''' </summary>
Public Class SauceMeta
    ''' <summary>
    ''' The defaults hold only until GetFromByteArray runs, which sets every property of the record
    ''' from the bytes.
    ''' </summary>
    Public Property ID As String = "SAUCE"
    Public Property Version As String = "00"
    Public Property Title As String = ""
    Public Property Author As String = ""
    Public Property Group As String = ""
    Public Property CreatedDate As String = ""
    Public Property FileSize As Integer
    Public Property DataType As Byte
    Public Property FileType As Byte
    ''' <summary>
    ''' The four type-dependent values are read with BitConverter.ToInt16, so a stored value above
    ''' 32767 shows as a negative number.
    ''' </summary>
    Public Property TInfo1 As Short
    Public Property TInfo2 As Short
    Public Property TInfo3 As Short
    Public Property TInfo4 As Short
    Public Property Comments As Byte
    Public Property Flags As Byte

    ''' <summary>
    ''' Each lookup table is indexed by the byte code itself: DataType 5 gives aDataTypes(5) =
    ''' "BinaryText".
    ''' </summary>
    Private Shared ReadOnly aDataTypes As String() = {"None", "Character", "Bitmap", "Vector", "Audio", "BinaryText", "XBin", "Archive", "Executable"}
    Private Shared ReadOnly aCharacterTypes As String() = {"ASCII", "ANSi", "ANSiMation", "RIP script", "PCBoard", "Avatar", "HTML", "Source", "TundraDraw"}
    Private Shared ReadOnly aBitmapTypes As String() = {"GIF", "PCX", "LBM/IFF", "TGA", "FLI", "FLC", "BMP", "GL", "DL", "WPG", "PNG", "JPG", "MPG", "AVI"}
    Private Shared ReadOnly aVectorTypes As String() = {"DXF", "DWG", "WPG", "3DS"}
    Private Shared ReadOnly aAudioTypes As String() = {"MOD", "669", "STM", "S3M", "MTM", "FAR", "ULT", "AMF", "DMF", "OKT", "ROL", "CMF", "MID", "SADT", "VOC", "WAV", "SMP8", "SMP8S", "SMP16", "SMP16S", "PATCH8", "PATCH16", "XM", "HSC", "IT"}
    Private Shared ReadOnly aArchiveTypes As String() = {"ZIP", "ARJ", "LZH", "ARC", "TAR", "ZOO", "RAR", "UC2", "PAK", "SQZ"}

    Public ReadOnly Property DataTypeName As String
        Get
            ' A code beyond the table falls back to its number, so DataType 12 gives "12".
            Return If(DataType < aDataTypes.Length, aDataTypes(DataType), DataType.ToString)
        End Get
    End Property

    Public ReadOnly Property FileTypeName As String
        Get
            Dim lst As String() = Nothing
            ' Data types 0, 5, 6 and 8 have no file-type list here, so their data type name stands
            ' in. Any code not listed leaves lst as Nothing and falls through to the number.
            Select Case DataType
                Case 1 : lst = aCharacterTypes
                Case 2 : lst = aBitmapTypes
                Case 3 : lst = aVectorTypes
                Case 4 : lst = aAudioTypes
                Case 7 : lst = aArchiveTypes
                Case 0, 5, 6, 8 : Return DataTypeName
            End Select
            ' Example: DataType 1 with FileType 1 gives "ANSi", while DataType 2 with FileType 20
            ' is past the 14 bitmap names and gives "20".
            If lst IsNot Nothing AndAlso FileType < lst.Length Then Return lst(FileType)
            Return FileType.ToString
        End Get
    End Property

    ''' <summary>
    ''' Reads the record whose "S" of "SAUCE" is at Offset and returns the index of its last byte,
    ''' so a reader that steps on by one continues after the record.
    ''' </summary>
    Public Function GetFromByteArray(ByVal aArray As Byte(), ByVal Offset As Integer) As Integer
        Dim enc As Text.Encoding = Text.Encoding.GetEncoding(437)
        ' Each text field has a fixed width and is read with code page 437 from Offset plus its
        ' position. Trailing zero bytes and spaces, the field padding, are cut off.
        Dim s As Func(Of Integer, Integer, String) = Function(p, l) enc.GetString(aArray, Offset + p, l).TrimEnd(ChrW(0), " "c)
        ID = s(0, 5)
        Version = s(5, 2)
        Title = s(7, 35)
        Author = s(42, 20)
        Group = s(62, 20)
        CreatedDate = s(82, 8)
        ' Reading runs up to Offset + 105, so the array must hold that many bytes past Offset or
        ' the reads throw.
        FileSize = BitConverter.ToInt32(aArray, Offset + 90)
        DataType = aArray(Offset + 94)
        FileType = aArray(Offset + 95)
        TInfo1 = BitConverter.ToInt16(aArray, Offset + 96)
        TInfo2 = BitConverter.ToInt16(aArray, Offset + 98)
        TInfo3 = BitConverter.ToInt16(aArray, Offset + 100)
        TInfo4 = BitConverter.ToInt16(aArray, Offset + 102)
        Comments = aArray(Offset + 104)
        Flags = aArray(Offset + 105)
        ' Offset + 127 is the last of the record's 128 bytes: with Offset 1000 the call returns
        ' 1127.
        Return Offset + 127
    End Function
End Class
