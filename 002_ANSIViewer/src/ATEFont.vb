' Holds an ANSI font as a tree of chunks and turns it into, or reads it back from, a binary file
' of nested tagged blocks. The file has a FORM block holding an ANSIFONT block, which holds one
' 896-byte AFNT block of font settings and a 94-entry character table, then one CHAR block for
' each defined character that has a chunk. ReadFontFile checks the outer headers, then
' ReadAFNTChunk and ReadCHARChunks fill ChunkData in file order. WriteFontFile has
' ANSIFONT_CHUNK.toBytes recompute every BLOCKSTART, serializes, and puts the block built by
' GenerateID3Tags in front. Conversions to and from AnsiFont copy settings, cell grids and smush
' points, the preview methods render through that conversion, and table slots 0 to 93 stand for
' character codes 33 to 126.
Imports System.IO
Imports System.IO.Directory
Imports Shell32

''' <summary>
''' Owns the font data in ChunkData and the cached preview bitmaps; Dispose releases both.
''' </summary>
Public Class ATEFont
    Implements IDisposable
    Private _LargePreviewImage As Bitmap = Nothing
    Private _SmallPreviewImage As Bitmap = Nothing
    Private _PreviewFilesDirLocation As String = ""
    Private _LargePreviewImageFileName As String = ""
    Private _SmallPreviewImageFileName As String = ""
    ''' <summary>
    ''' True while a constructor or ReadFontFile is filling ChunkData; ReadFontFile returns at once
    ''' while it is set, so one load cannot start inside another.
    ''' </summary>
    Private _Importing As Boolean = False
    ''' <summary>
    ''' The b-arrays are the tag bytes the writers emit, and the s-strings are what ReadFontFile and
    ''' ReadCHARChunks compare against, so each array must stay in step with its string or written
    ''' files will not read back.
    ''' </summary>
    Public Shared bFORM() As Byte = {&H46, &H4F, &H52, &H4D}
    Public Shared sFORM As String = "FORM"
    Public Shared bANSIFONT() As Byte = {&H41, &H4E, &H53, &H49, &H46, &H4F, &H4E, &H54}
    Public Shared sANSIFONT As String = "ANSIFONT"
    Public Shared bAFNT() As Byte = {&H41, &H46, &H4E, &H54}
    Public Shared sAFNT As String = "AFNT"
    Public Shared bCHAR() As Byte = {&H43, &H48, &H41, &H52}
    Public Shared sCHAR As String = "CHAR"
    ''' <summary>
    ''' The AFNT data length the reader demands: 144 bytes of main settings plus 94 table entries of
    ''' 8 bytes each (144 + 752 = 896).
    ''' </summary>
    Public Shared AFNTSize As Integer = 896
    Public Shared bAFNTSize() As Byte = {0, 0, &H3, &H80}
    Public FORMSize As Integer = 0
    Public bFORMSize() As Byte = {0, 0, 0, 0}
    Public ANSIFONTSize As Integer = 0
    Public bANSIFONTSize() As Byte = {0, 0, 0, 0}
    Public Event FontDataCreationCompleted(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event FontSaved(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event PreviewImageCreated(ByVal Sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Top-level payload: one AFNT chunk plus a 94-slot array of CHAR chunks indexed by character
    ''' code minus 33. A CHAR chunk counts only when its AFNT entry has DEFINED = 1 and its slot is
    ''' not Nothing, and NetSize, UpdateCharBlockStartOffsets and toBytes all apply this same test
    ''' so the sizes agree with the bytes written.
    ''' </summary>
    Public Class ANSIFONT_CHUNK
        Private _AFNT As AFNT_CHUNK
        Private _CHAR_CHUNKS() As CHAR_CHUNK
        Public Property AFNT As AFNT_CHUNK
            Set(ByVal value As AFNT_CHUNK)
                _AFNT = value
            End Set
            Get
                Return _AFNT
            End Get
        End Property
        Public Property CHAR_CHUNKS As CHAR_CHUNK()
            Set(ByVal value() As CHAR_CHUNK)
                _CHAR_CHUNKS = value
            End Set
            Get
                Return _CHAR_CHUNKS
            End Get
        End Property

        Public Sub New()
            _AFNT = New AFNT_CHUNK
            ' ReDim to 93 gives 94 slots, matching AFNT_CHUNK's table; a slot stays Nothing until
            ' a chunk is made for a defined character.
            ReDim _CHAR_CHUNKS(93)
            For lngI As Integer = 0 To 93
                _CHAR_CHUNKS(lngI) = Nothing
            Next lngI

        End Sub
        ''' <summary>
        ''' AFNT gross size (904) plus the gross size of each counted CHAR chunk. Example: one
        ''' defined 3 by 2 character (gross 97) gives 904 + 97 = 1001.
        ''' </summary>
        Public Function NetSize() As Long
            Dim lngT As Long = _AFNT.GrossSize()
            For bI As Integer = 0 To 93
                If _AFNT.CHARS(bI).DEFINED = 1 AndAlso _CHAR_CHUNKS(bI) IsNot Nothing Then
                    lngT += _CHAR_CHUNKS(bI).GrossSize
                End If
            Next
            NetSize = lngT
        End Function
        ''' <summary>
        ''' Adds 12 for the 8-byte ANSIFONT tag and the 4-byte size that toBytes writes with the
        ''' header, so 1001 becomes 1013.
        ''' </summary>
        Public Function GrossSize() As Long
            GrossSize = NetSize() + 12
        End Function

        ''' <summary>
        ''' Gives each counted character the running offset of its CHAR chunk, counted in gross
        ''' sizes from the first CHAR chunk. Example: defined chunks in slots 0 (3 by 2, gross 97)
        ''' and 2 get BLOCKSTART 0 and 97. Slots that are not counted keep their earlier BLOCKSTART,
        ''' -1 by default.
        ''' </summary>
        Public Sub UpdateCharBlockStartOffsets()
            Dim lngStart As Long = 0
            For bI As Integer = 0 To 93
                If _AFNT.CHARS(bI).DEFINED = 1 AndAlso _CHAR_CHUNKS(bI) IsNot Nothing Then
                    _AFNT.CHARS(bI).BLOCKSTART = CInt(lngStart)
                    lngStart += _CHAR_CHUNKS(bI).GrossSize
                End If
            Next
        End Sub

        ''' <summary>
        ''' Offsets are refreshed first so the AFNT table written below carries BLOCKSTART values
        ''' that match the CHAR chunks following it; without that call stale offsets would be
        ''' written. The header's size field is the net size, so it leaves out its own 12 bytes.
        ''' </summary>
        Public Function toBytes(Optional includeHeader As Boolean = True) As Byte()
            Dim aReturn() As Byte
            UpdateCharBlockStartOffsets()
            Dim lngNSize As Long = NetSize()
            Dim lngGSize As Long = GrossSize()
            Dim lngJ As Long = 0

            ' IIf returns Object, so the chosen size is converted with CInt; the array holds
            ' exactly GrossSize or NetSize bytes, which the writes below fill completely.
            ReDim aReturn(CInt(IIf(includeHeader, lngGSize, lngNSize) - 1))

            Dim bByteArray() As Byte = Nothing

            If (includeHeader) Then
                ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bANSIFONT, lngJ)
                ' The ANSIFONT tag takes 8 bytes, unlike the 4-byte FORM, AFNT and CHAR tags.
                lngJ += 8

                ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.ConvertDWordToByteBE(CUInt(lngNSize)), lngJ)
                lngJ += 4
            End If

            ' AFNT.toBytes includes its own 8-byte header by default, matching the 904 that
            ' NetSize counts through AFNT.GrossSize.
            bByteArray = AFNT.toBytes
            ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bByteArray, lngJ)
            lngJ += bByteArray.Length

            'Each Defined character will have a character data chunk.
            For bI As Integer = 0 To 93
                ' Same test as NetSize and UpdateCharBlockStartOffsets, so the bytes written end
                ' exactly at the end of the array.
                If _AFNT.CHARS(bI).DEFINED = 1 AndAlso _CHAR_CHUNKS(bI) IsNot Nothing Then
                    bByteArray = _CHAR_CHUNKS(bI).toBytes
                    ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bByteArray, lngJ)
                    lngJ += bByteArray.Length
                End If
            Next
            Return aReturn
        End Function

    End Class
    ''' <summary>
    ''' Fixed-size settings block: the 144-byte AFNT_MAIN followed by 94 AFNT_CHAR entries, one per
    ''' code 33 to 126, each holding the defined flag, the cell size and the CHAR chunk offset.
    ''' </summary>
    Public Class AFNT_CHUNK
        Private _MAIN As AFNT_MAIN
        ''' <summary>
        ''' Declaring _CHARS(93) gives 94 elements; the fixed 896 in NetSize depends on exactly this
        ''' count.
        ''' </summary>
        Private _CHARS(93) As AFNT_CHAR
        Public Property MAIN As AFNT_MAIN
            Set(ByVal value As AFNT_MAIN)
                _MAIN = value
            End Set
            Get
                Return _MAIN
            End Get
        End Property
        Public Property CHARS As AFNT_CHAR()
            Set(ByVal value() As AFNT_CHAR)
                _CHARS = value
            End Set
            Get
                Return _CHARS
            End Get
        End Property
        Public Sub New()
            'Do initialize with Defaults:
            Dim i As Integer
            _MAIN = New AFNT_MAIN
            ' Sets the filler to 13 NUL characters in place of AFNT_MAIN's spaces; the other
            ' assignments repeat AFNT_MAIN's own defaults, and ID gets another new GUID.
            _MAIN.FILLER = StrDup(13, ChrW(0))
            _MAIN.FONTTYPE = 1
            _MAIN.ID = System.Guid.NewGuid().ToString("N")
            _MAIN.NAME = Space(25)
            _MAIN.CREATEDBY = Space(35)
            _MAIN.DATECREATED = ATEFont.DateToStrDate(Now)
            _MAIN.LASTCHANGED = ATEFont.DateToStrDate(Now)
            _MAIN.LETTERSPACING = 1
            _MAIN.LINESPACING = 1
            _MAIN.EMPTYLINEHEIGHT = 1
            _MAIN.SPACEWIDTH = 3
            _MAIN.BASELINEHEIGHT = 5
            _MAIN.ALLOWOVERLAP = 0
            _MAIN.UPPEREQLOWER = 0
            _MAIN.ALLCASE = 0
            'Initializes the array elements to their actual default values
            For i = 0 To _CHARS.Length - 1
                _CHARS(i) = New AFNT_CHAR()
                _CHARS(i).DOSCHAR = 0
                _CHARS(i).DEFINED = 0
                _CHARS(i).MAXWIDTH = 0
                _CHARS(i).MAXHEIGHT = 0
                ' BLOCKSTART -1 marks an entry without a CHAR chunk; ReadAFNTChunk reads CHAR
                ' chunks only when some defined entry has BLOCKSTART above -1.
                _CHARS(i).BLOCKSTART = -1
            Next

        End Sub
        Public Function NetSize() As Long
            'This is the size WITHOUT the headers ("AFNT", Len)
            NetSize = 896
        End Function
        Public Function GrossSize() As Long
            'This is the size WITH the Headers
            GrossSize = 896 + 8 '( [magic identifier: 4 byte string] + [data size: 4 bytes])
        End Function
        ''' <summary>
        ''' Writes the tag, the size 896 through ConvertDWordToByteBE, the 144 main bytes, then the
        ''' 94 entries; with the header the result is 904 bytes.
        ''' </summary>
        Public Function toBytes(Optional includeHeader As Boolean = True) As Byte()
            Dim aReturn() As Byte
            Dim bByteArray() As Byte = Nothing
            Dim j As Long = 0
            ReDim aReturn(CInt(896 + IIf(includeHeader, 8, 0) - 1))

            If (includeHeader) Then
                ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bAFNT, j)
                j += 4
                ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, ANSI_Viewer.Bin.BinFunctions.ConvertDWordToByteBE(CUInt(NetSize())), j)
                j += 4
            End If

            bByteArray = MAIN.toBytes()
            ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bByteArray, j)
            j += bByteArray.Length

            ' All 94 entries are written in index order whatever their DEFINED flag, so undefined
            ' characters still take 8 bytes each.
            For lngI As Integer = 0 To _CHARS.Length - 1
                bByteArray = _CHARS(lngI).toBytes
                ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bByteArray, j)
                j += bByteArray.Length
            Next lngI

            Return aReturn
        End Function

    End Class
    ''' <summary>
    ''' Font-wide settings laid out by toBytes at fixed offsets: ID 0, NAME 32, CREATEDBY 57,
    ''' DATECREATED 92, LASTCHANGED 107, the nine byte settings 122 to 130, FILLER 131 to 143, 144
    ''' bytes in all. ReadAFNTChunk reads the fields back in this same order.
    ''' </summary>
    Public Class AFNT_MAIN
        <VBFixedString(32)> Public ID As String 'Unique 32 character value (Guid formatted with "N", i.e. without dashes)
        <VBFixedString(25)> Public NAME As String
        <VBFixedString(35)> Public CREATEDBY As String
        ''' <summary>
        ''' Both dates hold the 15-character form DateToStrDate writes and StrDateToDate parses.
        ''' </summary>
        <VBFixedString(15)> Public DATECREATED As String
        <VBFixedString(15)> Public LASTCHANGED As String
        Public FONTTYPE As Byte
        Public EMPTYLINEHEIGHT As Byte
        Public LETTERSPACING As Byte
        Public LINESPACING As Byte
        Public SPACEWIDTH As Byte
        Public BASELINEHEIGHT As Byte
        ''' <summary>
        ''' With UPPEREQLOWER at 1, ALLCASE 1 or 2 picks a single-case preview list in
        ''' GetPreviewCharacters; the AnsiFont conversion casts it to eLetterCase.
        ''' </summary>
        Public ALLCASE As Byte
        ''' <summary>
        ''' ALLOWOVERLAP and UPPEREQLOWER store 1 for true and 0 for false; the conversion to
        ''' AnsiFont treats only 1 as true.
        ''' </summary>
        Public ALLOWOVERLAP As Byte
        Public UPPEREQLOWER As Byte
        <VBFixedString(13)> Public FILLER As String 'pads the block up to 144 bytes
        Public Sub New()
            'Do initialize with Defaults:
            ID = Space(32)
            NAME = Space(25)
            CREATEDBY = Space(35)
            DATECREATED = ATEFont.DateToStrDate(Now)
            LASTCHANGED = ATEFont.DateToStrDate(Now)
            FONTTYPE = 1
            EMPTYLINEHEIGHT = 1
            LETTERSPACING = 1
            LINESPACING = 1
            SPACEWIDTH = 3
            BASELINEHEIGHT = 5
            ALLCASE = 0
            ALLOWOVERLAP = 0 'Boolean False
            UPPEREQLOWER = 0 'Boolean False
            FILLER = Space(13)
            ID = System.Guid.NewGuid().ToString("N")
        End Sub
        ''' <summary>
        ''' Strings go to fixed offsets in a zero-filled 144-byte array, so each string is expected
        ''' to have exactly its VBFixedString length. The offset sums spell out the field widths.
        ''' </summary>
        Public Function toBytes() As Byte()
            Dim aReturn(144 - 1) As Byte
            Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.StringToByteArray(ID), 0)
            Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.StringToByteArray(NAME), 0 + 32)
            Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.StringToByteArray(CREATEDBY), 0 + 32 + 25)
            Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.StringToByteArray(DATECREATED), 0 + 32 + 25 + 35)
            Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.StringToByteArray(LASTCHANGED), 0 + 32 + 25 + 35 + 15)
            ' 32 + 25 + 35 + 15 + 15 = 122, so FONTTYPE is byte 122 and UPPEREQLOWER byte 130.
            aReturn(0 + 32 + 25 + 35 + 15 + 15) = FONTTYPE
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 1) = EMPTYLINEHEIGHT
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 2) = LETTERSPACING
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 3) = LINESPACING
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 4) = SPACEWIDTH
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 5) = BASELINEHEIGHT
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 6) = ALLCASE
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 7) = ALLOWOVERLAP
            aReturn(0 + 32 + 25 + 35 + 15 + 15 + 8) = UPPEREQLOWER
            ' FILLER starts at 131, and its 13 characters end the block at 144.
            Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.StringToByteArray(FILLER), 0 + 32 + 25 + 35 + 15 + 15 + 9)
            Return aReturn
        End Function
    End Class
    ''' <summary>
    ''' One table entry: code, defined flag (1 means defined), cell width and height, and
    ''' BLOCKSTART, the CHAR chunk offset or -1. It is written as four bytes followed by the signed
    ''' 32-bit offset, the order ReadAFNTChunk reads.
    ''' </summary>
    Public Structure AFNT_CHAR
        Public DOSCHAR As Byte
        Public DEFINED As Byte
        Public MAXWIDTH As Byte
        Public MAXHEIGHT As Byte
        Public BLOCKSTART As Int32
        Public Function toBytes() As Byte()
            Dim aReturn(3) As Byte
            aReturn(0) = DOSCHAR
            aReturn(1) = DEFINED
            aReturn(2) = MAXWIDTH
            aReturn(3) = MAXHEIGHT
            Return Bin.BinFunctions.MergeByteArrays(aReturn, Bin.BinFunctions.ConvertSignedIntegerToByteArrayBE(BLOCKSTART))
        End Function
    End Structure
    ''' <summary>
    ''' One smush point as two signed 32-bit values; toBytes writes NEAR before FAR, the order
    ''' ReadCHARChunks reads them.
    ''' </summary>
    Public Structure CHAR_SMUSH
        Public NEAR As Int32
        Public FAR As Int32
        Public Function toBytes() As Byte()
            Return Bin.BinFunctions.MergeByteArrays(Bin.BinFunctions.ConvertSignedIntegerToByteArrayBE(NEAR), Bin.BinFunctions.ConvertSignedIntegerToByteArrayBE(FAR))
        End Function
    End Structure
    ''' <summary>
    ''' One cell of a character grid, 8 bytes on disk: glyph code, foreground, background, blink and
    ''' reverse flags (1 means set), and three padding bytes that the AnsiFont copy writes as 0.
    ''' </summary>
    Public Structure CHAR_CHAR
        Public CHARVALUE As Byte
        Public FORECOLOR As Byte
        Public BACKCOLOR As Byte
        Public BLINKING As Byte
        Public REVERSED As Byte
        Public UNUSED1 As Byte
        Public UNUSED2 As Byte
        Public UNUSED3 As Byte
        Public Function toBytes() As Byte()
            Dim aReturn(7) As Byte
            aReturn(0) = CHARVALUE
            aReturn(1) = FORECOLOR
            aReturn(2) = BACKCOLOR
            aReturn(3) = BLINKING
            aReturn(4) = REVERSED
            aReturn(5) = UNUSED1
            aReturn(6) = UNUSED2
            aReturn(7) = UNUSED3
            Return aReturn
        End Function
    End Structure
    ''' <summary>
    ''' Cell grid and smush points of one character. CHARBLOCK is row-major, height rows of width
    ''' cells, and SMUSHBLOCK holds height entries then width entries, as the sizing constructor and
    ''' ReadCHARChunks lay them out. _CHUNKSIZE is fixed at construction, so replacing the arrays
    ''' through the properties does not change the size that toBytes writes.
    ''' </summary>
    Public Class CHAR_CHUNK
        Private _CHUNKSIZE As Integer
        Private _DOSCHAR As Byte
        Private _CHARBLOCK() As CHAR_CHAR
        Private _SMUSHBLOCK() As CHAR_SMUSH
        Public ReadOnly Property CHUNKSIZE As Integer
            Get
                Return _CHUNKSIZE
            End Get
        End Property
        Public Property DOSCHAR As Byte
            Set(ByVal value As Byte)
                _DOSCHAR = value
            End Set
            Get
                Return _DOSCHAR
            End Get
        End Property
        Public Property CHARBLOCK As CHAR_CHAR()
            Set(ByVal value() As CHAR_CHAR)
                _CHARBLOCK = value
            End Set
            Get
                Return _CHARBLOCK
            End Get
        End Property
        Public Property SMUSHBLOCK As CHAR_SMUSH()
            Set(ByVal value() As CHAR_SMUSH)
                _SMUSHBLOCK = value
            End Set
            Get
                Return _SMUSHBLOCK
            End Get
        End Property

        ''' <summary>
        ''' Makes an empty chunk of size 0: C is ignored and DOSCHAR stays 0, so toBytes gives only
        ''' the 8-byte header.
        ''' </summary>
        Public Sub New(Optional C As Byte = 0)
            _CHARBLOCK = Nothing
            _SMUSHBLOCK = Nothing
            _CHUNKSIZE = 0
            _DOSCHAR = 0
        End Sub
        Public Sub New(ByVal maxWidth As Byte, ByVal maxHeight As Byte, Optional C As Byte = 0)
            Dim i As Integer
            Dim y As Integer
            Dim x As Integer
            Dim k As Integer
            Dim z As Integer

            ' Net size is 1 code byte plus 8 per cell plus 8 per smush entry. Example, 3 wide and
            ' 2 high: 48 + 40 + 1 = 89. CInt on maxWidth makes the products Integer so Byte
            ' arithmetic cannot overflow; the largest case, 255 by 255, gives 524281.
            _CHUNKSIZE = CInt(( _
                                (CInt(maxWidth) * maxHeight * 8) + _
                                ((CInt(maxWidth) + maxHeight) * 8) + _
                                1 _
                             ))
            _DOSCHAR = C

            ' A zero width or height still has a chunk size (the code and the other side's smush
            ' entries), so the blocks are made then too, empty where a side is 0.
            If _CHUNKSIZE > 0 Then
                ' Cell index i equals y times width plus x, the order the nested loops below fill.
                ReDim _CHARBLOCK((CInt(maxHeight) * maxWidth) - 1)
                ReDim _SMUSHBLOCK((CInt(maxHeight) + maxWidth) - 1)
                i = 0
                For y = 0 To maxHeight - 1
                    For x = 0 To maxWidth - 1
                        _CHARBLOCK(i) = New CHAR_CHAR()
                        ' New cells default to a space in colour 7 on colour 0, without blink or
                        ' reverse.
                        _CHARBLOCK(i).CHARVALUE = AscW(" ")
                        _CHARBLOCK(i).FORECOLOR = 7
                        _CHARBLOCK(i).BACKCOLOR = 0
                        _CHARBLOCK(i).BLINKING = 0
                        _CHARBLOCK(i).REVERSED = 0
                        _CHARBLOCK(i).UNUSED1 = 0
                        _CHARBLOCK(i).UNUSED2 = 0
                        _CHARBLOCK(i).UNUSED3 = 0
                        i += 1
                    Next x
                Next y

                ' Height entries come first, then width entries; every entry starts with NEAR and
                ' FAR at -1.
                k = 0
                For z = 0 To maxHeight - 1
                    _SMUSHBLOCK(k) = New CHAR_SMUSH()
                    _SMUSHBLOCK(k).FAR = -1
                    _SMUSHBLOCK(k).NEAR = -1
                    k += 1
                Next z
                For z = 0 To maxWidth - 1
                    _SMUSHBLOCK(k) = New CHAR_SMUSH()
                    _SMUSHBLOCK(k).FAR = -1
                    _SMUSHBLOCK(k).NEAR = -1
                    k += 1
                Next z
            Else
                _CHARBLOCK = Nothing
                _SMUSHBLOCK = Nothing
            End If
        End Sub
        Public Function NetSize() As Long
            'This is the size WITHOUT the headers ("CHAR", Len)
            NetSize = _CHUNKSIZE
        End Function
        Public Function GrossSize() As Long
            'This is the size WITH the Headers
            GrossSize = _CHUNKSIZE + 8  '( [magic identifier: 4 byte string] + [data size: 4 bytes])
        End Function
        ''' <summary>
        ''' Layout: optional tag and size header (the size field is _CHUNKSIZE, without the header),
        ''' the code byte, every cell in CHARBLOCK order, then every smush entry. Cells and smush
        ''' entries are both 8 bytes, hence the single step i. The arrays are expected to hold
        ''' exactly the counts _CHUNKSIZE was computed from.
        ''' </summary>
        Public Function toBytes(Optional includeHeader As Boolean = True) As Byte()
            Dim i As Long
            Dim j As Long
            Dim k As Long
            ' When _CHUNKSIZE is 0 (parameterless constructor), only the header is returned: the tag
            ' and the size 0, the 8 bytes of GrossSize. Without the header nothing is returned, as
            ' NetSize gives.
            Dim aReturn() As Byte = If(includeHeader, Bin.BinFunctions.MergeByteArrays(bCHAR, New Byte() {0, 0, 0, 0}), New Byte() {})
            If _CHUNKSIZE > 0 Then
                ' For a sized chunk this replaces the header-only array built above.
                ReDim aReturn(CInt(_CHUNKSIZE + IIf(includeHeader, 8, 0) - 1))
                k = 0
                j = 0
                i = 0
                If (includeHeader) Then
                    ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bCHAR, k)
                    k += 4
                    ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, Bin.BinFunctions.ConvertDWordToByteBE(CUInt(_CHUNKSIZE)), k)
                    k += 4
                End If
                ' The character code comes right after the header and before any cell.
                aReturn(k) = _DOSCHAR

                k += 1 'Make Sure to add the CharValue Block!!!
                i = 8
                For j = 0 To _CHARBLOCK.Length - 1
                    ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, _CHARBLOCK(j).toBytes, k)
                    k += i
                Next

                For j = 0 To _SMUSHBLOCK.Length - 1
                    ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, _SMUSHBLOCK(j).toBytes, k)
                    k += i
                Next

            End If
            Return aReturn
        End Function
    End Class

    ''' <summary>
    ''' Auto-property whose backing field _ChunkData is what the rest of the class reads and writes;
    ''' Dispose sets it to Nothing.
    ''' </summary>
    Public Property ChunkData As ANSIFONT_CHUNK = Nothing
    Private _PreviewImagesCaching As Boolean = True
    Public Sub New()
        MyBase.New()
        _Importing = True
        Try
            ' ChunkData has to exist before PreviewFilesDirLocation is set, because the setter
            ' builds the preview file names from ChunkData's ID.
            _ChunkData = New ANSIFONT_CHUNK
            PreviewFilesDirLocation = oSettings.FontsCollectionPath
            _PreviewImagesCaching = True
        Catch ex As Exception
            Throw ex
        End Try
        _Importing = False
    End Sub
    ''' <summary>
    ''' Copies an AnsiFont into chunks. Slot C holds code 33 + C; each defined character gets a CHAR
    ''' chunk sized from MaxWidth and MaxHeight and filled from CharData(row)(column). A Nothing
    ''' font or Nothing Characters leaves the defaults, any exception ends the copy silently, and
    ''' FontDataCreationCompleted is raised only after all 94 slots are copied.
    ''' </summary>
    Public Sub New(ByVal fnt As AnsiFont)
        ' Me.New() runs first, so the preview file names are built from the default GUID before ID
        ' is replaced by fnt.ID below.
        Me.New()
        _Importing = True
        If fnt IsNot Nothing Then
            Try
                Dim C As Integer
                Dim i As Integer
                Dim j As Integer
                Dim TMPCHR As ScreenChar
                Dim k As Integer
                Dim m As Integer
                Dim Z As Integer
                _ChunkData.AFNT.MAIN.ID = fnt.ID
                _ChunkData.AFNT.MAIN.NAME = fnt.Name
                _ChunkData.AFNT.MAIN.CREATEDBY = fnt.CreatedBy
                _ChunkData.AFNT.MAIN.DATECREATED = ATEFont.DateToStrDate(fnt.DateCreated)
                _ChunkData.AFNT.MAIN.LASTCHANGED = ATEFont.DateToStrDate(fnt.LastChanged)
                _ChunkData.AFNT.MAIN.FONTTYPE = CByte(fnt.FontType)
                _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = fnt.EmptyLineHeight
                _ChunkData.AFNT.MAIN.LETTERSPACING = fnt.LetterSpacing
                _ChunkData.AFNT.MAIN.LINESPACING = fnt.LineSpacing
                _ChunkData.AFNT.MAIN.SPACEWIDTH = fnt.SpaceWidth
                _ChunkData.AFNT.MAIN.BASELINEHEIGHT = fnt.BaseLineHeight
                _ChunkData.AFNT.MAIN.ALLCASE = CByte(fnt.AllCase)
                _ChunkData.AFNT.MAIN.ALLOWOVERLAP = CByte(IIf(fnt.AllowOverLap, 1, 0))
                _ChunkData.AFNT.MAIN.UPPEREQLOWER = CByte(IIf(fnt.UpperEqLower, 1, 0))
                If fnt.Characters IsNot Nothing Then
                    C = 0
                    Do
                        _ChunkData.AFNT.CHARS(C) = New AFNT_CHAR
                        ' DOSCHAR comes from the slot number, not from fnt, which keeps slot C at
                        ' code 33 + C.
                        _ChunkData.AFNT.CHARS(C).DOSCHAR = CByte(33 + C)
                        _ChunkData.AFNT.CHARS(C).DEFINED = CByte(IIf(fnt.Characters(C).Defined, 1, 0))
                        _ChunkData.AFNT.CHARS(C).MAXWIDTH = CByte(fnt.Characters(C).MaxWidth)
                        _ChunkData.AFNT.CHARS(C).MAXHEIGHT = CByte(fnt.Characters(C).MaxHeight)
                        _ChunkData.AFNT.CHARS(C).BLOCKSTART = -1
                        If _ChunkData.AFNT.CHARS(C).DEFINED = 1 Then
                            ' The sizing constructor pre-fills cells and smush entries with
                            ' defaults, so entries the source does not supply keep them.
                            _ChunkData.CHAR_CHUNKS(C) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(C).MAXWIDTH, _ChunkData.AFNT.CHARS(C).MAXHEIGHT, CByte(C + 33))
                            j = 0
                            For i = 0 To _ChunkData.AFNT.CHARS(C).MAXHEIGHT - 1
                                For k = 0 To _ChunkData.AFNT.CHARS(C).MAXWIDTH - 1
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j) = New CHAR_CHAR() 'Initialize
                                    ' j runs row-major, matching CHARBLOCK's order, while CharData
                                    ' is indexed by row and then column.
                                    TMPCHR = fnt.Characters(C).CharData(i)(k)
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).CHARVALUE = TMPCHR.DosChar
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).FORECOLOR = TMPCHR.ForeColor
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).BACKCOLOR = TMPCHR.BackColor
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).BLINKING = CByte(IIf(TMPCHR.Blink, 1, 0))
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).REVERSED = CByte(IIf(TMPCHR.Reversed, 1, 0))
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).UNUSED1 = 0
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).UNUSED2 = 0
                                    _ChunkData.CHAR_CHUNKS(C).CHARBLOCK(j).UNUSED3 = 0
                                    j += 1
                                Next k
                            Next i
                            ' Smush entries are packed with VSmushPoints first and then
                            ' HSmushPoints, and Nothing entries are skipped, so later points move
                            ' up to fill the gaps; j keeps counting across both loops.
                            j = 0
                            If fnt.Characters(C).VSmushPoints IsNot Nothing Then
                                For m = 0 To fnt.Characters(C).VSmushPoints.Length - 1
                                    If fnt.Characters(C).VSmushPoints(m) IsNot Nothing Then
                                        _ChunkData.CHAR_CHUNKS(C).SMUSHBLOCK(j) = New CHAR_SMUSH()
                                        _ChunkData.CHAR_CHUNKS(C).SMUSHBLOCK(j).FAR = fnt.Characters(C).VSmushPoints(m).far
                                        _ChunkData.CHAR_CHUNKS(C).SMUSHBLOCK(j).NEAR = fnt.Characters(C).VSmushPoints(m).near
                                        j += 1
                                    End If
                                Next m
                            End If
                            If fnt.Characters(C).HSmushPoints IsNot Nothing Then
                                For Z = 0 To fnt.Characters(C).HSmushPoints.Length - 1
                                    If fnt.Characters(C).HSmushPoints(Z) IsNot Nothing Then
                                        _ChunkData.CHAR_CHUNKS(C).SMUSHBLOCK(j) = New CHAR_SMUSH()
                                        _ChunkData.CHAR_CHUNKS(C).SMUSHBLOCK(j).FAR = fnt.Characters(C).HSmushPoints(Z).far
                                        _ChunkData.CHAR_CHUNKS(C).SMUSHBLOCK(j).NEAR = fnt.Characters(C).HSmushPoints(Z).near
                                        j += 1
                                    End If
                                Next Z
                            End If
                        Else
                            _ChunkData.CHAR_CHUNKS(C) = Nothing
                        End If

                        C += 1
                    Loop While C <= 93

                    RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
                End If
            Catch ex As Exception
            End Try
        End If
        _Importing = False
    End Sub

    Public Sub New(ByVal fnt As TDFFont)
        Me.New()
        _Importing = True
        _Importing = False
    End Sub
    Public Sub New(ByVal fnt As TDFFontFile)
        Me.New(fnt.TDFList(fnt.DefaultFontIndex))
    End Sub
    ''' <summary>
    ''' Goes through the FigletFont's AnsiFont, so all copying happens in the AnsiFont constructor.
    ''' </summary>
    Public Sub New(ByVal fnt As FigletFont)
        Me.New(fnt.AnsiFont)
    End Sub
    ''' <summary>
    ''' Renders a fresh preview on each read, under a lock on this instance, and returns a clone the
    ''' caller must dispose; the rendered original is disposed here.
    ''' </summary>
    Public Property PreviewImage() As Bitmap
        Get
            Dim bmpOut As Bitmap = Nothing
            SyncLock (Me) 'ensure thread-safety
                bmpOut = CreatePreviewImage()
            End SyncLock
            If bmpOut IsNot Nothing Then
                Dim bmpCopy As Bitmap = DirectCast(bmpOut.Clone, Bitmap)
                bmpOut.Dispose()
                Return bmpCopy
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Bitmap)
            Dim _PreviewImagesCaching As Boolean = PreviewImagesCaching
        End Set
    End Property
    ''' <summary>
    ''' Same as PreviewImage but renders the small thumbnail and does not take the lock.
    ''' </summary>
    Public Property SmallPreviewImage() As Bitmap
        Get
            Dim bmpOut As Bitmap = Nothing
            bmpOut = CreateSmallPreviewImage()

            If bmpOut IsNot Nothing Then
                Dim bmpCopy As Bitmap = DirectCast(bmpOut.Clone, Bitmap)
                bmpOut.Dispose()
                Return bmpCopy
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Bitmap)
            Dim _PreviewImagesCaching As Boolean = PreviewImagesCaching
        End Set
    End Property

    ''' <summary>
    ''' Assigning Me to an AnsiFont runs the widening operator, which builds a complete AnsiFont
    ''' copy on each call. The screen made from it is rendered and cleared, a clone of the bitmap is
    ''' returned and the rendered one disposed; Nothing comes back when rendering gives no bitmap.
    ''' </summary>
    Public Function CreatePreviewImage(Optional ByVal sOutFileName As String = "") As Bitmap

        Dim bmpOut As Bitmap = Nothing

        Dim fntTemp As AnsiFont = Me
        Dim cViewFont As ArrayList = MediaFiles.ScreenFromFont(fntTemp, False)
        bmpOut = oFntMgr.ScreenToImage(cViewFont, 0, -1, False, False)
        fntTemp = Nothing
        cViewFont.Clear()
        cViewFont = Nothing
        If bmpOut IsNot Nothing Then
            Dim bmpCopy As Bitmap = DirectCast(bmpOut.Clone, Bitmap)
            bmpOut.Dispose()
            Return bmpCopy
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Renders only the twelve codes from GetPreviewCharacters and scales the image to 480 by 60.
    ''' The identity check covers ResizeImage returning the very bitmap it was given, so that bitmap
    ''' is not disposed twice.
    ''' </summary>
    Public Function CreateSmallPreviewImage(Optional ByVal sOutFileName As String = "") As Bitmap
        'Only if the Font is defined!!!! It assumes that going in...
        Dim bmpOut As Bitmap = Nothing

        Dim aPreviewChars() As Byte = GetPreviewCharacters()
        Dim fntTemp As AnsiFont = Me
        Dim ViewFont As ArrayList = MediaFiles.ScreenFromFont(fntTemp, aPreviewChars)
        bmpOut = oFntMgr.ScreenToImage(ViewFont, 0, -1, False, False)

        Dim bmpSmall As Bitmap = MediaFiles.ResizeImage(bmpOut, New Point(480, 60), True)
        Dim bmpCopy As Bitmap = Nothing
        If bmpSmall IsNot Nothing Then
            bmpCopy = DirectCast(bmpSmall.Clone, Bitmap)
            If bmpSmall IsNot bmpOut Then bmpSmall.Dispose()
        End If
        If bmpOut IsNot Nothing Then bmpOut.Dispose()
        Return bmpCopy

    End Function

    ''' <summary>
    ''' Picks twelve codes for the thumbnail. The default list mixes cases; with UPPEREQLOWER at 1,
    ''' ALLCASE 1 or 2 swaps in a single-case list with digits and punctuation, and other ALLCASE
    ''' values keep the default. Each code the font does not define is replaced by the lowest
    ''' defined code not yet in the list, or kept when there is none.
    ''' </summary>
    Public Function GetPreviewCharacters() As Byte()
        Dim aReturn() As Byte = {AscW("A"), AscW("a"), AscW("B"), AscW("b"), AscW("C"), AscW("c"), AscW("X"), AscW("x"), AscW("Y"), AscW("y"), AscW("Z"), AscW("z")}
        Dim lngI As Integer
        Dim bNewChar As Byte
        Dim lngJ As Integer
        Dim blnDup As Boolean
        Dim lngK As Integer

        If ChunkData.AFNT.MAIN.UPPEREQLOWER = 1 Then
            Select Case ChunkData.AFNT.MAIN.ALLCASE
                Case 1
                    aReturn = {AscW("A"), AscW("B"), AscW("C"), AscW("X"), AscW("Y"), AscW("Z"), AscW("1"), AscW("2"), AscW("3"), AscW("!"), AscW("?"), AscW("\")}
                Case 2
                    aReturn = {AscW("a"), AscW("b"), AscW("c"), AscW("x"), AscW("y"), AscW("z"), AscW("1"), AscW("2"), AscW("3"), AscW("!"), AscW("?"), AscW("\")}
            End Select
        End If

        For lngI = 0 To aReturn.Length - 1
            ' Code minus 33 gives the slot; every code in the lists lies between 33 and 126, so
            ' the index stays within 0 to 93.
            If ChunkData.AFNT.CHARS(aReturn(lngI) - 33).DEFINED = 0 Then
                ' A space (32) marks not found; it cannot be confused with a found code, since
                ' slot lngJ gives lngJ + 33, which is at least 33.
                bNewChar = CByte(AscW(" "))
                For lngJ = 0 To 93
                    If ChunkData.AFNT.CHARS(lngJ).DEFINED = 1 Then
                        'Is this new character already in the list???
                        blnDup = False
                        ' The duplicate check sees replacements already made at earlier positions.
                        ' Example: with only "!" and "#" defined, the default list turns "A" into
                        ' "!" and "a" into "#", and "B" stays "B".
                        For lngK = 0 To aReturn.Length - 1
                            If aReturn(lngK) = lngJ + 33 Then
                                blnDup = True
                                Exit For
                            End If
                        Next
                        If Not blnDup Then
                            bNewChar = CByte(lngJ + 33)
                            Exit For
                        End If
                    End If
                Next lngJ
                If bNewChar <> AscW(" ") Then
                    aReturn(lngI) = bNewChar
                End If
            End If
        Next
        Return aReturn
    End Function
    ''' <summary>
    ''' Joins Chr of each defined entry's DOSCHAR in table order; the result is empty when nothing
    ''' is defined or ChunkData is Nothing.
    ''' </summary>
    Public Function CharList() As String
        Dim sReturn As String = ""

        If _ChunkData IsNot Nothing Then
            For lngI As Integer = 0 To _ChunkData.AFNT.CHARS.Count - 1
                If _ChunkData.AFNT.CHARS(lngI).DEFINED = 1 Then
                    sReturn &= Chr(_ChunkData.AFNT.CHARS(lngI).DOSCHAR)
                End If
            Next
        End If
        Return sReturn
    End Function

    'Cast operators
    Public Shared Widening Operator CType(ByVal f As ATEFont) As AnsiFont
        ' Builds a new AnsiFont from the chunks: flag bytes count as true only when 1, FONTTYPE
        ' and ALLCASE are cast to their enums, and the dates go through StrDateToDate, which
        ' throws on a malformed string.
        Dim fntOut As New AnsiFont
        fntOut.Name = f.ChunkData.AFNT.MAIN.NAME
        fntOut.CreatedBy = f.ChunkData.AFNT.MAIN.CREATEDBY
        fntOut.DateCreated = ATEFont.StrDateToDate(f.ChunkData.AFNT.MAIN.DATECREATED)
        fntOut.LastChanged = ATEFont.StrDateToDate(f.ChunkData.AFNT.MAIN.LASTCHANGED)

        fntOut.LetterSpacing = f.ChunkData.AFNT.MAIN.LETTERSPACING
        fntOut.LineSpacing = f.ChunkData.AFNT.MAIN.LINESPACING
        fntOut.UpperEqLower = IIf(f.ChunkData.AFNT.MAIN.UPPEREQLOWER = 1, True, False)
        fntOut.SpaceWidth = f.ChunkData.AFNT.MAIN.SPACEWIDTH
        fntOut.SetID(f.ChunkData.AFNT.MAIN.ID)
        fntOut.FontType = CType(f.ChunkData.AFNT.MAIN.FONTTYPE, eAnsiFontTypes)
        fntOut.EmptyLineHeight = f.ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT
        fntOut.BaseLineHeight = f.ChunkData.AFNT.MAIN.BASELINEHEIGHT
        fntOut.AllowOverLap = IIf(f.ChunkData.AFNT.MAIN.ALLOWOVERLAP = 1, True, False)
        fntOut.AllCase = CType(f.ChunkData.AFNT.MAIN.ALLCASE, eLetterCase)
        fntOut.ListThumbImage = Nothing
        Dim lngI As Integer
        Dim lngValue As Integer
        Dim lngHeight As Integer
        Dim lngWidth As Integer
        Dim m As Integer
        ' Each defined character is initialized to its size; cells and smush points are copied
        ' only when a CHAR chunk exists, otherwise what Initialize set stays.
        For lngI = 0 To 93
            fntOut.Characters(lngI).MaxHeight = f.ChunkData.AFNT.CHARS(lngI).MAXHEIGHT
            fntOut.Characters(lngI).MaxWidth = f.ChunkData.AFNT.CHARS(lngI).MAXWIDTH
            fntOut.Characters(lngI).Defined = IIf(f.ChunkData.AFNT.CHARS(lngI).DEFINED = 1, True, False)
            If fntOut.Characters(lngI).Defined Then
                fntOut.Characters(lngI).Initialize(fntOut.Characters(lngI).MaxWidth, fntOut.Characters(lngI).MaxHeight)
                If f.ChunkData.CHAR_CHUNKS(lngI) IsNot Nothing Then
                    ' The first MaxWidth smush entries become VSmushPoints and the next MaxHeight
                    ' become HSmushPoints, with lngValue counting across both loops; each
                    ' SmushPoint is built with NEAR first.
                    lngValue = 0
                    For m = 0 To fntOut.Characters(lngI).MaxWidth - 1
                        fntOut.Characters(lngI).VSmushPoints(m) = New SmushPoint(f.ChunkData.CHAR_CHUNKS(lngI).SMUSHBLOCK(lngValue).NEAR, f.ChunkData.CHAR_CHUNKS(lngI).SMUSHBLOCK(lngValue).FAR)
                        lngValue += 1
                    Next m
                    For m = 0 To fntOut.Characters(lngI).MaxHeight - 1
                        fntOut.Characters(lngI).HSmushPoints(m) = New SmushPoint(f.ChunkData.CHAR_CHUNKS(lngI).SMUSHBLOCK(lngValue).NEAR, f.ChunkData.CHAR_CHUNKS(lngI).SMUSHBLOCK(lngValue).FAR)
                        lngValue += 1
                    Next m
                    ' lngValue starts again at 0 to walk CHARBLOCK row-major, so row lngHeight and
                    ' column lngWidth are at index lngHeight times width plus lngWidth.
                    lngValue = 0
                    For lngHeight = 0 To fntOut.Characters(lngI).MaxHeight - 1
                        For lngWidth = 0 To fntOut.Characters(lngI).MaxWidth - 1
                            fntOut.Characters(lngI).CharData(lngHeight)(lngWidth) = New ScreenChar(f.ChunkData.CHAR_CHUNKS(lngI).CHARBLOCK(lngValue).CHARVALUE, _
                                                                                                    f.ChunkData.CHAR_CHUNKS(lngI).CHARBLOCK(lngValue).FORECOLOR, _
                                                                                                    f.ChunkData.CHAR_CHUNKS(lngI).CHARBLOCK(lngValue).BACKCOLOR, _
                                                                                                    IIf(f.ChunkData.CHAR_CHUNKS(lngI).CHARBLOCK(lngValue).BLINKING = 1, True, False), _
                                                                                                    IIf(f.ChunkData.CHAR_CHUNKS(lngI).CHARBLOCK(lngValue).REVERSED = 1, True, False))
                            lngValue += 1
                        Next lngWidth
                    Next lngHeight

                End If
            End If
        Next lngI
        Return fntOut
    End Operator

    Public Shared Widening Operator CType(ByVal f As ATEFont) As TDFFont
        Dim fntOut As New TDFFont
        Return fntOut
    End Operator

    ''' <summary>
    ''' Each narrowing operator builds a new ATEFont through the matching constructor.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal f As AnsiFont) As ATEFont
        Return New ATEFont(f)
    End Operator

    Public Shared Narrowing Operator CType(ByVal f As TDFFont) As ATEFont
        Return New ATEFont(f)
    End Operator

    Public Shared Narrowing Operator CType(ByVal f As FigletFont) As ATEFont
        Return New ATEFont(f)
    End Operator

    Public ReadOnly Property Importing As Boolean
        Get
            Return _Importing
        End Get
    End Property

    ''' <summary>
    ''' Loads the file into a BinFileReader, then checks the nested headers in order before handing
    ''' the reader, placed at the AFNT data, to ReadAFNTChunk. A header mismatch leaves ChunkData
    ''' unchanged and exceptions are swallowed; only a failed ReadFile shows a message.
    ''' </summary>
    Public Sub ReadFontFile(ByVal sFile As String)
        If _Importing Then Exit Sub '=========== EXIT
        Dim lngFLEN As Long = 0
        Dim lngFORSize As Long = 0
        Dim lngAFNTSize As Long = 0
        Dim blnWithError As Boolean = True
        Dim obin As BinFileReader = Nothing
        Try
            obin = New BinFileReader(sFile)
            If Not obin.ReadFile(-1) Then
                MsgBox("Unable to Read File '" & sFile & "'", MsgBoxStyle.OkOnly, "IO Exception")
                _Importing = False
                Exit Sub '=========== EXIT
            End If
        Catch ex As Exception
        End Try

        Try
            If obin IsNot Nothing Then
                ' A font with no characters already needs 8 + 12 + 904 = 924 bytes, so files of
                ' 900 bytes or fewer cannot hold one.
                If obin.FileSize > 900 Then
                    'File is more than 900 bytes
                    '1.) Read the first 4 bytes + Make sure they are "FORM"
                    '2.) Read the next 4 bytes and see if it equals the length (-8) of the file
                    '3.) Read next 8 bytes + Make sure they are "ANSIFONT"
                    '4.) Read next 4 bytes (length of ANSIFONT)
                    obin.SetPosition(0)
                    Dim lngData As Integer = 0
                    Dim strData As String = obin.ReadFixLenString(sFORM.Length)
                    ' A leading block whose first four characters are "ID3" and char 3 is skipped:
                    ' two more bytes, then a four-byte size in 7-bit groups that leaves out the 10
                    ' header bytes; lngData keeps the whole block length for the size check.
                    If strData = "ID3" & ChrW(3) Then
                        'ID3v2.3 bytes detected. Skip entire set of tags.
                        obin.ReadByte()
                        obin.ReadByte()
                        Dim lngBytes() As Byte = obin.ReadBytes(4)
                        Dim tagSize As Integer = Bin.BinFunctions.Convert7BitEncodedToInt32(lngBytes)
                        obin.Seek(tagSize)
                        lngData = tagSize + 10
                        strData = obin.ReadFixLenString(sFORM.Length)
                    End If
                    If strData = sFORM Then
                        lngFORSize = obin.ReadDWordBE
                        ' The FORM size leaves out its own 8 header bytes and any leading tag
                        ' block, so the file length must be that size plus 8 plus lngData.
                        ' Example: FORM size 1013 with a 26-byte tag block needs a 1047-byte file.
                        If obin.FileSize = lngFORSize + sFORM.Length + 4 + lngData Then
                            If obin.ReadFixLenString(sANSIFONT.Length) = sANSIFONT Then
                                lngFLEN = obin.ReadDWordBE
                                If obin.ReadFixLenString(sAFNT.Length) = sAFNT Then
                                    lngAFNTSize = obin.ReadDWordBE
                                    ' Only an AFNT block of exactly 896 bytes is accepted;
                                    ' _Importing is raised before reading so ReadFontFile calls
                                    ' made meanwhile return at once.
                                    If lngAFNTSize = AFNTSize Then
                                        blnWithError = False
                                        _Importing = True
                                        ReadAFNTChunk(obin)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        ' Reached on every path past the first Try, swallowed exceptions included, so the flag is
        ' always cleared.
        _Importing = False
    End Sub
    'NOTE: When the function is invoked the FORM, ANSIFONT and AFNT headers have already been read,
    ' so the next byte is the first byte of the AFNT data.
    Private Sub ReadAFNTChunk(ByRef obin As BinFileReader)
        ' Reads the main fields in AFNT_MAIN.toBytes order, skips the 13 filler bytes, then reads
        ' the 94 entries. lngData counts entries that are defined with BLOCKSTART above -1; CHAR
        ' chunks are read only if there is one, otherwise loading completes here.
        Dim lngData As Integer = 0
        ' A non-empty NAME makes a fresh chunk, which drops any earlier CHAR chunks; the default
        ' NAME of 25 spaces counts as non-empty.
        If _ChunkData.AFNT.MAIN.NAME <> "" Then _ChunkData = New ANSIFONT_CHUNK()
        _ChunkData.AFNT.MAIN.ID = obin.ReadFixLenString(32)
        _ChunkData.AFNT.MAIN.NAME = obin.ReadFixLenString(25)
        _ChunkData.AFNT.MAIN.CREATEDBY = obin.ReadFixLenString(35)
        _ChunkData.AFNT.MAIN.DATECREATED = obin.ReadFixLenString(15)
        _ChunkData.AFNT.MAIN.LASTCHANGED = obin.ReadFixLenString(15)
        _ChunkData.AFNT.MAIN.FONTTYPE = obin.ReadByte
        _ChunkData.AFNT.MAIN.EMPTYLINEHEIGHT = obin.ReadByte
        _ChunkData.AFNT.MAIN.LETTERSPACING = obin.ReadByte
        _ChunkData.AFNT.MAIN.LINESPACING = obin.ReadByte
        _ChunkData.AFNT.MAIN.SPACEWIDTH = obin.ReadByte
        _ChunkData.AFNT.MAIN.BASELINEHEIGHT = obin.ReadByte
        _ChunkData.AFNT.MAIN.ALLCASE = obin.ReadByte
        _ChunkData.AFNT.MAIN.ALLOWOVERLAP = obin.ReadByte
        _ChunkData.AFNT.MAIN.UPPEREQLOWER = obin.ReadByte
        obin.ReadFixLenString(13)
        Dim I As Integer = 0
        Do
            _ChunkData.AFNT.CHARS(I) = New AFNT_CHAR()
            _ChunkData.AFNT.CHARS(I).DOSCHAR = obin.ReadByte
            _ChunkData.AFNT.CHARS(I).DEFINED = obin.ReadByte
            _ChunkData.AFNT.CHARS(I).MAXWIDTH = obin.ReadByte
            _ChunkData.AFNT.CHARS(I).MAXHEIGHT = obin.ReadByte
            _ChunkData.AFNT.CHARS(I).BLOCKSTART = obin.ReadSignedInt32BE
            If _ChunkData.AFNT.CHARS(I).DEFINED = 1 And _ChunkData.AFNT.CHARS(I).BLOCKSTART > -1 Then
                lngData += 1
            End If
            I += 1
        Loop While (I <= 93)
        'if nothing else is to be read, we are done
        If lngData > 0 Then
            ReadCHARChunks(obin)
        Else
            RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
        End If

    End Sub

    Private Sub ReadCHARChunks(ByRef oBin As BinFileReader)
        '
        'Header: 8 bytes
        ' 1. 4 - Identifier "CHAR" ; String(4)
        ' 2. 4 - Data Size (not including the 8 Header Bytes)
        'Content:
        ' 1. 1 Byte: DOS Character value
        ' 2. 8 bytes for each cell (height x width): Character, Foreground, Background, Blink, Reversed, 3 unused
        ' 3. 8 bytes for each smush point (height + width): two signed 4 byte integers
        Dim str As String = oBin.ReadFixLenString(4) 'Should be "CHAR"
        ' Reads CHAR chunks one after another while each begins with the CHAR tag, in file order;
        ' BLOCKSTART is not used to seek. A chunk is taken only if its slot is defined and its
        ' size field equals the size computed from the slot's width and height; otherwise reading
        ' stops with an error and FontDataCreationCompleted is not raised.
        Dim bDosChar As Byte = 0
        Dim lngChunkStart As Long = 0
        Dim blnError As Boolean = False
        Dim w As Byte = 0
        Dim h As Byte = 0
        Dim I As Integer
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim z As Integer
        Try
            Do While str = sCHAR And blnError = False
                ' lngChunkStart receives the size field of the CHAR header.
                lngChunkStart = oBin.ReadDWordBE
                bDosChar = oBin.ReadByte
                ' Code minus 33 picks the slot; a code outside 33 to 126 gives an index outside 0
                ' to 93, and the exception is caught below and ends reading with an error.
                If _ChunkData.AFNT.CHARS(bDosChar - 33).DEFINED = 1 Then
                    w = _ChunkData.AFNT.CHARS(bDosChar - 33).MAXWIDTH
                    h = _ChunkData.AFNT.CHARS(bDosChar - 33).MAXHEIGHT
                    ' Example: a 3 by 2 slot needs a size field of 89.
                    If ((CLng(h) * CLng(w) * 8) + ((CLng(h) + CLng(w)) * 8) + 1) = lngChunkStart Then
                        ' The sizing constructor allocates exactly h times w cells and h plus w
                        ' smush entries, which the loops below fill in file order.
                        _ChunkData.CHAR_CHUNKS(bDosChar - 33) = New CHAR_CHUNK(w, h, bDosChar)
                        z = 0
                        For I = 0 To h - 1
                            For j = 0 To w - 1
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z) = New CHAR_CHAR() 'Initialize
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).CHARVALUE = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).FORECOLOR = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).BACKCOLOR = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).BLINKING = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).REVERSED = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).UNUSED1 = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).UNUSED2 = oBin.ReadByte()
                                _ChunkData.CHAR_CHUNKS(bDosChar - 33).CHARBLOCK(z).UNUSED3 = oBin.ReadByte()
                                z += 1
                            Next j
                        Next I
                        z = 0
                        For m = 0 To h - 1
                            _ChunkData.CHAR_CHUNKS(bDosChar - 33).SMUSHBLOCK(z) = New CHAR_SMUSH()
                            _ChunkData.CHAR_CHUNKS(bDosChar - 33).SMUSHBLOCK(z).NEAR = oBin.ReadSignedInt32BE()
                            _ChunkData.CHAR_CHUNKS(bDosChar - 33).SMUSHBLOCK(z).FAR = oBin.ReadSignedInt32BE()
                            z += 1
                        Next m
                        For k = 0 To w - 1
                            _ChunkData.CHAR_CHUNKS(bDosChar - 33).SMUSHBLOCK(z) = New CHAR_SMUSH()
                            _ChunkData.CHAR_CHUNKS(bDosChar - 33).SMUSHBLOCK(z).NEAR = oBin.ReadSignedInt32BE()
                            _ChunkData.CHAR_CHUNKS(bDosChar - 33).SMUSHBLOCK(z).FAR = oBin.ReadSignedInt32BE()
                            z += 1
                        Next k
                    Else 'File is either corrupt or unsupported version
                        blnError = True
                    End If
                Else
                    blnError = True
                End If
                ' The next four characters decide whether another chunk follows.
                str = oBin.ReadFixLenString(4) 'Should be "CHAR"
            Loop
        Catch ex As Exception
            blnError = True
        End Try
        If Not blnError Then RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Stamps LASTCHANGED, builds the FORM tag, its size and the ANSIFONT bytes, then puts
    ''' GenerateID3Tags' block in front and writes the file, replacing any file already there. The
    ''' FORM size is the ANSIFONT gross size, without the FORM header or the tag block, which
    ''' matches ReadFontFile's length check. Example: one defined 3 by 2 character gives size 1013
    ''' and 1021 bytes before the tag block.
    ''' </summary>
    Public Sub WriteFontFile(ByVal sFile As String)
        ' Set before serializing, so both the AFNT bytes and the tag block see the save time.
        ChunkData.AFNT.MAIN.LASTCHANGED = DateToStrDate(Now)
        Dim lngNSize As Long = _ChunkData.GrossSize()
        Dim aReturn(lngNSize + 8 - 1) As Byte
        Dim j As Long = 0

        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bFORM, j)
        j += 4
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, ANSI_Viewer.Bin.BinFunctions.ConvertDWordToByteBE(CUInt(lngNSize)), j)
        j += 4
        ' toBytes also refreshes every BLOCKSTART as a side effect.
        Dim bByteArray() As Byte = _ChunkData.toBytes()
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, bByteArray, j)
        j += bByteArray.Length

        ' An empty path writes nothing. A failed write throws, so FontSaved is raised only when the
        ' font was written or no path was given.
        If sFile <> "" Then
            Try
                'Writes all the bytes to the new file FileName. If the target file already exists, 
                'it is overwritten.
                Dim completeFont As Byte() = ANSI_Viewer.Bin.BinFunctions.MergeByteArrays(GenerateID3Tags, aReturn)
                File.WriteAllBytes(sFile, completeFont)

            Catch ex As IO.IOException
                Throw ex
            Catch ex As Exception
                Throw
            End Try
        End If
        RaiseEvent FontSaved(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Builds the leading tag block: idBytes, a 7-bit encoded size of the frames, a name frame and,
    ''' only when CREATEDBY is not blank, a creator frame. Each frame is its 4-byte identifier, a
    ''' 7-bit encoded size, three padding bytes and the trimmed ASCII text. tagSize counts 10 header
    ''' bytes, six of them idBytes, plus 4 + 4 + 3 + text length for each frame.
    ''' </summary>
    Public Function GenerateID3Tags() As Byte()
        Dim idBytes() As Byte = {&H49, &H44, &H33, &H3, &H0, &H0}
        Dim tit2 As Byte() = {&H54, &H49, &H54, &H32}
        Dim tpe2 As Byte() = {&H54, &H50, &H45, &H32}
        Dim zipPadding As Byte() = {&H0, &H0, &H0}

        Dim lngI As Integer = 0
        Dim aLen() As Byte
        Dim aData() As Byte
        Dim aReturn() As Byte
        ' Lengths use the trimmed text, as the frames do, so the padding of the fixed-length
        ' fields is never written.
        Dim nameLen As Integer = ChunkData.AFNT.MAIN.NAME.Trim.Length
        Dim creatorLen As Integer = ChunkData.AFNT.MAIN.CREATEDBY.Trim.Length
        Dim titSize As Integer = 4 + 4 + 3 + nameLen
        ' No creator frame when CREATEDBY trims to empty. Example: NAME "Block" with a blank
        ' CREATEDBY gives titSize 16, creatorSize 0 and tagSize 26.
        Dim creatorSize As Integer = IIf(creatorLen = 0, 0, 4 + 4 + 3 + creatorLen)
        Dim tagSize As Integer = 10 + titSize + creatorSize

        ReDim aReturn(tagSize - 1)
        '      ID3              00 00
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, idBytes, lngI)
        lngI += idBytes.Length

        '                    {7B encoding length}
        aLen = Bin.BinFunctions.ConvertInt64To7BitEncoded(titSize + creatorSize)
        ' This size leaves out the 10 header bytes; ReadFontFile adds them back when it checks the
        ' file length.
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, aLen, lngI)
        lngI += aLen.Length

        'Font Name
        aData = (New System.Text.ASCIIEncoding).GetBytes(ChunkData.AFNT.MAIN.NAME.Trim)

        ' The frame's size field holds the text length plus one, without the padding.
        aLen = Bin.BinFunctions.ConvertInt64To7BitEncoded(aData.Length + 1L)
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, tit2, lngI)
        lngI += tit2.Length
        '        {TIT2}           {NM}    00 00
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, aLen, lngI)
        lngI += aLen.Length
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, zipPadding, lngI)
        lngI += zipPadding.Length
        ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, aData, lngI)
        lngI += aData.Length

        'Created By (if present)
        If creatorLen > 0 Then
            '"TPE2" | Size | ZeroPadding | Data
            aData = (New System.Text.ASCIIEncoding).GetBytes(ChunkData.AFNT.MAIN.CREATEDBY.Trim)
            aLen = Bin.BinFunctions.ConvertInt64To7BitEncoded(aData.Length + 1L)
            ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, tpe2, lngI)
            lngI += tpe2.Length
            '        {TPE2}           {NM}    00 00
            ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, aLen, lngI)
            lngI += aLen.Length
            ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, zipPadding, lngI)
            lngI += zipPadding.Length
            ANSI_Viewer.Bin.BinFunctions.UpdateByteArray(aReturn, aData, lngI)
            lngI += aData.Length
        End If

        Return aReturn
    End Function

    ''' <summary>
    ''' Brings CHAR_CHUNKS in line with the DEFINED flags: each defined slot without a chunk gets a
    ''' default-filled one, and undefined slots lose theirs. A chunk that already exists is kept
    ''' even if MAXWIDTH or MAXHEIGHT has changed since it was made. Nothing happens when no
    ''' character is defined.
    ''' </summary>
    Public Sub InitializeCharBlocks()
        Dim C As Byte
        C = DefinedCharsCount
        If C > 0 Then
            For lngI As Integer = 0 To _ChunkData.AFNT.CHARS.Length - 1
                If _ChunkData.AFNT.CHARS(lngI).DEFINED = 1 Then
                    If _ChunkData.CHAR_CHUNKS(lngI) Is Nothing Then
                        _ChunkData.CHAR_CHUNKS(lngI) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(lngI).MAXWIDTH, _ChunkData.AFNT.CHARS(lngI).MAXHEIGHT, CByte(33 + lngI))
                    End If
                Else
                    _ChunkData.CHAR_CHUNKS(lngI) = Nothing
                End If
            Next lngI
        End If
    End Sub
    ''' <summary>
    ''' Parses the YYYYMMDD-HHNNSS layout by position: year from characters 1 to 4, month 5 to 6,
    ''' day 7 to 8, the dash at 9 skipped, hour 10 to 11, minute 12 to 13, and the last two
    ''' characters as seconds. Any failure becomes an ArgumentException, so the initial Now is never
    ''' returned.
    ''' </summary>
    Public Shared Function StrDateToDate(ByVal strDate As String) As Date
        Dim oReturn As Date = Now
        Try
            oReturn = New Date(CInt(Left(strDate, 4)), CInt(Mid(strDate, 5, 2)), CInt(Mid(strDate, 7, 2)), CInt(Mid(strDate, 10, 2)), CInt(Mid(strDate, 12, 2)), CInt(Right(strDate, 2)))
        Catch
            Throw New ArgumentException("String Date Value (" & strDate & ") is invalid (YYYYMMDD-HHNNSS).")
        End Try
        Return oReturn
    End Function
    ''' <summary>
    ''' Writes the layout StrDateToDate reads, padding month, day and time parts to two digits; the
    ''' year is written as is, so it has four digits for years 1000 and later.
    ''' </summary>
    Public Shared Function DateToStrDate(ByVal dDate As Date) As String
        Dim sReturn As String = ""
        Try
            sReturn = dDate.Year.ToString _
                & dDate.Month.ToString.PadLeft(2, "0"c) _
                & dDate.Day.ToString.PadLeft(2, "0"c) _
                & "-" _
                & dDate.Hour.ToString.PadLeft(2, "0"c) _
                & dDate.Minute.ToString.PadLeft(2, "0"c) _
                & dDate.Second.ToString.PadLeft(2, "0"c)
        Catch
            Throw New ArgumentException("Invalid Date Value (" & dDate.ToString & ") cannot be converted to String.")
        End Try
        Return sReturn
    End Function

    Public Shared Function UnZipOnly(ByVal f As FileInfo) As String
        'Unzips the file f into a temporary directory (using Shell32) and returns the first extracted file
        Dim sReturn As String = f.FullName
        ' Returns the first file in a new random temp directory other than the renamed copy; when
        ' nothing is extracted or any step throws, the source path comes back unchanged, which
        ' UnZipAndRead uses to tell whether extraction happened.
        Dim fName As String = f.FullName
        Try
            ' The Shell32.Shell instance is created through COM from this CLSID.
            Dim shellAppType As Type = Type.GetTypeFromCLSID(New Guid("13709620-C279-11CE-A49E-444553540000"))
            Dim shell As Shell32.Shell = DirectCast(Activator.CreateInstance(shellAppType), Shell32.Shell)
            Dim sTempDir As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
            CreateDirectory(sTempDir)
            ' A source without the .ZIP extension is copied into the temp directory with .ZIP
            ' appended, and fName then points at that copy, which the search below skips.
            If f.Extension.ToUpper <> ".ZIP" Then
                'We can copy this file under a temporary ".ZIP" filename in the temp directory
                fName = Path.Combine(sTempDir, f.Name & ".ZIP")
                f.CopyTo(fName)
            End If
            Dim fldrDestZipFolder As Folder = shell.NameSpace(sTempDir)
            Dim fldrZipFolder As Folder = shell.NameSpace(fName)
            fldrDestZipFolder.CopyHere(fldrZipFolder.Items, 4)

            fldrZipFolder = Nothing
            fldrDestZipFolder = Nothing

            Dim di As New IO.DirectoryInfo(sTempDir)
            For Each fTmp As FileInfo In di.GetFiles
                If fTmp.FullName <> fName Then
                    sReturn = fTmp.FullName
                    Exit For '=============== EXIT FOR
                End If
            Next
        Catch
        End Try
        Return sReturn
    End Function

    ''' <summary>
    ''' Reads the extracted file and deletes it and its temp folder afterwards unless it is the source itself. IO and
    ''' access-violation errors are swallowed and reported by the single exception below; any other
    ''' error is rethrown.
    ''' </summary>
    Public Shared Function UnZipAndRead(ByVal f As FileInfo) As Byte()
        Dim aReturn() As Byte = Nothing
        Dim sFile As String
        sFile = UnZipOnly(f)
        Try
            aReturn = File.ReadAllBytes(sFile)
        Catch ex As IOException
        Catch ex As AccessViolationException
        Catch ex As Exception
            Throw ex
        End Try

        If sFile <> f.FullName Then
            Try
                File.Delete(sFile)
            Catch ex As AccessViolationException
            End Try
            Try
                ' Removes the whole random temp directory, the renamed .ZIP copy included.
                Directory.Delete(Path.GetDirectoryName(sFile), True)
            Catch ex As IOException
            End Try
        End If
        If aReturn Is Nothing Then
            Throw New Exception("Unable to Read/Pre-Process (Unzip) Source File: " & f.FullName)
        End If
        Return aReturn
    End Function
    Public Property PreviewFilesDirLocation As String
        Get
            Return _PreviewFilesDirLocation
        End Get
        Set(ByVal value As String)
            ' The names are rebuilt only when the directory changes, from the ID held at that
            ' moment; setting the same value again keeps the old names.
            If Not Equals(value, _PreviewFilesDirLocation) Then
                _PreviewFilesDirLocation = value
                ' The full preview is ATEFNT_ plus the ID with .PNG, and the thumbnail adds TN_
                ' after ATEFNT_.
                _LargePreviewImageFileName = Path.Combine(value, "ATEFNT_" & _ChunkData.AFNT.MAIN.ID & ".PNG")
                _SmallPreviewImageFileName = Path.Combine(value, "ATEFNT_TN_" & _ChunkData.AFNT.MAIN.ID & ".PNG")
            End If
        End Set
    End Property
    Public Property PreviewImagesCaching() As Boolean
        Get
            Return _PreviewImagesCaching
        End Get
        Set(ByVal value As Boolean)
            _PreviewImagesCaching = value
        End Set
    End Property
    ''' <summary>
    ''' Counts entries with DEFINED = 1; there are at most 94, so a Byte is enough.
    ''' </summary>
    Public ReadOnly Property DefinedCharsCount As Byte
        Get
            Dim C As Byte = 0
            For lngI As Integer = 0 To _ChunkData.AFNT.CHARS.Length - 1
                If _ChunkData.AFNT.CHARS(lngI).DEFINED = 1 Then
                    C += 1
                End If
            Next lngI
            DefinedCharsCount = C
        End Get
    End Property


#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The first call with disposing True releases the cached preview bitmaps and drops
        ' ChunkData, and later calls do nothing. With disposing False nothing is released, yet the
        ' instance is still marked disposed.
        If Not Me.disposedValue Then
            If disposing Then
                If _SmallPreviewImage IsNot Nothing Then
                    _SmallPreviewImage.Dispose()
                    _SmallPreviewImage = Nothing
                End If
                If _LargePreviewImage IsNot Nothing Then
                    _LargePreviewImage.Dispose()
                    _LargePreviewImage = Nothing
                End If

                ChunkData = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
