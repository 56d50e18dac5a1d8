' Reads and writes the font file: an optional ID3 tag block, then a FORM chunk holding an ANSIFONT
' chunk. The ANSIFONT body is the 896-byte AFNT header followed by one CHAR chunk per defined
' character. ReadFontFile checks tags and sizes in order, then ReadAFNTChunk reads the header and
' 94 slot records, and ReadCHARChunks reads the cell and smush data. WriteFontFile recomputes
' smush points and serializes through ANSIFONT_CHUNK.toBytes. The _Importing flag, shared with the
' constructors, blocks a second read while one runs, and shared helpers convert the 15-character
' date strings, extract a zipped source through the Windows Shell and build font file paths.
Imports System.Text
Imports System.IO

Imports ANSI_Editor.Bin
Imports ANSI_Editor.Bin.BinFunctions
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Media
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

Imports ZendedexLib
Imports ZendedexMedia
Imports Shell32

Namespace Fonts
  Partial Public Class ATEFont
    Private _Importing As Boolean = False
    Public ReadOnly Property Importing As Boolean
      Get
        Return _Importing
      End Get
    End Property
    ''' <summary>
    ''' Returns False when a read is already running, when ReadFile fails, when parsing throws, or
    ''' when the file's tags or sizes don't match, which leaves the font as it was.
    ''' </summary>
    Public Function ReadFontFile(sFile As String) As Boolean

      ' Check if we're not already importing. If so then we can't do another
      ' Import until the first one has finished.
      If _Importing Then Return False

      Dim lFormSize As Long = 0
      Dim lAnsiFontSize As Long = 0
      Dim lAfntSize As Long = 0
      Dim LastErr As Boolean = True
      Dim oBin As BinFileReader = Nothing

      ' Failures opening or reading the file are swallowed here. oBin may then be Nothing or
      ' unread, and the checks below leave LastErr set, so the function returns False.
      Try

        ' Create new Binary File Reader
        oBin = New BinFileReader(sFile)
        If Not oBin.ReadFile(-1) Then
          _Importing = False
          Return False
        End If

      Catch ex As Exception
      End Try

      Try
        ' A complete file holds at least the FORM header (8 bytes), the ANSIFONT header (12) and
        ' the AFNT chunk (904), 924 bytes in all. Anything of 900 bytes or less is rejected before
        ' parsing.
        If Not oBin Is Nothing AndAlso oBin.FileSize > 900 Then

          ' Reset Position
          oBin.SetPosition(0)
          Dim addWantedOffset As Integer = 0
          ' sFORM.Length is 4, so the same four-character read takes either the ID3 marker with
          ' its major version 3 or the FORM tag.
          Dim ss As String = oBin.ReadFixLenString(sFORM.Length)

          If ss = "ID3" & ChrW(3) Then
            ' Skips the revision and flag bytes of the 10-byte ID3 header.
            oBin.ReadByte()
            oBin.ReadByte()
            ' Get seven bit encoded header size
            Dim byteCount As Byte() = oBin.ReadBytes(4)
            ' The tag size is stored as four 7-bit bytes; adding the 10 header bytes gives the
            ' length of the ID3 block in front of FORM, which the size check below allows for.
            ' GenerateID3Tags for a 4-character name and no creator writes size 15, so
            ' addWantedOffset becomes 25.
            Dim count As Int32 = Convert7BitEncodedToInt32(byteCount)
            oBin.Seek(count)
            addWantedOffset = count + 10
            ss = oBin.ReadFixLenString(sFORM.Length)
          End If

          ' Read First 4 Bytes
          If ss = sFORM Then
            ' FORM
            lFormSize = oBin.ReadDWordBE
            ' The FORM size counts everything after its own tag and size field, so the file length
            ' must equal that size plus 8 plus any ID3 block. A truncated or padded file fails
            ' here.
            If oBin.FileSize = (lFormSize + sFORM.Length + 4 + addWantedOffset) Then
              If oBin.ReadFixLenString(sANSIFONT.Length) = sANSIFONT Then
                ' ANSIFONT
                lAnsiFontSize = oBin.ReadDWordBE
                If oBin.ReadFixLenString(sAFNT.Length) = sAFNT Then
                  ' AFNT
                  lAfntSize = oBin.ReadDWordBE
                  ' 896 is the AFNT body: 144 bytes of MAIN fields plus 94 slot records of 8 bytes
                  ' each.
                  If lAfntSize = ATEFont.AFNTSize Then
                    ' AFNT (896 Bytes)
                    LastErr = False
                    _Importing = True
                    ReadAFNTChunk(oBin)
                  End If
                End If
              End If
            End If
          End If

        End If

      Catch ex As Exception
        _Importing = False
        Return False
      End Try

      _Importing = False
      Return Not LastErr

    End Function
    ''' <summary>
    ''' Reads the AFNT body in the order and widths AFNT_MAIN.toBytes writes. That is 32, 25, 35, 15
    ''' and 15 characters (offsets 0 to 121), nine single bytes (122 to 130) and 13 filler bytes,
    ''' then 94 eight-byte slot records.
    ''' </summary>
    Private Sub ReadAFNTChunk(ByRef obin As BinFileReader)

      Dim maxWidth As Integer = 0

      ' A font built by the constructors has a NAME of 25 spaces, which is not "", so the chunk is
      ' replaced in that case too. Only an empty NAME keeps the existing chunk.
      If Not _ChunkData.AFNT.MAIN.NAME = "" Then
        ' ReRead
        _ChunkData = New ANSIFONT_CHUNK
      End If
      _ChunkData.AFNT.MAIN.ID = obin.ReadFixLenString(32)
      ' Trailing null characters are stripped from NAME and CREATEDBY; ID and the two dates are
      ' kept at full width.
      _ChunkData.AFNT.MAIN.NAME = obin.ReadFixLenString(25).TrimEnd(ChrW(0))
      _ChunkData.AFNT.MAIN.CREATEDBY = obin.ReadFixLenString(35).TrimEnd(ChrW(0))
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

      ' Read 94 Char Pointers
      For I As Integer = 0 To 93
        _ChunkData.AFNT.CHARS(I) = New AFNT_CHAR
        _ChunkData.AFNT.CHARS(I).DOSCHAR = obin.ReadByte
        _ChunkData.AFNT.CHARS(I).DEFINED = obin.ReadByte
        _ChunkData.AFNT.CHARS(I).MAXWIDTH = obin.ReadByte
        _ChunkData.AFNT.CHARS(I).MAXHEIGHT = obin.ReadByte
        _ChunkData.AFNT.CHARS(I).BLOCKSTART = obin.ReadSignedInt32BE
        ' maxWidth counts the slots that are defined and carry a block offset; it is only tested
        ' against zero.
        If _ChunkData.AFNT.CHARS(I).DEFINED = 1 And _ChunkData.AFNT.CHARS(I).BLOCKSTART > -1 Then
          maxWidth += 1
        End If
      Next

      ' FontDataCreationCompleted is raised here only when no slot qualifies; otherwise
      ' ReadCHARChunks either raises it or throws.
      If maxWidth > 0 Then
        ' Found AFNT. Now Read CHAR Blocks
        ReadCHARChunks(obin)

      Else
        ' No Chars Defined. Nothing to read
        RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
      End If
    End Sub
    ''' <summary>
    ''' Reads CHAR chunks until a different tag appears. Each chunk is placed by its own character
    ''' code, so file order does not matter. A code below 33, a chunk for an undefined slot, or a
    ''' length that disagrees with the stored dimensions stops reading. Chunks already loaded are
    ''' kept, FontDataCreationCompleted is not raised, and the read fails.
    ''' </summary>
    Private Sub ReadCHARChunks(ByRef oBin As BinFileReader)
      ' The first tag after the AFNT body is read before the loop. If it is not CHAR, no chunks
      ' are loaded and the event is still raised.
      Dim hdr As String = oBin.ReadFixLenString(4)
      Dim dc As Byte = 0
      Dim ll As Long = 0
      Dim done As Boolean = False
      Dim w As Byte = 0
      Dim h As Byte = 0
      Dim idx As Integer
      Dim Y As Integer
      Dim X As Integer
      Try

        ' Main READ Cycle
        While (hdr = sCHAR) And Not done

          ' Read Chunk Length
          ll = oBin.ReadDWordBE
          dc = oBin.ReadByte()
          ' The code byte minus 33 is the slot index. A code outside 33 to 126 throws an index
          ' exception, which the Catch turns into done.
          If _ChunkData.AFNT.CHARS(dc - 33).DEFINED = 1 Then

            ' Establish Full Length of Chunk based on Dimensions
            w = _ChunkData.AFNT.CHARS(dc - 33).MAXWIDTH
            h = _ChunkData.AFNT.CHARS(dc - 33).MAXHEIGHT
            ' The length field must equal 8 bytes per cell, 8 bytes per smush entry (one per row
            ' and one per column) and 1 for the code byte. For width 3 and height 2 that is 48 +
            ' 40 + 1 = 89.
            If ((CLng(h) * w * 8) + ((CLng(h) + w) * 8) + 1) = ll Then

              ' Allocate new CHARBLOCK
              _ChunkData.CHAR_CHUNKS(dc - 33) = New CHAR_CHUNK(w, h, dc)

              ' Read Char (Block Data)
              idx = 0
              For Y = 0 To h - 1
                For X = 0 To w - 1
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx) = New CHAR_CHAR
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).CHARVALUE = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).FORECOLOR = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).BACKCOLOR = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).BLINKING = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).REVERSED = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).UNUSED1 = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).UNUSED2 = oBin.ReadByte
                  _ChunkData.CHAR_CHUNKS(dc - 33).CHARBLOCK(idx).UNUSED3 = oBin.ReadByte
                  idx += 1
                Next
              Next
              ' Read SmushBlock
              idx = 0

              ' h entries are read first and then w entries, each as NEAR then FAR, filling
              ' SMUSHBLOCK from index 0 upward.
              For Y = 0 To h - 1
                _ChunkData.CHAR_CHUNKS(dc - 33).SMUSHBLOCK(idx) = New CHAR_SMUSH
                _ChunkData.CHAR_CHUNKS(dc - 33).SMUSHBLOCK(idx).NEAR = oBin.ReadSignedInt32BE
                _ChunkData.CHAR_CHUNKS(dc - 33).SMUSHBLOCK(idx).FAR = oBin.ReadSignedInt32BE
                idx += 1
              Next
              For X = 0 To w - 1
                _ChunkData.CHAR_CHUNKS(dc - 33).SMUSHBLOCK(idx) = New CHAR_SMUSH
                _ChunkData.CHAR_CHUNKS(dc - 33).SMUSHBLOCK(idx).NEAR = oBin.ReadSignedInt32BE
                _ChunkData.CHAR_CHUNKS(dc - 33).SMUSHBLOCK(idx).FAR = oBin.ReadSignedInt32BE
                idx += 1
              Next
            Else
              done = True
            End If
          Else
            done = True
          End If

          ' The next tag decides whether the loop continues; any other four characters end it
          ' normally.
          hdr = oBin.ReadFixLenString(4)

        End While
      Catch ex As Exception
        done = True
      End Try
      If Not done Then
        RaiseEvent FontDataCreationCompleted(Me, EventArgs.Empty)
      Else
        ' ReadFontFile catches this exception and returns False.
        Throw New IO.InvalidDataException("Invalid CHAR chunk data.")
      End If
    End Sub
    ''' <summary>
    ''' Smush points are recomputed first, with errors ignored, and LASTCHANGED is stamped before
    ''' serializing. The image is FORM, the ANSIFONT gross size, then the ANSIFONT chunk; with no
    ''' defined characters that is 8 + 916 = 924 bytes. With an empty sFile nothing is written, but
    ''' FontSaved is still raised.
    ''' </summary>
    Public Sub WriteFontFile(sFile As String)
      Dim lGrossSize As Long
      Dim lCharPos As Long
      Dim ba() As Byte
      Dim bc() As Byte

      ' Check for Change Recalcs
      Try
        RecalcAllSmushPoints()
      Catch ex As Exception
      End Try

      ChunkData.AFNT.MAIN.LASTCHANGED = ATEFont.DateToStrDate(Now)

      ' Lay Character Chunks
      lGrossSize = _ChunkData.GrossSize
      ' GrossSize already includes the ANSIFONT tag and size, so only the FORM tag and its size
      ' field are added.
      ReDim ba(lGrossSize + 8 - 1)
      lCharPos = 0

      UpdateByteArray(ba, bFORM, lCharPos)
      lCharPos += 4

      UpdateByteArray(ba, ConvertDWordToByteBE(lGrossSize), lCharPos)
      lCharPos += 4

      bc = _ChunkData.toBytes
      UpdateByteArray(ba, bc, lCharPos)
      lCharPos += bc.Length

      ' Add ID3
      If Not sFile = "" Then
        Try
          ' The ID3 block goes in front of the FORM data; ReadFontFile skips it using the size
          ' stored in its header.
          Dim fl As Byte() = MergeByteArrays(GenerateID3Tags(), ba)
          IO.File.WriteAllBytes(sFile, fl)
        Catch ioex As IOException
          Throw ioex
        Catch ex As Exception
          Throw
        End Try
      End If

      RaiseEvent FontSaved(Me, EventArgs.Empty)

    End Sub
    ''' <summary>
    ''' Builds an ID3 block with a title frame from NAME and, when CREATEDBY is not blank, a creator
    ''' frame. The sizes assume each 7-bit encoded size takes four bytes: 6 header bytes plus 4 give
    ''' 10, and each frame has 4 id bytes, 4 size bytes and 3 zero bytes before its text, hence 11
    ''' plus the text length. For a 4-character name and no creator, sz is 25.
    ''' </summary>
    Public Function GenerateID3Tags() As Byte()
      Dim ret As Byte() = Nothing

      ' Header
      Dim header() As Byte = {&H49S, &H44S, &H33S, &H3S, &H0S, &H0S}

      ' Title
      Dim frameTitle() As Byte = {&H54S, &H49S, &H54S, &H32S}

      ' Creator
      Dim frameCreator() As Byte = {&H54S, &H50S, &H45S, &H32S}

      ' Language
      Dim lang() As Byte = {&H0S, &H0S, &H0S}

      Dim pos As Integer = 0
      Dim lenTitle As Integer = ChunkData.AFNT.MAIN.NAME.Trim.Length
      Dim lenCreator As Integer = ChunkData.AFNT.MAIN.CREATEDBY.Trim.Length
      Dim lenTag As Integer = 11 + lenTitle
      Dim lenCreatorTag As Integer = IIf(lenCreator = 0, 0, 11 + lenCreator)

      Dim sz As Integer = 10 + lenTag + lenCreatorTag

      ReDim ret(sz - 1)
      UpdateByteArray(ret, header, pos)
      pos += header.Length
      Dim s() As Byte = Nothing
      s = ConvertInt64To7BitEncoded(lenTag + lenCreatorTag)
      UpdateByteArray(ret, s, pos)
      pos += s.Length
      ' ASCII encoding gives one byte per character, so ttl.Length equals lenTitle and the frame
      ' fits the space reserved for it.
      Dim ttl() As Byte = (New ASCIIEncoding).GetBytes(ChunkData.AFNT.MAIN.NAME.Trim)

      ' The frame size counts the text plus one byte, the last of the three zero bytes written
      ' before the text.
      s = ConvertInt64To7BitEncoded(ttl.Length + 1)
      UpdateByteArray(ret, frameTitle, pos)
      pos += frameTitle.Length
      UpdateByteArray(ret, s, pos)
      pos += s.Length
      UpdateByteArray(ret, lang, pos)
      pos += lang.Length
      UpdateByteArray(ret, ttl, pos)
      pos += ttl.Length

      If lenCreator > 0 Then

        ' Add Creator
        Dim cre() As Byte = (New ASCIIEncoding).GetBytes(ChunkData.AFNT.MAIN.CREATEDBY.Trim)

        s = ConvertInt64To7BitEncoded(cre.Length + 1)
        UpdateByteArray(ret, frameCreator, pos)
        pos += frameCreator.Length
        UpdateByteArray(ret, s, pos)
        pos += s.Length
        UpdateByteArray(ret, lang, pos)
        pos += lang.Length
        UpdateByteArray(ret, cre, pos)
        pos += cre.Length

      End If

      Return ret
    End Function

    ''' <summary>
    ''' Gives each defined slot a blank chunk of its stored size when it has none, and drops the
    ''' chunk of each undefined slot. Nothing happens when no slot is defined.
    ''' </summary>
    Public Sub InitializeCharBlocks()

      ' Ensure all AFNT Char Blocks have a Datafilled CHAR_CHUNK
      Dim cc As Byte = Me.DefinedCharsCount
      If cc > 0 Then
        For i As Integer = 0 To _ChunkData.AFNT.CHARS.Length - 1
          If _ChunkData.AFNT.CHARS(i).DEFINED = 1 Then
            If _ChunkData.CHAR_CHUNKS(i) Is Nothing Then
              _ChunkData.CHAR_CHUNKS(i) = New CHAR_CHUNK(_ChunkData.AFNT.CHARS(i).MAXWIDTH, _ChunkData.AFNT.CHARS(i).MAXHEIGHT, 33 + i)
            End If
          Else
            _ChunkData.CHAR_CHUNKS(i) = Nothing
          End If
        Next
      End If
    End Sub
    ''' <summary>
    ''' Reads characters 1-4 as the year, 5-6 as the month, 7-8 as the day, 10-11 as the hour, 12-13
    ''' as the minute and the last two as seconds; character 9 is skipped. Any parse or range
    ''' failure becomes an ArgumentException naming the string.
    ''' </summary>
    Public Shared Function StrDateToDate(ByVal strDate As String) As Date
      ' String Date in YYYYMMDD-HHNNSS format
      Dim rv As Date = Date.Now
      Try
        rv = New Date(CInt(Left(strDate, 4)), CInt(Mid(strDate, 5, 2)), CInt(Mid(strDate, 7, 2)), CInt(Mid(strDate, 10, 2)), CInt(Mid(strDate, 12, 2)), CInt(Right(strDate, 2)))
      Catch ex As Exception
        Throw New ArgumentException("String Date Value (" & strDate & ") is invalid (YYYYMMDD-HHNNSS).")
      End Try
      Return rv
    End Function
    Public Shared Function DateToStrDate(ByVal dDate As Date) As String
      ' Date to String in YYYYMMDD-HHNNSS format
      Dim rv As String = ""
      Try
        ' The year is not padded, so only years of four digits yield the 15-character form that
        ' StrDateToDate and the 15-byte date fields expect.
        rv = "" & _
        dDate.Year.ToString() & _
        dDate.Month.ToString.PadLeft(2, "0"c) & _
        dDate.Day.ToString.PadLeft(2, "0"c) & _
        "-" & _
        dDate.Hour.ToString.PadLeft(2, "0"c) & _
        dDate.Minute.ToString.PadLeft(2, "0"c) & _
        dDate.Second.ToString.PadLeft(2, "0"c)
      Catch ex As Exception
        Throw New ArgumentException("Invalid Date Value (" & dDate.ToString & ") cannot be converted to String.")
      End Try
      Return rv
    End Function
    ''' <summary>
    ''' Extracts a zip into a new random folder under the temp path and returns the first extracted
    ''' file. On a failure before a file is found, or when none is found, it returns the original
    ''' path, so callers compare the result with f.FullName to know whether extraction happened.
    ''' </summary>
    Public Shared Function UnZipOnly(f As IO.FileInfo) As String
      Dim oZCFile As FileInfo
      Dim ret As String = f.FullName ' Pre-Set returned Value to Original Filename

      Dim zipFilePath As String = f.FullName
      Try
        Dim fs As Folder
        Dim tfs As Folder
        Dim sTarget As String
        Dim oFolder As DirectoryInfo
        Dim oApp As Shell = New Shell

        ' Create new Target Folder
        sTarget = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(sTarget)

        ' Copy Source File to Target Extract Folder
        If Not f.Extension.ToUpper = ".ZIP" Then
          ' A file without the .ZIP extension is copied into the target folder with .ZIP appended
          ' and opened from there.
          zipFilePath = Path.Combine(sTarget, f.Name & ".ZIP")
          f.CopyTo(zipFilePath)
        End If

        ' Extract from Source
        tfs = oApp.NameSpace(sTarget)
        fs = oApp.NameSpace(zipFilePath)

        tfs.CopyHere(fs.Items, 4)

        ' Release Folders
        fs = Nothing
        tfs = Nothing

        oFolder = New DirectoryInfo(sTarget)
        For Each oZCFile In oFolder.GetFiles()
          ' The copied archive sits in the same folder, so it is skipped. When the source already
          ' ended in .ZIP it was never copied, and this test does not match any extracted file.
          If Not oZCFile.FullName = zipFilePath Then ' Do not extract TDF.ZIP file!!
            ret = oZCFile.FullName
            Exit For
          End If
        Next oZCFile
      Catch ex As Exception
      End Try
      Return ret
    End Function
    ''' <summary>
    ''' Reads the extracted file, or the original when nothing was extracted, then deletes the
    ''' extracted file and its temp folder, ignoring cleanup errors. IO and access errors on the
    ''' read leave rv Nothing, which turns into the exception at the end.
    ''' </summary>
    Public Shared Function UnZipAndRead(f As IO.FileInfo) As Byte()
      Dim rv As Byte() = Nothing
      Dim fl As String = UnZipOnly(f)
      Try
        rv = IO.File.ReadAllBytes(fl)
      Catch ioex As IOException
      Catch aex As AccessViolationException
      Catch ex As Exception
        Throw ex
      End Try
      If Not fl = f.FullName Then
        Try
          IO.File.Delete(fl)
          IO.Directory.Delete(IO.Path.GetDirectoryName(fl), True)
        Catch ioex As IOException
        Catch uex As UnauthorizedAccessException
        Catch aex As AccessViolationException

        End Try
      End If
      If rv Is Nothing Then
        Throw New Exception("Unable to Read/Pre-Process (Unzip) Source File: " & f.FullName)
      End If
      Return rv
    End Function
    Public Shared Function GetFontFileName(ByVal sID As String) As String
      ' The path is the configured fonts collection folder plus "ATE", the ID and the ".ATEF"
      ' extension.
      Return Path.Combine(CStr(oSettings.FontsCollectionPath), "ATE" & sID & ".ATEF")
    End Function

  End Class
End Namespace
