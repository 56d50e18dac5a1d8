Imports System.IO

Namespace Binary
    Public Class BinFileReader

        ' Module for file reading

        Private m_FileName As String = ""
        Private m_Size As Long = 0
        Private m_Length As Long = 0
        Private m_CurrentPosition As Long = 0
        Private M_SavePos As Long = 0
        Private m_Data() As Byte
        Private m_EOF As Long = 0

        Private m_BookMarks As New Hashtable()

        Public Delegate Sub FileRead(ByRef reader As BinFileReader)
        Public Event evFileRead As FileRead

        ''' <summary>
        ''' Only records the name and its size. m_Data stays Nothing until ReadFile, so any read
        ''' before that throws.
        ''' </summary>
        Sub New(Optional ByVal File As String = "")
            m_FileName = File
            GetFileSize()
            m_EOF = 0
            m_Length = 0
            m_CurrentPosition = 0
            M_SavePos = 0
            m_BookMarks = New Hashtable()
            m_Data = Nothing
        End Sub

#Region "Accessors"
        Public Property Data() As Byte()
            Get
                Return m_Data
            End Get
            Set(Value As Byte())
                ' Replacing the buffer does not update m_EOF, m_Length or the position, which keep
                ' describing the previous data.
                m_Data = Value
            End Set
        End Property

        Public ReadOnly Property BookMarks() As Hashtable
            Get
                Return m_BookMarks
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                ' Before ReadFile both values are 0, so EOF is True. Seek can reach m_EOF;
                ' SetPosition cannot.
                Return (IIf(m_CurrentPosition = m_EOF, True, False))
            End Get
        End Property

        ReadOnly Property CurrentPosition() As Long
            Get
                Return m_CurrentPosition
            End Get
        End Property
        ReadOnly Property Length() As Long
            Get
                Return m_Length
            End Get
        End Property


        Property FileName() As String
            Get
                Return m_FileName
            End Get
            Set(Value As String)
                m_FileName = Value
                ' Refreshes FileSize only. The loaded data is kept until ReadFile is called.
                GetFileSize()
            End Set
        End Property
        ReadOnly Property FileSize() As Long
            Get
                Return m_Size
            End Get
        End Property
#End Region

        Public Sub AddBookMark(Optional ByVal sNote As String = "Bookmark")
            ' Keys are positions, so a second note at the same position is appended with "|". For
            ' example, "A" then "B" gives "A|B".
            If m_BookMarks.ContainsKey(m_CurrentPosition) Then
                m_BookMarks(m_CurrentPosition) &= "|" & sNote
            Else
                m_BookMarks.Add(m_CurrentPosition, sNote)
            End If
        End Sub
        Public Function ReadFile(Optional ByVal numbytes As Long = -1) As Boolean
            GetFileSize()
            ReadFile = True
            ' A missing or empty file returns False and leaves the buffer, length and position as
            ' they were.
            If m_Size > 0 Then
                Dim fi As New FileInfo(m_FileName)
                Dim li_size As Integer
                Dim fs As FileStream = Nothing

                ' Assigning the Long size to an Integer throws OverflowException for files above
                ' Integer.MaxValue bytes.
                li_size = m_Size '15.06.2003(number to read better Int64 due to many changes now)
                ' Only a positive numbytes smaller than the file size limits the load. For
                ' example, a 1000-byte file read with ReadFile(100) gives FileSize 1000 and Length
                ' 100.
                If numbytes > 0 And numbytes < li_size Then
                    li_size = numbytes
                End If

                Try
                    fs = fi.OpenRead()  ' read the file
                Catch ex As IOException
                    ' Only IOException is turned into False. Other failures, such as denied
                    ' access, propagate.
                    ReadFile = False
                End Try

                If ReadFile Then
                    ReDim m_Data(li_size - 1)
                    fs.Read(m_Data, 0, li_size)
                    fs.Close()
                    fs.Dispose()
                    fi = Nothing

                    m_Length = CLng(m_Data.Length)
                    m_EOF = m_Length
                    m_CurrentPosition = CLng(0)

                    ' Raised only after a successful load, with the position already reset to 0.
                    RaiseEvent evFileRead(Me)
                End If
            Else
                Return False
            End If
        End Function
        Public Sub Resize(ByVal NewSize As Long)
            Dim tmp As Long
            ' Sizes of zero or less are ignored. ReDim Preserve keeps the leading bytes and
            ' zero-fills any growth. m_Length is not changed, so Length keeps the loaded size.
            If NewSize > 0 And NewSize <> m_EOF Then
                tmp = m_EOF
                ReDim Preserve m_Data(NewSize - 1)
                m_EOF = NewSize
                If NewSize < tmp Then
                    If m_CurrentPosition >= NewSize Then
                        ' The position and the saved position are pulled back to the last
                        ' remaining byte. For example, shrinking from 10 to 4 with position 7
                        ' gives 3.
                        m_CurrentPosition = NewSize - 1
                    End If
                    If M_SavePos >= NewSize Then
                        M_SavePos = NewSize - 1
                    End If
                End If
            End If
        End Sub

        Public Sub Shrink()
            ' Keeps the bytes up to and including the current one. For example, position 5 leaves
            ' 6 bytes.
            If m_CurrentPosition >= 0 And m_EOF > m_CurrentPosition Then
                Resize(m_CurrentPosition + 1)
            End If
        End Sub

        Public Sub Flush()
            Dim ex As Exception
            ' With an empty file name nothing is written. Otherwise the whole buffer replaces the
            ' file; every exception propagates.
            If m_FileName <> "" Then
                Try
                    'Done it this way purposefully to attempt to keep srlPort
                    'data integrity, from power cycle changes
                    System.IO.File.WriteAllBytes(m_FileName, m_Data)
                Catch IOex As IOException
                    Throw IOex
                Catch ex
                    Throw
                End Try
            End If
        End Sub

        Public Function SetPosition(ByVal pos As Long) As Boolean
            ' Valid targets are 0 to m_EOF - 1, so unlike Seek this cannot place the position at
            ' m_EOF.
            If pos < 0 Then SetPosition = False : Exit Function
            If pos >= m_EOF Then 'check for end of file
                SetPosition = False : Exit Function
            End If
            m_CurrentPosition = pos
            SetPosition = True
        End Function
        Public Sub SavePosition()
            M_SavePos = m_CurrentPosition
        End Sub
        Public Sub RestorePosition()
            m_CurrentPosition = M_SavePos
        End Sub

        ' function to change either forward or backward, position in file
        Public Function Seek(Optional ByVal numbytes As Long = 1) As Long
            ' The new position is clamped to the range 0 to m_EOF and returned.
            m_CurrentPosition = m_CurrentPosition + numbytes
            If m_CurrentPosition > m_EOF Then
                m_CurrentPosition = m_EOF
            ElseIf m_CurrentPosition < 0 Then
                m_CurrentPosition = 0
            End If
            Seek = m_CurrentPosition
        End Function
        Public Function ReadByte() As Byte
            ' Seek clamps at m_EOF. Once the position equals m_EOF, each further call returns the
            ' last byte again and the position stays put. With an empty buffer the index is -1 and
            ' the access throws.
            Return m_Data(Seek() - 1)
        End Function
        Public Function ReadChar() As Char
            ' Chr maps through the system ANSI code page, so bytes above 127 depend on it.
            Return Chr(ReadByte)
        End Function
        Public Function ReadChars(ByVal numchars As Integer) As String
            Dim I As Integer
            ReadChars = ""
            For I = 1 To numchars
                ReadChars = ReadChars & ReadChar()
            Next
        End Function

        ''' <summary>
        ''' Stops at m_EOF and returns a shorter, possibly empty array. Callers that pass it to
        ''' BitConverter get an ArgumentException when it holds fewer bytes than the type needs.
        ''' </summary>
        Public Function ReadBytes(ByVal numbytes As Integer) As Byte()
            Dim I As Integer = 0
            Dim result() As Byte = New Byte((numbytes) - 1) {}
            Do While (m_CurrentPosition < m_EOF) And (I < numbytes)
                result(I) = ReadByte()
                I = I + 1
            Loop
            If (I < numbytes) Then
                ReDim Preserve result(I - 1)
            End If
            Return result
        End Function
        Public Function ReadSingle() As Single
            'MS single precision, little endian, 4 bytes in three components byte store, word store, byte exponent
            Return CSng(ReadFloat32())
        End Function
        Public Function ReadSingleLE() As Single
            Return CSng(ReadFloat32())
        End Function

        Public Function ReadDouble() As Double
            'MS double precision, little endian, 8 bytes in one complete store
            Return ReadFloat64()
        End Function
        Public Function ReadDoubleLE() As Double
            Return ReadFloat64()
        End Function
        Public Function ReadSingleRev() As Single
            'MS single precision, big endian, 4 bytes in three components byte store, word store, byte exponent
            Return CSng(ReadFloat32Rev())
        End Function
        Public Function ReadSingleBE() As Single
            Return CSng(ReadFloat32Rev())
        End Function
        Public Function ReadDoubleRev() As Double
            'MS double precision, big endian, 8 bytes in one complete store
            Return ReadFloat64Rev()
        End Function
        Public Function ReadDoubleBE() As Double
            Return ReadFloat64Rev()
        End Function

        Public Function ReadSignedInt32LE() As Integer
            ' DXF binary signed integer stored little endian in two components / dword/ word
            Dim _byte() As Byte = ReadBytes(4)
            ' BitConverter reads in the machine's byte order, which is little endian on x86 and
            ' x64.
            Return BitConverter.ToInt32(_byte, 0)
        End Function

        Public Function ReadSignedInt32BE() As Integer
            ' DXF binary signed integer stored big endian in two components / dword/ word
            Dim _byte() As Byte = ReadBytes(4)
            Return BitConverter.ToInt32(BinFunctions.ConvertHexToByteArray(BinFunctions.FlipHex(BinFunctions.ConvertByteArrayToHex(_byte, ""))), 0)
        End Function


        Public Function ReadFloat32Rev() As Double
            'Big Endian Data file belonging to a non INTEL Proc. Machine
            Dim _byte() As Byte
            _byte = ReadBytes(4)
            Return BitConverter.ToSingle(BinFunctions.ConvertHexToByteArray(BinFunctions.FlipHex(BinFunctions.ConvertByteArrayToHex(_byte, ""))), 0)
        End Function


        Public Function ReadFloat64Rev() As Double
            'Big Endian Data of a 64bit double, file belonging to anon INTEL Proc. Machine
            Dim _byte() As Byte
            _byte = ReadBytes(8)
            Return BitConverter.ToDouble(BinFunctions.ConvertHexToByteArray(BinFunctions.FlipHex(BinFunctions.ConvertByteArrayToHex(_byte, ""))), 0)
        End Function

        Function ReadFixFlippedSingle() As Double
            'MS single precision reverse but with internal flipped components
            'Byte Ordering sequence: IBM 360/370,Honeywell series 70,Bull series 150 and 300
            'PDP 11 Floating point, littleendian 4 bytes in three components word store, byte store, byte exponent
            Dim _byte() As Byte
            _byte = ReadBytes(4)
            Dim answHex As String = BinFunctions.ConvertByteArrayToHex(_byte, "")
            Dim answHexFlipped As String
            'component are stored in order byte2,byte1,byte4,byte3 or the exponent is in byte 2...
            answHexFlipped = answHex.Substring(2, 2) + answHex.Substring(0, 2) + answHex.Substring(4, 4)
            Return CDbl(BinFunctions.ConvertHexToSingle(answHexFlipped))
        End Function

        Public Function ReadFloat32() As Double
            'Reading a single precision 32bit Float RealLittleEndian most computers but 
            Dim _byte() As Byte
            _byte = ReadBytes(4)
            Return CDbl(BitConverter.ToSingle(_byte, 0))
        End Function

        Public Function ReadFloat64() As Double
            'Reading a double precision 64bit Double
            Dim _byte() As Byte
            _byte = ReadBytes(8)
            Return BitConverter.ToDouble(_byte, 0)
        End Function
        ''' <summary>
        ''' startpos and numbytes index the destination array. The source is the current position,
        ''' which advances one byte per element.
        ''' </summary>
        Public Sub ReadIntoByteArray(ByRef bte() As Byte, ByVal startpos As Long, ByVal numbytes As Long)
            Dim endpos As Long = startpos + numbytes
            Do While (startpos < endpos)
                bte(startpos) = ReadByte()
                startpos = startpos + 1
            Loop
        End Sub
        Public Sub ReadIntoCharArray(ByRef bte() As Char, ByVal startpos As Long, ByVal numbytes As Long)
            Dim endpos As Long = startpos + numbytes
            Do While (startpos < endpos)
                bte(startpos) = ReadChar()
                startpos = startpos + 1
            Loop
        End Sub
        Public Function ReadDWord() As UInt32
            ' Operands are evaluated left to right, so the first byte read is the least
            ' significant. For example, 01 02 03 04 gives &H04030201.
            ReadDWord = CUInt(ReadByte() + ReadByte() * 256 + ReadByte() * 65536 + ReadByte() * 16777216L)
        End Function
        Public Function ReadDWordLE() As UInt32
            Return ReadDWord()
        End Function

        Public Function ReadQWord() As UInt64
            ' Each byte is widened to ULong before weighting. The first byte read is the
            ' least significant.
            ReadQWord = CULng(ReadByte()) + CULng(ReadByte()) * 256UL + CULng(ReadByte()) * 65536UL + CULng(ReadByte()) * 16777216UL + CULng(ReadByte()) * 4294967296UL + CULng(ReadByte()) * 1099511627776UL + CULng(ReadByte()) * 281474976710656UL + CULng(ReadByte()) * 72057594037927936UL
        End Function

        Public Function ReadDWordRev() As UInt32
            ' The first byte read is the most significant. For example, 01 02 03 04 gives
            ' &H01020304.
            ReadDWordRev = CUInt((ReadByte() * 16777216L) + (ReadByte() * 65536) + (ReadByte() * 256) + ReadByte())
        End Function

        Public Function ReadDWordBE() As UInt32
            Return ReadDWordRev()
        End Function

        Public Function ReadDWordRevProtected() As UInt32
            ' Each byte weighs 128 times the next. For example, 01 00 00 7F gives 2097152 + 127 =
            ' 2097279.
            ReadDWordRevProtected = CUInt((ReadByte() * 2097152) + (ReadByte() * 16384) + (ReadByte() * 128) + ReadByte())
        End Function

        Public Function ReadDWordProtectedBE() As UInt32
            Return ReadDWordRevProtected()
        End Function

        Public Function ReadWord() As UInt16
            'Reading a little endian Word of 2 Bytes
            ReadWord = CUShort(ReadByte() + ReadByte() * 256)
        End Function 'ReadWord
        Public Function ReadWordLE() As UInt16
            Return ReadWord()
        End Function


        Public Function ReadWordProtected() As UInt16
            ' The second byte is weighted by 128, not 256. For example, 05 02 gives 5 + 256 = 261.
            ReadWordProtected = CUShort(ReadByte() + ReadByte() * 128)
        End Function

        Public Function ReadWordProtectedLE() As UInt16
            Return ReadWordProtected()
        End Function
        Public Function ReadWordRev() As UInt16
            'Reading a big endian Word of 2 Bytes
            ReadWordRev = CUShort(ReadByte() * 256 + ReadByte())
        End Function

        Public Function ReadWordBE() As UInt16
            Return ReadWordRev()
        End Function

        Public Function ReadWordRevProtected() As UInt16
            ' The first byte is weighted by 128. For example, 02 05 gives 261.
            ReadWordRevProtected = CUShort(ReadByte() * 128 + ReadByte())
        End Function

        Public Function ReadWordProtectedBE() As UInt16
            Return ReadWordRevProtected()
        End Function

        Public Function ReadUInt16() As Integer
            Dim _byte1 As Integer
            _byte1 = ReadByteOrEnd()
            If (_byte1 = -1) Then
                Return -1
            End If
            Dim _byte2 As Integer
            _byte2 = ReadByteOrEnd()
            If (_byte2 = -1) Then
                Return -1
            End If
            Return _byte1 + (_byte2 << 8)
        End Function

        ''' <summary>
        ''' Little endian. For example, 01 02 03 gives &amp;H030201 = 197121.
        ''' </summary>
        Public Function ReadUInt24() As Integer
            Dim _byte1 As Integer
            _byte1 = ReadByteOrEnd()
            If (_byte1 = -1) Then
                Return -1
            End If
            Dim _byte2 As Integer
            _byte2 = ReadByteOrEnd()
            If (_byte2 = -1) Then
                Return -1
            End If
            Dim _byte3 As Integer
            _byte3 = ReadByteOrEnd()
            If (_byte3 = -1) Then
                Return -1
            End If
            Return _byte1 + (_byte2 << 8) + (_byte3 << 16)
        End Function

        Public Function ReadUInt32() As Long
            Dim _byte1 As Integer
            _byte1 = ReadByteOrEnd()
            If (_byte1 = -1) Then
                Return -1
            End If
            Dim _byte2 As Integer
            _byte2 = ReadByteOrEnd()
            If (_byte2 = -1) Then
                Return -1
            End If
            Dim _byte3 As Integer
            _byte3 = ReadByteOrEnd()
            If (_byte3 = -1) Then
                Return -1
            End If
            Dim _byte4 As Integer
            _byte4 = ReadByteOrEnd()
            If (_byte4 = -1) Then
                Return -1
            End If
            Return _byte1 + (_byte2 << 8) + (_byte3 << 16) + (CLng(_byte4) << 24)
        End Function

        Public Sub WriteByte(ByVal bte As Byte)
            If m_CurrentPosition >= m_EOF Then Resize(m_CurrentPosition + 1)
            m_Data(Seek() - 1) = bte
        End Sub

        Public Sub WriteChar(ByVal c As Char)
            ' Asc uses the system ANSI code page, the reverse of ReadChar.
            WriteByte(Asc(c))
        End Sub
        Public Sub WriteChars(ByVal s As String)
            Dim I As Integer
            For I = 1 To s.Length
                WriteChar(Mid(s, I, 1))
            Next
        End Sub
        Public Sub WriteBytes(ByVal btes() As Byte, Optional AutoGrow As Boolean = True)
            ' Grows the buffer to exactly position plus length. For example, position 8 of 10 with
            ' 4 bytes gives 12. When the sum equals m_EOF, Resize sees the same size and does
            ' nothing.
            If (m_CurrentPosition + btes.Length >= m_EOF) Then
                If (AutoGrow) Then
                    Resize(m_CurrentPosition + btes.Length)
                End If
            End If
            Dim I As Integer
            For I = 0 To btes.Length - 1
                ' With AutoGrow False, bytes that would fall beyond m_EOF are dropped.
                If (m_CurrentPosition < m_EOF) Then
                    WriteByte(btes(I))
                End If
            Next
        End Sub
        Public Sub WriteWord(ByVal num As UInt16) 'Word == UInt16
            WriteBytes(BinFunctions.ConvertWordToByteLE(num), True)
        End Sub
        Public Sub WriteWordLE(ByVal num As UInt16)
            WriteWord(num)
        End Sub


        Public Sub WriteWordRev(ByVal num As UInt16)
            WriteBytes(BinFunctions.ConvertWordToByteBE(num), True)
        End Sub
        Public Sub WriteWordBE(ByVal num As UInt16)
            WriteWordRev(num)
        End Sub

        Public Sub WriteDWord(ByVal num As UInt32) 'Dword == UInt32
            WriteBytes(BinFunctions.ConvertIntegerToByteLE(num), True)
        End Sub
        Public Sub WriteDWordLE(ByVal num As UInt32)
            WriteDWord(num)
        End Sub


        Public Sub WriteDWordRev(ByVal num As UInt32)
            WriteBytes(BinFunctions.ConvertIntegerToByteBE(num), True)
        End Sub
        Public Sub WriteDWordBE(ByVal num As UInt32)
            WriteDWordRev(num)
        End Sub


        Public Sub WriteSingleLE(ByVal num As Single)
            WriteBytes(BinFunctions.ConvertSingleToByteArrayLE(num), True)
        End Sub
        Public Sub WriteSingle(ByVal num As Single)
            WriteSingleLE(num)
        End Sub

        Public Sub WriteSingleBE(ByVal num As Single)
            WriteBytes(BinFunctions.ConvertSingleToByteArrayBE(num), True)
        End Sub
        Public Sub WriteSingleRev(ByVal num As Single)
            WriteSingleBE(num)
        End Sub

        Public Sub WriteDoubleLE(ByVal num As Double)
            WriteBytes(BinFunctions.ConvertDoubleToByteArrayLE(num), True)
        End Sub
        Public Sub WriteDouble(ByVal num As Double)
            WriteDoubleLE(num)
        End Sub

        Public Sub WriteDoubleBE(ByVal num As Double)
            WriteBytes(BinFunctions.ConvertDoubleToByteArrayBE(num), True)
        End Sub
        Public Sub WriteDoubleRev(ByVal num As Double)
            WriteDoubleBE(num)
        End Sub

        ''' <summary>
        ''' Loops because Stream.Read may return fewer bytes than requested. A zero return before
        ''' count is reached throws, which also happens when count is 0.
        ''' </summary>
        Public Shared Function ProperRead(ByVal input As Stream, ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            Dim read As Integer = 0
            Do
                Dim chunk As Integer = input.Read(buffer, offset + read, count - read)
                If chunk = 0 Then
                    Throw New IOException("ran out of data")
                End If
                read += chunk
            Loop While read < count
            Return read
        End Function

        Public Shared Function CopyStream(ByVal input As Stream, ByVal output As Stream, ByVal maxBytes As Long) As Long
            Dim totalBytes As Long = 0
            ' The bound given is the upper index, so this buffer holds 4097 bytes.
            Dim buffer() As Byte = New Byte(4096) {}
            Dim read, write As Integer
            Do
                read = input.Read(buffer, 0, buffer.Length)
                If read = 0 Then
                    Exit Do
                End If
                ' maxBytes = -1 means no limit. Otherwise the last chunk counts only up to the
                ' limit, which ends the loop. For example, with maxBytes 5000, chunks count 4097
                ' then 903, returning 5000.
                write = If(maxBytes = -1 OrElse (totalBytes + read <= maxBytes), read, CInt(maxBytes - totalBytes))
                output.Write(buffer, 0, write)
                totalBytes += write
            Loop While write = read
            Return totalBytes
        End Function

        Public Shared Function CopyStream(ByVal input As Stream, ByVal output As Stream) As Long
            Return CopyStream(input, output, -1)
        End Function

        ''' <summary>
        ''' Writes the low byte first.
        ''' </summary>
        Public Shared Sub WriteUInt16(ByVal stream As System.IO.Stream, ByVal word As UInt16)
            stream.WriteByte(word And &HFF)
            stream.WriteByte(word >> 8)
        End Sub

        ''' <summary>
        ''' Writes the low three bytes, low first, and drops the top byte. For example,
        ''' &amp;H12345678 writes 78 56 34.
        ''' </summary>
        Public Shared Sub WriteUInt24(ByVal stream As System.IO.Stream, ByVal uint24 As Int32)
            stream.WriteByte(uint24 And &HFF)
            stream.WriteByte((uint24 >> 8) And &HFF)
            stream.WriteByte((uint24 >> 16) And &HFF)
        End Sub

        Public Shared Sub WriteUInt32(ByVal stream As System.IO.Stream, ByVal uint32 As UInt32)
            stream.WriteByte(uint32 And &HFFUL)
            stream.WriteByte((uint32 >> 8) And &HFFUL)
            stream.WriteByte((uint32 >> 16) And &HFFUL)
            stream.WriteByte((uint32 >> 24) And &HFFUL)
        End Sub


        ''' <summary>
        ''' Reads exactly len bytes. Zero bytes are kept in the result rather than ending it.
        ''' </summary>
        Public Function ReadFixLenString(ByVal len As Integer) As String
            Dim I As Integer
            ReadFixLenString = ""
            For I = 1 To len  'number of readmark
                ReadFixLenString = ReadFixLenString & Chr(ReadByte)
            Next
        End Function

        Public Function ReadString(Optional ByVal I As Long = -1) As String
            ' I as length of string to read.
            ' checking the begining of string for the unicode marker FFFE and for a zeroheader
            ' if a zeroheader or (for ASCII Strings) a begining zero is encountered in the loop
            ' setting EOString to true to exit the loop, prepare the resulting string and return
            Dim j As Integer
            ReadString = ""
            j = 0
            Dim bte As Byte
            Dim EOString As Boolean
            Dim BigEndian As Byte
            Dim leng As Integer
            Dim zeroTerminated As Boolean
            leng = I
            BigEndian = 0
            bte = 0
            Dim bte1 As Byte
            Dim bte2 As Byte = 0
            Dim bte3 As Byte = 0

            bte1 = ReadByte 'Get the 1. Byte for EOString Check
            j = j + 1
            Dim isUnicode As Boolean = False

            'initialize time for the loop
            EOString = False
            zeroTerminated = False

            If I = -1 Then 'Reading until EOString
                zeroTerminated = True
            Else
                I = I - 1
            End If

            ' A leading zero byte is consumed and not added to the text. Reading goes on with the
            ' next byte.
            If bte1 = 0 Then ' First Check ASCII (Probably) no unicode decoding
                isUnicode = False
            Else
                bte2 = ReadByte 'Get the 2. Byte for FFFE check
                j = j + 1
                bte3 = ReadByte 'Get the 3. Byte for FFFE Check
                j = j + 1

                ' A nonzero first byte followed by FF FE or FE FF marks a string of two-byte
                ' characters. These three header bytes are not added to the text.
                If (((bte2 = &HFF) And (bte3 = &HFE)) Or (bte2 = &HFE And bte3 = &HFF)) Then 'Unicode Stringheader
                    isUnicode = True ' We are reading (probably) a unicode string
                    I = I - 2
                    ' With FF FE, each pair below is merged with the first-read byte high. With FE
                    ' FF, the first-read byte is low.
                    BigEndian = IIf(bte3 = 254, True, False) ' TRUE EndianSwapON (probably) with Header checked.
                Else 'No unicode header...
                    isUnicode = False
                    ' The two extra header bytes come off the remaining count. For example, length
                    ' 5 leaves I = 2 here, so the loop reads exactly two more bytes.
                    I = I - 2
                    'the 3 bytes already read to check the unicode string header
                    'must be included in the string
                    ReadString = ReadString & Chr(bte1)
                    'test again if a zero-headered string is expected or more then 1,2,3 Bytes
                    If ((leng = -1) And (bte2 <> 0)) Or (leng > 1) Then
                        ReadString = ReadString & Chr(bte2)
                    Else
                        EOString = True
                        'if 1 of the read bytes is needed to terminate the String we must keep the following bytes as
                        'start point for the next read operation
                        If (leng = 1) Then m_CurrentPosition = m_CurrentPosition - 2
                    End If
                    If ((leng = -1) And (bte3 <> 0)) Or (leng > 2) Then
                        ReadString = ReadString & Chr(bte3)
                    Else
                        EOString = True
                        ' With length 2 only the third byte read ahead is given back for the next
                        ' read.
                        If (leng = 2) Then m_CurrentPosition = m_CurrentPosition - 1
                    End If
                    If leng = 3 Then
                        EOString = True
                    End If
                End If ' ANSI normal string or unicode
            End If

            'Read Bytes until EOString is reached
            ' either at maximum length or at the StringEndingNullByte

            Do While Not EOString AndAlso m_CurrentPosition < m_EOF
                bte1 = ReadByte ' Read'em
                j = j + 1
                bte = bte1
                I = I - 1
                If isUnicode Then
                    bte2 = ReadByte 'Get the second for the AsHighLow merge
                    j = j + 1
                    'Unicode Conversion with EndianSwap:

                    bte = CByte(bte Or bte2)
                    I = I - 1
                    ' In the two-byte branch, bte combines the pair, so only a 00 00 pair
                    ' ends an unbounded string.
                    If (Not zeroTerminated) Or (zeroTerminated And bte <> 0) Then
                        'Merge if Littleendian OR Bigendian
                        'both byte but not as string ending
                        ReadString = ReadString + IIf(BigEndian, ChrW(bte1 * 256 + bte2), ChrW(bte1 + bte2 * 256))
                    End If
                Else
                    If (Not zeroTerminated) Or (zeroTerminated And bte <> 0) Then
                        ReadString = ReadString & Chr(bte1)
                    End If
                End If
                If zeroTerminated And bte = 0 Then EOString = True
                If Not zeroTerminated And I <= 0 Then EOString = True
            Loop
        End Function

#Region "Private Functions"

        Private Function ReadByteOrEnd() As Integer
            If m_CurrentPosition >= m_EOF Then Return -1
            Return ReadByte()
        End Function

        ''' <summary>
        ''' Any exception sets m_Size to 0.
        ''' </summary>
        Private Sub GetFileSize()
            If m_FileName <> "" Then
                Try
                    Dim info As New FileInfo(m_FileName)
                    If info.Exists Then
                        m_Size = info.Length
                    Else
                        m_Size = 0
                    End If
                    info = Nothing
                Catch ex As Exception
                    m_Size = 0
                End Try
            Else
                m_Size = 0
            End If
        End Sub
#End Region

    End Class
End Namespace
